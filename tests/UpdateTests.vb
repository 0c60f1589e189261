Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32

''' <summary>
''' 001_update's jobs through bpup and the forms' default instances: the list check, the host
''' ranking and the download test. Each test works in a folder of its own, with the program's
''' registry values cleared, its own ping first on PATH and its own stand-in server.
''' </summary>
Public Class UpdateTests
    Implements IDisposable

    ''' <summary>
    ''' Registry key whose values the program reads and writes; the constructor empties it so each
    ''' test starts with no version, info or install path.
    ''' </summary>
    Private Const Fm2011 As String = "Software\Sports Interactive Ltd\Installs\FM2011"
    Private Shared ReadOnly Hosts As String() = {"a.test", "b.test", "c.test"}
    ''' <summary>
    ''' Every entry's gtime and the default last-write time of local files, so an entry and its file
    ''' agree unless a test shifts one of them.
    ''' </summary>
    Private Shared ReadOnly Modified As New Date(2011, 3, 5, 14, 2, 9)
    ''' <summary>
    ''' A new random folder for each test-class instance. It becomes the current directory, so
    ''' relative files such as test.rar and Test.txt land here.
    ''' </summary>
    Private ReadOnly Place As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Captured before any Ping call, so Ping and Dispose can rebuild PATH from it instead of
    ''' stacking folders.
    ''' </summary>
    Private ReadOnly OldPath As String = Environment.GetEnvironmentVariable("PATH")

    Public Sub New()
        Directory.CreateDirectory(Place)
        ' Relative paths used by the program and by DownloadTest resolve inside Place from here
        ' on.
        Environment.CurrentDirectory = Place
        Using key = Registry.LocalMachine.CreateSubKey(Fm2011)
            For Each name In key.GetValueNames()
                key.DeleteValue(name)
            Next
        End Using
        ' Installs a ping that prints no average for any host, so tests that never call Ping still
        ' avoid the system ping.
        Ping(Nothing, Nothing, Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("PATH", OldPath)
        ' Moves the process out of Place before the recursive delete below removes it.
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Place, True)
    End Sub

    ''' <summary>One entry of the update list, its gtime written as the program reads local times.</summary>
    Private Shared Function Entry(ByVal id As Integer, ByVal filename As String, ByVal targetdir As String, Optional ByVal entryHosts As String() = Nothing) As String
        ' Without explicit hosts, url, url1 and url2 point at a.test, b.test and c.test in that
        ' order.
        entryHosts = If(entryHosts, Hosts)
        ' Placeholders 3 to 5 fill url, url1 and url2; placeholder 6 is Modified turned to text by
        ' CStr with the current culture.
        Return String.Format("<file id=""{0}"" forceoverwrite=""1"" filename=""{1}"" size=""10"" url=""http://{3}/1.rar"" targetdir=""{2}"" dbpath=""\data\"" rarname=""1.rar"" url1=""http://{4}/1.rar"" url2=""http://{5}/1.rar"" gtime=""{6}""/>" & vbCrLf,
                             id, filename, targetdir, entryHosts(0), entryHosts(1), entryHosts(2), CStr(Modified))
    End Function

    ''' <summary>Makes a local file modified at the given time, Modified by default.</summary>
    Private Shared Sub Local(ByVal file As String, Optional ByVal time As Date = Nothing)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "x")
        ' A Date parameter left at Nothing holds Date.MinValue, so passing MinValue explicitly
        ' also yields Modified.
        IO.File.SetLastWriteTime(file, If(time = Nothing, Modified, time))
    End Sub

    Private Shared Function MyDocFile(ByVal name As String) As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Sports Interactive", "Football Manager 2011", "data", name)
    End Function

    ''' <summary>Puts a ping first on PATH that prints the given averages for a.test, b.test and c.test, none for Nothing.</summary>
    Private Sub Ping(ByVal ParamArray averages As String())
        ' The shell script matches its fifth argument against the host names; a host with no arm
        ' prints nothing, which the program sees as having no average.
        Dim script = "#!/bin/sh" & vbLf & "case $5 in" & vbLf
        For i = 0 To 2
            ' Indexes three elements, so callers must pass exactly three averages;
            ' Ping(ranked.Item1) passes the array itself as the ParamArray.
            If averages(i) IsNot Nothing Then script &= Hosts(i) & ") echo ""    Minimum = 1ms, Maximum = 99ms, Average = " & averages(i) & "ms"" ;;" & vbLf
        Next
        Dim folder = Directory.CreateDirectory(Path.Combine(Place, "ping")).FullName
        IO.File.WriteAllText(Path.Combine(folder, "ping"), script & "esac" & vbLf)
        ' The script must be executable before the program can run it as ping.
        Process.Start("chmod", "+x """ & Path.Combine(folder, "ping") & """").WaitForExit()
        ' Prepending the folder puts this ping ahead of any other on PATH.
        Environment.SetEnvironmentVariable("PATH", folder & ":" & OldPath)
    End Sub

    ''' <summary>Pastes the list into the program's bpup, presses Button1 and checks the window.</summary>
    Private Shared Sub Check(ByVal list As String, ByVal verify As Action(Of update.bpup))
        Ui.Run(Sub()
                   Dim window = update.My.MyProject.Forms.bpup
                   window.Show()
                   window.TextBox1.Text = list
                   ' PerformClick runs the click handler on this thread before returning, so
                   ' verify sees the finished list.
                   window.Button1.PerformClick()
                   verify(window)
               End Sub)
    End Sub

    Private Shared Function Rows(ByVal window As update.bpup) As String()
        ' Each row becomes its cells joined by "|", for example "name|text|text".
        Return window.ListView1.Items.Cast(Of ListViewItem).Select(Function(row) String.Join("|", row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(cell) cell.Text))).ToArray()
    End Function

    Private Shared Function Ranking(ByVal window As update.bpup) As String()
        ' The first three labels hold the first entry's averages, in host order; the last three
        ' hold its host names.
        Return {window.Label16.Text, window.Label17.Text, window.Label18.Text, window.Label19.Text, window.Label20.Text, window.Label21.Text}
    End Function

    <Fact>
    Sub CheckListsEachEntryAgainstItsLocalFile()
        ' Random names keep leftover files from matching. "missing" is never created, so it must
        ' report as needing an update.
        Dim same = Path.GetRandomFileName(), missing = Path.GetRandomFileName(), changed = Path.GetRandomFileName()
        Local(MyDocFile(same))
        ' A write time one minute after gtime must count as different.
        Local(MyDocFile(changed), Modified.AddMinutes(1))
        Check("<files>" & vbCrLf & Entry(1, same, "mydoc") & Entry(2, missing, "mydoc") & Entry(3, changed, "mydoc") & "</files>",
              Sub(window)
                  Assert.Equal({same & "|修改时间相同|不需要更新", missing & "|修改时间不同|需要更新", changed & "|修改时间不同|需要更新"}, Rows(window))
                  ' An empty list must clear the rows left by the previous click.
                  window.TextBox1.Text = ""
                  window.Button1.PerformClick()
                  Assert.Empty(Rows(window))
              End Sub)
    End Sub

    <Fact>
    Sub EachTargetdirLeadsToItsOwnFile()
        Dim names = {Path.GetRandomFileName(), Path.GetRandomFileName(), Path.GetRandomFileName()}
        ' With Path set, the "\game\" targetdir resolves to the game folder under this install
        ' folder.
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & Fm2011, "Path", Path.Combine(Place, "install"))
        Local(MyDocFile(names(0)))
        Local(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Sports Interactive", "Football Manager 2011", "data", names(1)))
        Local(Path.Combine(Place, "install", "game", names(2)))
        Check(Entry(1, names(0), "mydoc") & Entry(2, names(1), "appdata") & Entry(3, names(2), "\game\"),
              Sub(window) Assert.Equal(names.Select(Function(name) name & "|修改时间相同|不需要更新"), Rows(window)))
    End Sub

    <Fact>
    Sub VersionAndInfoComeFromTheRegistryWrittenWithDefaultsWhenMissing()
        Dim list = Entry(1, "a.dat", "mydoc")
        Check(list, Sub(window) Assert.Equal({"20081028", "默认信息"}, {window.Label6.Text, window.Label11.Text}))
        Assert.Equal("20081028", Registry.GetValue("HKEY_LOCAL_MACHINE\" & Fm2011, "bpversion", Nothing))
        Assert.Equal("默认信息", Registry.GetValue("HKEY_LOCAL_MACHINE\" & Fm2011, "bpinfo", Nothing))
        ' Once values exist, the next check must show them instead of the defaults.
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & Fm2011, "bpversion", "20110305")
        Registry.SetValue("HKEY_LOCAL_MACHINE\" & Fm2011, "bpinfo", "新版本")
        Check(list, Sub(window) Assert.Equal({"20110305", "新版本"}, {window.Label6.Text, window.Label11.Text}))
    End Sub

    <Fact>
    Sub CheckRanksTheHostsOfTheFirstEntryByPing()
        Ping("30", "10", "20")
        ' The second entry's hosts have no ping output and must not appear; only the first entry's
        ' hosts are ranked.
        Check(Entry(1, "a.dat", "mydoc") & Entry(2, "b.dat", "mydoc", {"d.test", "e.test", "f.test"}),
              Sub(window) Assert.Equal({"30", "10", "20", "a.test", "b.test", "c.test"}, Ranking(window)))
    End Sub

    ''' <summary>No average, or 0 ms, falls back to 51, 52 or 53; a tie adds 1, 2 or 3 to the tied averages.</summary>
    <Fact>
    Sub RankingFallsBackWithoutAnAverageAndBreaksTies()
        ' Each pair is pinged averages, then the expected labels. For example, with 20, 20, 5 the
        ' two tied hosts get 20+1 and 20+2, giving 21, 22, 5; with 5, 20, 20 the tied ones get
        ' 20+2 and 20+3.
        For Each ranked In {({Nothing, "0", Nothing}, {"51", "52", "53"}), ({"20", "20", "5"}, {"21", "22", "5"}), ({"5", "20", "20"}, {"5", "22", "23"}), ({"20", "5", "20"}, {"21", "5", "23"})}
            Ping(ranked.Item1)
            Check(Entry(1, "a.dat", "mydoc"), Sub(window) Assert.Equal(ranked.Item2, Ranking(window).Take(3)))
        Next
    End Sub

    ''' <summary>Starts the stand-in server on a free port, serving content as 1.rar, and points the setting at it.</summary>
    Private Function Serve(ByVal content As Byte()) As Process
        Dim folder = Directory.CreateDirectory(Path.Combine(Place, "served")).FullName
        IO.File.WriteAllBytes(Path.Combine(folder, "1.rar"), content)
        Dim port = FreePort()
        ' server.py is found four folders above the test assembly's folder, under stubs.
        Dim server = Path.Combine(Path.GetDirectoryName(GetType(UpdateTests).Assembly.Location), "..", "..", "..", "..", "stubs", "server.py")
        Dim serving = Process.Start(New ProcessStartInfo("python3", String.Format("""{0}"" ""{1}"" {2}", server, folder, port)) With {.UseShellExecute = False})
        ' The download test reads its address from this setting, so it now points at the local
        ' server.
        update.My.Settings.Item("DownloadUrl") = "http://127.0.0.1:" & port & "/1.rar"
        ' Polls up to 100 times, 50 ms apart, until the server accepts a connection. If it never
        ' does, the method goes on and the download fails.
        For tries = 1 To 100
            Try
                Using client As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(50)
            End Try
        Next
        Return serving
    End Function

    Private Shared Function FreePort() As Integer
        ' Port 0 makes the system pick an unused port, which is freed again by Stop.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    ''' <summary>Presses bpup's Button2 with a test.rar of the given start, and returns what the file holds then.</summary>
    Private Function DownloadTest(ByVal content As Byte(), ByVal start As Byte()) As Byte()
        If start IsNot Nothing Then IO.File.WriteAllBytes("test.rar", start)
        Dim serving = Serve(content)
        Try
            Ui.Run(Sub()
                       Dim window = update.My.MyProject.Forms.bpup
                       Dim progress = update.My.MyProject.Forms.Form3
                       window.Show()
                       window.Button2.PerformClick()
                       ' After the click returns, the progress form must show the full length and
                       ' a full bar.
                       Assert.Equal(CStr(content.Length), progress.Label1.Text)
                       Assert.Equal(content.Length, progress.ProgressBar1.Value)
                       Assert.Equal(progress.ProgressBar1.Maximum, progress.ProgressBar1.Value)
                   End Sub)
        Finally
            ' Kill sits in Finally so the server ends even when an assertion inside Ui.Run fails.
            serving.Kill()
        End Try
        ' Exactly one message box must have opened during the run.
        Assert.Equal({"下载环境测试通过，如有需要请提交诊断报告。"}, Ui.Messages)
        Return IO.File.ReadAllBytes("test.rar")
    End Function

    Private Shared Function Content() As Byte()
        Dim bytes(299999) As Byte
        ' Seed 7 makes every call return the same 300000 bytes, so two calls compare equal.
        Call New Random(7).NextBytes(bytes)
        Return bytes
    End Function

    <Fact>
    Sub DownloadTestFetchesTheServedFile()
        Assert.Equal(Content(), DownloadTest(Content(), Nothing))
    End Sub

    ''' <summary>A partial test.rar of zeros keeps them, so the download went on from its length.</summary>
    <Fact>
    Sub DownloadTestContinuesAPartialFile()
        Dim zeros(99999) As Byte
        ' Expected file: 100000 zeros followed by the served bytes from offset 100000 on, 300000
        ' bytes in all.
        Assert.Equal(zeros.Concat(Content().Skip(zeros.Length)), DownloadTest(Content(), zeros))
    End Sub

    <Fact>
    Sub AnUnreachableAddressIsLoggedToTestTxt()
        ' The port is free after FreePort stops listening, so nothing answers there.
        update.My.Settings.Item("DownloadUrl") = "http://127.0.0.1:" & FreePort() & "/1.rar"
        ' True only when Test.txt exists and holds every given report.
        Dim logged = Function(reports As String()) IO.File.Exists("Test.txt") AndAlso reports.All(Function(report) IO.File.ReadAllText("Test.txt").Contains(report))
        Ui.Run(Sub()
                   update.My.MyProject.Forms.bpup.Show()
                   update.My.MyProject.Forms.bpup.Button2.PerformClick()
               End Sub,
               Sub(dialog)
                   ' The timer offers each open dialog on every tick. A dialog is closed only
                   ' after its reports are logged: Form4 waits for report 2, any other dialog for
                   ' reports 3 and 4.
                   If logged(If(TypeOf dialog Is update.Form4, {"错误报告2"}, {"错误报告3", "错误报告4"})) Then dialog.Close()
               End Sub)
        Assert.True(logged({"错误报告2", "错误报告3", "错误报告4"}))
    End Sub
End Class
