' Rewrites the red, green and blue numbers of sixteen named colour entries in a colours XML file
' under the user's Documents folder, taking the new values from the back colours of sixteen text
' boxes on this form. The one click handler reads the whole file and makes a flattened copy with
' quotes, angle brackets and line breaks removed, from which it pulls each entry's current
' numbers. For every entry it then rebuilds the quoted opening text twice, once with the old
' numbers and once with the new ones. A chain of plain text replacements swaps old for new over
' the untouched original text, and the result is written back over the file. Any exception ends in
' one error message, and because the file is written only in the last step, a failure before that
' step leaves it unchanged.
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole update in one pass: locate and read the file, extract the current numbers per
    ''' entry, read the chosen colours from the text boxes, build the search and replacement
    ''' strings, replace, write and report. Every step sits inside one Try, so a missing file, a
    ''' missing entry name and a missing field all end in the same Catch.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try

            Dim fmcolorsfile As Object
            Dim fmcolortext As String
            Dim DocumentsDir As String

            ' SpecialFolder.Personal resolves to the current user's Documents folder. The file
            ' path is built beneath it with a fixed relative part, so only this one location is
            ' ever read and written.
            DocumentsDir = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            ' fmcolorsfile is declared As Object but holds the string built here. The + between
            ' strings concatenates, and the same value is used as the path for both the read and
            ' the final write.
            fmcolorsfile = DocumentsDir + "\Sports Interactive\Football Manager 2008\settings\" + "fm colours.xml"

            ' Encoding.Default is the system ANSI code page on the .NET Framework. The same
            ' encoding is passed when writing back, so untouched text is encoded the way it was
            ' decoded. fmcolortext itself is never altered and is the starting point of the
            ' replacement chain further down; the stripped copies below serve only for reading
            ' numbers.
            fmcolortext = My.Computer.FileSystem.ReadAllText(fmcolorsfile, System.Text.Encoding.Default)

            Dim fm As String
            Dim fm1 As String
            Dim fm2 As String

            ' Quotes and angle brackets are removed so that each entry becomes a flat run such as
            ' colour name=low attribute red=120 green=0 blue=0/. In that form a field is found by
            ' its key and ends at the next key or at the slash.
            fm = Replace(fmcolortext, ControlChars.Quote, "") '去掉双引号
            fm1 = Replace(fm, "<", "")
            fm2 = Replace(fm1, ">", "")


            Dim fmplain As String


            ' Only carriage-return and line-feed pairs are removed, which joins all entries into
            ' one long line, so a line break between attributes cannot end up inside an extracted
            ' value.
            fmplain = Replace(fm2, ControlChars.NewLine, "")
            '定标记

            Dim fmname1str As String()
            ' Split with CompareMethod.Text matches the name regardless of case, and index 1 is
            ' the text after its first occurrence. If the name is absent, the array has one
            ' element, index 1 throws, and the Catch reports an unrecognised file.
            fmname1str = Split(fmplain, "low attribute", , CompareMethod.Text)
            Dim fmname2str As String()
            ' The part before the first slash after the name is taken as this entry's attribute
            ' run. Example: red=120 green=0 blue=0/colour name=normal attribute ... gives red=120
            ' green=0 blue=0 at index 0.
            fmname2str = Split(fmname1str(1), "/", , CompareMethod.Text)

            Dim fmstr As String
            ' Trim drops the space left between the name and red=. All three channel lookups below
            ' search this same string.
            fmstr = Trim(fmname2str(0))
            '定标记

            Dim fmr1str As String()
            ' Each channel is read by splitting at its own key and cutting at the key after it,
            ' which requires the order red, green, blue inside the entry. Trace for red=120
            ' green=0 blue=0: splitting at red= leaves 120 green=0 blue=0, the split at green=
            ' below leaves 120 and a space, and Trim gives 120. A run without red= makes index 1
            ' throw.
            fmr1str = Split(fmstr, "red=", , CompareMethod.Text)
            Dim fmr2str As String()
            fmr2str = Split(fmr1str(1), "green=", , CompareMethod.Text)

            Dim fmr As String
            ' The value stays text and is never converted to a number. It is only pasted back into
            ' the search string later, so it must appear in the file exactly as extracted.
            fmr = Trim(fmr2str(0))

            Dim fmg1str As String()
            ' Green is the text between green= and blue=; with the sample run that is 0.
            fmg1str = Split(fmstr, "green=", , CompareMethod.Text)
            Dim fmg2str As String()
            fmg2str = Split(fmg1str(1), "blue=", , CompareMethod.Text)

            Dim fmg As String
            fmg = Trim(fmg2str(0))

            Dim fmb1str As String()
            ' Blue has no following key in this entry, so the cut is made at a slash. Because the
            ' run already stops before its slash, this split returns the rest of the run whole,
            ' and Trim yields the number, 0 in the sample.
            fmb1str = Split(fmstr, "blue=", , CompareMethod.Text)
            Dim fmb2str As String()
            fmb2str = Split(fmb1str(1), "/", , CompareMethod.Text)

            Dim fmb As String
            fmb = Trim(fmb2str(0))
            '----------------------------------------------
            'out for normal attribute

            Dim fmname1str_out As String()
            ' Each following block repeats the same steps for one more entry name: split at the
            ' name, cut at the slash, then read red, green and blue. Every block starts again from
            ' the full flattened text rather than from where the previous block stopped, so the
            ' entries may stand in any order in the file.
            fmname1str_out = Split(fmplain, "normal attribute", , CompareMethod.Text)
            Dim fmname2str_out As String()
            fmname2str_out = Split(fmname1str_out(1), "/", , CompareMethod.Text)

            Dim fmstr_out As String
            ' This attribute run supplies the old normal attribute numbers; the new numbers for
            ' this entry come from TextBox1.
            fmstr_out = Trim(fmname2str_out(0))
            '定标记

            Dim fmr1str_out As String()
            fmr1str_out = Split(fmstr_out, "red=", , CompareMethod.Text)
            Dim fmr2str_out As String()
            fmr2str_out = Split(fmr1str_out(1), "green=", , CompareMethod.Text)

            Dim fmr_out As String
            fmr_out = Trim(fmr2str_out(0))

            Dim fmg1str_out As String()
            fmg1str_out = Split(fmstr_out, "green=", , CompareMethod.Text)
            Dim fmg2str_out As String()
            fmg2str_out = Split(fmg1str_out(1), "blue=", , CompareMethod.Text)

            Dim fmg_out As String
            fmg_out = Trim(fmg2str_out(0))

            Dim fmb1str_out As String()
            fmb1str_out = Split(fmstr_out, "blue=", , CompareMethod.Text)
            Dim fmb2str_out As String()
            fmb2str_out = Split(fmb1str_out(1), "/", , CompareMethod.Text)

            Dim fmb_out As String
            fmb_out = Trim(fmb2str_out(0))
            '--------------------------------------
            'out for good attribute

            Dim fmname1str_out1 As String()
            ' Same extraction for the good attribute entry, whose new colour comes from TextBox2.
            fmname1str_out1 = Split(fmplain, "good attribute", , CompareMethod.Text)
            Dim fmname2str_out1 As String()
            fmname2str_out1 = Split(fmname1str_out1(1), "/", , CompareMethod.Text)

            Dim fmstr_out1 As String
            fmstr_out1 = Trim(fmname2str_out1(0))
            '定标记

            Dim fmr1str_out1 As String()
            fmr1str_out1 = Split(fmstr_out1, "red=", , CompareMethod.Text)
            Dim fmr2str_out1 As String()
            fmr2str_out1 = Split(fmr1str_out1(1), "green=", , CompareMethod.Text)

            Dim fmr_out1 As String
            fmr_out1 = Trim(fmr2str_out1(0))

            Dim fmg1str_out1 As String()
            fmg1str_out1 = Split(fmstr_out1, "green=", , CompareMethod.Text)
            Dim fmg2str_out1 As String()
            fmg2str_out1 = Split(fmg1str_out1(1), "blue=", , CompareMethod.Text)

            Dim fmg_out1 As String
            fmg_out1 = Trim(fmg2str_out1(0))

            Dim fmb1str_out1 As String()
            fmb1str_out1 = Split(fmstr_out1, "blue=", , CompareMethod.Text)
            Dim fmb2str_out1 As String()
            fmb2str_out1 = Split(fmb1str_out1(1), "/", , CompareMethod.Text)

            Dim fmb_out1 As String
            fmb_out1 = Trim(fmb2str_out1(0))
            '--------------------------------------
            'out for excellent attribute
            '---
            Dim fmname1str_out2 As String()
            ' Same extraction for the excellent attribute entry, whose new colour comes from
            ' TextBox3.
            fmname1str_out2 = Split(fmplain, "excellent attribute", , CompareMethod.Text)
            Dim fmname2str_out2 As String()
            fmname2str_out2 = Split(fmname1str_out2(1), "/", , CompareMethod.Text)

            Dim fmstr_out2 As String
            fmstr_out2 = Trim(fmname2str_out2(0))
            '定标记

            Dim fmr1str_out2 As String()
            fmr1str_out2 = Split(fmstr_out2, "red=", , CompareMethod.Text)
            Dim fmr2str_out2 As String()
            fmr2str_out2 = Split(fmr1str_out2(1), "green=", , CompareMethod.Text)

            Dim fmr_out2 As String
            fmr_out2 = Trim(fmr2str_out2(0))

            Dim fmg1str_out2 As String()
            fmg1str_out2 = Split(fmstr_out2, "green=", , CompareMethod.Text)
            Dim fmg2str_out2 As String()
            fmg2str_out2 = Split(fmg1str_out2(1), "blue=", , CompareMethod.Text)

            Dim fmg_out2 As String
            fmg_out2 = Trim(fmg2str_out2(0))

            Dim fmb1str_out2 As String()
            fmb1str_out2 = Split(fmstr_out2, "blue=", , CompareMethod.Text)
            Dim fmb2str_out2 As String()
            fmb2str_out2 = Split(fmb1str_out2(1), "/", , CompareMethod.Text)

            Dim fmb_out2 As String
            fmb_out2 = Trim(fmb2str_out2(0))
            '-

            'out for special attribute
            '--
            Dim fmname1str_out3 As String()
            ' "special attribute" is also the start of "special attribute label", so the match
            ' skips a name followed by " label", wherever that entry stands in the file.
            fmname1str_out3 = System.Text.RegularExpressions.Regex.Split(fmplain, "special attribute(?! label)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' Regex.Split, like the Split calls, leaves the text after the first qualifying match
            ' at index 1. IgnoreCase keeps the same case-insensitive matching that
            ' CompareMethod.Text gives the other blocks.
            Dim fmname2str_out3 As String()
            fmname2str_out3 = Split(fmname1str_out3(1), "/", , CompareMethod.Text)

            Dim fmstr_out3 As String
            fmstr_out3 = Trim(fmname2str_out3(0))
            '定标记

            Dim fmr1str_out3 As String()
            fmr1str_out3 = Split(fmstr_out3, "red=", , CompareMethod.Text)
            Dim fmr2str_out3 As String()
            fmr2str_out3 = Split(fmr1str_out3(1), "green=", , CompareMethod.Text)

            Dim fmr_out3 As String
            fmr_out3 = Trim(fmr2str_out3(0))

            Dim fmg1str_out3 As String()
            fmg1str_out3 = Split(fmstr_out3, "green=", , CompareMethod.Text)
            Dim fmg2str_out3 As String()
            fmg2str_out3 = Split(fmg1str_out3(1), "blue=", , CompareMethod.Text)

            Dim fmg_out3 As String
            fmg_out3 = Trim(fmg2str_out3(0))

            Dim fmb1str_out3 As String()
            fmb1str_out3 = Split(fmstr_out3, "blue=", , CompareMethod.Text)
            Dim fmb2str_out3 As String()
            fmb2str_out3 = Split(fmb1str_out3(1), "/", , CompareMethod.Text)

            Dim fmb_out3 As String
            fmb_out3 = Trim(fmb2str_out3(0))
            '---

            'out for attribute label
            '---
            Dim fmname1str_out4 As String()
            ' "attribute label" also stands inside "special attribute label", so the match skips
            ' a name that follows "special ", wherever that entry stands in the file.
            fmname1str_out4 = System.Text.RegularExpressions.Regex.Split(fmplain, "(?<!special )attribute label", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim fmname2str_out4 As String()
            ' The run cut here belongs to the stand-alone attribute label entry, whose new colour
            ' comes from TextBox6.
            fmname2str_out4 = Split(fmname1str_out4(1), "/", , CompareMethod.Text)

            Dim fmstr_out4 As String
            fmstr_out4 = Trim(fmname2str_out4(0))
            '定标记

            Dim fmr1str_out4 As String()
            fmr1str_out4 = Split(fmstr_out4, "red=", , CompareMethod.Text)
            Dim fmr2str_out4 As String()
            fmr2str_out4 = Split(fmr1str_out4(1), "green=", , CompareMethod.Text)

            Dim fmr_out4 As String
            fmr_out4 = Trim(fmr2str_out4(0))

            Dim fmg1str_out4 As String()
            fmg1str_out4 = Split(fmstr_out4, "green=", , CompareMethod.Text)
            Dim fmg2str_out4 As String()
            fmg2str_out4 = Split(fmg1str_out4(1), "blue=", , CompareMethod.Text)

            Dim fmg_out4 As String
            fmg_out4 = Trim(fmg2str_out4(0))

            Dim fmb1str_out4 As String()
            fmb1str_out4 = Split(fmstr_out4, "blue=", , CompareMethod.Text)
            Dim fmb2str_out4 As String()
            fmb2str_out4 = Split(fmb1str_out4(1), "/", , CompareMethod.Text)

            Dim fmb_out4 As String
            fmb_out4 = Trim(fmb2str_out4(0))
            '---
            'out for special attribute label
            '---
            Dim fmname1str_out5 As String()
            ' A plain Split is enough here: this three-word name is not contained in any other
            ' name searched in this handler, so index 1 is the text after this entry's own name.
            fmname1str_out5 = Split(fmplain, "special attribute label", , CompareMethod.Text)
            Dim fmname2str_out5 As String()
            fmname2str_out5 = Split(fmname1str_out5(1), "/", , CompareMethod.Text)

            Dim fmstr_out5 As String
            fmstr_out5 = Trim(fmname2str_out5(0))
            '定标记

            Dim fmr1str_out5 As String()
            fmr1str_out5 = Split(fmstr_out5, "red=", , CompareMethod.Text)
            Dim fmr2str_out5 As String()
            fmr2str_out5 = Split(fmr1str_out5(1), "green=", , CompareMethod.Text)

            Dim fmr_out5 As String
            fmr_out5 = Trim(fmr2str_out5(0))

            Dim fmg1str_out5 As String()
            fmg1str_out5 = Split(fmstr_out5, "green=", , CompareMethod.Text)
            Dim fmg2str_out5 As String()
            fmg2str_out5 = Split(fmg1str_out5(1), "blue=", , CompareMethod.Text)

            Dim fmg_out5 As String
            fmg_out5 = Trim(fmg2str_out5(0))

            Dim fmb1str_out5 As String()
            fmb1str_out5 = Split(fmstr_out5, "blue=", , CompareMethod.Text)
            Dim fmb2str_out5 As String()
            fmb2str_out5 = Split(fmb1str_out5(1), "/", , CompareMethod.Text)

            Dim fmb_out5 As String
            fmb_out5 = Trim(fmb2str_out5(0))
            '---
            'out for profile extra text
            '---
            Dim fmname1str_out6 As String()
            ' Same extraction for profile extra text, whose new colour comes from TextBox8.
            fmname1str_out6 = Split(fmplain, "profile extra text", , CompareMethod.Text)
            Dim fmname2str_out6 As String()
            fmname2str_out6 = Split(fmname1str_out6(1), "/", , CompareMethod.Text)

            Dim fmstr_out6 As String
            fmstr_out6 = Trim(fmname2str_out6(0))
            '定标记

            Dim fmr1str_out6 As String()
            fmr1str_out6 = Split(fmstr_out6, "red=", , CompareMethod.Text)
            Dim fmr2str_out6 As String()
            fmr2str_out6 = Split(fmr1str_out6(1), "green=", , CompareMethod.Text)

            Dim fmr_out6 As String
            fmr_out6 = Trim(fmr2str_out6(0))

            Dim fmg1str_out6 As String()
            fmg1str_out6 = Split(fmstr_out6, "green=", , CompareMethod.Text)
            Dim fmg2str_out6 As String()
            fmg2str_out6 = Split(fmg1str_out6(1), "blue=", , CompareMethod.Text)

            Dim fmg_out6 As String
            fmg_out6 = Trim(fmg2str_out6(0))

            Dim fmb1str_out6 As String()
            fmb1str_out6 = Split(fmstr_out6, "blue=", , CompareMethod.Text)
            Dim fmb2str_out6 As String()
            fmb2str_out6 = Split(fmb1str_out6(1), "/", , CompareMethod.Text)

            Dim fmb_out6 As String
            fmb_out6 = Trim(fmb2str_out6(0))
            '---
            'out for virtual player
            '---
            Dim fmname1str_out7 As String()
            ' From this entry on, some entries carry a fourth field. For virtual player, blue is
            ' cut at alpha= instead of at a slash, so the entry must contain alpha=.
            fmname1str_out7 = Split(fmplain, "virtual player", , CompareMethod.Text)
            Dim fmname2str_out7 As String()
            fmname2str_out7 = Split(fmname1str_out7(1), "/", , CompareMethod.Text)

            Dim fmstr_out7 As String
            fmstr_out7 = Trim(fmname2str_out7(0))
            '定标记

            Dim fmr1str_out7 As String()
            fmr1str_out7 = Split(fmstr_out7, "red=", , CompareMethod.Text)
            Dim fmr2str_out7 As String()
            fmr2str_out7 = Split(fmr1str_out7(1), "green=", , CompareMethod.Text)

            Dim fmr_out7 As String
            fmr_out7 = Trim(fmr2str_out7(0))

            Dim fmg1str_out7 As String()
            fmg1str_out7 = Split(fmstr_out7, "green=", , CompareMethod.Text)
            Dim fmg2str_out7 As String()
            fmg2str_out7 = Split(fmg1str_out7(1), "blue=", , CompareMethod.Text)

            Dim fmg_out7 As String
            fmg_out7 = Trim(fmg2str_out7(0))

            Dim fmb1str_out7 As String()
            fmb1str_out7 = Split(fmstr_out7, "blue=", , CompareMethod.Text)
            Dim fmb2str_out7 As String()
            ' Example: for the run red=10 green=20 blue=30 alpha=128, the text after blue= is 30
            ' alpha=128. Splitting it at alpha= leaves 30 and a space, and Trim gives 30.
            fmb2str_out7 = Split(fmb1str_out7(1), "alpha=", , CompareMethod.Text)

            Dim fmb_out7 As String
            fmb_out7 = Trim(fmb2str_out7(0))

            Dim fmalpha1str_out7 As String()
            ' Alpha is everything after alpha= up to the end of the run, 128 in the example. If
            ' the entry has no alpha= field, index 1 does not exist and the Catch reports the file
            ' as unrecognised.
            fmalpha1str_out7 = Split(fmstr_out7, "alpha=", , CompareMethod.Text)


            Dim fmalpha_out7 As String
            fmalpha_out7 = Trim(fmalpha1str_out7(1))
            '---
            'out for loan out
            '---
            Dim fmname1str_out8 As String()
            ' Loan out, co own out and trial out follow the virtual player pattern, cutting blue
            ' at alpha=. Loan in, co own in, trial in and shortlisted cut blue at the slash, like
            ' the first entries.
            fmname1str_out8 = Split(fmplain, "loan out", , CompareMethod.Text)
            Dim fmname2str_out8 As String()
            fmname2str_out8 = Split(fmname1str_out8(1), "/", , CompareMethod.Text)

            Dim fmstr_out8 As String
            fmstr_out8 = Trim(fmname2str_out8(0))
            '定标记

            Dim fmr1str_out8 As String()
            fmr1str_out8 = Split(fmstr_out8, "red=", , CompareMethod.Text)
            Dim fmr2str_out8 As String()
            fmr2str_out8 = Split(fmr1str_out8(1), "green=", , CompareMethod.Text)

            Dim fmr_out8 As String
            fmr_out8 = Trim(fmr2str_out8(0))

            Dim fmg1str_out8 As String()
            fmg1str_out8 = Split(fmstr_out8, "green=", , CompareMethod.Text)
            Dim fmg2str_out8 As String()
            fmg2str_out8 = Split(fmg1str_out8(1), "blue=", , CompareMethod.Text)

            Dim fmg_out8 As String
            fmg_out8 = Trim(fmg2str_out8(0))

            Dim fmb1str_out8 As String()
            fmb1str_out8 = Split(fmstr_out8, "blue=", , CompareMethod.Text)
            Dim fmb2str_out8 As String()
            fmb2str_out8 = Split(fmb1str_out8(1), "alpha=", , CompareMethod.Text)

            Dim fmb_out8 As String
            fmb_out8 = Trim(fmb2str_out8(0))

            Dim fmalpha1str_out8 As String()
            fmalpha1str_out8 = Split(fmstr_out8, "alpha=", , CompareMethod.Text)


            Dim fmalpha_out8 As String
            fmalpha_out8 = Trim(fmalpha1str_out8(1))

            '---
            'out for loan in
            '---
            Dim fmname1str_out9 As String()
            ' The name is matched wherever it first appears. Because loan in is not contained in
            ' loan out, the two blocks find separate entries.
            fmname1str_out9 = Split(fmplain, "loan in", , CompareMethod.Text)
            Dim fmname2str_out9 As String()
            fmname2str_out9 = Split(fmname1str_out9(1), "/", , CompareMethod.Text)

            Dim fmstr_out9 As String
            fmstr_out9 = Trim(fmname2str_out9(0))
            '定标记

            Dim fmr1str_out9 As String()
            fmr1str_out9 = Split(fmstr_out9, "red=", , CompareMethod.Text)
            Dim fmr2str_out9 As String()
            fmr2str_out9 = Split(fmr1str_out9(1), "green=", , CompareMethod.Text)

            Dim fmr_out9 As String
            fmr_out9 = Trim(fmr2str_out9(0))

            Dim fmg1str_out9 As String()
            fmg1str_out9 = Split(fmstr_out9, "green=", , CompareMethod.Text)
            Dim fmg2str_out9 As String()
            fmg2str_out9 = Split(fmg1str_out9(1), "blue=", , CompareMethod.Text)

            Dim fmg_out9 As String
            fmg_out9 = Trim(fmg2str_out9(0))

            Dim fmb1str_out9 As String()
            fmb1str_out9 = Split(fmstr_out9, "blue=", , CompareMethod.Text)
            Dim fmb2str_out9 As String()
            fmb2str_out9 = Split(fmb1str_out9(1), "/", , CompareMethod.Text)

            Dim fmb_out9 As String
            fmb_out9 = Trim(fmb2str_out9(0))

            '---
            'out for co own in
            '---
            Dim fmname1str_out10 As String()
            ' Likewise, co own in is not contained in co own out, so each block reads its own
            ' entry.
            fmname1str_out10 = Split(fmplain, "co own in", , CompareMethod.Text)
            Dim fmname2str_out10 As String()
            fmname2str_out10 = Split(fmname1str_out10(1), "/", , CompareMethod.Text)

            Dim fmstr_out10 As String
            fmstr_out10 = Trim(fmname2str_out10(0))
            '定标记

            Dim fmr1str_out10 As String()
            fmr1str_out10 = Split(fmstr_out10, "red=", , CompareMethod.Text)
            Dim fmr2str_out10 As String()
            fmr2str_out10 = Split(fmr1str_out10(1), "green=", , CompareMethod.Text)

            Dim fmr_out10 As String
            fmr_out10 = Trim(fmr2str_out10(0))

            Dim fmg1str_out10 As String()
            fmg1str_out10 = Split(fmstr_out10, "green=", , CompareMethod.Text)
            Dim fmg2str_out10 As String()
            fmg2str_out10 = Split(fmg1str_out10(1), "blue=", , CompareMethod.Text)

            Dim fmg_out10 As String
            fmg_out10 = Trim(fmg2str_out10(0))

            Dim fmb1str_out10 As String()
            fmb1str_out10 = Split(fmstr_out10, "blue=", , CompareMethod.Text)
            Dim fmb2str_out10 As String()
            fmb2str_out10 = Split(fmb1str_out10(1), "/", , CompareMethod.Text)

            Dim fmb_out10 As String
            fmb_out10 = Trim(fmb2str_out10(0))

            '------------------------
            'out for co own out
            '---
            Dim fmname1str_out11 As String()
            fmname1str_out11 = Split(fmplain, "co own out", , CompareMethod.Text)
            Dim fmname2str_out11 As String()
            fmname2str_out11 = Split(fmname1str_out11(1), "/", , CompareMethod.Text)

            Dim fmstr_out11 As String
            fmstr_out11 = Trim(fmname2str_out11(0))
            '定标记

            Dim fmr1str_out11 As String()
            fmr1str_out11 = Split(fmstr_out11, "red=", , CompareMethod.Text)
            Dim fmr2str_out11 As String()
            fmr2str_out11 = Split(fmr1str_out11(1), "green=", , CompareMethod.Text)

            Dim fmr_out11 As String
            fmr_out11 = Trim(fmr2str_out11(0))

            Dim fmg1str_out11 As String()
            fmg1str_out11 = Split(fmstr_out11, "green=", , CompareMethod.Text)
            Dim fmg2str_out11 As String()
            fmg2str_out11 = Split(fmg1str_out11(1), "blue=", , CompareMethod.Text)

            Dim fmg_out11 As String
            fmg_out11 = Trim(fmg2str_out11(0))

            Dim fmb1str_out11 As String()
            fmb1str_out11 = Split(fmstr_out11, "blue=", , CompareMethod.Text)
            Dim fmb2str_out11 As String()
            ' As with virtual player, the entry must carry alpha= after blue, or the alpha lookup
            ' below throws.
            fmb2str_out11 = Split(fmb1str_out11(1), "alpha=", , CompareMethod.Text)

            Dim fmb_out11 As String
            fmb_out11 = Trim(fmb2str_out11(0))

            Dim fmalpha1str_out11 As String()
            fmalpha1str_out11 = Split(fmstr_out11, "alpha=", , CompareMethod.Text)


            Dim fmalpha_out11 As String
            fmalpha_out11 = Trim(fmalpha1str_out11(1))
            '---
            'out for trial in
            '---
            Dim fmname1str_out12 As String()
            ' Same extraction for trial in, whose new colour comes from TextBox14; trial out
            ' follows and requires alpha=.
            fmname1str_out12 = Split(fmplain, "trial in", , CompareMethod.Text)
            Dim fmname2str_out12 As String()
            fmname2str_out12 = Split(fmname1str_out12(1), "/", , CompareMethod.Text)

            Dim fmstr_out12 As String
            fmstr_out12 = Trim(fmname2str_out12(0))
            '定标记

            Dim fmr1str_out12 As String()
            fmr1str_out12 = Split(fmstr_out12, "red=", , CompareMethod.Text)
            Dim fmr2str_out12 As String()
            fmr2str_out12 = Split(fmr1str_out12(1), "green=", , CompareMethod.Text)

            Dim fmr_out12 As String
            fmr_out12 = Trim(fmr2str_out12(0))

            Dim fmg1str_out12 As String()
            fmg1str_out12 = Split(fmstr_out12, "green=", , CompareMethod.Text)
            Dim fmg2str_out12 As String()
            fmg2str_out12 = Split(fmg1str_out12(1), "blue=", , CompareMethod.Text)

            Dim fmg_out12 As String
            fmg_out12 = Trim(fmg2str_out12(0))

            Dim fmb1str_out12 As String()
            fmb1str_out12 = Split(fmstr_out12, "blue=", , CompareMethod.Text)
            Dim fmb2str_out12 As String()
            fmb2str_out12 = Split(fmb1str_out12(1), "/", , CompareMethod.Text)

            Dim fmb_out12 As String
            fmb_out12 = Trim(fmb2str_out12(0))

            '---
            'out for trial out
            '---
            Dim fmname1str_out13 As String()
            fmname1str_out13 = Split(fmplain, "trial out", , CompareMethod.Text)
            Dim fmname2str_out13 As String()
            fmname2str_out13 = Split(fmname1str_out13(1), "/", , CompareMethod.Text)

            Dim fmstr_out13 As String
            fmstr_out13 = Trim(fmname2str_out13(0))
            '定标记

            Dim fmr1str_out13 As String()
            fmr1str_out13 = Split(fmstr_out13, "red=", , CompareMethod.Text)
            Dim fmr2str_out13 As String()
            fmr2str_out13 = Split(fmr1str_out13(1), "green=", , CompareMethod.Text)

            Dim fmr_out13 As String
            fmr_out13 = Trim(fmr2str_out13(0))

            Dim fmg1str_out13 As String()
            fmg1str_out13 = Split(fmstr_out13, "green=", , CompareMethod.Text)
            Dim fmg2str_out13 As String()
            fmg2str_out13 = Split(fmg1str_out13(1), "blue=", , CompareMethod.Text)

            Dim fmg_out13 As String
            fmg_out13 = Trim(fmg2str_out13(0))

            Dim fmb1str_out13 As String()
            fmb1str_out13 = Split(fmstr_out13, "blue=", , CompareMethod.Text)
            Dim fmb2str_out13 As String()
            ' Blue for trial out ends at alpha=, exactly as in the virtual player example.
            fmb2str_out13 = Split(fmb1str_out13(1), "alpha=", , CompareMethod.Text)

            Dim fmb_out13 As String
            fmb_out13 = Trim(fmb2str_out13(0))

            Dim fmalpha1str_out13 As String()
            fmalpha1str_out13 = Split(fmstr_out13, "alpha=", , CompareMethod.Text)


            Dim fmalpha_out13 As String
            fmalpha_out13 = Trim(fmalpha1str_out13(1))
            '---
            'out for shortlisted
            '---
            Dim fmname1str_out14 As String()
            ' Last entry read. Its blue value is cut at the slash, and its new colour comes from
            ' TextBox16.
            fmname1str_out14 = Split(fmplain, "shortlisted", , CompareMethod.Text)
            Dim fmname2str_out14 As String()
            fmname2str_out14 = Split(fmname1str_out14(1), "/", , CompareMethod.Text)

            Dim fmstr_out14 As String
            fmstr_out14 = Trim(fmname2str_out14(0))
            '定标记

            Dim fmr1str_out14 As String()
            fmr1str_out14 = Split(fmstr_out14, "red=", , CompareMethod.Text)
            Dim fmr2str_out14 As String()
            fmr2str_out14 = Split(fmr1str_out14(1), "green=", , CompareMethod.Text)

            Dim fmr_out14 As String
            fmr_out14 = Trim(fmr2str_out14(0))

            Dim fmg1str_out14 As String()
            fmg1str_out14 = Split(fmstr_out14, "green=", , CompareMethod.Text)
            Dim fmg2str_out14 As String()
            fmg2str_out14 = Split(fmg1str_out14(1), "blue=", , CompareMethod.Text)

            Dim fmg_out14 As String
            fmg_out14 = Trim(fmg2str_out14(0))

            Dim fmb1str_out14 As String()
            fmb1str_out14 = Split(fmstr_out14, "blue=", , CompareMethod.Text)
            Dim fmb2str_out14 As String()
            fmb2str_out14 = Split(fmb1str_out14(1), "/", , CompareMethod.Text)

            Dim fmb_out14 As String
            fmb_out14 = Trim(fmb2str_out14(0))
            '-------------
            Dim r As Integer
            Dim g As Integer
            Dim b As Integer

            ' The new colour of each entry comes from a text box's BackColor, whatever colour that
            ' box holds when the button is pressed. R, G and B are bytes, so each value is 0 to
            ' 255, and the colour's own alpha is not read. TextBox4 feeds low attribute, TextBox1,
            ' 2 and 3 feed normal, good and excellent, and TextBox5 to TextBox16 feed the
            ' remaining entries in the order they were parsed.
            r = TextBox4.BackColor.R
            g = TextBox4.BackColor.G
            b = TextBox4.BackColor.B


            Dim r_out As Integer
            Dim g_out As Integer
            Dim b_out As Integer

            r_out = TextBox1.BackColor.R
            g_out = TextBox1.BackColor.G
            b_out = TextBox1.BackColor.B


            'for 2008


            Dim r_out1 As Integer
            Dim g_out1 As Integer
            Dim b_out1 As Integer

            ' The three values for good attribute come from TextBox2.
            r_out1 = TextBox2.BackColor.R
            g_out1 = TextBox2.BackColor.G
            b_out1 = TextBox2.BackColor.B

            '---
            Dim r_out2 As Integer
            Dim g_out2 As Integer
            Dim b_out2 As Integer

            r_out2 = TextBox3.BackColor.R
            g_out2 = TextBox3.BackColor.G
            b_out2 = TextBox3.BackColor.B
            '---
            Dim r_out3 As Integer
            Dim g_out3 As Integer
            Dim b_out3 As Integer

            r_out3 = TextBox5.BackColor.R
            g_out3 = TextBox5.BackColor.G
            b_out3 = TextBox5.BackColor.B
            '---
            Dim r_out4 As Integer
            Dim g_out4 As Integer
            Dim b_out4 As Integer

            r_out4 = TextBox6.BackColor.R
            g_out4 = TextBox6.BackColor.G
            b_out4 = TextBox6.BackColor.B
            '---
            Dim r_out5 As Integer
            Dim g_out5 As Integer
            Dim b_out5 As Integer

            r_out5 = TextBox7.BackColor.R
            g_out5 = TextBox7.BackColor.G
            b_out5 = TextBox7.BackColor.B

            Dim r_out6 As Integer
            Dim g_out6 As Integer
            Dim b_out6 As Integer

            r_out6 = TextBox8.BackColor.R
            g_out6 = TextBox8.BackColor.G
            b_out6 = TextBox8.BackColor.B
            '---
            Dim r_out7 As Integer
            Dim g_out7 As Integer
            Dim b_out7 As Integer

            ' The three values for virtual player come from TextBox9. Only red, green and blue are
            ' taken, so the entry's alpha in the file is not changed by this handler.
            r_out7 = TextBox9.BackColor.R
            g_out7 = TextBox9.BackColor.G
            b_out7 = TextBox9.BackColor.B
            '------------- 2008 new

            Dim r_out8 As Integer
            Dim g_out8 As Integer
            Dim b_out8 As Integer

            r_out8 = TextBox10.BackColor.R
            g_out8 = TextBox10.BackColor.G
            b_out8 = TextBox10.BackColor.B
            '---
            Dim r_out9 As Integer
            Dim g_out9 As Integer
            Dim b_out9 As Integer

            r_out9 = TextBox11.BackColor.R
            g_out9 = TextBox11.BackColor.G
            b_out9 = TextBox11.BackColor.B
            '---
            Dim r_out10 As Integer
            Dim g_out10 As Integer
            Dim b_out10 As Integer

            r_out10 = TextBox12.BackColor.R
            g_out10 = TextBox12.BackColor.G
            b_out10 = TextBox12.BackColor.B
            '---
            Dim r_out11 As Integer
            Dim g_out11 As Integer
            Dim b_out11 As Integer

            r_out11 = TextBox13.BackColor.R
            g_out11 = TextBox13.BackColor.G
            b_out11 = TextBox13.BackColor.B
            '---
            Dim r_out12 As Integer
            Dim g_out12 As Integer
            Dim b_out12 As Integer

            r_out12 = TextBox14.BackColor.R
            g_out12 = TextBox14.BackColor.G
            b_out12 = TextBox14.BackColor.B
            '---
            Dim r_out13 As Integer
            Dim g_out13 As Integer
            Dim b_out13 As Integer

            r_out13 = TextBox15.BackColor.R
            g_out13 = TextBox15.BackColor.G
            b_out13 = TextBox15.BackColor.B
            '---
            Dim r_out14 As Integer
            Dim g_out14 As Integer
            Dim b_out14 As Integer

            ' The three values for shortlisted come from TextBox16, the last of the sixteen.
            r_out14 = TextBox16.BackColor.R
            g_out14 = TextBox16.BackColor.G
            b_out14 = TextBox16.BackColor.B

            '-------------------------

            'for low attribute

            Dim fmlow_out As String

            ' The search string rebuilds the opening of the entry as it is expected to appear in
            ' the original file: the name, then red, green and blue, each quoted and separated by
            ' single spaces. With the sample numbers it reads <colour name="low attribute"
            ' red="120" green="0" blue="0". It ends at the closing quote of blue, so anything that
            ' follows in the file, such as an alpha field or the closing slash, lies outside the
            ' match and is kept.
            fmlow_out = "<colour name=""low attribute"" red=""" + fmr + """" + " green=""" + fmg + """" + " blue=""" + fmb + """"


            '--------------------------------
            'for 2008


            Dim fmnormal_out As String

            ' Replace matches this text exactly. If the file's entry uses different spacing or a
            ' different attribute order, the string is not found and that entry keeps its old
            ' colour without any error being raised.
            fmnormal_out = "<colour name=""normal attribute"" red=""" + fmr_out + """" + " green=""" + fmg_out + """" + " blue=""" + fmb_out + """"

            Dim fmgood_out As String

            fmgood_out = "<colour name=""good attribute"" red=""" + fmr_out1 + """" + " green=""" + fmg_out1 + """" + " blue=""" + fmb_out1 + """"


            Dim fmexcellent_out As String

            fmexcellent_out = "<colour name=""excellent attribute"" red=""" + fmr_out2 + """" + " green=""" + fmg_out2 + """" + " blue=""" + fmb_out2 + """"


            Dim fmspecial_out As String

            fmspecial_out = "<colour name=""special attribute"" red=""" + fmr_out3 + """" + " green=""" + fmg_out3 + """" + " blue=""" + fmb_out3 + """"


            Dim fmattributelabel_out As String

            fmattributelabel_out = "<colour name=""attribute label"" red=""" + fmr_out4 + """" + " green=""" + fmg_out4 + """" + " blue=""" + fmb_out4 + """"


            Dim fmspecialattributelabel_out As String

            fmspecialattributelabel_out = "<colour name=""special attribute label"" red=""" + fmr_out5 + """" + " green=""" + fmg_out5 + """" + " blue=""" + fmb_out5 + """"


            Dim fmprofileextratext_out As String

            fmprofileextratext_out = "<colour name=""profile extra text"" red=""" + fmr_out6 + """" + " green=""" + fmg_out6 + """" + " blue=""" + fmb_out6 + """"

            Dim fmvirtualplayer_out As String

            ' For virtual player the search string still stops after blue, so the alpha attribute
            ' that follows it in the file is left as it was.
            fmvirtualplayer_out = "<colour name=""virtual player"" red=""" + fmr_out7 + """" + " green=""" + fmg_out7 + """" + " blue=""" + fmb_out7 + """"


            Dim fmloanout_out As String

            fmloanout_out = "<colour name=""loan out"" red=""" + fmr_out8 + """" + " green=""" + fmg_out8 + """" + " blue=""" + fmb_out8 + """"


            Dim fmloanin_out As String

            fmloanin_out = "<colour name=""loan in"" red=""" + fmr_out9 + """" + " green=""" + fmg_out9 + """" + " blue=""" + fmb_out9 + """"


            Dim fmcoownin_out As String

            fmcoownin_out = "<colour name=""co own in"" red=""" + fmr_out10 + """" + " green=""" + fmg_out10 + """" + " blue=""" + fmb_out10 + """"


            Dim fmcoownout_out As String

            fmcoownout_out = "<colour name=""co own out"" red=""" + fmr_out11 + """" + " green=""" + fmg_out11 + """" + " blue=""" + fmb_out11 + """"


            Dim fmtrialin_out As String

            fmtrialin_out = "<colour name=""trial in"" red=""" + fmr_out12 + """" + " green=""" + fmg_out12 + """" + " blue=""" + fmb_out12 + """"


            Dim fmtrialout_out As String

            fmtrialout_out = "<colour name=""trial out"" red=""" + fmr_out13 + """" + " green=""" + fmg_out13 + """" + " blue=""" + fmb_out13 + """"


            Dim fmshortlisted_out As String

            fmshortlisted_out = "<colour name=""shortlisted"" red=""" + fmr_out14 + """" + " green=""" + fmg_out14 + """" + " blue=""" + fmb_out14 + """"

            '------------------------------------


            Dim fmlow_out1 As String

            Dim fmnormal_out1 As String

            'for FM2008
            Dim fmgood_out1 As String

            Dim fmexcellent_out1 As String

            Dim fmspecial_out1 As String

            Dim fmattributelabel_out1 As String

            Dim fmspecialattributelabel_out1 As String

            Dim fmprofileextratext_out1 As String

            Dim fmvirtualplayer_out1 As String

            Dim fmloanout_out1 As String

            Dim fmloanin_out1 As String

            Dim fmcoownin_out1 As String

            Dim fmcoownout_out1 As String

            Dim fmtrialin_out1 As String

            Dim fmtrialout_out1 As String

            Dim fmshortlisted_out1 As String


            ' The replacement strings share the layout of the search strings but carry the text
            ' box numbers. Integer.ToString gives plain decimal digits, for example 255, so a
            ' replacement changes only the three numbers and keeps the name and the quoting.
            fmlow_out1 = "<colour name=""low attribute"" red=""" + r.ToString + """" + " green=""" + g.ToString + """" + " blue=""" + b.ToString + """"


            fmnormal_out1 = "<colour name=""normal attribute"" red=""" + r_out.ToString + """" + " green=""" + g_out.ToString + """" + " blue=""" + b_out.ToString + """"

            fmgood_out1 = "<colour name=""good attribute"" red=""" + r_out1.ToString + """" + " green=""" + g_out1.ToString + """" + " blue=""" + b_out1.ToString + """"
            fmexcellent_out1 = "<colour name=""excellent attribute"" red=""" + r_out2.ToString + """" + " green=""" + g_out2.ToString + """" + " blue=""" + b_out2.ToString + """"
            fmspecial_out1 = "<colour name=""special attribute"" red=""" + r_out3.ToString + """" + " green=""" + g_out3.ToString + """" + " blue=""" + b_out3.ToString + """"

            '----------
            '2008

            fmattributelabel_out1 = "<colour name=""attribute label"" red=""" + r_out4.ToString + """" + " green=""" + g_out4.ToString + """" + " blue=""" + b_out4.ToString + """"
            fmspecialattributelabel_out1 = "<colour name=""special attribute label"" red=""" + r_out5.ToString + """" + " green=""" + g_out5.ToString + """" + " blue=""" + b_out5.ToString + """"
            fmprofileextratext_out1 = "<colour name=""profile extra text"" red=""" + r_out6.ToString + """" + " green=""" + g_out6.ToString + """" + " blue=""" + b_out6.ToString + """"
            fmvirtualplayer_out1 = "<colour name=""virtual player"" red=""" + r_out7.ToString + """" + " green=""" + g_out7.ToString + """" + " blue=""" + b_out7.ToString + """"

            fmloanout_out1 = "<colour name=""loan out"" red=""" + r_out8.ToString + """" + " green=""" + g_out8.ToString + """" + " blue=""" + b_out8.ToString + """"

            fmloanin_out1 = "<colour name=""loan in"" red=""" + r_out9.ToString + """" + " green=""" + g_out9.ToString + """" + " blue=""" + b_out9.ToString + """"

            fmcoownin_out1 = "<colour name=""co own in"" red=""" + r_out10.ToString + """" + " green=""" + g_out10.ToString + """" + " blue=""" + b_out10.ToString + """"

            fmcoownout_out1 = "<colour name=""co own out"" red=""" + r_out11.ToString + """" + " green=""" + g_out11.ToString + """" + " blue=""" + b_out11.ToString + """"

            fmtrialin_out1 = "<colour name=""trial in"" red=""" + r_out12.ToString + """" + " green=""" + g_out12.ToString + """" + " blue=""" + b_out12.ToString + """"

            fmtrialout_out1 = "<colour name=""trial out"" red=""" + r_out13.ToString + """" + " green=""" + g_out13.ToString + """" + " blue=""" + b_out13.ToString + """"

            fmshortlisted_out1 = "<colour name=""shortlisted"" red=""" + r_out14.ToString + """" + " green=""" + g_out14.ToString + """" + " blue=""" + b_out14.ToString + """"

            Dim fmtext_normal As String

            ' Replacements start from the original text read from disk, not from the flattened
            ' copy, so quotes, brackets and line breaks are preserved. Each step feeds the next,
            ' and Replace changes every occurrence of its search string.
            fmtext_normal = Replace(fmcolortext, fmnormal_out, fmnormal_out1)

            Dim fmtext_good As String

            fmtext_good = Replace(fmtext_normal, fmgood_out, fmgood_out1)

            Dim fmtext_excellent As String

            fmtext_excellent = Replace(fmtext_good, fmexcellent_out, fmexcellent_out1)

            '-----------------------------

            Dim fmtext_low As String
            fmtext_low = Replace(fmtext_excellent, fmlow_out, fmlow_out1)

            Dim fmtext_special As String
            fmtext_special = Replace(fmtext_low, fmspecial_out, fmspecial_out1)

            Dim fmtext_attributelabel As String
            ' Every search string contains its full quoted name followed by the closing quote. For
            ' example, name="attribute label" cannot match inside name="special attribute label",
            ' so the order of the chain does not decide which entry is changed, and no step alters
            ' another entry's text.
            fmtext_attributelabel = Replace(fmtext_special, fmattributelabel_out, fmattributelabel_out1)

            Dim fmtext_specialattributelabel As String
            fmtext_specialattributelabel = Replace(fmtext_attributelabel, fmspecialattributelabel_out, fmspecialattributelabel_out1)


            Dim fmtext_profileextratext As String
            fmtext_profileextratext = Replace(fmtext_specialattributelabel, fmprofileextratext_out, fmprofileextratext_out1)

            Dim fmtext_virtualplayer As String
            ' The virtual player replacement swaps only the text up to blue's closing quote, so
            ' the alpha attribute after it stays in place.
            fmtext_virtualplayer = Replace(fmtext_profileextratext, fmvirtualplayer_out, fmvirtualplayer_out1)

            Dim fmtext_loanout As String
            fmtext_loanout = Replace(fmtext_virtualplayer, fmloanout_out, fmloanout_out1)

            Dim fmtext_loanin As String
            fmtext_loanin = Replace(fmtext_loanout, fmloanin_out, fmloanin_out1)

            '-----------------------------
            Dim fmtext_coownin As String
            fmtext_coownin = Replace(fmtext_loanin, fmcoownin_out, fmcoownin_out1)


            Dim fmtext_coownout As String
            fmtext_coownout = Replace(fmtext_coownin, fmcoownout_out, fmcoownout_out1)

            '-----------------------------
            Dim fmtext_trialin As String
            fmtext_trialin = Replace(fmtext_coownout, fmtrialin_out, fmtrialin_out1)

            Dim fmtext_trialout As String
            fmtext_trialout = Replace(fmtext_trialin, fmtrialout_out, fmtrialout_out1)


            Dim fmtext_shortlisted As String
            ' fmtext_shortlisted is the end of the chain and holds all sixteen substitutions. The
            ' next statement writes it over the original file, with append set to False so the
            ' file is replaced, using the same encoding it was read with.
            fmtext_shortlisted = Replace(fmtext_trialout, fmshortlisted_out, fmshortlisted_out1)


            'final
            My.Computer.FileSystem.WriteAllText(fmcolorsfile, fmtext_shortlisted, False, System.Text.Encoding.Default)


            ' Reached only when the read, every parse and the write have all succeeded. The
            ' message tells the user the new colours appear after clearing all caches, and
            ' suggests pressing the restore-defaults button first if the colours look wrong.
            MsgBox("修改颜色成功，使用清除所有缓存后才能见效，谢谢使用。如果发现颜色不对请先点恢复FM默认按钮！")

        Catch ex As Exception
            ' Any failure lands here: a missing file, an entry name that is absent so that index 1
            ' throws, a missing red=, green=, blue= or alpha= key, or an I/O error while writing.
            ' The message reports an unrecognised skin file and suggests restoring the default
            ' one; the exception itself is not shown.
            MsgBox("无法识别的皮肤文件,如果有修改的必要请恢复FM默认的皮肤。")
        End Try

    End Sub

End Class
