''' <summary>
''' Compares a list of update entries, held as attribute text in bpup.TextBox1, against files on
''' disk, and fills bpup.ListView1 with one row per entry saying whether an update is needed. It
''' first reads an install path and two version and info values from a fixed registry key, seeding
''' the latter two with defaults when they are missing, and shows them in bpup's labels. Each entry
''' is cut apart by splitting on attribute names in a fixed order. The local path is built from
''' targetdir, dbpath and filename, and the file's last-write time is compared with the entry's
''' gtime after both lose their separators. On Error Resume Next lets any failing step continue, and
''' Err.Number decides whether a row is added.
''' </summary>
Public Class Form5

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next  '忽略所有错误
        ' GetValue returns the third argument when the value name is absent and Nothing when the
        ' key itself is absent, so both cases are tested below.
        Dim FM2011installpath As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "Path", "Default Value")
        Dim onlineversion As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "bpversion", "Default Value")
        Dim onlineinfo As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "bpinfo", "Default Value")
        On Error Resume Next  '忽略所有错误
        ' The fixed number is written and then read back, so the label shows what is actually
        ' stored; if the write fails, the old value stays.
        If onlineversion = Nothing Or onlineversion = "Default Value" Then
            '如果onlineversion为空，则令其赋任意整数
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "bpversion", "20081028")
            onlineversion = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "bpversion", "Default Value")
        End If
        On Error Resume Next  '忽略所有错误
        If onlineinfo = Nothing Or onlineinfo = "Default Value" Then
            '如果onlineinfo为空，则令其赋默认信息
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "bpinfo", "默认信息")
            onlineinfo = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "bpinfo", "Default Value")
        End If

        Dim content As Object = bpup.TextBox1.Text
        Dim content_rep As Object
        Dim content_splitfile
        Dim entry_no As Object
        Dim content_forceoverwrite As Object
        Dim content_filename As Object
        Dim id As Object
        Dim foverwrite As Object
        Dim content_size As Object
        Dim filename As Object
        Dim content_url As Object
        Dim fsize As Object
        Dim content_targetdir As Object
        Dim filesrc As Object
        Dim content_dbpath As Object
        Dim targetdir As Object
        Dim dbpath As Object
        Dim url1 As Object
        Dim url2 As Object
        Dim gtime As String
        Dim content_rarname As Object
        Dim content_url1 As Object
        Dim rarname As Object
        Dim content_url2 As Object
        Dim content_gtime As Object
        Dim content_end As Object


        ' Quotes are removed so values come out bare: filename="a.dat" becomes filename=a.dat.
        content_rep = Replace(content, ChrW(34), "", 1, -1, CompareMethod.Binary) '将所有ChrW(34)(双引号）替换为空
        ' Piece 0 is the text before the first entry, so the loop starts at 1; with no entry
        ' UBound is 0 and the body never runs.
        content_splitfile = Split(content_rep, "file id=", -1, CompareMethod.Text) '将文本根据"file id="分行
        bpup.ListView1.Items.Clear()
        Dim gtime_noslash As String
        Dim gtime_nodash As String
        Dim gtime_nocolon As String
        Dim gtime_digits As String
        Dim game_dir As Object
        Dim file_dir As Object
        Dim file_path As Object
        Dim mtime As String
        Dim mtime_noslash As String
        Dim mtime_nodash As String
        Dim mtime_nocolon As String
        Dim file_exists As Boolean
        Dim mtime_digits As String
        For entry_no = 1 To UBound(content_splitfile, 1)
            Err.Clear()
            My.Application.DoEvents()

            ' Each split cuts the rest at the next attribute: piece 0 is the previous attribute's
            ' value and piece 1 carries on. The order must be forceoverwrite, filename, size, url,
            ' targetdir, dbpath, rarname, url1, url2, gtime, then "/>". A missing name leaves one
            ' piece, and indexing (1) raises, which sets Err.
            content_forceoverwrite = Split(content_splitfile(entry_no), "forceoverwrite=", -1, CompareMethod.Text)
            id = Trim(content_forceoverwrite(0))
            content_filename = Split(content_forceoverwrite(1), "filename=", -1, CompareMethod.Text)
            foverwrite = Trim(content_filename(0))
            content_size = Split(content_filename(1), "size=", -1, CompareMethod.Text)
            filename = Trim(content_size(0))
            content_url = Split(content_size(1), "url=", -1, CompareMethod.Text)
            fsize = Trim(content_url(0))
            content_targetdir = Split(content_url(1), "targetdir=", -1, CompareMethod.Text)
            filesrc = Trim(content_targetdir(0))
            content_dbpath = Split(content_targetdir(1), "dbpath=", -1, CompareMethod.Text)
            targetdir = Trim(content_dbpath(0))
            content_rarname = Split(content_dbpath(1), "rarname=", -1, CompareMethod.Text)
            dbpath = Trim(content_rarname(0))
            content_url1 = Split(content_rarname(1), "url1=", -1, CompareMethod.Text)
            rarname = Trim(content_url1(0))
            content_url2 = Split(content_url1(1), "url2=", -1, CompareMethod.Text)
            url1 = Trim(content_url2(0))
            content_gtime = Split(content_url2(1), "gtime=", -1, CompareMethod.Text)
            url2 = Trim(content_gtime(0))
            content_end = Split(content_gtime(1), "/>", -1, CompareMethod.Text)
            gtime = Trim(content_end(0))
            ' gtime keeps only its digits and other characters: "2011/03/05 14:20:00" becomes
            ' "20110305142000".
            gtime_noslash = Replace(gtime, "/", "", 1, -1, CompareMethod.Binary)
            gtime_nodash = Replace(gtime_noslash, "-", "", 1, -1, CompareMethod.Binary)
            gtime_nocolon = Replace(gtime_nodash, ":", "", 1, -1, CompareMethod.Binary)
            gtime_digits = Replace(gtime_nocolon, " ", "", 1, -1, CompareMethod.Binary)

            ' Empty list text adds no rows, and neither does an entry that failed to split above,
            ' whose values would be the previous entry's.
            If content <> Nothing And Err.Number = 0 Then

                game_dir = "\Sports Interactive\Football Manager 2011"

                ' "mydoc" and "appdata" select a user folder plus the fixed game subfolder and
                ' dbpath; any other value is appended to the registry install path. Joining is
                ' plain concatenation, so the values must supply their own backslashes, including
                ' the one before filename.
                If targetdir = "mydoc" Then
                    file_dir = (Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + game_dir + dbpath)
                ElseIf targetdir = "appdata" Then
                    file_dir = (Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + game_dir + dbpath)
                Else
                    file_dir = FM2011installpath + targetdir
                End If


                file_path = file_dir & filename

                file_exists = My.Computer.FileSystem.FileExists(file_path)

                If file_exists = True Then
                    ' The Date is turned into text in the machine's current format, so a match
                    ' needs gtime in that same format: "2011/3/5 14:20:00" strips to
                    ' "201135142000", which differs from "20110305142000".
                    mtime = My.Computer.FileSystem.GetFileInfo(file_path).LastWriteTime
                    mtime_noslash = Replace(mtime, "/", "", 1, -1, CompareMethod.Binary)
                    mtime_nodash = Replace(mtime_noslash, "-", "", 1, -1, CompareMethod.Binary)
                    mtime_nocolon = Replace(mtime_nodash, ":", "", 1, -1, CompareMethod.Binary)
                    mtime_digits = Replace(mtime_nocolon, " ", "", 1, -1, CompareMethod.Binary)
                    ' Equal digit strings mark the file as current; any difference marks it for
                    ' update.
                    If gtime_digits = mtime_digits Then
                        With bpup.ListView1
                            Dim row As ListViewItem = bpup.ListView1.Items.Add(filename)
                            row.SubItems.Add("修改时间相同")
                            row.SubItems.Add("不需要更新")
                            My.Application.DoEvents()
                        End With
                    Else
                        With bpup.ListView1
                            Dim row As ListViewItem = bpup.ListView1.Items.Add(filename)
                            row.SubItems.Add("修改时间不同")
                            row.SubItems.Add("需要更新")
                            My.Application.DoEvents()
                        End With
                    End If
                Else
                    ' A file that is not on disk is listed the same way as one whose time differs.
                    With bpup.ListView1
                        Dim row As ListViewItem = bpup.ListView1.Items.Add(filename)
                        row.SubItems.Add("修改时间不同")
                        row.SubItems.Add("需要更新")
                        My.Application.DoEvents()
                    End With
                End If
                My.Application.DoEvents()

            End If
            ' The labels are set on each pass, so they stay unchanged when the list has no
            ' entries.
            bpup.Label6.Text = onlineversion
            bpup.Label11.Text = onlineinfo

        Next
        ' The form closes once all entries are processed; any error along the way is skipped.
        Me.Close()


    End Sub
End Class
