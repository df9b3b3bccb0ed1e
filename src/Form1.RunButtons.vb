' Handles the main form's run-mode buttons for autotune, data logging and ramp/soak programs,
' sending commands through WriteRequest and ReadRequest and then enabling or disabling controls on
' this form and on the AutoTune and RampSoak forms, so that only the valid next actions stay
' available. Data logging writes a header line when it starts, appends a blank line when paused,
' and copies the finished file to a numbered name when stopped; the Datalogging, DatalogPaused and
' DataLogStartTime fields it sets are shared with the rest of the class. Stopping a run writes
' "OFF" and reads "ENAB" back before the buttons are reset. Other handlers cover the about box, a
' timer that ends the program after repeated serial errors, adjusting the window height, reading
' the decimal-point and sensor-type settings, and a sequence that loads settings from a file and
' writes them to the controller while the forms are disabled.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While the window is not minimized, a height below 310 is forced to 300 and the handler
    ''' returns before PictureBox2 is redrawn; for example, dragging to 280 snaps back to 300. When
    ''' the window is minimized, the check is skipped and the picture always refreshes.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            If Me.Height < 310 Then
                Me.Height = 300
                Exit Sub
            End If
        End If

        PictureBox2.Refresh()
    End Sub


    Private Sub HScrollBar_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar.Scroll

    End Sub

