' Requests the download URL once and writes its ContentLength into Form3's Label1 as the size that
' Form3's timer waits for.
Imports System.Net

Public Class Form4

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim Req As WebRequest = WebRequest.Create(My.Settings.DownloadUrl)
            Dim Rep As WebResponse = Req.GetResponse '获取资源的大小
            Dim RemoteSize As String = Rep.ContentLength.ToString
            Rep.Close()
            Form3.Label1.Text = RemoteSize
            Me.Close()
        Catch ex As Exception
            ' On failure the form stays open and Label1 keeps its previous text.
            My.Computer.FileSystem.WriteAllText("Test.txt", "错误报告2：" & ex.Message & vbNewLine, True)

        End Try

    End Sub

End Class
