''' <summary>
''' Dialog for data-logging settings: a sample interval chosen from fixed radio buttons, an output
''' .csv file picked with a save dialog, and optional column headings. OK copies the chosen file
''' name to Form1, turns the checked radio button into SecCount and then calls Form1.SaveSession.
''' Cancel instead resets the radio buttons from SecCount and the heading fields from
''' Form1.DisplayParameter. Both buttons hide the form rather than close it, so control values carry
''' over to the next showing.
''' </summary>
Public Class DataLog
    Public MyFileName As String = ""
    ''' <summary>
    ''' Interval in seconds; only 1, 5, 15, 30, 60, 300, 900 and 1800 match a radio button, so any
    ''' other value leaves the buttons unchanged on cancel.
    ''' </summary>
    Public SecCount As Integer = 1
    ''' <summary>
    ''' This string field hides the inherited Form.DialogResult property, so setting it to "OK" or
    ''' "CANCEL" does not close the form.
    ''' </summary>
    Public DialogResult As String = "OK"

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        DialogResult = "CANCEL"
        ' Reverts any unconfirmed choice; for example, SecCount = 300 checks rb300 again.
        If SecCount = 1 Then rb1.Checked = True
        If SecCount = 5 Then rb5.Checked = True
        If SecCount = 15 Then rb15.Checked = True
        If SecCount = 30 Then rb30.Checked = True
        If SecCount = 60 Then rb60.Checked = True
        If SecCount = 300 Then rb300.Checked = True
        If SecCount = 900 Then rb900.Checked = True
        If SecCount = 1800 Then rb1800.Checked = True
        cbFileHeadings.Checked = Form1.DisplayParameter.Columns
        tbDataUnit.Text = Form1.DisplayParameter.Col1
        tbPVHeading.Text = Form1.DisplayParameter.Col2
        tbSVHeading.Text = Form1.DisplayParameter.Col3
        tbLoadHeading.Text = Form1.DisplayParameter.Col4
        Me.Hide()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Form1.DataLogFileName = MyFileName
        ' If no button is checked, SecCount keeps its previous value.
        If rb1.Checked = True Then SecCount = 1
        If rb5.Checked = True Then SecCount = 5
        If rb15.Checked = True Then SecCount = 15
        If rb30.Checked = True Then SecCount = 30
        If rb60.Checked = True Then SecCount = 60
        If rb300.Checked = True Then SecCount = 300
        If rb900.Checked = True Then SecCount = 900
        If rb1800.Checked = True Then SecCount = 1800
        DialogResult = "OK"
        Form1.SaveSession()
        Me.Hide()
    End Sub

    Private Sub SelectFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectFileButton.Click
        Dim TmpFile As String
        Dim TmpVal As Integer

        Dim MyOpenFileDialog As New SaveFileDialog
        ' Preselects the previous log file so the dialog opens on it.
        If Form1.DataLogFileName <> "" Then
            MyOpenFileDialog.FileName = Form1.DataLogFileName
            Label6.Text = Form1.DataLogFileName
        End If

        With MyOpenFileDialog
            .Filter = "TellaNor DataLog Files(*.csv)|*.csv"
            .Title = "Save to a TellaNor Data File"
        End With
        ' Show the Dialog.
        TmpVal = MyOpenFileDialog.ShowDialog()
        TmpFile = MyOpenFileDialog.FileName
        ' The colon keeps both assignments inside the single-line If, so a cancelled dialog or an
        ' empty name changes neither the label nor MyFileName.
        If TmpFile <> "" And TmpVal = CInt(System.Windows.Forms.DialogResult.OK) Then Label6.Text = TmpFile : MyFileName = TmpFile
    End Sub

    Private Sub DataLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim UsingHeadings As Boolean = False
        ' The heading labels and boxes are usable only while headings are ticked; the
        ' CheckedChanged handler repeats this logic.
        If cbFileHeadings.Checked = True Then UsingHeadings = True Else UsingHeadings = False
        Label2.Enabled = UsingHeadings
        tbDataUnit.Enabled = UsingHeadings
        Label3.Enabled = UsingHeadings
        tbPVHeading.Enabled = UsingHeadings
        Label4.Enabled = UsingHeadings
        tbSVHeading.Enabled = UsingHeadings
        Label5.Enabled = UsingHeadings
        tbLoadHeading.Enabled = UsingHeadings
    End Sub

    Private Sub cbFileHeadings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFileHeadings.CheckedChanged
        Dim UsingHeadings As Boolean = False
        If cbFileHeadings.Checked = True Then UsingHeadings = True Else UsingHeadings = False
        Label2.Enabled = UsingHeadings
        tbDataUnit.Enabled = UsingHeadings
        Label3.Enabled = UsingHeadings
        tbPVHeading.Enabled = UsingHeadings
        Label4.Enabled = UsingHeadings
        tbSVHeading.Enabled = UsingHeadings
        Label5.Enabled = UsingHeadings
        tbLoadHeading.Enabled = UsingHeadings
    End Sub

    Private Sub DefaultButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultButton.Click
        ' Only the controls change here; nothing is stored until OK, and Cancel reverts them.
        rb1.Checked = True
        cbFileHeadings.Checked = True
        tbDataUnit.Text = "#"
        tbPVHeading.Text = "PV"
        tbSVHeading.Text = "SV"
        tbLoadHeading.Text = "Load %"
    End Sub
End Class
