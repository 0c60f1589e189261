' Loads sixteen colour settings from a text settings file under the user's Documents folder and
' shows each one as the background colour of a text box when the form opens. The Load handler
' reads the whole file and strips quote marks, angle brackets and CR LF pairs, so each entry
' becomes a flat run such as "red=231 green=40 blue=35" followed by a slash. For each of sixteen
' fixed entry names it takes the text after the name, cuts it at the next slash, and pulls out the
' red, green and blue numbers. It joins them as "r,g,b" and converts that to a Color. Option
' Compare Text makes the VB Split and Replace calls match names without regard to case, like the
' IgnoreCase flag on the two regex splits. Any failure along the way lands in one Catch that shows
' a message box.
Option Compare Text

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The timer is started before anything that can throw, so it runs whether or not the
            ' colour file is read and parsed.
            Timer1.Start()

            ' SpecialFolder.Personal resolves to the current user's Documents folder, with no
            ' trailing backslash, so the next line adds one.
            Dim lujing As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            ' The folder string ends with a backslash, so the file name below is appended directly
            ' without a separator.
            Dim settingsdir As String = lujing + "\Sports Interactive\Football Manager 2008\settings\"
            Dim coloursfile As String = settingsdir + "fm colours.xml"
            Dim sr As String
            ' Reads the whole file into one string using Encoding.Default. A missing folder or
            ' file throws here and goes straight to the Catch, leaving every box at its designer
            ' colour.
            sr = My.Computer.FileSystem.ReadAllText(coloursfile, System.Text.Encoding.Default)
            Dim tihuan As String
            ' Removing quote marks turns quoted attribute values such as red="231" into red=231,
            ' so the digits can be cut out by splitting on "red=" and the like.
            tihuan = Replace(sr, """", "")
            Dim tihuan2 As String
            ' Removing "<" and ">" flattens the markup into plain text. The "/" of a self-closed
            ' element is left behind, and the parsing below uses it as the end of each entry.
            tihuan2 = Replace(tihuan, "<", "")

            Dim tihuan3 As String
            tihuan3 = Replace(tihuan2, ">", "")

            Dim tihuan4 As String
            ' vbNewLine is the CR LF pair, so only that pair is removed and lines are joined with
            ' nothing between them. A file that uses lone line feeds keeps them.
            tihuan4 = Replace(tihuan3, vbNewLine, "")


            ' Split(...)(1) is the text after the first "low attribute", up to its next occurrence
            ' if there is one. If the name is missing, Split returns a one-element array and index
            ' 1 throws IndexOutOfRangeException. That goes to the Catch before any box has been
            ' coloured.
            Dim low As String = Split(tihuan4, "low attribute")(1) '获取low
            ' The first slash after the name ends this entry, and everything beyond it belongs to
            ' later entries. For " red=231 green=40 blue=35/ ...", this yields "red=231 green=40
            ' blue=35".
            Dim fenci_low As String = Trim(Split(low, "/")(0)) '获取red=231 green=40 blue=35




            ' If "red=" is absent from the entry, index 1 throws and the Catch runs. For the
            ' example above, this piece is "231 green=40 blue=35".
            Dim hongse1_low As String = Split(fenci_low, "red=")(1) '获取231 green=40 blue=35

            ' Everything before "green=" is kept and spaces are trimmed, giving "231". If "green="
            ' were missing, the whole remainder would be kept and the conversion later would
            ' reject it.
            Dim hongse_low As String = Trim(Split(hongse1_low, "green=")(0))  '获取231

            ' Green is cut again from the full entry, not from the red remainder, so each
            ' component is located on its own. Its value ends where "blue=" begins, giving "40"
            ' after the trim below.
            Dim luse1_low As String = Split(fenci_low, "green=")(1) '获取40 blue=35

            Dim luse2_low As String = Split(luse1_low, "blue=")(0) '获取40
            Dim luse_low As String = Trim(luse2_low)
            ' Blue runs to the end of the entry. The entry already stops before the first slash,
            ' so the split below returns it whole, and "35" remains after trimming.
            Dim lanse1_low As String = Split(fenci_low, "blue=")(1) '获取35 
            Dim lanse2_low As String = Split(lanse1_low, "/")(0) '获取35
            Dim lanse_low As String = Trim(lanse2_low)


            ' Every name is searched in the whole flattened text, so the order of entries in the
            ' file does not matter. The same red, green and blue steps as for low are repeated
            ' here.
            Dim normal As String = Split(tihuan4, "normal attribute")(1) '获取normal
            Dim fenci_normal As String = Trim(Split(normal, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse1_normal As String = Split(fenci_normal, "red=")(1) '获取231 green=40 blue=35 
            Dim hongse_normal As String = Trim(Split(hongse1_normal, "green=")(0))  '获取231

            Dim luse1_normal As String = Split(fenci_normal, "green=")(1) '获取40 blue=35

            Dim luse2_normal As String = Split(luse1_normal, "blue=")(0) '获取40
            Dim luse_normal As String = Trim(luse2_normal)
            Dim lanse1_normal As String = Split(fenci_normal, "blue=")(1) '获取35 
            Dim lanse2_normal As String = Split(lanse1_normal, "/")(0) '获取35
            Dim lanse_normal As String = Trim(lanse2_normal)
            ' The same pattern is used for the good entry. A missing name or component throws and
            ' skips the colouring of all boxes.
            Dim good As String = Split(tihuan4, "good attribute")(1) '获取good
            Dim fenci_good As String = Trim(Split(good, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse1_good As String = Split(fenci_good, "red=")(1) '获取231 green=40 blue=35
            Dim hongse_good As String = Trim(Split(hongse1_good, "green=")(0))  '获取231

            Dim luse1_good As String = Split(fenci_good, "green=")(1) '获取40 blue=35

            Dim luse2_good As String = Split(luse1_good, "blue=")(0) '获取40
            Dim luse_good As String = Trim(luse2_good)
            Dim lanse1_good As String = Split(fenci_good, "blue=")(1) '获取35 
            Dim lanse2_good As String = Split(lanse1_good, "/")(0) '获取35
            Dim lanse_good As String = Trim(lanse2_good)
            ' The same pattern is used for the excellent entry. It becomes TextBox3's colour
            ' further down.
            Dim excellent As String = Split(tihuan4, "excellent attribute")(1) '获取excellent
            Dim fenci_excellent As String = Trim(Split(excellent, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse1_excellent As String = Split(fenci_excellent, "red=")(1) '获取231 green=40 blue=35
            Dim hongse_excellent As String = Trim(Split(hongse1_excellent, "green=")(0))  '获取231

            Dim luse1_excellent As String = Split(fenci_excellent, "green=")(1) '获取40 blue=35

            Dim luse2_excellent As String = Split(luse1_excellent, "blue=")(0) '获取40
            Dim luse_excellent As String = Trim(luse2_excellent)
            Dim lanse1_excellent As String = Split(fenci_excellent, "blue=")(1) '获取35 
            Dim lanse2_excellent As String = Split(lanse1_excellent, "/")(0) '获取35
            Dim lanse_excellent As String = Trim(lanse2_excellent)
            ' "special attribute" is also the start of "special attribute label", so the match
            ' skips a name followed by " label".
            Dim special As String = System.Text.RegularExpressions.Regex.Split(tihuan4, "special attribute(?! label)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)(1) '获取special
            Dim fenci_special As String = Trim(Split(special, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse1_special As String = Split(fenci_special, "red=")(1) '获取231 green=40 blue=35
            Dim hongse_special As String = Trim(Split(hongse1_special, "green=")(0))  '获取231

            Dim luse1_special As String = Split(fenci_special, "green=")(1) '获取40 blue=35

            Dim luse2_special As String = Split(luse1_special, "blue=")(0) '获取40
            Dim luse_special As String = Trim(luse2_special)
            Dim lanse1_special As String = Split(fenci_special, "blue=")(1) '获取35 
            Dim lanse2_special As String = Split(lanse1_special, "/")(0) '获取35
            Dim lanse_special As String = Trim(lanse2_special)
            ' "attribute label" also stands inside "special attribute label", so the match skips
            ' a name that follows "special ".
            Dim label As String = System.Text.RegularExpressions.Regex.Split(tihuan4, "(?<!special )attribute label", System.Text.RegularExpressions.RegexOptions.IgnoreCase)(1) '获取label
            Dim fenci_label As String = Trim(Split(label, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse1_label As String = Split(fenci_label, "red=")(1) '获取231 green=40 blue=35   
            Dim hongse_label As String = Trim(Split(hongse1_label, "green=")(0))  '获取231

            Dim luse1_label As String = Split(fenci_label, "green=")(1) '获取40 blue=35

            Dim luse2_label As String = Split(luse1_label, "blue=")(0) '获取40
            Dim luse_label As String = Trim(luse2_label)
            Dim lanse1_label As String = Split(fenci_label, "blue=")(1) '获取35 
            Dim lanse2_label As String = Split(lanse1_label, "/")(0) '获取35
            Dim lanse_label As String = Trim(lanse2_label)
            ' The full phrase is unique enough that a plain Split is used, taking the first
            ' occurrence of "special attribute label".
            Dim speciallabel As String = Split(tihuan4, "special attribute label")(1) '获取special label
            Dim fenci_speciallabel As String = Trim(Split(speciallabel, "/")(0)) '获取red=231 green=40 blue=35



            Dim hongse1_speciallabel As String = Split(fenci_speciallabel, "red=")(1) '获取231 green=40 blue=35
            Dim hongse_speciallabel As String = Trim(Split(hongse1_speciallabel, "green=")(0))  '获取231

            Dim luse1_speciallabel As String = Split(fenci_speciallabel, "green=")(1) '获取40 blue=35
            Dim luse2_speciallabel As String = Split(luse1_speciallabel, "blue=")(0) '获取40
            Dim luse_speciallabel As String = Trim(luse2_speciallabel)
            Dim lanse1_speciallabel As String = Split(fenci_speciallabel, "blue=")(1) '获取35 
            Dim lanse2_speciallabel As String = Split(lanse1_speciallabel, "/")(0) '获取35
            Dim lanse_speciallabel As String = Trim(lanse2_speciallabel)
            ' The profile entry is found by the three-word name "profile extra text" and parsed
            ' like the others.
            Dim profile As String = Split(tihuan4, "profile extra text")(1) '获取profileextra text
            Dim fenci_profile As String = Trim(Split(profile, "/")(0)) '获取red=231 green=40 blue=35




            Dim hongse1_profile As String = Split(fenci_profile, "red=")(1) '获取231 green=40 blue=35   
            Dim hongse_profile As String = Trim(Split(hongse1_profile, "green=")(0))  '获取231

            Dim luse1_profile As String = Split(fenci_profile, "green=")(1) '获取40 blue=35

            Dim luse2_profile As String = Split(luse1_profile, "blue=")(0) '获取40
            Dim luse_profile As String = Trim(luse2_profile)
            Dim lanse1_profile As String = Split(fenci_profile, "blue=")(1) '获取35 
            Dim lanse2_profile As String = Split(lanse1_profile, "/")(0) '获取35
            Dim lanse_profile As String = Trim(lanse2_profile)
            ' This entry carries an extra alpha= field after blue. Here blue is cut at "alpha="
            ' rather than at a slash, and the alpha value is then read from the rest.
            Dim virtual As String = Split(tihuan4, "virtual player")(1) '获取virtualplayer
            Dim fenci_virtual As String = Trim(Split(virtual, "/")(0)) '获取red=231 green=40 blue=35    
            Dim hongse1_virtual As String = Split(fenci_virtual, "red=")(1) '获取231 green=40 blue=35   
            Dim hongse_virtual As String = Trim(Split(hongse1_virtual, "green=")(0))  '获取231

            Dim luse1_virtual As String = Split(fenci_virtual, "green=")(1) '获取40 blue=35 

            Dim luse2_virtual As String = Split(luse1_virtual, "blue=")(0) '获取40
            Dim luse_virtual As String = Trim(luse2_virtual)
            Dim lanse1_virtual As String = Split(fenci_virtual, "blue=")(1) '获取35 
            ' Cutting at "alpha=" keeps blue to its own digits. Example: "35 alpha=128" gives "35
            ' " before the trim.
            Dim lanse2_virtual As String = Split(lanse1_virtual, "alpha=")(0) '获取35
            Dim lanse_virtual As String = Trim(lanse2_virtual)




            ' If the entry has no "alpha=", index 1 throws and the Catch runs, so this entry must
            ' include alpha. The value runs to the end of the entry. The "r,g,b" string built
            ' later omits it, and the converter gives such a colour full opacity.
            Dim alpha1_virtual As String = Split(fenci_virtual, "alpha=")(1) '获取alpha
            Dim alpha_virtual As String = Trim(alpha1_virtual)

            ' Loan out is parsed like virtual player, with blue ending at "alpha=" and a required
            ' alpha field.
            Dim loanout As String = Split(tihuan4, "loan out")(1) '获取loanout
            Dim fenci_loanout As String = Trim(Split(loanout, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse1_loanout As String = Split(fenci_loanout, "red=")(1) '获取231 green=40 blue=35   
            Dim hongse_loanout As String = Trim(Split(hongse1_loanout, "green=")(0))  '获取231

            Dim luse1_loanout As String = Split(fenci_loanout, "green=")(1) '获取40 blue=35 

            Dim luse2_loanout As String = Split(luse1_loanout, "blue=")(0) '获取40
            Dim luse_loanout As String = Trim(luse2_loanout)
            Dim lanse1_loanout As String = Split(fenci_loanout, "blue=")(1) '获取35 
            Dim lanse2_loanout As String = Split(lanse1_loanout, "alpha=")(0) '获取35
            Dim lanse_loanout As String = Trim(lanse2_loanout)

            Dim alpha1_loanout As String = Split(fenci_loanout, "alpha=")(1) '获取alpha
            Dim alpha_loanout As String = Trim(alpha1_loanout)

            ' Loan in has no alpha step, so blue runs to the end of its entry as in the plain
            ' entries.
            Dim loanin As String = Split(tihuan4, "loan in")(1) '获取loanin
            Dim fenci_loanin As String = Trim(Split(loanin, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse1_loanin As String = Split(fenci_loanin, "red=")(1) '获取231 green=40 blue=35
            Dim hongse_loanin As String = Trim(Split(hongse1_loanin, "green=")(0))  '获取231

            Dim luse1_loanin As String = Split(fenci_loanin, "green=")(1) '获取40 blue=35

            Dim luse2_loanin As String = Split(luse1_loanin, "blue=")(0) '获取40
            Dim luse_loanin As String = Trim(luse2_loanin)
            Dim lanse1_loanin As String = Split(fenci_loanin, "blue=")(1) '获取35 
            Dim lanse2_loanin As String = Split(lanse1_loanin, "/")(0) '获取35
            Dim lanse_loanin As String = Trim(lanse2_loanin)

            ' Co own in is a plain red, green, blue entry.
            Dim coownin As String = Split(tihuan4, "co own in")(1) '获取coownin
            Dim fenci_coownin As String = Trim(Split(coownin, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse1_coownin As String = Split(fenci_coownin, "red=")(1) '获取231 green=40 blue=35   
            Dim hongse_coownin As String = Trim(Split(hongse1_coownin, "green=")(0))  '获取231

            Dim luse1_coownin As String = Split(fenci_coownin, "green=")(1) '获取40 blue=35

            Dim luse2_coownin As String = Split(luse1_coownin, "blue=")(0) '获取40
            Dim luse_coownin As String = Trim(luse2_coownin)
            Dim lanse1_coownin As String = Split(fenci_coownin, "blue=")(1) '获取35 
            Dim lanse2_coownin As String = Split(lanse1_coownin, "/")(0) '获取35
            Dim lanse_coownin As String = Trim(lanse2_coownin)

            ' Co own out follows the alpha form. A missing "alpha=" in this entry throws at the
            ' alpha split below.
            Dim coownout As String = Split(tihuan4, "co own out")(1) '获取coownout
            Dim fenci_coownout As String = Trim(Split(coownout, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse1_coownout As String = Split(fenci_coownout, "red=")(1) '获取231 green=40 blue=35   
            Dim hongse_coownout As String = Trim(Split(hongse1_coownout, "green=")(0))  '获取231

            Dim luse1_coownout As String = Split(fenci_coownout, "green=")(1) '获取40 blue=35

            Dim luse2_coownout As String = Split(luse1_coownout, "blue=")(0) '获取40
            Dim luse_coownout As String = Trim(luse2_coownout)
            Dim lanse1_coownout As String = Split(fenci_coownout, "blue=")(1) '获取35 
            Dim lanse2_coownout As String = Split(lanse1_coownout, "alpha=")(0) '获取35
            Dim lanse_coownout As String = Trim(lanse2_coownout)

            Dim alpha1_coownout As String = Split(fenci_coownout, "alpha=")(1) '获取alpha
            Dim alpha_coownout As String = Trim(alpha1_coownout)

            ' Trial in is a plain red, green, blue entry.
            Dim trialin As String = Split(tihuan4, "trial in")(1) '获取trialin
            Dim fenci_trialin As String = Trim(Split(trialin, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse1_trialin As String = Split(fenci_trialin, "red=")(1) '获取231 green=40 blue=35   
            Dim hongse_trialin As String = Trim(Split(hongse1_trialin, "green=")(0))  '获取231


            Dim luse1_trialin As String = Split(fenci_trialin, "green=")(1) '获取40 blue=35

            Dim luse2_trialin As String = Split(luse1_trialin, "blue=")(0) '获取40
            Dim luse_trialin As String = Trim(luse2_trialin)
            Dim lanse1_trialin As String = Split(fenci_trialin, "blue=")(1) '获取35 
            Dim lanse2_trialin As String = Split(lanse1_trialin, "/")(0) '获取35
            Dim lanse_trialin As String = Trim(lanse2_trialin)

            ' Trial out follows the alpha form, like loan out and co own out.
            Dim trialout As String = Split(tihuan4, "trial out")(1) '获取trialout
            Dim fenci_trialout As String = Trim(Split(trialout, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse1_trialout As String = Split(fenci_trialout, "red=")(1) '获取231 green=40 blue=35   
            Dim hongse_trialout As String = Trim(Split(hongse1_trialout, "green=")(0))  '获取231

            Dim luse1_trialout As String = Split(fenci_trialout, "green=")(1) '获取40 blue=35

            Dim luse2_trialout As String = Split(luse1_trialout, "blue=")(0) '获取40
            Dim luse_trialout As String = Trim(luse2_trialout)
            Dim lanse1_trialout As String = Split(fenci_trialout, "blue=")(1) '获取35 
            Dim lanse2_trialout As String = Split(lanse1_trialout, "alpha=")(0) '获取35
            Dim lanse_trialout As String = Trim(lanse2_trialout)

            Dim alpha1_trialout As String = Split(fenci_trialout, "alpha=")(1) '获取alpha
            Dim alpha_trialout As String = Trim(alpha1_trialout)

            ' Shortlisted is the last of the sixteen lookups. After it succeeds, no further
            ' exception can come from a missing name.
            Dim shortlisted As String = Split(tihuan4, "shortlisted")(1) '获取shortlisted
            Dim fenci_shortlisted As String = Trim(Split(shortlisted, "/")(0)) '获取red=231 green=40 blue=35   
            Dim hongse1_shortlisted As String = Split(fenci_shortlisted, "red=")(1) '获取231 green=40 blue=35   
            Dim hongse_shortlisted As String = Trim(Split(hongse1_shortlisted, "green=")(0))  '获取231

            Dim luse1_shortlisted As String = Split(fenci_shortlisted, "green=")(1) '获取40 blue=35

            Dim luse2_shortlisted As String = Split(luse1_shortlisted, "blue=")(0) '获取40
            Dim luse_shortlisted As String = Trim(luse2_shortlisted)
            Dim lanse1_shortlisted As String = Split(fenci_shortlisted, "blue=")(1) '获取35 
            Dim lanse2_shortlisted As String = Split(lanse1_shortlisted, "/")(0) '获取35
            Dim lanse_shortlisted As String = Trim(lanse2_shortlisted)

            ' The triples are assembled in text box order, not parse order. Normal goes to
            ' TextBox1, good to TextBox2 and excellent to TextBox3, while low, which was parsed
            ' first, goes to TextBox4.
            Dim zuihou_normal As String = hongse_normal & "," & luse_normal & "," & lanse_normal
            Dim zuihou_good As String = hongse_good & "," & luse_good & "," & lanse_good
            Dim zuihou_excellent As String = hongse_excellent & "," & luse_excellent & "," & lanse_excellent
            Dim zuihou_low As String = hongse_low & "," & luse_low & "," & lanse_low
            Dim zuihou_special As String = hongse_special & "," & luse_special & "," & lanse_special
            Dim zuihou_label As String = hongse_label & "," & luse_label & "," & lanse_label
            Dim zuihou_speciallabel As String = hongse_speciallabel & "," & luse_speciallabel & "," & lanse_speciallabel
            Dim zuihou_profile As String = hongse_profile & "," & luse_profile & "," & lanse_profile
            Dim zuihou_virtual As String = hongse_virtual & "," & luse_virtual & "," & lanse_virtual
            Dim zuihou_loanout As String = hongse_loanout & "," & luse_loanout & "," & lanse_loanout
            Dim zuihou_loanin As String = hongse_loanin & "," & luse_loanin & "," & lanse_loanin
            Dim zuihou_coownin As String = hongse_coownin & "," & luse_coownin & "," & lanse_coownin
            Dim zuihou_coownout As String = hongse_coownout & "," & luse_coownout & "," & lanse_coownout
            Dim zuihou_trialin As String = hongse_trialin & "," & luse_trialin & "," & lanse_trialin
            Dim zuihou_trialout As String = hongse_trialout & "," & luse_trialout & "," & lanse_trialout
            ' Each string reads like "231,40,35", with no alpha component, even for the entries
            ' whose alpha was read.
            Dim zuihou_shortlisted As String = hongse_shortlisted & "," & luse_shortlisted & "," & lanse_shortlisted

            ' The colour converter reads "231,40,35" as red, green, blue. It is asked to use the
            ' invariant culture, whose list separator is the comma used above, and a value outside
            ' 0 to 255 or a non-number throws. All key lookups finish before this point, so a
            ' missing key leaves every box unchanged. A bad value here can leave the earlier boxes
            ' already coloured.
            TextBox1.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_normal)
            ' Each box gets its own converter call, so a failure in one stops the rest. Boxes
            ' assigned before it keep their new colour.
            TextBox2.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_good)
            TextBox3.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_excellent)
            TextBox4.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_low)
            TextBox5.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_special)
            TextBox6.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_label)
            TextBox7.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_speciallabel)
            TextBox8.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_profile)
            TextBox9.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_virtual)
            TextBox10.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_loanout)
            TextBox11.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_loanin)
            TextBox12.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_coownin)
            TextBox13.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_coownout)
            TextBox14.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_trialin)
            TextBox15.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_trialout)
            ' Reaching this line without an exception means all sixteen boxes show the file's
            ' colours.
            TextBox16.BackColor = New System.Drawing.ColorConverter().ConvertFromInvariantString(zuihou_shortlisted)
        Catch ex As Exception
            ' One fixed message covers every failure: an unreadable file, a missing name or field,
            ' or a value the converter rejects. The form stays open with whatever colours were
            ' already set.
            MsgBox("无法识别的皮肤文件,如果有修改的必要请恢复FM默认的皮肤。")

        End Try


    End Sub
End Class