#Region "AUTOTUNE"
    ''' <summary>
    ''' Sends AUTOTUNE, reads it back, and sets AutotuneRequest so that other code in the class can
    ''' see a run was requested; ATSetButtons then locks the controls for the run.
    ''' </summary>
    Private Sub ATStartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ATStartButton.Click
        WriteRequest("AUTOTUNE", 0)
        ReadRequest("AUTOTUNE")
        AutotuneRequest = True

        ATSetButtons()
    End Sub

    ''' <summary>
    ''' The steps run in this order: OFF stops all operation, ENAB is read back to pick up the
    ''' controller's state, the autotune controls are unlocked, and only then is ENAB written with
    ''' 0. This handler sets the Enable/Disable pair itself because ATClearButtons leaves those two
    ''' buttons alone.
    ''' </summary>
    Private Sub ATStopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ATStopButton.Click

        WriteRequest("OFF", 0)  'Turn everything off

        ReadRequest("ENAB")

        ATClearButtons()

        WriteRequest("ENAB", 0)

        EnableButton.Enabled = False
        DisableButton.Enabled = True
    End Sub

    ''' <summary>
    ''' While autotune runs, the start, transfer, save/load and parameter text-box controls on both
    ''' forms are disabled so the tuning values cannot be edited or uploaded mid-run; only the stop
    ''' and close buttons remain usable.
    ''' </summary>
    Public Sub ATSetButtons()
        ' When DisableButtons is set, both Enable and Disable are greyed out; otherwise only
        ' Disable stays available.
        If DisableButtons Then
            EnableButton.Enabled = False
            DisableButton.Enabled = False
        Else
            EnableButton.Enabled = False
            DisableButton.Enabled = True
        End If
        ATButton.Enabled = True
        ATStartButton.Enabled = False
        ATStopButton.Enabled = True
        RSButton.Enabled = True
        RSStartButton.Enabled = False
        RSStopButton.Enabled = False
        DLButton.Enabled = True
        ATRunningButton.Enabled = True

        DegCFButton.Enabled = False

        AutoTune.SetValueButton.Enabled = False 'Ultra necessary
        AutoTune.StartATButton.Enabled = False
        AutoTune.StopATButton.Enabled = True
        AutoTune.UploadButton.Enabled = False
        AutoTune.DownloadButton.Enabled = False
        AutoTune.SaveButton.Enabled = False
        AutoTune.LoadButton.Enabled = False
        AutoTune.CloseButton.Enabled = True
        AutoTune.DownloadCloseButton.Enabled = False
        AutoTune.tbPB1.Enabled = False
        AutoTune.tbTI1.Enabled = False
        AutoTune.tbTD1.Enabled = False
        AutoTune.tbMR1.Enabled = False
        AutoTune.tbAR1.Enabled = False
        AutoTune.tbASP1.Enabled = False
        AutoTune.tbPB2.Enabled = False
        AutoTune.tbTI2.Enabled = False
        AutoTune.tbTD2.Enabled = False
        AutoTune.tbMR2.Enabled = False
        AutoTune.tbAR2.Enabled = False
        AutoTune.tbASP2.Enabled = False
        AutoTune.tbPB3.Enabled = False
        AutoTune.tbTI3.Enabled = False
        AutoTune.tbTD3.Enabled = False
        AutoTune.tbMR3.Enabled = False
        AutoTune.tbAR3.Enabled = False
        AutoTune.tbASP3.Enabled = False
        AutoTune.tbPB4.Enabled = False
        AutoTune.tbTI4.Enabled = False
        AutoTune.tbTD4.Enabled = False
        AutoTune.tbMR4.Enabled = False
        AutoTune.tbAR4.Enabled = False
        AutoTune.tbHighLimit.Enabled = False
        AutoTune.tbLowLimit.Enabled = False
        AutoTune.tbPVOF.Enabled = False
        AutoTune.tbSVOF.Enabled = False
    End Sub

    ''' <summary>
    ''' Reverses ATSetButtons: every control it disabled is enabled again, and the autotune stop and
    ''' running indicators are switched off. EnableButton and DisableButton are not touched here, so
    ''' callers must set them.
    ''' </summary>
    Public Sub ATClearButtons()

        ATButton.Enabled = True
        ATStartButton.Enabled = True
        ATStopButton.Enabled = False
        RSButton.Enabled = True
        RSStartButton.Enabled = True
        RSStopButton.Enabled = False
        DLButton.Enabled = True
        ATRunningButton.Enabled = False
        DegCFButton.Enabled = True
        AutoTune.SetValueButton.Enabled = True
        AutoTune.StartATButton.Enabled = True
        AutoTune.StopATButton.Enabled = False
        AutoTune.UploadButton.Enabled = True
        AutoTune.DownloadButton.Enabled = True
        AutoTune.SaveButton.Enabled = True
        AutoTune.LoadButton.Enabled = True
        AutoTune.CloseButton.Enabled = True
        AutoTune.DownloadCloseButton.Enabled = True
        AutoTune.tbPB1.Enabled = True
        AutoTune.tbTI1.Enabled = True
        AutoTune.tbTD1.Enabled = True
        AutoTune.tbMR1.Enabled = True
        AutoTune.tbAR1.Enabled = True
        AutoTune.tbASP1.Enabled = True
        AutoTune.tbPB2.Enabled = True
        AutoTune.tbTI2.Enabled = True
        AutoTune.tbTD2.Enabled = True
        AutoTune.tbMR2.Enabled = True
        AutoTune.tbAR2.Enabled = True
        AutoTune.tbASP2.Enabled = True
        AutoTune.tbPB3.Enabled = True
        AutoTune.tbTI3.Enabled = True
        AutoTune.tbTD3.Enabled = True
        AutoTune.tbMR3.Enabled = True
        AutoTune.tbAR3.Enabled = True
        AutoTune.tbASP3.Enabled = True
        AutoTune.tbPB4.Enabled = True
        AutoTune.tbTI4.Enabled = True
        AutoTune.tbTD4.Enabled = True
        AutoTune.tbMR4.Enabled = True
        AutoTune.tbAR4.Enabled = True
        AutoTune.tbHighLimit.Enabled = True
        AutoTune.tbLowLimit.Enabled = True
        AutoTune.tbPVOF.Enabled = True
        AutoTune.tbSVOF.Enabled = True
    End Sub
#End Region

