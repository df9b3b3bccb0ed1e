' Handles the main window's buttons, set-point text box and menu items for a controller that is
' driven through WriteRequest and ReadRequest by parameter code, and keeps display and data-log
' settings in a session file. A set point typed in SVTextBox is filtered character by character,
' scaled by GetDP and range-checked before it is written. Most handlers first clear SVHasFocus,
' SVChanging and SetSVButton.Enabled. SaveSession writes Session.MRU in the user's History folder
' and LoadSession reads it back into DisplayParameter and DataLog.SecCount. DLButton copies
' DisplayParameter into the DataLog dialog, and SaveSession reads the headings back from that
' dialog, so the two must stay in step.
Imports System.IO.Ports
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Controls"
    Private Sub DLButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DLButton.Click

        SVHasFocus = False
        ' Fills the modal dialog from DisplayParameter, which LoadSession populates, so the dialog
        ' opens with the saved headings.
        DataLog.cbFileHeadings.Checked = DisplayParameter.Columns
        DataLog.tbDataUnit.Text = DisplayParameter.Col1
        DataLog.tbPVHeading.Text = DisplayParameter.Col2
        DataLog.tbSVHeading.Text = DisplayParameter.Col3
        DataLog.tbLoadHeading.Text = DisplayParameter.Col4

        ' Only the eight listed intervals select a radio button; any other SecCount leaves the
        ' buttons as they were.
        If DataLog.SecCount = 1 Then DataLog.rb1.Checked = True
        If DataLog.SecCount = 5 Then DataLog.rb5.Checked = True
        If DataLog.SecCount = 15 Then DataLog.rb15.Checked = True
        If DataLog.SecCount = 30 Then DataLog.rb30.Checked = True
        If DataLog.SecCount = 60 Then DataLog.rb60.Checked = True
        If DataLog.SecCount = 300 Then DataLog.rb300.Checked = True
        If DataLog.SecCount = 900 Then DataLog.rb900.Checked = True
        If DataLog.SecCount = 1800 Then DataLog.rb1800.Checked = True


        ' ShowDialog blocks until the dialog closes, so the checks below see whatever the user
        ' chose in it.
        DataLog.ShowDialog()
        If Datalogging = False Then
            ' Either a file name kept here or one chosen in the dialog is enough to arm the Start
            ' button while logging is idle.
            If DataLogFileName <> "" Or DataLog.MyFileName <> "" Then
                DataLogReady = True
                DLStartButton.Enabled = True
                DLPauseButton.Enabled = False
                DLStopButton.Enabled = False
                DLRunningButton.Enabled = False
            End If
            ' The session is only saved while logging is not running, which writes back the
            ' headings and interval just edited in the dialog.
            SaveSession()

        End If
    End Sub


    Private Sub ATButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ATButton.Click
        SVHasFocus = False
        ' Sets the button states to match whether an autotune is already running before the
        ' modeless AutoTune window is shown.
        If Autotuning = True Then
            ATSetButtons()
        Else
            ATClearButtons()
        End If
        AutoTune.LoadTextBoxes()
        AutoTune.Show()
    End Sub


    Private Sub ReStartButton_Click(sender As Object, e As EventArgs) Handles ReStartButton.Click
        SVHasFocus = False
        ' Clears the collected samples and resets the ramp/soak start time to the current moment.
        MyData.Clear()
        RampSoakStartTime = Date.Now
    End Sub


    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        Dim g As Graphics = e.Graphics
        Dim drawBrush As SolidBrush = New SolidBrush(Color.Green)
        Dim drawFont As Font = New Font("Courier New", 18, FontStyle.Bold, GraphicsUnit.Point)
        Dim drawFormat As StringFormat
        drawFormat = New StringFormat()
        Dim drawString As String
        Dim drawPoint As Point
        ' With Far alignment and a point, the text's right edge sits at x = 80 and it is centred
        ' vertically on y = 16.
        drawPoint = New Point(80, 16)
        drawFormat.Alignment = StringAlignment.Far
        drawFormat.LineAlignment = StringAlignment.Center
        drawString = "0.0"
        ' Shows "0.0" while Timer1 is stopped; otherwise PV gets one decimal when GetDP returns 10
        ' and none otherwise.
        If Timer1.Enabled = True Then
            Dim values As Double
            values = GetValue("PV")
            If GetDP() = 10 Then
                drawString = Format(values, "0.0")
            Else
                drawString = Format(values, "0")
            End If
        End If
        g.DrawString(drawString, drawFont, drawBrush, drawPoint, drawFormat)
        ' The brush, font and format are created on every paint, so they are disposed here each
        ' time.
        drawBrush.Dispose() : drawFont.Dispose() : drawFormat.Dispose()

    End Sub


    Public Sub SetSVButton_Click(sender As System.Object, e As System.EventArgs) Handles SetSVButton.Click
        Dim mDP As Integer = 1
        Dim output As Double
        Dim myhilt As Double
        Dim mylilt As Double
        Dim range As Integer = 0
        Dim myvalue As String
        mDP = GetDP()

        myhilt = GetValue("HILT")
        mylilt = GetValue("LILT")

        myvalue = SVTextBox.Text
        ' Converts the typed value to controller units. For example, with GetDP() = 10, "25.3"
        ' gives 253, and 253 / 10 = 25.3 is compared with the limits.
        output = Val(myvalue) * GetDP()

        ' Both limit checks run in turn, so range ends up as -1, 0 or 1; the clamped output is
        ' only used when range is 0.
        If output / mDP > GetValue("HILT") Then
            output = GetValue("HILT") * GetDP()
            range = 1
        End If

        If output / mDP < GetValue("LOLT") Then
            output = GetValue("LOLT") * GetDP()
            range = -1
        End If

        ' Nothing is written unless the value passed both checks; the box keeps its text.
        If range = 0 Then
            WriteRequest("SV", CInt(output))
            ' Kept in display units, as the no-decimal menu handler keeps it; the one-decimal
            ' handler multiplies it by 10 before writing it back.
            LastDecSV = output / GetDP()
            SVHasFocus = False
            SetSVButton.Enabled = False
        End If


        ' A nonzero Integer converts to True, so the message is built for either direction.
        If range Then
            Dim MyString As String = ""

            If range < 0 Then
                MyString = "You have attempted to make the Set Point(SV)" & vbNewLine
                MyString = MyString & "temperature lower than the current system" & vbNewLine
                MyString = MyString & "Low Limit which is " & Format(GetValue("LOLT"), "#.0") & Chr(176) & "." & vbNewLine
                MyString = MyString & vbNewLine
                MyString = MyString & "It has been restored to the previous value."
            End If

            If range > 0 Then
                MyString = "You have attempted to make the Set Point(SV)" & vbNewLine
                MyString = MyString & "temperature higher than the current system" & vbNewLine
                MyString = MyString & "High Limit which is " & Format(GetValue("HILT"), "#.0") & Chr(176) & "." & vbNewLine
                MyString = MyString & vbNewLine
                MyString = MyString & "It has been restored to the previous value."
            End If

            ' Timer1 is stopped while the modal message box is open, so its ticks don't run behind
            ' it; the same pattern is used elsewhere in this file.
            Timer1.Enabled = False
            MsgBox(MyString)
            Timer1.Enabled = True
        End If
        SVHasFocus = False
    End Sub
    Private Sub SVTextBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SVTextBox.Click
        SVHasFocus = True
    End Sub

    Private Sub SVTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SVTextBox.GotFocus
        SetSVButton.Enabled = True
        SVHasFocus = True
    End Sub
    Private Sub SVTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SVTextBox.KeyDown
        ' Any key press enables the Set button. Keys.Enter and Keys.Return share one value, so
        ' either test catches the Enter key.
        SVTextBox.Focus()
        SetSVButton.Enabled = True
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            SetSVButton_Click(sender, e)
            SVHasFocus = False
        Else
            ' Records the text as it was before this key is applied; TextChanged restores it if
            ' the key adds a character it rejects.
            SVPrevious = SVTextBox.Text
            SVHasFocus = True
            SVChanging = True
            SVValid = True
        End If
    End Sub

    Private Sub SVTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SVTextBox.LostFocus
    End Sub
    ''' <summary>
    ''' Allows only digits, minus and point; on any other character the whole text returns to
    ''' SVPrevious. That assignment raises TextChanged again, and the restored text then passes the
    ''' check.
    ''' </summary>
    Private Sub SVTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SVTextBox.TextChanged
        Dim myText As String
        Dim index As Integer
        Dim letter As String
        Dim valid As String
        myText = SVTextBox.Text
        valid = "-0123456789."

        For index = 1 To Len(myText)
            letter = myText.Substring(index - 1, 1)
            If InStr(valid, letter) = 0 Then
                SVTextBox.Text = SVPrevious
            End If
        Next

    End Sub

    Private Sub EnableButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableButton.Click
        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        ' Writes the enable state, then reads it back so the display shows what the controller now
        ' holds.
        WriteRequest("ENAB", 4)
        ReadRequest("ENAB")
        EnableButton.Enabled = False
        DisableButton.Enabled = True
    End Sub
    Private Sub DisableButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableButton.Click
        WriteRequest("ENAB", 0)
        ReadRequest("ENAB")
        EnableButton.Enabled = True
        DisableButton.Enabled = False
    End Sub


    Private Sub DegCFButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DegCFButton.Click
        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        ' Toggles UNIT between the two codes: 28 becomes 29, and any other value becomes 28.
        Dim myvalue As Integer = GetValue("UNIT")
        If myvalue = 28 Then
            WriteRequest("UNIT", 29)
        Else
            WriteRequest("UNIT", 28)
        End If
        ReadRequest("UNIT")
    End Sub

    Private Sub PictureBox2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox2.Paint
        DrawStripChart(e.Graphics, 1)
    End Sub

    Private Sub LoadParametersFromFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadParametersFromFileToolStripMenuItem.Click
        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        ' The display is only refreshed and the message shown when the file load was not
        ' cancelled.
        SaveAll.FileLoadAll()
        If SaveAll.CancelFlag = False Then
            RampSoak.UpdateDisplay()
            Timer1.Enabled = False
            MsgBox("All parameters read from file.", , "TellaNor - Load from File")
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub LoadParametersFromControllerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadParametersFromControllerToolStripMenuItem.Click
        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        SaveAll.ReReadAll()
    End Sub

    Public Sub LoadSession()
        Dim MyOption As String = ""
        Dim MyValue As String = ""
        Dim amp() As String
        Dim myDirectory As String
        Dim strLine As String
        Dim MyFilePath As String
        Dim myMax As Double
        Dim myMin As Double
        Dim myHold As Double
        Dim TempS As String
        ' The file sits in the user's History special folder; when it is missing, every setting
        ' keeps its current value.
        myDirectory = Environment.GetFolderPath(Environment.SpecialFolder.History)
        MyFilePath = myDirectory & "\Session.MRU"

        If File.Exists(MyFilePath) Then
            Using HP As New StreamReader(MyFilePath)
                strLine = HP.ReadLine()
                Do While Not strLine Is Nothing

                    TempS = strLine
                    ' Each line is key=value. Only the first two pieces are used, so anything
                    ' after a second "=" is dropped.
                    amp = TempS.Split("="c)
                    If amp.Count > 0 Then
                        MyOption = amp(0)
                    Else
                        MyOption = ""
                    End If

                    If amp.Count > 1 Then
                        MyValue = amp(1)
                    Else
                        MyValue = ""
                    End If

                    ' Keys are trimmed and upper-cased, but values are not. Val skips the leading
                    ' space that Str adds to numbers, so " 5" reads as 5. Unknown keys such as
                    ' VERSION fall through.
                    MyOption = Trim(UCase(MyOption))

                    Select Case MyOption

                        Case "DISPLAYRANGE"
                            DisplayParameter.DisplayRange = Val(MyValue)
                        Case "USERDEFINED"
                            If UCase(MyValue) = "TRUE" Then
                                DisplayParameter.UserDefined = True
                            Else
                                DisplayParameter.UserDefined = False
                            End If

                        Case "AUTODEFINED"
                            If UCase(MyValue) = "TRUE" Then
                                DisplayParameter.AutoDefined = True
                            Else
                                DisplayParameter.AutoDefined = False
                            End If

                        Case "YMAX"
                            DisplayParameter.YMax = Val(MyValue)
                        Case "YMIN"
                            DisplayParameter.YMin = Val(MyValue)
                        Case "DATALOGCOLUMNS"
                            If UCase(MyValue) = "TRUE" Then
                                DisplayParameter.Columns = True
                            Else
                                DisplayParameter.Columns = False
                            End If

                        Case "DATALOGCOLUMN1"
                            DisplayParameter.Col1 = MyValue
                        Case "DATALOGCOLUMN2"
                            DisplayParameter.Col2 = MyValue
                        Case "DATALOGCOLUMN3"
                            DisplayParameter.Col3 = MyValue
                        Case "DATALOGCOLUMN4"
                            DisplayParameter.Col4 = MyValue
                        ' SaveSession writes both OUTL and a later DisplayOUTL line. Both land
                        ' here, so the later one, taken from the strip chart check box, decides
                        ' the value.
                        Case "DISPLAYOUTL", "OUTL"
                            If (UCase(MyValue) = "TRUE") Or (UCase(MyValue) = "1") Then
                                DisplayParameter.DisplayOUTL = True
                            Else
                                DisplayParameter.DisplayOUTL = False
                            End If

                        Case "OUTLHALF"
                            ' CBool accepts the "True" or "False" text that Str writes for these
                            ' flags.
                            DisplayParameter.OUTLHalf = CBool(MyValue)

                        Case "OUTLSHORT"
                            DisplayParameter.OUTLShort = CBool(MyValue)

                        Case "DATALOGINTERVAL"
                            DataLog.SecCount = Val(MyValue)
                    End Select
                    strLine = HP.ReadLine()
                Loop
            End Using
            ' Swaps the limits when they are reversed, for example YMax 10 and YMin 50 become 50
            ' and 10. Equal limits pass through the swap unchanged.
            If DisplayParameter.YMax <= DisplayParameter.YMin Then
                myMax = DisplayParameter.YMax
                myMin = DisplayParameter.YMin
                myHold = 0
                myHold = myMax
                myMax = myMin
                myMin = myHold
                DisplayParameter.YMax = myMax
                DisplayParameter.YMin = myMin
            End If
            ' Equal limits are spread apart. For example, 20 and 20 become 25 and 15, so the axis
            ' never has zero height.
            If DisplayParameter.YMax = DisplayParameter.YMin Then
                DisplayParameter.YMax = Math.Floor(DisplayParameter.YMax + 5)
                DisplayParameter.YMin = Math.Floor(DisplayParameter.YMin - 5)
            End If

        End If
    End Sub

    Private Sub SaveParametersToFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveParametersToFileToolStripMenuItem.Click

        SaveAll.FileSaveAll()
    End Sub

    Private Sub SaveParametersToControllerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveParametersToControllerToolStripMenuItem.Click
        Timer1.Enabled = False
        SaveAll.SaveAllToController()
        ' Timer1 is left stopped here after the controller save.
        ReadRequest("SAVETOCONTROLLER")
    End Sub
    Public Sub SaveSession()
        Dim myDirectory As String
        Dim MyFilePath As String

        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        Dim saveFileDialog1 As New SaveFileDialog()
        myDirectory = Environment.GetFolderPath(Environment.SpecialFolder.History)
        MyFilePath = myDirectory & "\Session.MRU"
        ' Rewrites the whole session file each time, creating it if needed.
        Using HP As New StreamWriter(MyFilePath)
            HP.WriteLine("Version=1.0")
            ' DisplayRange 6 is stored as 0, so it reloads as range 0.
            If DisplayParameter.DisplayRange = 6 Then
                HP.WriteLine("DisplayRange= 0")
            Else
                HP.WriteLine("DisplayRange=" & Str(DisplayParameter.DisplayRange))
            End If

            HP.WriteLine("UserDefined=" & Str(DisplayParameter.UserDefined))
            HP.WriteLine("AutoDefined=" & Str(DisplayParameter.AutoDefined))

            ' Both branches write the same YMax and YMin lines, so the limits are saved whether or
            ' not they are user-defined.
            If DisplayParameter.UserDefined = True Then
                HP.WriteLine("YMax=" & Str(DisplayParameter.YMax))
                HP.WriteLine("YMin=" & Str(DisplayParameter.YMin))
            Else
                HP.WriteLine("YMax=" & Str(DisplayParameter.YMax))
                HP.WriteLine("YMin=" & Str(DisplayParameter.YMin))
            End If
            HP.WriteLine("OUTL=" & Str(DisplayParameter.DisplayOUTL))
            HP.WriteLine("OUTLHalf=" & Str(DisplayParameter.OUTLHalf))
            HP.WriteLine("OUTLShort=" & Str(DisplayParameter.OUTLShort))

            If DataLog.cbFileHeadings.Checked Then
                HP.WriteLine("DataLogColumns=True")
            Else
                HP.WriteLine("DataLogColumns=False")
            End If

            ' Headings come from the DataLog text boxes, which DLButton fills from
            ' DisplayParameter, and LoadSession later reads them back into DisplayParameter.
            HP.WriteLine("DataLogColumn1=" & DataLog.tbDataUnit.Text)
            HP.WriteLine("DataLogColumn2=" & DataLog.tbPVHeading.Text)
            HP.WriteLine("DataLogColumn3=" & DataLog.tbSVHeading.Text)
            HP.WriteLine("DataLogColumn4=" & DataLog.tbLoadHeading.Text)

            If StripChart.CheckBox1.Checked Then
                HP.WriteLine("DisplayOUTL=1")
            Else
                HP.WriteLine("DisplayOUTL=0")
            End If

            HP.WriteLine("DataLogInterval=" & Str(DataLog.SecCount))
        End Using
    End Sub

    Private Sub LoadStripChartToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        Timer1.Enabled = False
        MsgBox("Load strip chart to current display")
        Timer1.Enabled = True
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        Me.Close()
    End Sub


    Private Sub UseDecimalPoint000ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UseDecimalPoint000ToolStripMenuItem.Click
        ' Does nothing when the controller is already in one-decimal mode (GetDP() = 10).
        If GetDP() = 10 Then Exit Sub
        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        ChangingDecimal = True
        WriteRequest("DP", 31)
        ' LastDecSV is in display units, so it is scaled up for one decimal. For example, 25 is
        ' written as 250. DP is written before SV in this handler.
        WriteRequest("SV", CInt(LastDecSV * 10))
        ReadRequest("DP")
        ReadRequest("SV")
    End Sub

    Private Sub NoDecimalPoint000ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoDecimalPoint000ToolStripMenuItem.Click
        If GetDP() = 1 Then Exit Sub

        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        ' Keeps the current SV in display units before the mode changes, so the one-decimal
        ' handler can restore it.
        LastDecSV = GetValue("SV")
        ChangingDecimal = True
        ' SV is written as a whole number before DP changes. CInt rounds to even on halves, so
        ' 25.4 becomes 25, 25.5 becomes 26 and 24.5 becomes 24.
        WriteRequest("SV", CInt(GetValue("SV")))
        WriteRequest("DP", 30)
        ReadRequest("DP")
    End Sub

    Private Sub RampSoakTimeUnitSecondsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        ' Both time-unit handlers write their request, then read TUNT back to refresh the display.
        WriteRequest("TUNTSEC", 0)
        ReadRequest("TUNT")

    End Sub

    Private Sub RampSoakTimeUnitMinutesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        SVHasFocus = False
        SVChanging = False
        SetSVButton.Enabled = False
        WriteRequest("TUNTMIN", 0)
        ReadRequest("TUNT")
    End Sub
#End Region


    Public Function SecondsToTime(ByVal MySecs As ULong) As String
        Dim result As String = ""
        ' Each ULong second count is converted to a Double by FromSeconds.
        Dim span As TimeSpan = TimeSpan.FromSeconds(MySecs)
        ' Days appear once the span reaches one day. For example, 90000 seconds gives
        ' "01.01:00:00".
        If span.TotalDays >= 1 Then
            result = span.ToString("dd\.hh\:mm\:ss")
        Else
            ' Under one day only hours, minutes and seconds are shown. For example, 3725 seconds
            ' gives "01:02:05".
            result = span.ToString("hh\:mm\:ss")
        End If
        Return result
    End Function


    ''' <summary>
    ''' DisplayRange determines the time window shown in the DataLogger display. Time span is measured in hours.
    ''' </summary>
    Public Function DisplaySeconds() As Integer
        Dim hours As Integer

        ' Maps the DisplayRange choice to a value in hours. Any value not listed leaves hours at
        ' 0, so the function returns 0.
        Select Case DisplayParameter.DisplayRange
            Case -1, 0
                hours = 2
            Case 1
                hours = 10
            Case 2
                hours = 30
            Case 3
                hours = 60
            Case 4
                hours = 120
            Case 5
                hours = 240
            Case 6
                ' Tracks the amount of stored data. Assigning to Integer rounds the quotient, so
                ' 599 samples give 600 / 60 = 10.
                hours = (MyData.Count + 1) / 60
        End Select
        If PictureBox2.Width < 100 Then Return 60 * hours

        ' The result is 60 times the value picked above. For example, range 1 gives 600.
        Return 60 * hours
    End Function


End Class
