Public Class Form5

    ''' <summary>
    ''' Fills bpup.ListView1 from the update list in bpup.TextBox1, one row per entry, and then
    ''' closes. Under On Error Resume Next a failing statement is skipped and the next one runs.
    ''' </summary>
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next  '忽略所有错误
        Dim FM2011installkey As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "Path", "Default Value")
        Dim onlineversion As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "bpversion", "Default Value")
        Dim onlineinfo As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Sports Interactive Ltd\Installs\FM2011", "bpinfo", "Default Value")
        On Error Resume Next  '忽略所有错误
        ' GetValue returns Nothing when the key is missing and the given default when only the
        ' value is missing, so both count as unset. The value is read back after writing it.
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

        Dim bpupcontectdes_list As Object = bpup.TextBox1.Text
        Dim file1 = bpupcontectdes_list
        Dim file0 As Object
        Dim file2
        Dim file3
        Dim xitems As Object
        Dim file4 As Object
        Dim file5 As Object
        Dim file6 As Object
        Dim file7 As Object
        Dim file8 As Object
        Dim file9 As Object
        Dim file10 As Object
        Dim file11 As Object
        Dim file12 As Object
        Dim file13 As Object
        Dim file14 As Object
        Dim file15 As Object
        Dim file16 As Object
        Dim file19 As Object
        Dim file20 As Object
        Dim file22 As String
        Dim file14_1 As Object
        Dim file18_1 As Object
        Dim file18_2 As Object
        Dim file18_3 As Object
        Dim file22_1 As Object
        Dim file22_2 As Object


        ' Quotes are stripped so that filename="a.dat" yields a.dat.
        file0 = Replace(file1, ChrW(34), "", 1, -1, CompareMethod.Binary) '将所有ChrW(34)(双引号）替换为空
        ' Text comparison makes the marker case-insensitive. Part 0 is the text before the first
        ' entry.
        file2 = Split(file0, "file id=", -1, CompareMethod.Text) '将文本根据"file id="分行
        ' The list is cleared first so that running again does not duplicate rows.
        bpup.ListView1.Items.Clear()
        Dim file23 As Object
        Dim file24 As String
        Dim file25 As String
        Dim file26 As String
        Dim file27 As String
        Dim file27_2 As Object
        Dim file27_3 As Object
        Dim file28 As Object
        Dim file29 As String
        Dim file30 As String
        Dim file31 As String
        Dim file32 As String
        Dim file33 As Boolean
        Dim file34 As String
        ' Example: a header followed by two entries splits into three parts, so the loop visits 1
        ' and 2.
        For xitems = 1 To UBound(file2, 1)
            Err.Clear()
            file3 = CStr(xitems)
            My.Application.DoEvents()

            file23 = Split(file0, "file id=", -1, CompareMethod.Text)
            ' Each split works on the remainder after the previous marker, so the attributes must
            ' appear in exactly this order, with gtime last before "/>".
            file4 = Split(file23(file3), "forceoverwrite=", -1, CompareMethod.Text)
            file6 = Trim(file4(0))
            file5 = Split(file4(1), "filename=", -1, CompareMethod.Text)
            file7 = Trim(file5(0))
            file8 = Split(file5(1), "size=", -1, CompareMethod.Text)
            file9 = Trim(file8(0))
            file10 = Split(file8(1), "url=", -1, CompareMethod.Text)
            file11 = Trim(file10(0))
            file12 = Split(file10(1), "targetdir=", -1, CompareMethod.Text)
            file13 = Trim(file12(0))
            file14 = Split(file12(1), "dbpath=", -1, CompareMethod.Text)
            file15 = Trim(file14(0))
            file14_1 = Split(file14(1), "rarname=", -1, CompareMethod.Text)
            file16 = Trim(file14_1(0))
            file18_1 = Split(file14_1(1), "url1=", -1, CompareMethod.Text)
            file18_2 = Trim(file18_1(0))
            file18_3 = Split(file18_1(1), "url2=", -1, CompareMethod.Text)
            file19 = Trim(file18_3(0))
            file22_1 = Split(file18_3(1), "gtime=", -1, CompareMethod.Text)
            file20 = Trim(file18_3(0))
            file22_2 = Split(file22_1(1), "/>", -1, CompareMethod.Text)
            file22 = Trim(file22_2(0))
            ' Separators are removed from both times before they are compared as strings. Example:
            ' "2011/3/5 14:02:09" becomes "201135140209". The local time is converted with the
            ' current culture's date format, so gtime must use that same format.
            file24 = Replace(file22, "/", "", 1, -1, CompareMethod.Binary)
            file25 = Replace(file24, "-", "", 1, -1, CompareMethod.Binary)
            file26 = Replace(file25, ":", "", 1, -1, CompareMethod.Binary)
            file27 = Replace(file26, " ", "", 1, -1, CompareMethod.Binary)

            ' Empty list text adds no rows, and neither does an entry that failed to split above,
            ' whose values would be the previous entry's.
            If bpupcontectdes_list <> Nothing And Err.Number = 0 Then

                File27_2 = "\Sports Interactive\Football Manager 2011"

                ' Paths are joined without adding separators. Example: targetdir=mydoc,
                ' dbpath=\data\ and filename=a.dat give Documents\Sports Interactive\Football
                ' Manager 2011\data\a.dat. Any other targetdir is appended to the install path,
                ' and dbpath is then unused.
                If file15 = "mydoc" Then
                    File27_3 = (Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + File27_2 + file16)
                ElseIf file15 = "appdata" Then
                    File27_3 = (Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + File27_2 + file16)
                Else
                    File27_3 = FM2011installkey + file15
                End If


                File28 = File27_3 & file9

                file33 = My.Computer.FileSystem.FileExists(File28)

                If file33 = True Then
                    file29 = My.Computer.FileSystem.GetFileInfo(File28).LastWriteTime
                    file30 = Replace(file29, "/", "", 1, -1, CompareMethod.Binary)
                    file31 = Replace(file30, "-", "", 1, -1, CompareMethod.Binary)
                    file32 = Replace(file31, ":", "", 1, -1, CompareMethod.Binary)
                    file34 = Replace(file32, " ", "", 1, -1, CompareMethod.Binary)
                    If file27 = file34 Then
                        With bpup.ListView1
                            Dim Test As ListViewItem = bpup.ListView1.Items.Add(file9)
                            Test.SubItems.Add("修改时间相同")
                            Test.SubItems.Add("不需要更新")
                            My.Application.DoEvents()
                        End With
                    Else
                        With bpup.ListView1
                            Dim Test As ListViewItem = bpup.ListView1.Items.Add(file9)
                            Test.SubItems.Add("修改时间不同")
                            Test.SubItems.Add("需要更新")
                            My.Application.DoEvents()
                        End With
                    End If
                Else
                    ' A missing local file is listed the same way as a changed one.
                    With bpup.ListView1
                        Dim Test As ListViewItem = bpup.ListView1.Items.Add(file9)
                        Test.SubItems.Add("修改时间不同")
                        Test.SubItems.Add("需要更新")
                        My.Application.DoEvents()
                    End With
                End If
                My.Application.DoEvents()

            End If
            ' These labels are set inside the loop, so with no entries they keep their previous
            ' text.
            bpup.Label6.Text = onlineversion
            bpup.Label11.Text = onlineinfo

        Next
        Me.Close()


    End Sub
End Class