#Region "DATALOG"
    ''' <summary>
    ''' Creates or overwrites the file at DataLogFileName with one comma-separated header taken from
    ''' the DataLog form: the unit, PV and SV headings, and the load heading when cbFileHeadings is
    ''' checked. For example, the header could be "s,PV,SV,Load".
    ''' </summary>
    Private Sub DLStartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLStartButton.Click

        Dim FileName As String = DataLogFileName
        Dim NewLine As String = DataLog.tbDataUnit.Text & "," & DataLog.tbPVHeading.Text & "," & DataLog.tbSVHeading.Text
        If DataLog.cbFileHeadings.Checked Then NewLine = NewLine & "," & DataLog.tbLoadHeading.Text

        'Write the header line
        Using sw As New System.IO.StreamWriter(FileName)
            sw.WriteLine(NewLine)
        End Using

        'Set the datalog queuing variables
        DatalogPaused = False

        'File name will be maintained for the duration of this activity
        DLStartButton.Enabled = False
        DLPauseButton.Text = "PAUSE"
        DLPauseButton.Enabled = True
        DLStopButton.Enabled = True
        DLRunningButton.Enabled = True

        ' DataLogStartTime records how many samples MyData already holds, so logging can count
        ' from that index onward. Datalogging is set only after the header has been written.
        DataLogStartTime = CULng(MyData.Count)
        Datalogging = True

    End Sub

    ''' <summary>
    ''' DatalogPaused chooses between resuming and pausing, and the button caption flips between
    ''' PAUSE and RESUME to match. Pausing clears Datalogging and appends an empty line, so each
    ''' resumed stretch shows up as a separate block in the file.
    ''' </summary>
    Private Sub DLPauseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLPauseButton.Click

        If DatalogPaused Then
            'resume
            DatalogPaused = False
            DLStartButton.Enabled = False
            DLPauseButton.Text = "PAUSE"
            DLPauseButton.Enabled = True
            DLStopButton.Enabled = True
            DLRunningButton.Enabled = True
            Datalogging = True
        Else
            'pause
            DatalogPaused = True
            DLStartButton.Enabled = False
            DLPauseButton.Text = "RESUME"
            DLPauseButton.Enabled = True
            DLStopButton.Enabled = True
            DLRunningButton.Enabled = False
            Datalogging = False

            'put a blank line in the datalog file
            Dim NewLine As String = ""
            ' The True argument opens the file for appending, which keeps the header and earlier
            ' rows intact.
            Using sw As New System.IO.StreamWriter(DataLogFileName, True)
                sw.WriteLine("")
            End Using
        End If
    End Sub

    Private Sub DLStopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLStopButton.Click
        'Data has already been gathered, so cancel any pending logging requests and save tbe data collected
        DoDLStop()
    End Sub
    ''' <summary>
    ''' Resets the datalog buttons and stops logging, then keeps a copy of the finished log under a
    ''' numbered name, because the next start overwrites DataLogFileName.
    ''' </summary>
    Public Sub DoDLStop()
        'Allow proper button settings
        DLStartButton.Enabled = True
        DLPauseButton.Enabled = False
        DLPauseButton.Text = "PAUSE"
        DLRunningButton.Enabled = False
        DLStopButton.Enabled = False
        Datalogging = False

        'Save a copy of the data file with a new name
        Dim x As Integer
        Dim extension As String
        ' The last four characters are treated as the extension, so the name must be at least four
        ' characters long. For example, "run.csv" splits into "run" and ".csv", and the first copy
        ' is "run(1).csv".
        Dim filenamemain As String = DataLogFileName.Substring(0, DataLogFileName.Length - 4) 'Strip off the extension
        extension = DataLogFileName.Substring(DataLogFileName.Length - 4)
        Dim CheckFileName As String = filenamemain & "(1)" & extension
        Dim NewFileName As String
        Dim ftitlenum As Integer = 0
        ' When "(1)" is already taken, the loop tries (1), (2) and so on and stops at the first
        ' free number. For example, if run(1).csv and run(2).csv exist, ftitlenum ends at 3 and
        ' the copy goes to run(3).csv.
        If IO.File.Exists(CheckFileName) Then
            'Search for a new name with "(#)" that doesn't exist (if a matching name exists), up to 1000 variants
            'x is the index
            'ftitlenum is the last index existing when loop is exited
            For x = 1 To 1000
                ftitlenum = x
                NewFileName = filenamemain & "(" &
                    Trim(Str(x)) &
                    ")" & extension
                If Not IO.File.Exists(NewFileName) Then Exit For
            Next x
            If ftitlenum > 0 Then
                NewFileName = filenamemain & "(" &
                    Trim(Str(ftitlenum)) &
                    ")" & extension
                FileCopy(DataLogFileName, NewFileName)
            End If
        Else
            FileCopy(DataLogFileName, CheckFileName)
        End If
    End Sub
