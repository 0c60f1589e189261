Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs a test's steps on a thread of their own, as the program's UI thread. While they run, a
''' timer closes each message box that opens, keeping its text in Messages, and hands any other
''' dialog to the test. Forms left open are closed at the end.
''' </summary>
Friend Module Ui

    Friend Messages As New List(Of String)

    Sub Run(ByVal steps As Action, Optional ByVal onDialog As Action(Of Form) = Nothing)
        Dim failure As Exception = Nothing
        Messages.Clear()
        Dim thread As New Thread(
            Sub()
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick,
                    Sub()
                        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If open.GetType().Name = "MessageBoxForm" Then
                                Messages.Add(CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open)))
                                open.Close()
                            ElseIf open.Modal AndAlso onDialog IsNot Nothing Then
                                onDialog(open)
                            End If
                        Next
                    End Sub
                timer.Start()
                Try
                    steps()
                Catch ex As Exception
                    failure = ex
                End Try
                For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                    open.Close()
                Next
                timer.Dispose()
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        If Not thread.Join(60000) Then Throw New TimeoutException("the UI steps did not finish")
        If failure IsNot Nothing Then Throw New TargetInvocationException(failure)
    End Sub

    ''' <summary>Lets the forms' own timers and events run for the given time.</summary>
    Sub Pump(ByVal milliseconds As Integer)
        Dim until = Date.Now.AddMilliseconds(milliseconds)
        While Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub
End Module
