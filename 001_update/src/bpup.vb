Public Class bpup

    ''' <summary>
    ''' Form6 ranks the hosts and runs Form5 itself, which lists the entries in ListView1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form6.ShowDialog()
    End Sub

    ''' <summary>
    ''' Form4 writes the remote size into Form3.Label1, so both use their default instances.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form4.ShowDialog()
        Form3.ShowDialog()
    End Sub
End Class