#End Region

#Region "RAMP/SOAK"
    ''' <summary>
    ''' Sends PROG to start the stored ramp/soak program, reads PROG back, records the start time
    ''' and zeroes ActiveLoopCount on RampSoakProg entries 1 through 8, so loop counts begin fresh
    ''' for this run. Both Enable and Disable are disabled while the program runs.
    ''' </summary>
    Private Sub RSStartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSStartButton.Click

        WriteRequest("PROG", 0)

        ReadRequest("PROG")

        RSStartButton.Enabled = False
        RSStopButton.Enabled = True
        RSRunningButton.Enabled = True
        If DisableButtons Then
            EnableButton.Enabled = False
            DisableButton.Enabled = False
        Else
            EnableButton.Enabled = False
            DisableButton.Enabled = False
        End If

        RampSoakStartTime = Now
        'Reset the executed counts
        For x As Integer = 1 To 8
            RampSoakProg(x).ActiveLoopCount = 0
        Next x

        ' These RampSoak controls are locked only if the form is open now; StopRunning re-enables
        ' the transfer buttons, grid and band either way.
        If RampSoak.Visible Then
            'disable referenced setting buttons
            RampSoak.SaveToControllerButton.Enabled = False
            RampSoak.LoadFromControllerButton.Enabled = False
            RampSoak.SaveToPCButton.Enabled = False
            RampSoak.LoadFromPCButton.Enabled = False
            RampSoak.RBSeconds.Enabled = False
            RampSoak.RBMinutes.Enabled = False
            RampSoak.DG.Enabled = False
            RampSoak.Label3.Enabled = False
            RampSoak.tbBand.Enabled = False
            RampSoak.Label4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' StopRunning first writes OFF and resets the buttons. After that, PROG and ENAB are read
    ''' again, ENAB is written with 4, and RSRunningButton shows the controller's runtime estimate
    ''' formatted by RampSoak.TimeDisplay. RampSoakIsUnknown is cleared once those fresh values are
    ''' in.
    ''' </summary>
    Private Sub RSStopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSStopButton.Click

        StopRunning()

        'WHEN THE PROGRAM IS STOPPED, ANY SETTINGS FROM THE CONTROLLER ARE LOST
        'READ THEM EVEN WHEN THE PROGRAM STOPS
        ReadRequest("PROG")
        WriteRequest("ENAB", 4)  'Leave the enable button set, firstly so the controller won't turn itself off if it was turned on and secondly so disabling works
        ReadRequest("ENAB")
        RSRunningButton.Text = "Est.Runtime: " & RampSoak.TimeDisplay(RSControllerEstimate)
        RampSoakIsUnknown = False
    End Sub
    ''' <summary>
    ''' Writes OFF and reads ENAB back, then drops any SV edit in progress (SVHasFocus, SVChanging,
    ''' SetSVButton). It returns the Enable/Disable, ramp/soak and autotune buttons to their idle
    ''' states and re-enables RampSoak's transfer buttons, grid and band controls whether or not
    ''' that form is open.
    ''' </summary>
    Public Sub StopRunning()
        'CONTROLLER DISABLES ALL OPERATION WHEN THE PROGRAM END, SO SETTINGS ARE LOST
        WriteRequest("OFF", 0)  'Turn everything off
        ReadRequest("ENAB")

        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        EnableButton.Enabled = True
        DisableButton.Enabled = False
        RSButton.Enabled = True
        RSStartButton.Enabled = True
        RSStopButton.Enabled = False
        RSRunningButton.Enabled = False

        ATButton.Enabled = True
        ATStartButton.Enabled = True
        ATStopButton.Enabled = False
        ATRunningButton.Enabled = False
        DegCFButton.Enabled = True

        RampSoak.SaveToControllerButton.Enabled = True
        RampSoak.LoadFromControllerButton.Enabled = True
        RampSoak.SaveToPCButton.Enabled = True
        RampSoak.LoadFromPCButton.Enabled = True
        RampSoak.RBSeconds.Enabled = True
        RampSoak.RBMinutes.Enabled = True
        RampSoak.DG.Enabled = True
        RampSoak.Label3.Enabled = True
        RampSoak.tbBand.Enabled = True
        RampSoak.Label4.Enabled = True
    End Sub
    'SEE ATCLEARBUTTONS FOR A SIMILAR CLASS
#End Region

#Region "EDIT FUNCTIONS"
    ''' <summary>
    ''' Timer1 is stopped while the modal message box is open and restarted after the box closes, so
    ''' timer ticks do not run behind the dialog.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim Text As String = "TellaNor v1.0" & vbNewLine & "DALMEVEX CORP. 2017"
        Text = Text & vbNewLine & vbNewLine & "J. Sample, Engineer"
        Text = Text & vbNewLine & "R. Example, Programmer (blame me)"
        Timer1.Enabled = False
        MsgBox(Text)
        Timer1.Enabled = True
    End Sub

    Private Sub RegisterPeekToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ProgramDocumentationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Stop
    End Sub

    Private Sub ParameterTransferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SaveAll.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each tick adds one to ErrorDetectCounter. If the counter reaches 2, meaning two ticks passed
    ''' without it being lowered, this timer and Timer1 are stopped, a message including
    ''' LastDebugTxt is shown, and End terminates the application.
    ''' </summary>
    Private Sub ErrorDetectTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorDetectTimer.Tick
        'Whenever the serial port suddenly closes (OR SLOWS DOWN), this canhappen

        Dim Text As String
        ErrorDetectCounter = ErrorDetectCounter + 1 'Now the timer gets to set it
        If ErrorDetectCounter >= 2 Then
            ErrorDetectTimer.Enabled = False
            Text = "Obviously an error has occurred!" & vbNewLine
            Text = Text & LastDebugTxt & vbNewLine
            Text = Text & "You may have the controller/cold plate powered off." & vbNewLine
            Text = Text & "Check to see that the controller/cold plate is powered on, and try again."
            Timer1.Enabled = False
            MsgBox(Text)
            End
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns Index when it is zero or more and 1 for any negative value; for example, -1 gives 1
    ''' and 0 gives 0. LineNo does not affect the result.
    ''' </summary>
    Function MyIndex(ByVal Index As Integer, ByVal LineNo As Integer) As Integer
        If Index >= 0 Then
            Return Index
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Works out a height change for the form from the P and D flags, applies it to Me.Height when
    ''' it is nonzero, and returns it so callers know how far the form moved. When PNone and DNone
    ''' are both false, no branch assigns anything and the result is 0.
    ''' </summary>
    Function SCAdjustOUTL(ByVal PNone As Boolean, ByVal DNone As Boolean, ByVal PShort As Boolean, ByVal DShort As Boolean, ByVal PHalf As Boolean, ByVal DHalf As Boolean) As Integer
        Dim delht As Integer = 0
        '0 indicates no change
        '30 indicates enlarge by 30
        '-30 indicates shrink by 30
        If PNone And Not DNone Then
            'Detail lines only
            If PShort Then delht = -30
            ' Worked example: with Me.Height at 510 and StringFontHeight at 17, the space is
            ' 510-210-17-3 = 280, so PHalf gives -140. Because PHalf is assigned second, it
            ' overrides PShort's -30 when both flags are set.
            If PHalf Then delht = CInt(-(Me.Height - 210 - DisplayParameter.StringFontHeight - 3) / 2)
        ElseIf Not PNone And DNone Then
            'Last line only
            If DShort Then delht = 30
            ' This is the same space calculation without halving, so it gives 280 in the example
            ' above and overrides DShort's +30.
            If DHalf Then delht = CInt(Me.Height - 210 - DisplayParameter.StringFontHeight - 3)
        ElseIf PNone And DNone Then
            'Prevent either from getting both
            If Not PHalf And DHalf Then delht = CInt(Me.Height - 210 - DisplayParameter.StringFontHeight - 3 - 30)
            ' When both None flags are set, the grow case (space minus 30) and the shrink case
            ' (half the space, plus 30) are each allowed only when the other flag of its pair is
            ' off. With 510 and 17 they give 250 and -110, and this later assignment wins if both
            ' conditions hold.
            If Not PShort And DShort Then delht = CInt(-(Me.Height - 210 - DisplayParameter.StringFontHeight - 3) / 2 + 30)
        Else

        End If

        If delht <> 0 Then Me.Height = Me.Height + delht

        Return delht

    End Function

    ''' <summary>
    ''' Reads DP and maps 30 to 1.0 and 31 to 10.0; any other value shows a message box and falls
    ''' back to 1.0.
    ''' </summary>
    Function GetDP() As Double
        'Return the lowest readable significant digit for the PV/SV
        '   (which is usually not the lowest register digit).
        Dim x As Integer = CInt(GetValue("DP"))
        Dim y As Double
        If x = 30 Then
            y = 1.0
        ElseIf x = 31 Then
            y = 10.0
        Else
            MsgBox("Form1:GetDP: Invalid value: EB")
            y = 1.0
        End If
        Return y
    End Function

