Imports System.Drawing
Imports System.Globalization
Imports System.Reflection

''' <summary>Form2's three jobs, load, pick and save, on a colour file under the test HOME.</summary>
Public Class SelriviaTests

    ''' <summary>Entry names by box: TextBox1 is normal attribute, TextBox4 low attribute, and so on.</summary>
    Private Shared ReadOnly Entries As String() = {"normal attribute", "good attribute", "excellent attribute", "low attribute", "special attribute", "attribute label", "special attribute label", "profile extra text", "virtual player", "loan out", "loan in", "co own in", "co own out", "trial in", "trial out", "shortlisted"}
    ''' <summary>
    ''' These four entries carry an alpha attribute after blue, which the loader cuts out by
    ''' splitting blue at "alpha=".
    ''' </summary>
    Private Shared ReadOnly WithAlpha As String() = {"virtual player", "loan out", "co own out", "trial out"}
    ''' <summary>
    ''' Builds the same path the loader assembles from the Documents folder and its fixed segments,
    ''' so both read and write one file.
    ''' </summary>
    Private Shared ReadOnly ColourFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Sports Interactive", "Football Manager 2008", "settings", "fm colours.xml")

    Friend Shared Function Original(ByVal number As Integer) As Color
        ' Gives each box its own channels, e.g. box 4 is 40,41,42 and box 16 is 160,161,162. All
        ' stay within 0 to 255, and a box wired to the wrong entry shows up as a mismatch.
        Return Color.FromArgb(number * 10, number * 10 + 1, number * 10 + 2)
    End Function

    Private Shared Function Picked(ByVal number As Integer) As Color
        ' Differs from Original for every box 1 to 16, e.g. Picked(4) is 251,4,104 and Picked(9)
        ' is 246,9,109.
        Return Color.FromArgb(255 - number, number, 100 + number)
    End Function

    ''' <summary>
    ''' The colour file with low attribute first, CRLF line breaks, one entry that no box edits, and
    ''' colour(box) for each box's entry, less the entry named leftOut.
    ''' </summary>
    Friend Shared Function Skin(ByVal colour As Func(Of Integer, Color), Optional ByVal leftOut As String = "") As String
        Dim lines As New List(Of String) From {"<?xml version=""1.0"" encoding=""UTF-8""?>", "<colours>", "    <colour name=""background"" red=""9"" green=""9"" blue=""9""/>"}
        ' Number 4 comes first, so low attribute is written first while its colour still comes
        ' from box 4.
        For Each number In {4, 1, 2, 3, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16}
            Dim name = Entries(number - 1)
            Dim c = colour(number)
            ' The default leftOut of "" matches no entry, so all sixteen are written. Alpha is
            ' always 128, so a save that keeps alpha reproduces it exactly.
            If name <> leftOut Then lines.Add(String.Format("    <colour name=""{0}"" red=""{1}"" green=""{2}"" blue=""{3}""{4}/>", name, c.R, c.G, c.B, If(WithAlpha.Contains(name), " alpha=""128""", "")))
        Next
        lines.Add("</colours>")
        ' Joins with CRLF plus a trailing CRLF, the line break the loader strips, and the one the
        ' save test expects to be kept.
        Return String.Join(vbCrLf, lines) & vbCrLf
    End Function

    Friend Shared Sub WriteSkin(ByVal text As String)
        Directory.CreateDirectory(Path.GetDirectoryName(ColourFile))
        File.WriteAllText(ColourFile, text)
    End Sub

    Private Shared Function Box(ByVal form As Form, ByVal number As Integer) As Control
        Return form.Controls("TextBox" & number)
    End Function

    ''' <summary>The caption the timer pairs with a box: Label1 to Label3, then Label5 for TextBox4 on.</summary>
    Private Shared Function Caption(ByVal form As Form, ByVal number As Integer) As Control
        ' Box 4 maps to Label5 and box 16 to Label17, so Label4 is skipped, as in the timer
        ' handler.
        Return form.Controls("Label" & If(number <= 3, number, number + 1))
    End Function

    ''' <summary>Shows the program's Form2, runs steps on it, and returns the messages shown.</summary>
    Private Shared Function WithForm2(ByVal steps As Action(Of selrivia.Form2), Optional ByVal onDialog As Action(Of Form) = Nothing) As List(Of String)
        Ui.Run(Sub()
                   ' Uses the default instance, the same one the dialog callback reaches through
                   ' My.MyProject.Forms to set ColorDialog1.
                   Dim form = selrivia.My.MyProject.Forms.Form2
                   form.Show()
                   ' The caption checks in the steps rely on the timer having ticked during this
                   ' pump.
                   Ui.Pump(300)
                   steps(form)
               End Sub, onDialog)
        Return Ui.Messages
    End Function

    ''' <summary>Also where the regional list separator is a semicolon.</summary>
    <Fact>
    Sub LoadPaintsEachBoxAndTheTimerItsCaption()
        WriteSkin(Skin(AddressOf Original))
        For Each culture In {CultureInfo.InvariantCulture, New CultureInfo("de-DE")}
            ' de-DE uses a semicolon list separator. The loader still parses "r,g,b" because it
            ' converts with the invariant culture.
            CultureInfo.DefaultThreadCurrentCulture = culture
            Try
                Dim messages = WithForm2(Sub(form)
                                             For number = 1 To 16
                                                 ' ToArgb compares only the channel values, so a
                                                 ' parsed colour and one built by FromArgb compare
                                                 ' equal.
                                                 Assert.Equal(Original(number).ToArgb(), Box(form, number).BackColor.ToArgb())
                                                 Assert.Equal(Original(number).ToArgb(), Caption(form, number).ForeColor.ToArgb())
                                             Next
                                         End Sub)
                Assert.Empty(messages)
            Finally
                ' Resets the default culture even when an assertion fails, so later tests start
                ' without it.
                CultureInfo.DefaultThreadCurrentCulture = Nothing
            End Try
        Next
    End Sub

    <Fact>
    Sub LoadOfAMissingFileOrEntryShowsTheMessageAndKeepsTheBoxes()
        ' Nothing deletes the file and writes none. The second case drops shortlisted, the last
        ' key the loader looks up, so all earlier lookups pass before it fails.
        For Each content In {Nothing, Skin(AddressOf Original, "shortlisted")}
            File.Delete(ColourFile)
            If content IsNot Nothing Then WriteSkin(content)
            Dim messages = WithForm2(Sub(form)
                                         For number = 1 To 16
                                             ' Painting only starts after every lookup, so no box
                                             ' moves off its default window colour.
                                             Assert.Equal(SystemColors.Window, Box(form, number).BackColor)
                                         Next
                                     End Sub)
            Assert.Equal({"无法识别的皮肤文件,如果有修改的必要请恢复FM默认的皮肤。"}, messages)
        Next
    End Sub

    ''' <summary>A dialog cancelled after that leaves its box and caption as they were.</summary>
    <Fact>
    Sub PickGivesTheBoxTheDialogColourAndTheCaptionFollows()
        WriteSkin(Skin(AddressOf Original))
        Dim answer = DialogResult.OK
        WithForm2(Sub(form)
                      ' OnMouseClick is protected, and invoking it raises MouseClick, which opens
                      ' the dialog in TextBox4_MouseClick.
                      Dim click = GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                      click.Invoke(form.TextBox4, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                      Assert.Equal(Picked(4).ToArgb(), form.TextBox4.BackColor.ToArgb())
                      Ui.Pump(300)
                      ' Label5 is TextBox4's caption, and it only takes the new colour after the
                      ' tick in the pump above.
                      Assert.Equal(Picked(4).ToArgb(), form.Label5.ForeColor.ToArgb())
                      ' Switched before the second click, so the callback answers Cancel and sets
                      ' no colour.
                      answer = DialogResult.Cancel
                      click.Invoke(form.TextBox1, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                      Ui.Pump(300)
                      ' TextBox1 and Label1 keep Original(1), 10,11,12.
                      Assert.Equal(Original(1).ToArgb(), form.TextBox1.BackColor.ToArgb())
                      Assert.Equal(Original(1).ToArgb(), form.Label1.ForeColor.ToArgb())
                  End Sub,
                  Sub(dialog)
                      ' The colour is set before the result, because the click handler reads
                      ' ColorDialog1.Color only after OK.
                      If answer = DialogResult.OK Then selrivia.My.MyProject.Forms.Form2.ColorDialog1.Color = Picked(4)
                      dialog.DialogResult = answer
                  End Sub)
    End Sub

    ''' <summary>
    ''' Every box repainted and saved gives each entry its box's colours, TextBox4 in low attribute and
    ''' TextBox1 in normal attribute, with alpha, the other entry and the line breaks kept.
    ''' </summary>
    <Fact>
    Sub SaveWritesEachBoxIntoItsEntry()
        WriteSkin(Skin(AddressOf Original))
        Dim messages = WithForm2(Sub(form)
                                     For number = 1 To 16
                                         Box(form, number).BackColor = Picked(number)
                                     Next
                                     form.Button1.PerformClick()
                                 End Sub)
        Assert.Equal({"修改颜色成功，使用清除所有缓存后才能见效，谢谢使用。如果发现颜色不对请先点恢复FM默认按钮！"}, messages)
        Dim saved = File.ReadAllText(ColourFile)
        ' Low attribute takes box 4's Picked(4), 251,4,104, though it is the first entry in the
        ' file.
        Assert.Contains("<colour name=""low attribute"" red=""251"" green=""4"" blue=""104""/>", saved)
        Assert.Contains("<colour name=""normal attribute"" red=""254"" green=""1"" blue=""101""/>", saved)
        ' Virtual player is box 9, 246,9,109, with its alpha kept.
        Assert.Contains("<colour name=""virtual player"" red=""246"" green=""9"" blue=""109"" alpha=""128""/>", saved)
        ' Whole-file equality also checks the background entry, the entry order and the CRLF
        ' breaks.
        Assert.Equal(Skin(AddressOf Picked), saved)
    End Sub

    <Fact>
    Sub SaveToAFileLackingAnEntryShowsTheMessageAndLeavesItUnchanged()
        WriteSkin(Skin(AddressOf Original))
        Dim lacking = Skin(AddressOf Original, "trial out")
        Dim messages = WithForm2(Sub(form)
                                     ' Rewritten after load, so load succeeds on the full file
                                     ' while save meets the file lacking trial out.
                                     WriteSkin(lacking)
                                     form.TextBox4.BackColor = Picked(4)
                                     form.Button1.PerformClick()
                                 End Sub)
        Assert.Equal({"无法识别的皮肤文件,如果有修改的必要请恢复FM默认的皮肤。"}, messages)
        ' The file must be left exactly as written, with box 4's new colour not saved.
        Assert.Equal(lacking, File.ReadAllText(ColourFile))
    End Sub
End Class
