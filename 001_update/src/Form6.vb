''' <summary>
''' Reads update-list markup from bpup.TextBox1 when the form loads, pulls apart the attributes of
''' the first file element, and pings the three download hosts named in its url, url1 and url2
''' attributes. Each host gets one ping. The average round-trip time is read from English or Chinese
''' output and becomes an integer score, with 51, 52 or 53 used when no time was read. Equal scores
''' are pushed apart, then the three scores and hosts are written into bpup labels 16 to 21 and the
''' form closes itself. Form5 is shown modally before any parsing, and every parse step runs under
''' On Error Resume Next, so a failed step leaves its variable empty instead of stopping the load.
''' </summary>
Public Class Form6
    
    
    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read before On Error Resume Next takes effect, so an error here still leaves the
        ' handler.
        Dim content = bpup.TextBox1.Text
        On Error Resume Next
        ' Quotes are stripped so attribute values come out bare; the host extraction further down
        ' searches the unstripped content, because its keys include the quote.
        Dim content_rep = Replace(content, """", "")
        ' Case-insensitive split: index 0 holds whatever precedes the first file element, so that
        ' element's attributes start at index 1.
        Dim content_splitfile = Split(content_rep, "file id=", , CompareMethod.Text)

        Dim i
        ' Runs exactly once, with js fixed at 1, so only the first file element is read.
        For i = 1 To 1 Step 1
            Dim js = 1
            ' Blocks until Form5 is closed; nothing below runs before then.
            Form5.ShowDialog()
            Application.DoEvents()

            Application.DoEvents()

            '-------------------------------处理连接-------------------------------------

            '---------------校验一坨-----------------
            Dim content_forceoverwrite = Split(content_splitfile(js), "forceoverwrite=", , CompareMethod.Text)
            ' Each step cuts the remainder at the next attribute name and keeps the trimmed text
            ' before it, so the names must appear in exactly this order. For example "1
            ' forceoverwrite=0 filename=a.dll ..." gives id "1". A missing name makes index 1
            ' fail; the error is skipped and every later field stays empty.
            Dim id = Trim(content_forceoverwrite(0))

            Dim content_filename = Split(content_forceoverwrite(1), "filename=", , CompareMethod.Text)
            Dim foverwrite = Trim(content_filename(0))

            Dim content_size = Split(content_filename(1), "size=", , CompareMethod.Text)
            Dim filename = Trim(content_size(0))

            Dim content_url = Split(content_size(1), "url=", , CompareMethod.Text)
            Dim fsize = Trim(content_url(0))

            Dim content_targetdir = Split(content_url(1), "targetdir=", , CompareMethod.Text)
            Dim filesrc = Trim(content_targetdir(0))

            Dim content_dbpath = Split(content_targetdir(1), "dbpath=", , CompareMethod.Text)
            Dim targetdir = Trim(content_dbpath(0))

            Dim content_rarname = Split(content_dbpath(1), "rarname=", , CompareMethod.Text)
            Dim dbpath = Trim(content_rarname(0))

            Dim content_url1 = Split(content_rarname(1), "url1=", , CompareMethod.Text)
            Dim rarname = Trim(content_url1(0))

            Dim content_url2 = Split(content_url1(1), "url2=", , CompareMethod.Text)
            Dim url1 = Trim(content_url2(0))

            Dim content_gtime = Split(content_url2(1), "gtime=", , CompareMethod.Text)
            Dim url2 = Trim(content_gtime(0))

            Dim content_end = Split(content_gtime(1), "/>", , CompareMethod.Text)
            ' gtime runs up to the element's closing />.
            Dim gtime = Trim(content_end(0))

            '------------------------------------Ping主机1-------------------------------------
            Dim file1_tag
            Dim file1_end
            On Error Resume Next
            ' Searches the original text, quotes intact, for the element whose id is exactly 1,
            ' which need not be the first element parsed above.
            Dim content_file1 = Split(content, "<file id=""1""", , CompareMethod.Text)
            file1_end = Split(content_file1(1), "/>", , CompareMethod.Text)
            file1_tag = file1_end(0)

            '------------------------------------更新文件列表处理完毕----------------------------------

            '--------------------------------Ping传输文件主机--------------------------------

            Dim ip0
            Dim ip1
            Dim ip2
            '提取IP地址
            '<file id="1" url="http://..." url1="http://..." url2="http://..." gtime="300"/>
            On Error Resume Next
            Dim ip0_url = Split(file1_tag, "url=""http://", , CompareMethod.Text)
            Dim ip0_parts = Split(ip0_url(1), "/", , CompareMethod.Text)
            ip0 = ip0_parts(0)

            On Error Resume Next
            ' The key includes the digit and quote, so url1 and url2 are never taken for url or
            ' for each other.
            Dim ip1_url = Split(file1_tag, "url1=""http://", , CompareMethod.Text)
            Dim ip1_parts = Split(ip1_url(1), "/", , CompareMethod.Text)
            ip1 = ip1_parts(0)


            On Error Resume Next
            Dim ip2_url = Split(file1_tag, "url2=""http://", , CompareMethod.Text)
            Dim ip2_parts = Split(ip2_url(1), "/", , CompareMethod.Text)
            ip2 = ip2_parts(0)
            '------------------------------------------------
            Dim myProcess As New Process()
            myProcess.StartInfo.RedirectStandardOutput = True
            myProcess.StartInfo.CreateNoWindow = True
            myProcess.StartInfo.FileName = "ping"
            ' One echo request with a 200 ms timeout. A host Uri.CheckHostName cannot classify,
            ' including an empty one, is left off, so ping prints no average and the score falls
            ' back to its default.
            myProcess.StartInfo.Arguments = "-n 1 -w 200  " & If(Uri.CheckHostName(CStr(ip0)) = UriHostNameType.Unknown, "", ip0)

            myProcess.StartInfo.UseShellExecute = False


            myProcess.Start()

            'Read the Result
            Dim totalPingStrValue = myProcess.StandardOutput.ReadToEnd()


            ''批量Ping的时候,为了完成的验证，需要获得各个电脑的Ping值,但是Ping的ip的value可能在 "verage=" 或者"平均="


            Dim ms_value0 As Integer


            On Error Resume Next
            ' English output contains "Average = 12ms"; splitting there and then at "ms" leaves
            ' "12", which becomes an Integer on assignment.
            Dim strline_value1 = Split(totalPingStrValue, "verage = ", , CompareMethod.Text)
            Dim ms_value1 = Split(strline_value1(1), "ms", , CompareMethod.Text)
            ms_value0 = ms_value1(0)

            Application.DoEvents()

            On Error Resume Next
            ' Chinese output uses 平均 instead. When this form is absent there is no index 1, the
            ' error is skipped and ms_value0 keeps the value already found.
            Dim strline_value2 = Split(totalPingStrValue, "平均 = ", , CompareMethod.Text)
            Dim ms_value2 = Split(strline_value2(1), "ms", , CompareMethod.Text)
            ms_value0 = ms_value2(0)

            Application.DoEvents()

            '------------------------------------------------
            Dim myProcess1 As New Process()
            myProcess1.StartInfo.RedirectStandardOutput = True
            myProcess1.StartInfo.CreateNoWindow = True
            myProcess1.StartInfo.FileName = "ping"
            ' Same probe and parsing as for the url host, applied to the url1 host.
            myProcess1.StartInfo.Arguments = "-n 1 -w 200  " & If(Uri.CheckHostName(CStr(ip1)) = UriHostNameType.Unknown, "", ip1)

            myProcess1.StartInfo.UseShellExecute = False


            myProcess1.Start()

            'Read the Result
            Dim totalPingStrValue1 = myProcess1.StandardOutput.ReadToEnd()


            ''批量Ping的时候,为了完成的验证，需要获得各个电脑的Ping值,但是Ping的ip的value可能在 "verage=" 或者"平均="


            Dim ms_value10 As Integer


            On Error Resume Next
            Dim strline_value11 = Split(totalPingStrValue1, "verage = ", , CompareMethod.Text)
            Dim ms_value11 = Split(strline_value11(1), "ms", , CompareMethod.Text)
            ms_value10 = ms_value11(0)

            Application.DoEvents()

            On Error Resume Next
            Dim strline_value12 = Split(totalPingStrValue1, "平均 = ", , CompareMethod.Text)
            Dim ms_value12 = Split(strline_value12(1), "ms", , CompareMethod.Text)
            ms_value10 = ms_value12(0)

            Application.DoEvents()
            '------------------------------------------------
            Dim myProcess2 As New Process()
            myProcess2.StartInfo.RedirectStandardOutput = True
            myProcess2.StartInfo.CreateNoWindow = True
            myProcess2.StartInfo.FileName = "ping"
            ' Same probe and parsing again, for the url2 host.
            myProcess2.StartInfo.Arguments = "-n 1 -w 200  " & If(Uri.CheckHostName(CStr(ip2)) = UriHostNameType.Unknown, "", ip2)

            myProcess2.StartInfo.UseShellExecute = False


            myProcess2.Start()

            'Read the Result
            Dim totalPingStrValue2 = myProcess2.StandardOutput.ReadToEnd()


            ''批量Ping的时候,为了完成的验证，需要获得各个电脑的Ping值,但是Ping的ip的value可能在 "verage=" 或者"平均="


            Dim ms_value20 As Integer


            On Error Resume Next
            Dim strline_value21 = Split(totalPingStrValue2, "verage = ", , CompareMethod.Text)
            Dim ms_value21 = Split(strline_value21(1), "ms", , CompareMethod.Text)
            ms_value20 = ms_value21(0)

            Application.DoEvents()

            On Error Resume Next
            Dim strline_value22 = Split(totalPingStrValue2, "平均 = ", , CompareMethod.Text)
            Dim ms_value22 = Split(strline_value22(1), "ms", , CompareMethod.Text)
            ms_value20 = ms_value22(0)

            Application.DoEvents()

            Application.DoEvents()

            '------------------------------------------------------------
            Dim value_file_url1 As Integer
            ' For an Integer, Nothing equals 0, so both an unread time and a measured 0 ms take
            ' the fallback; the fallbacks 51, 52 and 53 never tie with one another.
            If ms_value0 = Nothing Then
                value_file_url1 = 51
            Else value_file_url1 = ms_value0
            End If

            Application.DoEvents()

            Dim value_file_url2 As Integer
            If ms_value10 = Nothing Then
                value_file_url2 = 52
            Else value_file_url2 = ms_value10
            End If

            Application.DoEvents()

            Dim value_file_url3 As Integer
            If ms_value20 = Nothing Then
                value_file_url3 = 53
            Else value_file_url3 = ms_value20
            End If

            Application.DoEvents()
            '调度分配值
            If (value_file_url1 = value_file_url2) Then
                value_file_url1 = ms_value0 + 1
                value_file_url2 = ms_value10 + 2
            ElseIf (value_file_url2 = value_file_url3) Then
                value_file_url2 = ms_value10 + 2
                value_file_url3 = ms_value20 + 3
            ElseIf (value_file_url1 = value_file_url3) Then
                value_file_url1 = ms_value0 + 1
                value_file_url3 = ms_value20 + 3
            End If

            Application.DoEvents()
            ' Scores go to labels 16 to 18 and the matching hosts to labels 19 to 21, in url,
            ' url1, url2 order; the Integers turn into text on assignment.
            bpup.Label16.Text = value_file_url1
            bpup.Label17.Text = value_file_url2
            bpup.Label18.Text = value_file_url3
            bpup.Label19.Text = ip0
            bpup.Label20.Text = ip1
            bpup.Label21.Text = ip2
        Next

        ' Closes right after the labels are filled, so all of this form's work happens inside
        ' Load.
        Me.Close()

    End Sub
End Class
