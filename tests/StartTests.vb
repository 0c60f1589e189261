''' <summary>Each program starts as its own Main starts it, and its main window shows its controls.</summary>
Public Class StartTests

    ''' <summary>Runs main until its main window is up alone, with no dialog, checks the window, then closes it.</summary>
    Private Sub Start(ByVal main As Action, ByVal check As Action(Of Form))
        Dim checkedForm As Form = Nothing
        Dim failure As Exception = Nothing
        Ui.Run(Sub()
                   AddHandler Application.Idle,
                       Sub()
                           If checkedForm IsNot Nothing OrElse Application.OpenForms.Count <> 1 OrElse Not Application.OpenForms(0).Visible OrElse Application.OpenForms(0).Modal Then Return
                           checkedForm = Application.OpenForms(0)
                           Try
                               check(checkedForm)
                           Catch ex As Exception
                               failure = ex
                           End Try
                           checkedForm.Close()
                       End Sub
                   main()
               End Sub)
        Assert.NotNull(checkedForm)
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Fact>
    Sub UpdateStartsWithBpup()
        Start(Sub() update.My.MyApplication.Main(New String() {}),
              Sub(shown)
                  Dim window = Assert.IsType(Of update.bpup)(shown)
                  Assert.True(window.TextBox1.Multiline)
                  Assert.Equal(View.Details, window.ListView1.View)
                  Assert.Equal(3, window.ListView1.Columns.Count)
                  For Each name In {"TextBox1", "ListView1", "Label6", "Label11", "Label16", "Label17", "Label18", "Label19", "Label20", "Label21", "Button1", "Button2"}
                      Assert.True(window.Controls(name).Visible, name)
                  Next
              End Sub)
    End Sub

    ''' <summary>A colour file is there, so that Form2 shows no message while it loads.</summary>
    <Fact>
    Sub SelriviaStartsWithForm2()
        SelriviaTests.WriteSkin(SelriviaTests.Skin(AddressOf SelriviaTests.Original))
        Start(Sub() selrivia.My.MyApplication.Main(New String() {}),
              Sub(shown)
                  Dim window = Assert.IsType(Of selrivia.Form2)(shown)
                  Assert.Equal(33, window.Controls.Cast(Of Control).Where(Function(c) c.Visible).Count())
                  Assert.Equal("low attribute", window.Label5.Text)
              End Sub)
    End Sub
End Class
