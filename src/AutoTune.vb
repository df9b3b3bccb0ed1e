' Edits a temperature controller's PID settings for four ranges, plus the high and low limits, two
' offsets and the three points that split the ranges, and sends them to and from the device. All
' values live in Form1's store and are reached through GetValue and SetValue by tag name. Each
' text box is checked when it loses focus: a shared helper clamps the entry, stores it, writes
' back the formatted text and shows Label21 when the stored value changed. The read-only band
' boxes are worked out from the stored limits and percentages, so they are refreshed after any
' input they depend on is stored. The buttons queue ReadRequest and WriteRequest calls on Form1,
' save or load a key=value text file, and start or stop autotuning.
Imports System.IO

''' <summary>
''' Has no fields of its own. The text boxes only show Form1's store, so any code that changes the
''' store directly must call LoadTextBoxes, or UpdateBands for the derived boxes, to keep the screen
''' in step.
''' </summary>
Public Class AutoTune
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

    End Sub
    Private Sub PictureBox2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox2.Paint
    End Sub

    Private Sub PictureBox3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox3.Paint
    End Sub

    ''' <summary>
    ''' Fills every box from Form1's store. It is called on form load and after a file load, so the
    ''' boxes always show the stored values and never keep stale typed text.
    ''' </summary>
    Public Sub LoadTextBoxes()
        ' Percentages, resets, offsets and limits show one decimal ("#0.0", so 5 shows as 5.0).
        ' The TI and TD times are whole numbers and use "#".
        tbPB1.Text = Format$(Form1.GetValue("PB1"), "#0.0")
        tbTI1.Text = Format$(Form1.GetValue("TI1"), "#")
        tbTD1.Text = Format$(Form1.GetValue("TD1"), "#")
        tbMR1.Text = Format$(Form1.GetValue("MR1"), "#0.0")
        tbAR1.Text = Format$(Form1.GetValue("AR1"), "#0.0")
        tbASP1.Text = Format$(Form1.GetValue("ASP1"), "#0.0")

        tbPB2.Text = Format$(Form1.GetValue("PB2"), "#0.0")
        tbTI2.Text = Format$(Form1.GetValue("TI2"), "#")
        tbTD2.Text = Format$(Form1.GetValue("TD2"), "#")
        tbMR2.Text = Format$(Form1.GetValue("MR2"), "#0.0")
        tbAR2.Text = Format$(Form1.GetValue("AR2"), "#0.0")
        tbASP2.Text = Format$(Form1.GetValue("ASP2"), "#0.0")

        tbPB3.Text = Format$(Form1.GetValue("PB3"), "#0.0")
        tbTI3.Text = Format$(Form1.GetValue("TI3"), "#")
        tbTD3.Text = Format$(Form1.GetValue("TD3"), "#")
        tbMR3.Text = Format$(Form1.GetValue("MR3"), "#0.0")
        tbAR3.Text = Format$(Form1.GetValue("AR3"), "#0.0")
        tbASP3.Text = Format$(Form1.GetValue("ASP3"), "#0.0")

        tbPB4.Text = Format$(Form1.GetValue("PB4"), "#0.0")
        tbTI4.Text = Format$(Form1.GetValue("TI4"), "#")
        tbTD4.Text = Format$(Form1.GetValue("TD4"), "#")
        tbMR4.Text = Format$(Form1.GetValue("MR4"), "#0.0")
        tbAR4.Text = Format$(Form1.GetValue("AR4"), "#0.0")

        tbHighLimit.Text = Format$(Form1.GetValue("HILT"), "#0.0")
        tbLowLimit.Text = Format$(Form1.GetValue("LOLT"), "#0.0")

        tbPVOF.Text = Format$(Form1.GetValue("PVOF2"), "#0.0")
        tbSVOF.Text = Format$(Form1.GetValue("SPOF2"), "#0.0")

        ' Chr(176) is the degree sign, so these labels read °C/°F.
        LabelPVOF.Text = Chr(176) & "C/" & Chr(176) & "F"
        LabelSVOF.Text = Chr(176) & "C/" & Chr(176) & "F"

        Label30.Text = "High Temperature Limit (" & Chr(176) & "C/" & Chr(176) & "F)"
        Label31.Text = "Low Temperature Limit (" & Chr(176) & "C/" & Chr(176) & "F)"

        ' Runs last so the derived band boxes are worked out from the limits and percentages that
        ' were just shown.
        UpdateBands()
    End Sub
    ''' <summary>
    ''' After the boxes are filled, the autotune buttons are put in the state that Form1.Autotuning
    ''' reports.
    ''' </summary>
    Private Sub AutoTune_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        LoadTextBoxes()
        If Form1.Autotuning = True Then
            Form1.ATSetButtons()
        Else
            Form1.ATClearButtons()
        End If

        ' The band boxes are outputs of UpdatePBand and UpdateARBand. Disabling them keeps typed
        ' text from being mistaken for a stored setting.
        tbPBand1.Enabled = False
        tbPBand2.Enabled = False
        tbPBand3.Enabled = False
        tbPBand4.Enabled = False

        tbARBand1.Enabled = False
        tbARBand2.Enabled = False
        tbARBand3.Enabled = False
        tbARBand4.Enabled = False
    End Sub

    ''' <summary>
    ''' Checks and stores the entry under PVOF2, then shows the cleaned value in place of what was
    ''' typed.
    ''' </summary>
    Private Sub tbPVOF_LostFocus(sender As Object, e As System.EventArgs) Handles tbPVOF.LostFocus
        tbPVOF.Text = PVOFLostFocus(tbPVOF.Text, "PVOF2")
    End Sub

    ''' <summary>
    ''' Enter moves along a fixed tab chain: PVOF, SVOF, PB1, then across each row TI, TD, MR, AR,
    ''' ASP. Leaving a box this way fires its LostFocus check.
    ''' </summary>
    Private Sub tbPVOF_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbPVOF.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbSVOF.Focus()

        End If
    End Sub

    Private Sub tbSVOF_LostFocus(sender As Object, e As System.EventArgs) Handles tbSVOF.LostFocus
        tbSVOF.Text = PVOFLostFocus(tbSVOF.Text, "SPOF2")
    End Sub

    Private Sub tbSVOF_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbSVOF.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbPB1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Val reads the leading numeric part of the text, so "12abc" gives 12 and non-numeric text
    ''' gives 0. A value outside -200..200 is replaced by 0 rather than limited: 250 becomes 0.0 and
    ''' -150 stays -150.0.
    ''' </summary>
    Private Function PVOFLostFocus(ByVal MyTxt As String, ByVal CtlName As String) As String
        Dim MyValue As Double
        Dim oldvalue As Double
        oldvalue = Form1.GetValue(CtlName)
        MyValue = Val(MyTxt)
        If MyValue < -200 Then MyValue = 0
        If MyValue > 200 Then MyValue = 0
        Form1.SetValue(CtlName, MyValue)
        ' Compares against the value read back from the store after SetValue, so Label21 appears
        ' only when the stored value actually changed. Re-entering the same number leaves Label21
        ' as it was.
        If oldvalue <> Form1.GetValue(CtlName) Then Label21.Visible = True
        Return Format$(MyValue, "#0.0")
    End Function

    ''' <summary>
    ''' The percentage is stored before UpdatePBand runs, because UpdatePBand reads it back from the
    ''' store and not from the box.
    ''' </summary>
    Private Sub tbPB1_LostFocus(sender As System.Object, e As System.EventArgs) Handles tbPB1.LostFocus
        tbPB1.Text = PBLostFocus(tbPB1.Text, "PB1")
        UpdatePBand(1)
    End Sub

    Private Sub tbPB1_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles tbPB1.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbTI1.Focus()
        End If
    End Sub
    Private Sub tbPB2_LostFocus(sender As System.Object, e As System.EventArgs) Handles tbPB2.LostFocus
        tbPB2.Text = PBLostFocus(tbPB2.Text, "PB2")
        UpdatePBand(2)
    End Sub
    Private Sub tbPB2_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbPB2.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbTI2.Focus()
        End If
    End Sub
    Private Sub tbPB3_LostFocus(sender As System.Object, e As System.EventArgs) Handles tbPB3.LostFocus
        tbPB3.Text = PBLostFocus(tbPB3.Text, "PB3")
        UpdatePBand(3)
    End Sub
    Private Sub tbPB3_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbPB3.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbTI3.Focus()
        End If
    End Sub
    Private Sub tbPB4_LostFocus(sender As System.Object, e As System.EventArgs) Handles tbPB4.LostFocus
        tbPB4.Text = PBLostFocus(tbPB4.Text, "PB4")
        UpdatePBand(4)
    End Sub

    Private Sub tbPB4_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbPB4.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbTI4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the percentage within 0..100: 120 becomes 100.0 and -5 becomes 0.0. This is the value
    ''' that UpdatePBand and UpdateARBand multiply by the span.
    ''' </summary>
    Private Function PBLostFocus(ByVal MyTxt As String, ByVal CtlName As String) As String
        Dim MyValue As Double
        Dim oldvalue As Double
        oldvalue = Form1.GetValue(CtlName)
        MyValue = Val(MyTxt)
        If MyValue < 0 Then MyValue = 0
        If MyValue > 100 Then MyValue = 100
        Form1.SetValue(CtlName, MyValue)
        If oldvalue <> Form1.GetValue(CtlName) Then Label21.Visible = True
        Return Format$(MyValue, "#0.0")
    End Function
    ''' <summary>
    ''' Works in whole numbers. CInt rounds half to even, so 2.5 gives 2 and 3.5 gives 4. Any result
    ''' below 1 is stored as 0, and anything above 3600 is stored as 3600.
    ''' </summary>
    Private Function TILostFocus(ByVal MyTxt As String, ByVal CtlName As String) As String
        Dim MyInt As Integer
        Dim oldvalue As Integer
        oldvalue = CInt(Form1.GetValue(CtlName))
        MyInt = CInt(Val(MyTxt))
        If MyInt < 1 Then MyInt = 0
        If MyInt > 3600 Then MyInt = 3600
        Form1.SetValue(CtlName, MyInt)
        If oldvalue <> Form1.GetValue(CtlName) Then Label21.Visible = True
        Return Format$(MyInt, "0")
    End Function
    ''' <summary>
    ''' Same integer rounding and change check as TILostFocus, with the upper limit at 900.
    ''' </summary>
    Private Function TDLostFocus(ByVal MyTxt As String, ByVal CtlName As String) As String
        Dim MyInt As Integer
        Dim oldvalue As Integer
        oldvalue = CInt(Form1.GetValue(CtlName))
        MyInt = CInt(Val(MyTxt))
        If MyInt < 1 Then MyInt = 0
        If MyInt > 900 Then MyInt = 900
        Form1.SetValue(CtlName, MyInt)
        If oldvalue <> Form1.GetValue(CtlName) Then Label21.Visible = True
        Return Format$(MyInt, "0")
    End Function
    ''' <summary>
    ''' Keeps the value within 0..51 with one decimal: 60 becomes 51.0.
    ''' </summary>
    Private Function MRLostFocus(ByVal MyTxt As String, ByVal CtlName As String) As String
        Dim MyValue As Double
        Dim oldvalue As Double
        oldvalue = Form1.GetValue(CtlName)
        MyValue = Val(MyTxt)
        If MyValue < 0 Then MyValue = 0
        If MyValue > 51 Then MyValue = 51
        Form1.SetValue(CtlName, MyValue)
        If oldvalue <> Form1.GetValue(CtlName) Then Label21.Visible = True
        Return Format$(MyValue, "#0.0")
    End Function
    ''' <summary>
    ''' Keeps the percentage within 0..100. UpdateARBand takes this share of the proportional band.
    ''' </summary>
    Private Function ARLostFocus(ByVal MyTxt As String, ByVal CtlName As String) As String
        Dim MyValue As Double
        Dim oldvalue As Double
        oldvalue = Form1.GetValue(CtlName)
        MyValue = Val(MyTxt)
        If MyValue < 0 Then MyValue = 0
        If MyValue > 100 Then MyValue = 100
        Form1.SetValue(CtlName, MyValue)
        If oldvalue <> Form1.GetValue(CtlName) Then Label21.Visible = True
        Return Format$(MyValue, "#0.0")
    End Function
    ''' <summary>
    ''' Limits the entry to the current LOLT..HILT span, stores it, then checks the order of all
    ''' three stored points. Editing any one of them therefore re-checks the whole set.
    ''' </summary>
    Private Function ASPLostFocus(ByVal MyTxt As String, ByVal CtlName As String) As String
        Dim LowLimit, HighLimit, oldvalue, MyValue As Double
        Dim i, j, k As Single
        oldvalue = Form1.GetValue(CtlName)
        MyValue = Val(MyTxt)
        LowLimit = Form1.GetValue("LOLT")
        HighLimit = Form1.GetValue("HILT")

        ' Example with LOLT 0 and HILT 150: 180 becomes 150.0 and -10 becomes 0.0.
        If MyValue < LowLimit Then MyValue = LowLimit
        If MyValue > HighLimit Then MyValue = HighLimit
        ' Unlike the other helpers, this one compares the old value with the limited value before
        ' storing it. The effect on Label21 is the same.
        If oldvalue <> MyValue Then Label21.Visible = True
        Form1.SetValue(CtlName, MyValue)

        ' Check for out of order ASPs
        i = CSng(Form1.GetValue("ASP1"))
        j = CSng(Form1.GetValue("ASP2"))
        k = CSng(Form1.GetValue("ASP3"))

        ' The points must rise strictly, ASP1 < ASP2 < ASP3. With 40, 40, 90 the first test holds,
        ' so Label13 shows and Save, Download and Download-and-close stay disabled until the order
        ' is put right.
        If ((i >= j) Or (j >= k) Or (i >= k)) Then
            Label13.Visible = True
            SaveButton.Enabled = False
            DownloadButton.Enabled = False
            DownloadCloseButton.Enabled = False
        Else
            Label13.Visible = False
            SaveButton.Enabled = True
            DownloadButton.Enabled = True
            DownloadCloseButton.Enabled = True
        End If
        Return Format$(MyValue, "#0.0")
    End Function
    ''' <summary>
    ''' Each TI box stores under its own tag through TILostFocus. No band depends on TI, so nothing
    ''' else is refreshed.
    ''' </summary>
    Private Sub tbTI1_LostFocus(sender As Object, e As System.EventArgs) Handles tbTI1.LostFocus
        tbTI1.Text = TILostFocus(tbTI1.Text, "TI1")
    End Sub
    Private Sub tbTI1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbTI1.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbTD1.Focus()
        End If
    End Sub
    Private Sub tbTI2_LostFocus(sender As Object, e As System.EventArgs) Handles tbTI2.LostFocus
        tbTI2.Text = TILostFocus(tbTI2.Text, "TI2")
    End Sub
    Private Sub tbTI2_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbTI2.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbTD2.Focus()
        End If
    End Sub
    Private Sub tbTI3_LostFocus(sender As Object, e As System.EventArgs) Handles tbTI3.LostFocus
        tbTI3.Text = TILostFocus(tbTI3.Text, "TI3")
    End Sub
    Private Sub tbTI3_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbTI3.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbTD3.Focus()
        End If
    End Sub
    Private Sub tbTI4_LostFocus(sender As Object, e As System.EventArgs) Handles tbTI4.LostFocus
        tbTI4.Text = TILostFocus(tbTI4.Text, "TI4")
    End Sub
    Private Sub tbTI4_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbTI4.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbTD4.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each TD box stores under its own tag through TDLostFocus.
    ''' </summary>
    Private Sub tbTD1_LostFocus(sender As Object, e As System.EventArgs) Handles tbTD1.LostFocus
        tbTD1.Text = TDLostFocus(tbTD1.Text, "TD1")
    End Sub
    Private Sub tbTD1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbTD1.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbMR1.Focus()
        End If
    End Sub
    Private Sub tbTD2_LostFocus(sender As Object, e As System.EventArgs) Handles tbTD2.LostFocus
        tbTD2.Text = TDLostFocus(tbTD2.Text, "TD2")
    End Sub
    Private Sub tbTD2_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbTD2.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbMR2.Focus()
        End If
    End Sub
    Private Sub tbTD3_LostFocus(sender As Object, e As System.EventArgs) Handles tbTD3.LostFocus
        tbTD3.Text = TDLostFocus(tbTD3.Text, "TD3")
    End Sub
    Private Sub tbTD3_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbTD3.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbMR3.Focus()
        End If
    End Sub
    Private Sub tbTD4_LostFocus(sender As Object, e As System.EventArgs) Handles tbTD4.LostFocus
        tbTD4.Text = TDLostFocus(tbTD4.Text, "TD4")
    End Sub
    Private Sub tbTD4_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbTD4.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbMR4.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each MR box stores under its own tag through MRLostFocus. No band depends on MR.
    ''' </summary>
    Private Sub tbMR1_LostFocus(sender As Object, e As System.EventArgs) Handles tbMR1.LostFocus
        tbMR1.Text = MRLostFocus(tbMR1.Text, "MR1")
    End Sub
    Private Sub tbMR1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbMR1.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbAR1.Focus()
        End If
    End Sub
    Private Sub tbMR2_LostFocus(sender As Object, e As System.EventArgs) Handles tbMR2.LostFocus
        tbMR2.Text = MRLostFocus(tbMR2.Text, "MR2")
    End Sub
    Private Sub tbMR2_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbMR2.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbAR2.Focus()
        End If
    End Sub
    Private Sub tbMR3_LostFocus(sender As Object, e As System.EventArgs) Handles tbMR3.LostFocus
        tbMR3.Text = MRLostFocus(tbMR3.Text, "MR3")
    End Sub
    Private Sub tbMR3_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbMR3.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbAR3.Focus()
        End If
    End Sub
    Private Sub tbMR4_LostFocus(sender As Object, e As System.EventArgs) Handles tbMR4.LostFocus
        tbMR4.Text = MRLostFocus(tbMR4.Text, "MR4")
    End Sub
    Private Sub tbMR4_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbMR4.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbAR4.Focus()
        End If

    End Sub
    ''' <summary>
    ''' The reset percentage is stored first, then the range's reset band is worked out again from
    ''' the new value.
    ''' </summary>
    Private Sub tbAR1_LostFocus(sender As Object, e As System.EventArgs) Handles tbAR1.LostFocus
        tbAR1.Text = ARLostFocus(tbAR1.Text, "AR1")
        UpdateARBand(1)

    End Sub

    Private Sub tbAR1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbAR1.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbASP1.Focus()
        End If
    End Sub
    Private Sub tbAR2_LostFocus(sender As Object, e As System.EventArgs) Handles tbAR2.LostFocus
        tbAR2.Text = ARLostFocus(tbAR2.Text, "AR2")
        UpdateARBand(2)
    End Sub
    Private Sub tbAR2_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbAR2.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbASP2.Focus()
        End If
    End Sub
    Private Sub tbAR3_LostFocus(sender As Object, e As System.EventArgs) Handles tbAR3.LostFocus
        tbAR3.Text = ARLostFocus(tbAR3.Text, "AR3")
        UpdateARBand(3)
    End Sub
    Private Sub tbAR3_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbAR3.KeyUp
        If e.KeyCode = Keys.Enter Then
            tbASP3.Focus()
        End If
    End Sub
    Private Sub tbAR4_LostFocus(sender As Object, e As System.EventArgs) Handles tbAR4.LostFocus
        tbAR4.Text = ARLostFocus(tbAR4.Text, "AR4")
        UpdateARBand(4)
    End Sub
    ''' <summary>
    ''' The last box in the chain passes focus to the Start Autotune button. Range 4 has no split
    ''' point.
    ''' </summary>
    Private Sub tbAR4_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbAR4.KeyUp
        If e.KeyCode = Keys.Enter Then
            StartATButton.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The split-point boxes have no KeyUp handler, so Enter does not move focus from them.
    ''' </summary>
    Private Sub tbASP1_LostFocus(sender As Object, e As System.EventArgs) Handles tbASP1.LostFocus
        tbASP1.Text = ASPLostFocus(tbASP1.Text, "ASP1")
    End Sub

    Private Sub tbASP2_LostFocus(sender As Object, e As System.EventArgs) Handles tbASP2.LostFocus
        tbASP2.Text = ASPLostFocus(tbASP2.Text, "ASP2")
    End Sub

    Private Sub tbASP3_LostFocus(sender As Object, e As System.EventArgs) Handles tbASP3.LostFocus
        tbASP3.Text = ASPLostFocus(tbASP3.Text, "ASP3")
    End Sub
    ''' <summary>
    ''' Writes AUTOTUNE with 0, queues a read of AUTOTUNE, and sets Form1.AutotuneRequest before the
    ''' buttons switch to the autotuning state.
    ''' </summary>
    Private Sub StartATButton_Click(sender As System.Object, e As System.EventArgs) Handles StartATButton.Click
        Form1.WriteRequest("AUTOTUNE", 0)
        Form1.ReadRequest("AUTOTUNE")
        Form1.AutotuneRequest = True
        Form1.ATSetButtons()
    End Sub

    ''' <summary>
    ''' Writes OFF, queues reads of ENAB and AUTOTUNE, clears the autotune buttons, writes ENAB with
    ''' 4, and then leaves only Form1's Disable button enabled.
    ''' </summary>
    Private Sub StopATButton_Click(sender As Object, e As System.EventArgs) Handles StopATButton.Click
        Form1.WriteRequest("OFF", 0)
        Form1.ReadRequest("ENAB")
        Form1.ReadRequest("AUTOTUNE")
        Form1.ATClearButtons()
        Form1.WriteRequest("ENAB", 4)
        Form1.EnableButton.Enabled = False
        Form1.DisableButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Every action button is disabled before the reads are queued, so no other command can be
    ''' started from this window in the meantime.
    ''' </summary>
    Private Sub UploadButton_Click(sender As Object, e As System.EventArgs) Handles UploadButton.Click
        SetValueButton.Enabled = False
        StartATButton.Enabled = False
        StopATButton.Enabled = False
        UploadButton.Enabled = False
        DownloadButton.Enabled = False
        SaveButton.Enabled = False
        LoadButton.Enabled = False
        CloseButton.Enabled = False
        DownloadCloseButton.Enabled = False
        DoUpLoad()
    End Sub

    ''' <summary>
    ''' Queues one read for each parameter shown here, in a fixed order, and ends with a request for
    ''' AUTOTUNEUPLOAD after all the parameter reads. No scaling is done on this side.
    ''' </summary>
    Sub DoUpLoad()
        Form1.ReadRequest("PVOF2")
        Form1.ReadRequest("SPOF2")
        Form1.ReadRequest("PB1")
        Form1.ReadRequest("PB2")
        Form1.ReadRequest("PB3")
        Form1.ReadRequest("PB4")
        Form1.ReadRequest("TI1")
        Form1.ReadRequest("TI2")
        Form1.ReadRequest("TI3")
        Form1.ReadRequest("TI4")
        Form1.ReadRequest("TD1")
        Form1.ReadRequest("TD2")
        Form1.ReadRequest("TD3")
        Form1.ReadRequest("TD4")
        Form1.ReadRequest("MR1")
        Form1.ReadRequest("MR2")
        Form1.ReadRequest("MR3")
        Form1.ReadRequest("MR4")
        Form1.ReadRequest("AR1")
        Form1.ReadRequest("AR2")
        Form1.ReadRequest("AR3")
        Form1.ReadRequest("AR4")
        Form1.ReadRequest("ASP1")
        Form1.ReadRequest("ASP2")
        Form1.ReadRequest("ASP3")
        Form1.ReadRequest("HILT")
        Form1.ReadRequest("LOLT")
        Form1.ReadRequest("AUTOTUNEUPLOAD")
    End Sub

    ''' <summary>
    ''' Disables the same buttons as an upload, then sends every stored value to the device.
    ''' </summary>
    Private Sub DownloadButton_Click(sender As Object, e As System.EventArgs) Handles DownloadButton.Click
        SetValueButton.Enabled = False
        StartATButton.Enabled = False
        StopATButton.Enabled = False
        UploadButton.Enabled = False
        DownloadButton.Enabled = False
        SaveButton.Enabled = False
        LoadButton.Enabled = False
        CloseButton.Enabled = False
        DownloadCloseButton.Enabled = False
        DoDownLoad()
    End Sub

    ''' <summary>
    ''' Writes the stored values, not the box text, so only entries that have passed their LostFocus
    ''' checks are saved.
    ''' </summary>
    Private Sub SaveButton_Click(sender As System.Object, e As System.EventArgs) Handles SaveButton.Click

        Dim MyFileName As String
        Dim MyResult As Integer
        Dim sfg As New SaveFileDialog
        sfg.Filter = "TellaNor Configuration Files(*.pid)|*.pid"
        sfg.Title = "Save a TellaNor PID File"
        MyResult = sfg.ShowDialog
        MyFileName = sfg.FileName
        ' ShowDialog returns DialogResult.OK, which is 1, only when a file was chosen. Cancel
        ' gives 2, so nothing is written.
        If MyFileName <> "" And MyResult = 1 Then
            ' The Using block closes the file even if a write throws. The StreamWriter constructor
            ' used here replaces an existing file instead of appending to it.
            Using streamPIDwriter As IO.StreamWriter = New IO.StreamWriter(MyFileName)
                ' The two header lines use keys that LoadButton_Click does not recognise, so they
                ' are skipped when the file is read back.
                streamPIDwriter.WriteLine("FileType=DALMEVEX PID File for Autotune parameters")
                streamPIDwriter.WriteLine("Version=1.0")
                streamPIDwriter.WriteLine("")
                ' Each range is written as a block of key=value lines. TI and TD use "0" so they
                ' reload as whole numbers, and the others keep one decimal.
                streamPIDwriter.WriteLine("PB1=" & Format$(Form1.GetValue("PB1"), "#0.0"))
                streamPIDwriter.WriteLine("TI1=" & Format$(Form1.GetValue("TI1"), "0"))
                streamPIDwriter.WriteLine("TD1=" & Format$(Form1.GetValue("TD1"), "0"))
                streamPIDwriter.WriteLine("MR1=" & Format$(Form1.GetValue("MR1"), "#0.0"))
                streamPIDwriter.WriteLine("AR1=" & Format$(Form1.GetValue("AR1"), "#0.0"))
                streamPIDwriter.WriteLine("ASP1=" & Format$(Form1.GetValue("ASP1"), "#0.0"))
                streamPIDwriter.WriteLine("")
                streamPIDwriter.WriteLine("PB2=" & Format$(Form1.GetValue("PB2"), "#0.0"))
                streamPIDwriter.WriteLine("TI2=" & Format$(Form1.GetValue("TI2"), "0"))
                streamPIDwriter.WriteLine("TD2=" & Format$(Form1.GetValue("TD2"), "0"))
                streamPIDwriter.WriteLine("MR2=" & Format$(Form1.GetValue("MR2"), "#0.0"))
                streamPIDwriter.WriteLine("AR2=" & Format$(Form1.GetValue("AR2"), "#0.0"))
                streamPIDwriter.WriteLine("ASP2=" & Format$(Form1.GetValue("ASP2"), "#0.0"))
                streamPIDwriter.WriteLine("")
                streamPIDwriter.WriteLine("PB3=" & Format$(Form1.GetValue("PB3"), "#0.0"))
                streamPIDwriter.WriteLine("TI3=" & Format$(Form1.GetValue("TI3"), "0"))
                streamPIDwriter.WriteLine("TD3=" & Format$(Form1.GetValue("TD3"), "0"))
                streamPIDwriter.WriteLine("MR3=" & Format$(Form1.GetValue("MR3"), "#0.0"))
                streamPIDwriter.WriteLine("AR3=" & Format$(Form1.GetValue("AR3"), "#0.0"))
                streamPIDwriter.WriteLine("ASP3=" & Format$(Form1.GetValue("ASP3"), "#0.0"))
                streamPIDwriter.WriteLine("")
                streamPIDwriter.WriteLine("PB4=" & Format$(Form1.GetValue("PB4"), "#0.0"))
                streamPIDwriter.WriteLine("TI4=" & Format$(Form1.GetValue("TI4"), "0"))
                streamPIDwriter.WriteLine("TD4=" & Format$(Form1.GetValue("TD4"), "0"))
                streamPIDwriter.WriteLine("MR4=" & Format$(Form1.GetValue("MR4"), "#0.0"))
                streamPIDwriter.WriteLine("AR4=" & Format$(Form1.GetValue("AR4"), "#0.0"))
                streamPIDwriter.WriteLine("")
                streamPIDwriter.WriteLine("HILT=" & Format$(Form1.GetValue("HILT"), "#0.0"))
                streamPIDwriter.WriteLine("LOLT=" & Format$(Form1.GetValue("LOLT"), "#0.0"))
                streamPIDwriter.WriteLine("")
                ' The file keys PVOF and SVOF stand for the store tags PVOF2 and SPOF2.
                ' LoadButton_Click maps them back the same way.
                streamPIDwriter.WriteLine("PVOF=" & Format$(Form1.GetValue("PVOF2"), "#0.0"))
                streamPIDwriter.WriteLine("SVOF=" & Format$(Form1.GetValue("SPOF2"), "#0.0"))
            End Using
            ' After a save the stored values match a file, so Label21 is hidden.
            Label21.Visible = False
            ' Form1.Timer1 is paused while the modal message box is open and turned back on once
            ' it is dismissed. Every message box in this form follows the same pattern.
            Form1.Timer1.Enabled = False
            MsgBox("Autotune paramaters save complete.", MsgBoxStyle.OkOnly, "TellaNor - Save to File")
            Form1.Timer1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Reads a key=value file line by line into Form1's store, then refreshes the whole form from
    ''' the store.
    ''' </summary>
    Private Sub LoadButton_Click(sender As System.Object, e As System.EventArgs) Handles LoadButton.Click
        Dim MyFileName As String
        Dim sReadLine As String
        Dim NewTagName As String = ""
        Dim DataParts() As String
        Dim MyResult As Integer
        Dim NewTagValue As String = ""
        Dim ofg As New OpenFileDialog
        ofg.Filter = "TellaNor Config Files(*.pid)|*.pid"
        ofg.Title = "Load a TellaNor PID File"
        MyResult = ofg.ShowDialog
        MyFileName = ofg.FileName

        If MyFileName <> "" And MyResult = 1 Then

            Using PIDFileStream As New StreamReader(MyFileName)
                sReadLine = PIDFileStream.ReadLine
                ' ReadLine returns Nothing at the end of the file, which ends the loop. Blank
                ' lines come back as empty strings and go through the loop without effect.
                Do Until sReadLine Is Nothing
                    ' "PB1=5.0" splits into "PB1" and "5.0". A line without '=' gives one part, so
                    ' its value is empty and it is skipped. With "A=B=C" only "B" is used.
                    Dim TagParts As String() = sReadLine.Split("="c)
                    If TagParts.Count > 0 Then
                        NewTagName = TagParts(0)
                    Else
                        NewTagName = ""
                    End If
                    If TagParts.Count > 1 Then
                        NewTagValue = TagParts(1)
                    Else
                        NewTagValue = ""
                    End If
                    If NewTagValue <> "" Then
                        ' Anything after a comma is dropped, so "5.0,x" stores 5.
                        DataParts = NewTagValue.Split(","c)
                        ' Key matching ignores case and surrounding spaces: " pb1 " matches PB1.
                        NewTagName = Trim(UCase(NewTagName))
                        DataParts(0) = Trim(UCase(DataParts(0)))
                        ' Unknown keys are ignored. Values go through Val straight into the store,
                        ' so the limits and the split-point order check in the LostFocus helpers
                        ' only apply when a box is later edited.
                        Select Case NewTagName
                            Case "PB1", "PB2", "PB3", "PB4"
                                Form1.SetValue(NewTagName, Val(DataParts(0)))
                            Case "TI1", "TI2", "TI3", "TI4"
                                Form1.SetValue(NewTagName, Val(DataParts(0)))
                            Case "TD1", "TD2", "TD3", "TD4"
                                Form1.SetValue(NewTagName, Val(DataParts(0)))
                            Case "MR1", "MR2", "MR3", "MR4"
                                Form1.SetValue(NewTagName, Val(DataParts(0)))
                            Case "AR1", "AR2", "AR3", "AR4"
                                Form1.SetValue(NewTagName, Val(DataParts(0)))
                            Case "ASP1", "ASP2", "ASP3"
                                Form1.SetValue(NewTagName, Val(DataParts(0)))
                            Case "HILT", "LOLT"
                                Form1.SetValue(NewTagName, Val(DataParts(0)))
                            Case "PVOF"
                                Form1.SetValue("PVOF2", Val(DataParts(0)))
                            Case "SVOF"
                                Form1.SetValue("SPOF2", Val(DataParts(0)))
                        End Select
                    End If
                    sReadLine = PIDFileStream.ReadLine()
                Loop
            End Using
            ' Refreshes every box and band from the newly stored values. Label21 is shown whether
            ' or not any value differed.
            LoadTextBoxes()
            Label21.Visible = True
            Form1.Timer1.Enabled = False
            MsgBox("Autotune parameters load complete.", MsgBoxStyle.OkOnly, "TellaNor - Load from File")
            Form1.Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Hide keeps the form instance and its control state, so reopening it shows the same window.
    ''' </summary>
    Private Sub CloseButton_Click(sender As System.Object, e As System.EventArgs) Handles CloseButton.Click
        Form1.SVHasFocus = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Sends the values the same way as the Download button, then hides the window without waiting
    ''' for any reply.
    ''' </summary>
    Private Sub DownloadCloseButton_Click(sender As Object, e As System.EventArgs) Handles DownloadCloseButton.Click
        SetValueButton.Enabled = False
        StartATButton.Enabled = False
        StopATButton.Enabled = False
        UploadButton.Enabled = False
        DownloadButton.Enabled = False
        SaveButton.Enabled = False
        LoadButton.Enabled = False
        CloseButton.Enabled = False
        DownloadCloseButton.Enabled = False
        DoDownLoad()
        Form1.SVHasFocus = False
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Writes every parameter as an integer and ends by queuing a read of AUTOTUNEDOWNLOAD. Values
    ''' with one decimal are multiplied by loopcycle first.
    ''' </summary>
    Sub DoDownLoad()
        Dim loopcycle, decpoint As Integer
        decpoint = CInt(Form1.GetValue("DP"))
        loopcycle = 1
        ' loopcycle is 10 only when the stored DP value is exactly 31, and 1 otherwise. With DP
        ' 31, HILT 150.5 is sent as 1505. Otherwise it is sent as 150, because CInt rounds half to
        ' even.
        If (decpoint = 31) Then
            loopcycle = 10
        End If

        ' Sensor values
        Form1.WriteRequest("HILT", CInt(Form1.GetValue("HILT") * loopcycle))
        Form1.WriteRequest("LOLT", CInt(Form1.GetValue("LOLT") * loopcycle))
        Form1.WriteRequest("PVOF2", CInt(Form1.GetValue("PVOF2") * loopcycle))
        Form1.WriteRequest("SPOF2", CInt(Form1.GetValue("SPOF2") * loopcycle))

        ' Proportional Band of each range
        Form1.WriteRequest("PB1", CInt(Form1.GetValue("PB1") * loopcycle))
        Form1.WriteRequest("PB2", CInt(Form1.GetValue("PB2") * loopcycle))
        Form1.WriteRequest("PB3", CInt(Form1.GetValue("PB3") * loopcycle))
        Form1.WriteRequest("PB4", CInt(Form1.GetValue("PB4") * loopcycle))

        ' Integrator Time of each range
        Form1.WriteRequest("TI1", CInt(Form1.GetValue("TI1")))
        Form1.WriteRequest("TI2", CInt(Form1.GetValue("TI2")))
        Form1.WriteRequest("TI3", CInt(Form1.GetValue("TI3")))
        Form1.WriteRequest("TI4", CInt(Form1.GetValue("TI4")))

        ' Differentiator Time of each range
        Form1.WriteRequest("TD1", CInt(Form1.GetValue("TD1")))
        Form1.WriteRequest("TD2", CInt(Form1.GetValue("TD2")))
        Form1.WriteRequest("TD3", CInt(Form1.GetValue("TD3")))
        Form1.WriteRequest("TD4", CInt(Form1.GetValue("TD4")))

        ' Manual Reset of each range
        Form1.WriteRequest("MR1", CInt(Form1.GetValue("MR1") * loopcycle))
        Form1.WriteRequest("MR2", CInt(Form1.GetValue("MR2") * loopcycle))
        Form1.WriteRequest("MR3", CInt(Form1.GetValue("MR3") * loopcycle))
        Form1.WriteRequest("MR4", CInt(Form1.GetValue("MR4") * loopcycle))

        ' Actual Reset of each range
        Form1.WriteRequest("AR1", CInt(Form1.GetValue("AR1") * loopcycle))
        Form1.WriteRequest("AR2", CInt(Form1.GetValue("AR2") * loopcycle))
        Form1.WriteRequest("AR3", CInt(Form1.GetValue("AR3") * loopcycle))
        Form1.WriteRequest("AR4", CInt(Form1.GetValue("AR4") * loopcycle))

        ' Auto Select Points of each range
        Form1.WriteRequest("ASP1", CInt(Form1.GetValue("ASP1") * loopcycle))
        Form1.WriteRequest("ASP2", CInt(Form1.GetValue("ASP2") * loopcycle))
        Form1.WriteRequest("ASP3", CInt(Form1.GetValue("ASP3") * loopcycle))

        Form1.ReadRequest("AUTOTUNEDOWNLOAD")
    End Sub

    ''' <summary>
    ''' Form1.SVHasFocus is set while this set-point box has focus. It is cleared again by the Set
    ''' Value button, the window's Close and Download-and-close buttons, and form closing.
    ''' </summary>
    Private Sub TextBox1_GotFocus(sender As Object, e As System.EventArgs) Handles TextBox1.GotFocus
        Form1.SVHasFocus = True
    End Sub

    ''' <summary>
    ''' Enter limits the typed set point to LOLT..HILT, writes it to the device as SV, and queues a
    ''' read of SV. Any other key copies the text into Form1.SVTextBox.
    ''' </summary>
    Private Sub TextBox1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        If e.KeyCode = Keys.Enter Then
            Dim MyVal As Double
            Dim ChangeText As Integer = 0

            Dim MyMsg As String = ""

            MyVal = Val(TextBox1.Text)

            ' The low test runs second, so if HILT were below LOLT the value would end up at LOLT.
            ' ChangeText records which limit applied: 1 for high, -1 for low, 0 for none.
            If MyVal > Form1.GetValue("HILT") Then
                MyVal = Form1.GetValue("HILT")
                ChangeText = 1
            End If
            If MyVal < Form1.GetValue("LOLT") Then
                MyVal = Form1.GetValue("LOLT")
                ChangeText = -1
            End If

            ' Uses the same scaling as DoDownLoad. With DP 31 and HILT 150, an entry of 180 is
            ' limited to 150 and sent as 1500.
            If Form1.GetValue("DP") = 31.0 Then
                MyVal = MyVal * 10.0
            End If
            ' The value is written first and then read back, so the device's reply reaches Form1's
            ' store.
            Form1.WriteRequest("SV", CInt(MyVal))
            Form1.ReadRequest("SV")
            ' A message appears only when the entry was limited. It names the limit that was used,
            ' read from the store.
            If ChangeText <> 0 Then
                If ChangeText < 0 Then
                    MyMsg = "You have attempted to make the Set Point(SV)" & vbCrLf
                    MyMsg = MyMsg & "temperature lower than the current system" & vbCrLf
                    MyMsg = MyMsg & "Low Limit which is " & Format$(Form1.GetValue("LOLT"), "#.0") & Chr(176) & "." & vbCrLf & vbCrLf
                    MyMsg = MyMsg & vbCrLf
                    MyMsg = MyMsg & "It has been set to the current Low Limit." & vbCrLf
                    MyMsg = MyMsg & "The Low Limit may be changed in the Autotune window."
                End If
                If ChangeText > 0 Then
                    MyMsg = "You have attempted to make the Set Point(SV)" & vbCrLf
                    MyMsg = MyMsg & "temperature higher than the current system" & vbCrLf
                    MyMsg = MyMsg & "High Limit which is " & Format$(Form1.GetValue("HILT"), "#.0") & Chr(176) & "." & vbCrLf & vbCrLf
                    MyMsg = MyMsg & vbCrLf
                    MyMsg = MyMsg & "It has been set to the current High Limit." & vbCrLf
                    MyMsg = MyMsg & "The High Limit may be changed in the Autotune window."
                End If
                Form1.Timer1.Enabled = False
                MsgBox(MyMsg)
                Form1.Timer1.Enabled = True
            End If
        Else
            ' Keeps Form1's set-point box in step with each keystroke, so both windows show the
            ' same pending text.
            Form1.SVTextBox.Text = TextBox1.Text
        End If
    End Sub

    ''' <summary>
    ''' Copies this window's text into Form1's box and runs Form1's own Set Value handler, so both
    ''' paths send the set point the same way.
    ''' </summary>
    Private Sub SetValueButton_Click(sender As System.Object, e As System.EventArgs) Handles SetValueButton.Click
        Form1.SVTextBox.Text = TextBox1.Text
        Form1.SetSVButton_Click(sender, e)
        Form1.SVHasFocus = False

    End Sub

    Private Sub SetValueButton_LostFocus(sender As Object, e As System.EventArgs) Handles SetValueButton.LostFocus
        Form1.SVHasFocus = False

    End Sub

    ''' <summary>
    ''' The three instruction buttons only show fixed help text, with Form1.Timer1 paused while each
    ''' message box is open.
    ''' </summary>
    Private Sub Instruction1Button_Click(sender As System.Object, e As System.EventArgs) Handles Instruction1Button.Click
        Dim MyMsg, Mytitle As String

        MyMsg = ""
        Mytitle = "Fast Autotune to a Single Set Point"
        MyMsg = "1 - Set controller to the desired Set Point and press the 'Set Value' button."
        MyMsg = MyMsg + vbCrLf
        MyMsg = MyMsg + "2 - When the Sensor temperature is within a few degrees of the Set Point press the 'Start Autotune' button."
        MyMsg = MyMsg + vbCrLf
        MyMsg = MyMsg + "The 'Running' indicator will darken in the main window and a flashing light will appear on the controller during the tuning session."
        MyMsg = MyMsg + "The unit will return to controlling when the Autotune is complete."
        Form1.Timer1.Enabled = False
        MsgBox(MyMsg, MsgBoxStyle.OkOnly, Mytitle)
        Form1.Timer1.Enabled = True
    End Sub

    Private Sub Instruction2Button_Click(sender As System.Object, e As System.EventArgs) Handles Instruction2Button.Click
        Dim MyMsg, Mytitle As String
        MyMsg = ""
        Mytitle = "Extended Range Autotune"
        MyMsg = "An Extended Range Autotune is a sequence of Single Set Point Autotunes resulting in four different "
        MyMsg = MyMsg + "temperature ranges. The temperature ranges are defined using three absolute temperatures: "
        MyMsg = MyMsg + "low, medium and high. PID values can be calculated for control temperatures: below the low, "
        MyMsg = MyMsg + "in between the low and the medium, in between the medium and the high, and above the high resulting in four "
        MyMsg = MyMsg + "distinct ranges."
        MyMsg = MyMsg + vbCrLf
        MyMsg = MyMsg + "1 - Input your desired temperature ranges in the blue (Low), yellow (Medium), and high (Red) "
        MyMsg = MyMsg + "boxes and press the Download to Device' button."
        MyMsg = MyMsg + vbCrLf
        MyMsg = MyMsg + "2 - Set the controller temperature below the Low value (blue), wait for the temperature to come within "
        MyMsg = MyMsg + "a few degrees of the Set Point and press the 'Start Autotune' button."
        MyMsg = MyMsg + vbCrLf
        MyMsg = MyMsg + "3 - Set the controller temperature between the Low value (blue) and Medium (yellow) values, "
        MyMsg = MyMsg + "wait for the temperature to come within a few degrees of the Set Point and press "
        MyMsg = MyMsg + "the 'Start Autotune' button."
        MyMsg = MyMsg + vbCrLf
        MyMsg = MyMsg + "4 - Set the controller temperature between the Medium value (yellow) and High (red) values, "
        MyMsg = MyMsg + "wait for the temperature to come within a few degrees of the Set Point and press the "
        MyMsg = MyMsg + "'Start Autotune' button."
        MyMsg = MyMsg + vbCrLf
        MyMsg = MyMsg + "5 - Set the controller temperature above the High (red) value, wait for the temperature to come "
        MyMsg = MyMsg + "within a few degrees of the Set Point and press the 'Start Autotune' button."
        MyMsg = MyMsg + vbCrLf
        MyMsg = MyMsg + "6 - The new PID values for that range should refresh on the screen after the Autotune is complete"
        MyMsg = MyMsg + vbCrLf
        MyMsg = MyMsg + "7 - The unit will return to controlling at Set Pointwhen the Autotune is complete."
        Form1.Timer1.Enabled = False
        MsgBox(MyMsg, MsgBoxStyle.OkOnly, Mytitle)
        Form1.Timer1.Enabled = True

    End Sub

    Private Sub Instruction3Button_Click(sender As System.Object, e As System.EventArgs) Handles Instruction3Button.Click
        Dim MyMsg, Mytitle As String
        MyMsg = ""
        Mytitle = "Manual Entry of PID Values"
        MyMsg = "To manually enter PID Values for defined temperature ranges simply fill in the "
        MyMsg = MyMsg + "appropriate data and press the 'Download to Device' button."
        Form1.Timer1.Enabled = False
        MsgBox(MyMsg, MsgBoxStyle.OkOnly, Mytitle)
        Form1.Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Limits the entry to -70..1000, then refuses any high limit below the current SV. A refused
    ''' value leaves HILT unchanged and puts the old text back in the box.
    ''' </summary>
    Private Sub tbHighLimit_LostFocus(sender As Object, e As System.EventArgs) Handles tbHighLimit.LostFocus
        Dim Setpoint, oldvalue, newvalue As Double
        oldvalue = Form1.GetValue("HILT")
        newvalue = Val(tbHighLimit.Text)
        If newvalue < -70 Then newvalue = -70
        If newvalue > 1000 Then newvalue = 1000

        Setpoint = Form1.GetValue("SV")
        ' Example with SV 120: entering 100 shows the message and the box returns to the previous
        ' limit. Entering 130 is stored, and all eight bands are worked out again.
        If newvalue < Setpoint Then
            newvalue = Setpoint
            Dim MyMsg As String
            MyMsg = "You have attempted to make the High Limit" & vbCrLf
            MyMsg = MyMsg + "temperature lower than the current system" & vbCrLf
            MyMsg = MyMsg + "Set Value which is " & Format$(Form1.GetValue("SV"), "#.0") & Chr(176) & "." & vbCrLf & vbCrLf
            MyMsg = MyMsg + "Adjust the current Set Value and try again."
            Form1.Timer1.Enabled = False
            MsgBox(MyMsg)
            Form1.Timer1.Enabled = True
            tbHighLimit.Text = Format$(oldvalue, "#0.0")
        Else
            Form1.SetValue("HILT", newvalue)
            ' Each band is a share of the span, so all of them follow the new limit.
            UpdateBands()
        End If

        ' Compares with the stored HILT, so a refused entry never shows Label21.
        If oldvalue <> Form1.GetValue("HILT") Then
            Label21.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Same rules as the high limit, mirrored: the entry is kept within -70..100, and any value
    ''' above the current SV is refused and the old text restored.
    ''' </summary>
    Private Sub tbLowLimit_LostFocus(sender As Object, e As System.EventArgs) Handles tbLowLimit.LostFocus
        Dim Setpoint, oldvalue, newvalue As Double
        oldvalue = Form1.GetValue("LOLT")
        newvalue = Val(tbLowLimit.Text)
        If newvalue < -70 Then newvalue = -70
        If newvalue > 100 Then newvalue = 100
        Setpoint = Form1.GetValue("SV")
        If newvalue > Setpoint Then
            newvalue = Setpoint
            Dim MyMsg As String
            MyMsg = "You have attempted to make the Low Limit" & vbCrLf
            MyMsg = MyMsg + "temperature higher than the current system" & vbCrLf
            MyMsg = MyMsg + "Set Value which is " & Format$(Form1.GetValue("SV"), "#.0") & Chr(176) & "." & vbCrLf & vbCrLf
            MyMsg = MyMsg + "Adjust the current Set Value and try again."
            Form1.Timer1.Enabled = False
            MsgBox(MyMsg)
            Form1.Timer1.Enabled = True
            tbLowLimit.Text = Format$(oldvalue, "#0.0")
        Else
            Form1.SetValue("LOLT", newvalue)
            ' Each band is a share of the span, so all of them follow the new limit.
            UpdateBands()
        End If
        If oldvalue <> Form1.GetValue("LOLT") Then
            Label21.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Refreshes all eight derived boxes. Both bands depend on the limit span, and the reset band
    ''' also depends on PB, so changing a limit affects every one.
    ''' </summary>
    Sub UpdateBands()
        For i As Integer = 1 To 4
            UpdatePBand(i)
            UpdateARBand(i)
        Next
    End Sub
    ''' <summary>
    ''' Proportional band = (HILT - LOLT) × PBn / 100. With HILT 200, LOLT 0 and PB1 5.0, the box
    ''' shows 10. Any n outside 1..4 changes nothing.
    ''' </summary>
    Sub UpdatePBand(ByVal n As Integer)
        Dim Low As Double
        Dim High As Double
        Dim Pband As Double
        Dim Tempvar As Double

        High = Form1.GetValue("HILT")
        Low = Form1.GetValue("LOLT")
        Tempvar = High - Low
        Select Case n
            Case 1
                Pband = (High - Low) * Form1.GetValue("PB1") / 100
                tbPBand1.Text = Format$(Pband, "0.#")
            Case 2
                Pband = (High - Low) * Form1.GetValue("PB2") / 100
                tbPBand2.Text = Format$(Pband, "0.#")
            Case 3
                Pband = (High - Low) * Form1.GetValue("PB3") / 100
                tbPBand3.Text = Format$(Pband, "0.#")
            Case 4
                Pband = (High - Low) * Form1.GetValue("PB4") / 100
                tbPBand4.Text = Format$(Pband, "0.#")
        End Select
    End Sub
    ''' <summary>
    ''' Reset band = span × PBn × ARn / 10000, which is ARn percent of the proportional band. With
    ''' span 200, PB1 5 and AR1 50, the box shows 5.
    ''' </summary>
    Sub UpdateARBand(ByVal n As Integer)
        Dim Low As Double
        Dim High As Double
        Dim Tempvar As Double
        Dim Arband As Double
        High = Form1.GetValue("HILT")
        Low = Form1.GetValue("LOLT")
        Tempvar = High - Low
        Select Case n
            Case 1
                Tempvar = (High - Low) * Form1.GetValue("PB1")
                Arband = Tempvar * Form1.GetValue("AR1") / 10000
                tbARBand1.Text = Format$(Arband, "0.#")
            Case 2
                Tempvar = (High - Low) * Form1.GetValue("PB2")
                Arband = Tempvar * Form1.GetValue("AR2") / 10000
                tbARBand2.Text = Format$(Arband, "0.#")
            Case 3
                Tempvar = (High - Low) * Form1.GetValue("PB3")
                Arband = Tempvar * Form1.GetValue("AR3") / 10000
                tbARBand3.Text = Format$(Arband, "0.#")
            Case 4
                Tempvar = (High - Low) * Form1.GetValue("PB4")
                Arband = Tempvar * Form1.GetValue("AR4") / 10000
                tbARBand4.Text = Format$(Arband, "0.#")
        End Select
    End Sub
    ''' <summary>
    ''' Clears the set-point focus flag and gives focus back to Form1's ATButton when the window
    ''' closes.
    ''' </summary>
    Private Sub AutoTune_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Form1.SVHasFocus = False
        Form1.ATButton.Focus()
    End Sub
End Class
