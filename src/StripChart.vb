''' <summary>
''' Edits the strip chart display settings and shows a live preview. Each time the form becomes
''' visible it loads its controls from Form1.DisplayParameter. Each control's handler then writes
''' its setting back and repaints PictureBox1, which Form1.DrawStripChart draws with argument 2.
''' </summary>
Public Class StripChart
    ''' <summary>
    ''' As in DataLog, DialogResult here is this string, "OK" or "CANCEL". The controls edit
    ''' Form1.DisplayParameter directly; Form1 puts the saved copy back unless this is "OK".
    ''' </summary>
    Public DialogResult As String = "OK"

    Private Sub StripChart_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Hiding also raises VisibleChanged, and this exit keeps the result that OK or Cancel just
        ' set.
        If Not Visible Then Exit Sub
        ' Until OK is pressed, any way of leaving the dialog counts as a cancel.
        DialogResult = "CANCEL"
        ' Each button's Tag holds its range number, and only the one equal to DisplayRange is
        ' checked.
        For Each rb As RadioButton In GroupBox1.Controls
            rb.Checked = (CInt(rb.Tag) = Form1.DisplayParameter.DisplayRange)
        Next
        ' Setting the text raises the TextChanged handler, which writes the value back. Str gives
        ' a leading space, e.g. 100 becomes " 100", which Val reads back as 100.
        tbYMax.Text = Str(Form1.DisplayParameter.YMax)
        tbYMin.Text = Str(Form1.DisplayParameter.YMin)
        rbAuto.Checked = Form1.DisplayParameter.AutoDefined
        rbUser.Checked = Not Form1.DisplayParameter.AutoDefined
        CheckBox1.Checked = Form1.DisplayParameter.DisplayOUTL
        rbOutputShort.Checked = Form1.DisplayParameter.OUTLShort
        rbOutputHalf.Checked = Not Form1.DisplayParameter.OUTLShort
    End Sub

    Private Sub Range_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRange0.CheckedChanged, rbRange1.CheckedChanged, rbRange2.CheckedChanged, rbRange3.CheckedChanged, rbRange4.CheckedChanged, rbRange5.CheckedChanged, rbRange6.CheckedChanged
        ' Both the newly checked and the unchecked button raise this, but only the checked one
        ' stores its Tag.
        If sender.Checked Then Form1.DisplayParameter.DisplayRange = CInt(sender.Tag)
        PictureBox1.Refresh()
    End Sub

    Private Sub Scale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAuto.CheckedChanged, rbUser.CheckedChanged
        Form1.DisplayParameter.AutoDefined = rbAuto.Checked
        Form1.DisplayParameter.UserDefined = rbUser.Checked
        tbYMax.Enabled = rbUser.Checked
        tbYMin.Enabled = rbUser.Checked
        PictureBox1.Refresh()
    End Sub

    Private Sub tbYMax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbYMax.TextChanged
        ' Val takes the leading number and gives 0 when there is none, e.g. "12abc" gives 12.
        Form1.DisplayParameter.YMax = Val(tbYMax.Text)
        PictureBox1.Refresh()
    End Sub

    Private Sub tbYMin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbYMin.TextChanged
        Form1.DisplayParameter.YMin = Val(tbYMin.Text)
        PictureBox1.Refresh()
    End Sub

    Private Sub Output_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, rbOutputShort.CheckedChanged
        Form1.DisplayParameter.DisplayOUTL = CheckBox1.Checked
        Form1.DisplayParameter.OUTLShort = rbOutputShort.Checked
        Form1.DisplayParameter.OUTLHalf = Not rbOutputShort.Checked
        rbOutputShort.Enabled = CheckBox1.Checked
        rbOutputHalf.Enabled = CheckBox1.Checked
        PictureBox1.Refresh()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' DrawStripChart sizes the chart from the clip, so the clip is set to the whole box.
        e.Graphics.SetClip(PictureBox1.ClientRectangle)
        Form1.DrawStripChart(e.Graphics, 2)
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        DialogResult = "OK"
        ' The form is hidden rather than closed, so it stays available to be shown again.
        Me.Hide()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        DialogResult = "CANCEL"
        Me.Hide()
    End Sub
End Class
