' Turns sixteen text boxes into colour swatches and mirrors each swatch onto a label's text
' colour. A mouse click on any box opens the single shared ColorDialog1 and, on OK, stores the
' chosen colour in that box's BackColor. On each Timer1 tick, every box's BackColor is copied to
' its paired label's ForeColor. A label therefore changes on the next tick after a pick, not at
' click time. The box back colours are the only state the two paths share: the click handlers
' write it and the tick reads it.
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The text boxes are used here only through their BackColor and their mouse clicks; their Text
    ''' is never read or set in this part of the class.
    ''' </summary>
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' One dialog serves all sixteen boxes. Its Color property keeps the last accepted pick, so the
    ''' dialog opens on that colour rather than on the clicked box's current colour. Assigning the
    ''' box's BackColor to ColorDialog1.Color before ShowDialog would change that starting colour.
    ''' </summary>
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' Each label takes its ForeColor from one text box in Timer1_Tick. There is no Label4, so from
    ''' TextBox4 onward the label number runs one ahead of the box number.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs for any mouse button, not just the left one, because the button in e is not checked.
    ''' </summary>
    Private Sub TextBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseClick
        ' Only a colour chosen with OK is taken. A cancelled or closed dialog leaves the box as
        ' it was.
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox1.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' The handlers for TextBox2 through TextBox16 repeat the TextBox1 pattern, each writing only
    ''' to its own box. A new swatch needs its own handler with a matching Handles clause, or a
    ''' shared handler that casts sender.
    ''' </summary>
    Private Sub TextBox2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox2.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox2.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox3.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox3.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox4.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox4.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox5.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox5.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox6_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox6.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox6.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox7_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox7.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox7.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox8_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox8.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox8.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox9_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox9.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox9.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox10_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox10.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox10.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox11_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox11.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox11.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox12.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox13_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox13.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox13.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox14.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox15.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If Me.ColorDialog1.ShowDialog() = DialogResult.OK Then
            TextBox16.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Copies all sixteen colours on every tick, even when nothing has changed; assigning an equal
    ''' ForeColor leaves the label looking the same. A swatch added to the click handlers shows on
    ''' no label unless a matching line is added here.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Label1.ForeColor = TextBox1.BackColor
        Label2.ForeColor = TextBox2.BackColor
        Label3.ForeColor = TextBox3.BackColor
        ' This is where the offset pairing starts: TextBox4 feeds Label5, and the pattern
        ' continues so that, for example, TextBox9 feeds Label10.
        Label5.ForeColor = TextBox4.BackColor
        Label6.ForeColor = TextBox5.BackColor
        Label7.ForeColor = TextBox6.BackColor
        Label8.ForeColor = TextBox7.BackColor
        Label9.ForeColor = TextBox8.BackColor
        Label10.ForeColor = TextBox9.BackColor
        Label11.ForeColor = TextBox10.BackColor
        Label12.ForeColor = TextBox11.BackColor
        Label13.ForeColor = TextBox12.BackColor
        Label14.ForeColor = TextBox13.BackColor
        Label15.ForeColor = TextBox14.BackColor
        Label16.ForeColor = TextBox15.BackColor
        ' The last pair is TextBox16 to Label17, so each of the sixteen boxes feeds exactly one
        ' label.
        Label17.ForeColor = TextBox16.BackColor
    End Sub
End Class
