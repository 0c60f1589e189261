' Downloads the configured URL into test.rar on a background thread, resuming from any partial
' file, while a UI-thread timer polls that file's length and shows it in the progress bar. The
' target size is read from Label1, which must already hold the remote byte count before the form
' loads. When the local length reaches that count, the timer stops, a message is shown and the
' form closes. Errors from either path are appended to Test.txt under different report numbers.
Imports System.IO
Imports System.Threading
Imports System.Net

Public Class Form3

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Dim fileSize As Long
            Dim FileName As Object
            ' Label1 holds the remote size as text and is converted late-bound where it is used,
            ' so non-numeric text raises and ends in the Catch below.
            Dim totalSize As Object = Label1.Text
            FileName = "test.rar" ' name of file 
            My.Application.DoEvents()
            ' If the download thread has not yet created the file, Length throws and the Catch
            ' stops the timer.
            fileSize = My.Computer.FileSystem.GetFileInfo(FileName).Length ' get the FileSystemInfo for my target file.
            My.Application.DoEvents()
            ProgressBar1.Visible = True
            My.Application.DoEvents()
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = totalSize
            My.Application.DoEvents()
            My.Application.DoEvents()
            ProgressBar1.Value = fileSize
            ' Completion is judged by size alone: with 1048576 in Label1, the tick that finds
            ' 1048576 bytes on disk stops polling.
            If fileSize >= totalSize Then
                My.Application.DoEvents()
                My.Application.DoEvents()
                Timer1.Stop()
                MsgBox("下载环境测试通过，如有需要请提交诊断报告。")
                Me.Close()
                My.Application.DoEvents()
            End If
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText("Test.txt", "错误报告4：" & ex.Message & vbNewLine, True)
            Timer1.Stop()
        End Try

    End Sub


    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The timer starts before the thread, so polling begins as soon as the form is loaded.
        Timer1.Start()
        Dim downloadThread As Thread
        ' The blocking network reads run off the UI thread, and Start touches no controls.
        downloadThread = New Thread(AddressOf Me.Start)
        downloadThread.Start()
    End Sub


    Private Sub Start()

        '存放下载文件目录   
        Dim LocalFileName As String = "test.rar"

        '下载文件路径
        Dim strUrlString As String = My.Settings.DownloadUrl

        Dim pos As Long = 0

        Dim localStream As FileStream
        '判断是否存在同名文件，如果存在，则再判断是否是下载一半的文件，又有则接着下，没有则从新下载   
        If (File.Exists(LocalFileName)) Then

            '存在即打开文件流   
            localStream = File.OpenWrite(LocalFileName)

            '获取已经下载的文件长度   
            pos = localStream.Length
            '如果存在(不覆盖)则文件流定位到末尾   
            localStream.Seek(pos, SeekOrigin.Current)
        Else
            '不存在即创建文件流   
            localStream = New FileStream(LocalFileName, FileMode.Create)
            pos = 0
        End If
        Dim responseStream As Stream = Nothing
        Try
            '生成web访问请求   
            Dim myHttpWebRequest As HttpWebRequest = DirectCast(WebRequest.Create(strUrlString), HttpWebRequest)
            '从已下载的位置继续下载   
            If (pos > 0) Then
                ' This asks the server for bytes from pos to the end, so 300000 bytes already on
                ' disk request the range starting at 300000.
                myHttpWebRequest.AddRange(CType(pos, Integer))
            End If
            '生成响应流   
            responseStream = myHttpWebRequest.GetResponse.GetResponseStream
            Dim buffer(512) As Byte
            Dim sumBytes As Integer = 0
            '获取数据长度   
            sumBytes = responseStream.Read(buffer, 0, 512)
            ' Read returns 0 only at the end of the response, and each pass writes exactly the
            ' count it read.
            While (sumBytes > 0)
                '写入数据流   
                localStream.Write(buffer, 0, sumBytes)
                '读取数据   
                sumBytes = responseStream.Read(buffer, 0, 512)
            End While

            ' Closing flushes buffered bytes, so the timer sees the final length.
            localStream.Close()
            responseStream.Close()
            My.Application.DoEvents()
        Catch ex As Exception
            ' The partial file is kept, so the next run resumes from its length. Closing the
            ' response stream also releases the response and its connection.
            localStream.Close()
            If responseStream IsNot Nothing Then responseStream.Close()
            My.Computer.FileSystem.WriteAllText("Test.txt", "错误报告3：" & ex.Message & vbNewLine, True)
        End Try

    End Sub
End Class
