Option Compare Text

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the colour skin file and paints sixteen text boxes with its colours. Every failure
    ''' (missing file, missing key, bad number) ends in the single Catch, which only shows the
    ''' restore-default message.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Timer1 is started before the file is read, so it runs even when parsing fails.
            Timer1.Start()

            ' Personal is the user's Documents folder, and the rest of the path below is fixed.
            Dim lujing As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Dim file3 As String = lujing + "\Sports Interactive\Football Manager 2008\settings\"
            Dim textfile3 As String = file3 + "fm colours.xml"
            Dim fri As String = textfile3
            Dim sr As String
            sr = My.Computer.FileSystem.ReadAllText(fri, System.Text.Encoding.Default)
            Dim tihuan As String
            ' Stripping quotes, angle brackets and line breaks flattens each tag into text such as
            ' "low attribute red=231 green=40 blue=35/", so plain Split calls can cut out every
            ' value. Only CRLF (vbNewLine) is removed, so a bare LF stays in the text.
            tihuan = Replace(sr, """", "")
            Dim tihuan2 As String
            tihuan2 = Replace(tihuan, "<", "")

            Dim tihuan3 As String
            tihuan3 = Replace(tihuan2, ">", "")

            Dim tihuan4 As String
            tihuan4 = Replace(tihuan3, vbNewLine, "")


            ' Split(...)(1) is the text after the first occurrence of the key. If the key is
            ' absent the array has one element, and indexing (1) throws into the Catch. Under
            ' Option Compare Text these Split and Replace calls ignore case.
            Dim low As String = Split(tihuan4, "low attribute")(1) '获取low
            ' The "/" of the self-closing tag ends the entry, so the part before it holds only
            ' this colour's attributes, e.g. "red=231 green=40 blue=35".
            Dim fencidiyi As String = Trim(Split(low, "/")(0)) '获取red=231 green=40 blue=35




            ' Each channel is the text between its key and the next one: red runs from "red=" to
            ' "green=", green from "green=" to "blue=", and blue comes after "blue=". This depends
            ' on the attributes appearing in that order.
            Dim hongse1 As String = Split(fencidiyi, "red=")(1) '获取231 green=40 blue=35

            Dim hongsejieguozuihou2 As String = Trim(Split(hongse1, "green=")(0))  '获取231

            Dim luse1 As String = Split(fencidiyi, "green=")(1) '获取40 blue=35

            Dim luse2 As String = Split(luse1, "blue=")(0) '获取40
            Dim luxe3 As String = Trim(luse2)
            Dim lanse1 As String = Split(fencidiyi, "blue=")(1) '获取35 
            Dim lanse2 As String = Split(lanse1, "/")(0) '获取35
            Dim lanse3 As String = Trim(lanse2)


            Dim normal As String = Split(tihuan4, "normal attribute")(1) '获取normal
            Dim fencidier As String = Trim(Split(normal, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse11 As String = Split(fencidier, "red=")(1) '获取231 green=40 blue=35 
            Dim hongsejieguozuihou3 As String = Trim(Split(hongse11, "green=")(0))  '获取231

            Dim luse111 As String = Split(fencidier, "green=")(1) '获取40 blue=35

            Dim luse222 As String = Split(luse111, "blue=")(0) '获取40
            Dim luse333 As String = Trim(luse222)
            Dim lanse111 As String = Split(fencidier, "blue=")(1) '获取35 
            Dim lanse222 As String = Split(lanse111, "/")(0) '获取35
            Dim lanse333 As String = Trim(lanse222)
            Dim good As String = Split(tihuan4, "good attribute")(1) '获取good
            Dim fencidisan As String = Trim(Split(good, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse111 As String = Split(fencidisan, "red=")(1) '获取231 green=40 blue=35
            Dim hongsejieguozuihou4 As String = Trim(Split(hongse111, "green=")(0))  '获取231

            Dim luse1111 As String = Split(fencidisan, "green=")(1) '获取40 blue=35

            Dim luse2222 As String = Split(luse1111, "blue=")(0) '获取40
            Dim luse3333 As String = Trim(luse2222)
            Dim lanse1111 As String = Split(fencidisan, "blue=")(1) '获取35 
            Dim lanse2222 As String = Split(lanse1111, "/")(0) '获取35
            Dim lanse3333 As String = Trim(lanse2222)
            Dim excellent As String = Split(tihuan4, "excellent attribute")(1) '获取excellent
            Dim fencidisi As String = Trim(Split(excellent, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse1111 As String = Split(fencidisi, "red=")(1) '获取231 green=40 blue=35
            Dim hongsejieguozuihou5 As String = Trim(Split(hongse1111, "green=")(0))  '获取231

            Dim luse11111 As String = Split(fencidisi, "green=")(1) '获取40 blue=35

            Dim luse22222 As String = Split(luse11111, "blue=")(0) '获取40
            Dim luse33333 As String = Trim(luse22222)
            Dim lanse11111 As String = Split(fencidisi, "blue=")(1) '获取35 
            Dim lanse22222 As String = Split(lanse11111, "/")(0) '获取35
            Dim lanse33333 As String = Trim(lanse22222)
            ' "special attribute" is also the start of "special attribute label", so the match
            ' skips a name followed by " label".
            Dim special As String = System.Text.RegularExpressions.Regex.Split(tihuan4, "special attribute(?! label)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)(1) '获取special
            Dim fencidiwu As String = Trim(Split(special, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse11111 As String = Split(fencidiwu, "red=")(1) '获取231 green=40 blue=35
            Dim hongsejieguozuihou6 As String = Trim(Split(hongse11111, "green=")(0))  '获取231

            Dim luse111111 As String = Split(fencidiwu, "green=")(1) '获取40 blue=35

            Dim luse222222 As String = Split(luse111111, "blue=")(0) '获取40
            Dim luse333333 As String = Trim(luse222222)
            Dim lanse111111 As String = Split(fencidiwu, "blue=")(1) '获取35 
            Dim lanse222222 As String = Split(lanse111111, "/")(0) '获取35
            Dim lanse333333 As String = Trim(lanse222222)
            ' "attribute label" also stands inside "special attribute label", so the match skips
            ' a name that follows "special ".
            Dim label As String = System.Text.RegularExpressions.Regex.Split(tihuan4, "(?<!special )attribute label", System.Text.RegularExpressions.RegexOptions.IgnoreCase)(1) '获取label
            Dim fencidi6 As String = Trim(Split(label, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse111111 As String = Split(fencidi6, "red=")(1) '获取231 green=40 blue=35   
            Dim hongsejieguozuihou7 As String = Trim(Split(hongse111111, "green=")(0))  '获取231

            Dim luse1111111 As String = Split(fencidi6, "green=")(1) '获取40 blue=35

            Dim luse2222222 As String = Split(luse1111111, "blue=")(0) '获取40
            Dim luse3333333 As String = Trim(luse2222222)
            Dim lanse1111111 As String = Split(fencidi6, "blue=")(1) '获取35 
            Dim lanse2222222 As String = Split(lanse1111111, "/")(0) '获取35
            Dim lanse3333333 As String = Trim(lanse2222222)
            Dim specialabel As String = Split(tihuan4, "special attribute label")(1) '获取special label
            Dim fencidi7 As String = Trim(Split(specialabel, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse1111111 As String = Split(fencidi7, "red=")(1) '获取231 green=40 blue=35
            Dim hongsejieguozuihou8 As String = Trim(Split(hongse1111111, "green=")(0))  '获取231

            Dim luse11111111 As String = Split(fencidi7, "green=")(1) '获取40 blue=35
            Dim luse22222222 As String = Split(luse11111111, "blue=")(0) '获取40
            Dim luse33333333 As String = Trim(luse22222222)
            Dim lanse11111111 As String = Split(fencidi7, "blue=")(1) '获取35 
            Dim lanse22222222 As String = Split(lanse11111111, "/")(0) '获取35
            Dim lanse33333333 As String = Trim(lanse22222222)
            Dim profile As String = Split(tihuan4, "profile extra text")(1) '获取profileextra text
            Dim fencidi8 As String = Trim(Split(profile, "/")(0)) '获取red=231 green=40 blue=35




            Dim hongse11111111 As String = Split(fencidi8, "red=")(1) '获取231 green=40 blue=35   
            Dim hongsejieguozuihou9 As String = Trim(Split(hongse11111111, "green=")(0))  '获取231

            Dim luse111111111 As String = Split(fencidi8, "green=")(1) '获取40 blue=35

            Dim luse222222222 As String = Split(luse111111111, "blue=")(0) '获取40
            Dim luse333333333 As String = Trim(luse222222222)
            Dim lanse111111111 As String = Split(fencidi8, "blue=")(1) '获取35 
            Dim lanse222222222 As String = Split(lanse111111111, "/")(0) '获取35
            Dim lanse333333333 As String = Trim(lanse222222222)
            Dim virtual As String = Split(tihuan4, "virtual player")(1) '获取virtualplayer
            Dim fencidibie1 As String = Trim(Split(virtual, "/")(0)) '获取red=231 green=40 blue=35    
            Dim hongse12 As String = Split(fencidibie1, "red=")(1) '获取231 green=40 blue=35   
            Dim hongsejieguozuihou13 As String = Trim(Split(hongse12, "green=")(0))  '获取231

            Dim luse13 As String = Split(fencidibie1, "green=")(1) '获取40 blue=35 

            Dim luse21 As String = Split(luse13, "blue=")(0) '获取40
            Dim luse31 As String = Trim(luse21)
            Dim lanse13 As String = Split(fencidibie1, "blue=")(1) '获取35 
            ' This entry has alpha after blue, so blue ends at "alpha=" rather than at the end of
            ' the entry.
            Dim lanse21 As String = Split(lanse13, "alpha=")(0) '获取35
            Dim lanse31 As String = Trim(lanse21)




            ' Alpha is everything after "alpha=" up to the "/".
            Dim alpha11 As String = Split(fencidibie1, "alpha=")(1) '获取alpha
            Dim fencidibie2 As String = Trim(alpha11)

            Dim loanout As String = Split(tihuan4, "loan out")(1) '获取loanout
            Dim fencidi1 As String = Trim(Split(loanout, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse4 As String = Split(fencidi1, "red=")(1) '获取231 green=40 blue=35   
            Dim hongsejieguozuihou As String = Trim(Split(hongse4, "green=")(0))  '获取231

            Dim luse4 As String = Split(fencidi1, "green=")(1) '获取40 blue=35 

            Dim luse5 As String = Split(luse4, "blue=")(0) '获取40
            Dim luse3 As String = Trim(luse5)
            Dim lanse4 As String = Split(fencidi1, "blue=")(1) '获取35 
            ' As with virtual player, blue ends at "alpha=" here.
            Dim lanse5 As String = Split(lanse4, "alpha=")(0) '获取35
            Dim lanse10 As String = Trim(lanse5)

            Dim alpha As String = Split(fencidi1, "alpha=")(1) '获取alpha
            Dim fencidi2 As String = Trim(alpha)

            Dim loanin As String = Split(tihuan4, "loan in")(1) '获取loanin
            Dim fencidi3 As String = Trim(Split(loanin, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse2 As String = Split(fencidi3, "red=")(1) '获取231 green=40 blue=35
            Dim hongsejieguozuihou1 As String = Trim(Split(hongse2, "green=")(0))  '获取231

            Dim luse6 As String = Split(fencidi3, "green=")(1) '获取40 blue=35

            Dim luse7 As String = Split(luse6, "blue=")(0) '获取40
            Dim luse8 As String = Trim(luse7)
            Dim lanse6 As String = Split(fencidi3, "blue=")(1) '获取35 
            Dim lanse7 As String = Split(lanse6, "/")(0) '获取35
            Dim lanse8 As String = Trim(lanse7)

            Dim coownin As String = Split(tihuan4, "co own in")(1) '获取coownin
            Dim fencidi45 As String = Trim(Split(coownin, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse46 As String = Split(fencidi45, "red=")(1) '获取231 green=40 blue=35   
            Dim hongsejieguozuihou25 As String = Trim(Split(hongse46, "green=")(0))  '获取231

            Dim luse47 As String = Split(fencidi45, "green=")(1) '获取40 blue=35

            Dim luse51 As String = Split(luse47, "blue=")(0) '获取40
            Dim luse52 As String = Trim(luse51)
            Dim lanse49 As String = Split(fencidi45, "blue=")(1) '获取35 
            Dim lanse51 As String = Split(lanse49, "/")(0) '获取35
            Dim lanse52 As String = Trim(lanse51)

            Dim coownout As String = Split(tihuan4, "co own out")(1) '获取coownout
            Dim fencidi48 As String = Trim(Split(coownout, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse49 As String = Split(fencidi48, "red=")(1) '获取231 green=40 blue=35   
            Dim hongsejieguozuihou28 As String = Trim(Split(hongse49, "green=")(0))  '获取231

            Dim luse56 As String = Split(fencidi48, "green=")(1) '获取40 blue=35

            Dim luse57 As String = Split(luse56, "blue=")(0) '获取40
            Dim luse59 As String = Trim(luse57)
            Dim lanse55 As String = Split(fencidi48, "blue=")(1) '获取35 
            ' Blue ends at "alpha=" because this entry carries alpha.
            Dim lanse57 As String = Split(lanse55, "alpha=")(0) '获取35
            Dim lanse59 As String = Trim(lanse57)

            Dim alpha51 As String = Split(fencidi48, "alpha=")(1) '获取alpha
            Dim fencidi49 As String = Trim(alpha51)

            Dim trialin As String = Split(tihuan4, "trial in")(1) '获取trialin
            Dim fencidi5 As String = Trim(Split(trialin, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse3 As String = Split(fencidi5, "red=")(1) '获取231 green=40 blue=35   
            Dim hongsejieguozuihou10 As String = Trim(Split(hongse3, "green=")(0))  '获取231


            Dim luse9 As String = Split(fencidi5, "green=")(1) '获取40 blue=35

            Dim luse11 As String = Split(luse9, "blue=")(0) '获取40
            Dim luse12 As String = Trim(luse11)
            Dim lanse9 As String = Split(fencidi5, "blue=")(1) '获取35 
            Dim lanse11 As String = Split(lanse9, "/")(0) '获取35
            Dim lanse12 As String = Trim(lanse11)

            Dim trialout As String = Split(tihuan4, "trial out")(1) '获取trialout
            Dim fencidi10 As String = Trim(Split(trialout, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse1010 As String = Split(fencidi10, "red=")(1) '获取231 green=40 blue=35   
            Dim hongsejieguozuihou101 As String = Trim(Split(hongse1010, "green=")(0))  '获取231

            Dim luse1011 As String = Split(fencidi10, "green=")(1) '获取40 blue=35

            Dim luse1012 As String = Split(luse1011, "blue=")(0) '获取40
            Dim luse1013 As String = Trim(luse1012)
            Dim lanse1014 As String = Split(fencidi10, "blue=")(1) '获取35 
            ' Blue ends at "alpha=" because this entry carries alpha.
            Dim lanse1015 As String = Split(lanse1014, "alpha=")(0) '获取35
            Dim lanse1016 As String = Trim(lanse1015)

            Dim alpha109 As String = Split(fencidi10, "alpha=")(1) '获取alpha
            Dim fencidi1011 As String = Trim(alpha109)

            Dim shortlisted As String = Split(tihuan4, "shortlisted")(1) '获取shortlisted
            Dim fencidi50 As String = Trim(Split(shortlisted, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse51 As String = Split(fencidi50, "red=")(1) '获取231 green=40 blue=35   
            Dim hongsejieguozuihou52 As String = Trim(Split(hongse51, "green=")(0))  '获取231

            Dim luse53 As String = Split(fencidi50, "green=")(1) '获取40 blue=35

            Dim luse54 As String = Split(luse53, "blue=")(0) '获取40
            Dim luse55 As String = Trim(luse54)
            Dim lanse56 As String = Split(fencidi50, "blue=")(1) '获取35 
            Dim lanse60 As String = Split(lanse56, "/")(0) '获取35
            Dim lanse58 As String = Trim(lanse60)

            ' Joins the channels as "r,g,b", e.g. "231,40,35". The box order differs from the
            ' parse order: TextBox1 to TextBox3 get normal, good and excellent, and TextBox4 gets
            ' low. The remaining boxes follow the file order from special attribute to
            ' shortlisted.
            Dim zuihou9 As String = hongsejieguozuihou3 & "," & luse333 & "," & lanse333
            Dim zuihou10 As String = hongsejieguozuihou4 & "," & luse3333 & "," & lanse3333
            Dim zuihou11 As String = hongsejieguozuihou5 & "," & luse33333 & "," & lanse33333
            Dim zuihou12 As String = hongsejieguozuihou2 & "," & luxe3 & "," & lanse3
            Dim zuihou13 As String = hongsejieguozuihou6 & "," & luse333333 & "," & lanse333333
            Dim zuihou14 As String = hongsejieguozuihou7 & "," & luse3333333 & "," & lanse3333333
            Dim zuihou15 As String = hongsejieguozuihou8 & "," & luse33333333 & "," & lanse33333333
            Dim zuihou16 As String = hongsejieguozuihou9 & "," & luse333333333 & "," & lanse333333333
            Dim zuihou17 As String = hongsejieguozuihou13 & "," & luse31 & "," & lanse31
            Dim zuihou18 As String = hongsejieguozuihou & "," & luse3 & "," & lanse10
            Dim zuihou19 As String = hongsejieguozuihou1 & "," & luse8 & "," & lanse8
            Dim zuihou20 As String = hongsejieguozuihou25 & "," & luse52 & "," & lanse52
            Dim zuihou21 As String = hongsejieguozuihou28 & "," & luse59 & "," & lanse59
            Dim zuihou22 As String = hongsejieguozuihou10 & "," & luse12 & "," & lanse12
            Dim zuihou23 As String = hongsejieguozuihou101 & "," & luse1013 & "," & lanse1016
            Dim zuihou24 As String = hongsejieguozuihou52 & "," & luse55 & "," & lanse58

            ' The colour converter reads "231,40,35" as red, green, blue. It is asked to use the
            ' invariant culture, whose list separator is the comma used above, and a value outside
            ' 0 to 255 or a non-number throws. All key lookups finish before this point, so a
            ' missing key leaves every box unchanged. A bad value here can leave the earlier boxes
            ' already coloured.
            TextBox1.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou9)
            TextBox2.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou10)
            TextBox3.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou11)
            TextBox4.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou12)
            TextBox5.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou13)
            TextBox6.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou14)
            TextBox7.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou15)
            TextBox8.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou16)
            TextBox9.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou17)
            TextBox10.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou18)
            TextBox11.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou19)
            TextBox12.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou20)
            TextBox13.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou21)
            TextBox14.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou22)
            TextBox15.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou23)
            TextBox16.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou24)
        Catch ex As Exception
            ' The same message covers a missing file, a missing key and a bad colour value, and
            ' the exception detail is not shown.
            MsgBox("无法识别的皮肤文件,如果有修改的必要请恢复FM默认的皮肤。")

        End Try


    End Sub
End Class