#Region "Dalmevex Program and Controller Data Synchronization"

    ''' <summary>
    ''' Disables all three forms and Timer1 so that no polling or user input mixes with the
    ''' transfer. It then loads settings from the file set in SaveAll, writes them to the
    ''' controller, reads everything back with CLONEUPLOAD, and refreshes the RampSoak and AutoTune
    ''' displays.
    ''' </summary>
    Private Sub LoadFromFileThenSaveToControllerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadFromFileThenSaveToControllerToolStripMenuItem.Click
        RampSoak.Enabled = False
        AutoTune.Enabled = False
        Me.Enabled = False
        Timer1.Enabled = False

        SaveAll.FileLoadAll()          'Use the currently set settings File menu name as the source
        ' A cancelled or unreadable file is not written: the forms and Timer1 come back on.
        If SaveAll.CancelFlag Then
            RampSoak.Enabled = True : AutoTune.Enabled = True : Me.Enabled = True : Timer1.Enabled = True
            Exit Sub
        End If
        SaveAll.SaveAllToController() 'Then write to the controller
        ReadRequest("CLONEUPLOAD")    'Then get a copy of all that data from the controller (duplicating the process of turning everything on)

        'Regenerate the software display
        RampSoak.UpdateDisplay()
        AutoTune.LoadTextBoxes()

    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Stop    'Save All to PC
    End Sub
#End Region

    ''' <summary>
    ''' Before the dialog is shown modally, the Sensor radio button matching the controller's TYPE
    ''' value (22 through 27) is checked; any other value leaves the dialog's current selection as
    ''' it was.
    ''' </summary>
    Private Sub SensorTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SensorTypeToolStripMenuItem.Click


        Select Case CInt(GetValue("TYPE"))
            Case 22
                Sensor.RadioButton1.Checked = True
            Case 23
                Sensor.RadioButton2.Checked = True
            Case 24
                Sensor.RadioButton3.Checked = True
            Case 25
                Sensor.RadioButton6.Checked = True
            Case 26
                Sensor.RadioButton4.Checked = True
            Case 27
                Sensor.RadioButton5.Checked = True
        End Select

        Sensor.ShowDialog()
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click

    End Sub

End Class
