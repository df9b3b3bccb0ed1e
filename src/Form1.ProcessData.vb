' Takes one named value reported by the temperature controller (a name and a raw integer) and
' applies it to the form's state and to the AutoTune and RampSoak windows. Each branch of a single
' Select Case stores the value through SetValue, scaling it by 10 or by GetDP() where needed, and
' then refreshes text boxes, labels, buttons and flags. The Autotuning, RampSoaking, PrevWKERNO
' and WKERNOCount fields and the eight-entry RampSoakProg array carry state from one call to the
' next, so later reports are read against earlier ones. Names that mark a finished transfer
' re-enable buttons and show a message box while Timer1 is paused. Any name with no matching case
' is reported in a message box.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MyID is matched without regard to case because it is upper-cased into UCID before the
    ''' Select, and MyTemp is the controller's raw integer. Each branch decides how that integer is
    ''' scaled before it is stored.
    ''' </summary>
    Sub ProcessDataAvailable(ByVal MyID As String, ByVal MyTemp As Integer)
        Dim Debugstr As String
        Dim UCID As String = UCase(MyID)
        Dim tempstr As String = ""
        Dim tmp As Double
        Dim tmpbool As Boolean = False
        Dim tempreal As Double
        Dim tempreal1 As Double
        Dim tempreal2 As Double
        Dim fmt As String
        Dim tempsng As Single
        Dim tempint As Integer
        Dim tempstr1 As String
        Dim j As Integer
        Dim j1 As Integer
        Dim j2 As Integer
        Dim j3 As Integer
        Dim j4 As Integer
        Dim j5 As Integer
        Dim tempstr2 As String
        Dim tempint2 As Integer

        ' The entry is added to LastDebugTxt before dispatch and cleared at the end of the method.
        ' If an exception leaves the method early, the entry for the failing value stays in
        ' LastDebugTxt.
        Debugstr = UCID & " = " & Str(MyTemp)
        LastDebugTxt = LastDebugTxt & "PDA: " & Debugstr & vbCrLf

        Select Case UCID
            Case "COMPLETEINIT"
                ' While an autotune is running, the autotune buttons are restored before
                ' CompleteInit runs.
                If Autotuning Then ATSetButtons()
                CompleteInit()
            Case "PV", "PVOF"   ' Thermocouple Process Value
                ' GetDP() is the divisor for PV and PVOF. For example, a raw value of 253 with
                ' GetDP() = 10 is stored as 25.3, and with GetDP() = 1 it is stored as 253.
                SetValue(UCID, MyTemp / GetDP())
                If MyID = "PV" Then PVRequestOutstanding = False
                tmp = GetValue("PV")
                PictureBox1.Refresh()
                ' PictureBox2 is redrawn only when none of the six secondary windows is visible.
                ' If any one of them is open, that redraw is skipped.
                tmpbool = False
                If AutoTune.Visible Then tmpbool = True
                If DataLog.Visible Then tmpbool = True
                If RampSoak.Visible Then tmpbool = True
                If StripChart.Visible Then tmpbool = True
                If SaveAll.Visible Then tmpbool = True
                If Sensor.Visible Then tmpbool = True
                If Not tmpbool Then PictureBox2.Refresh()

                If AutoTune.Visible Then
                    ' The label shows no decimal place when GetDP() is 1 and one decimal place
                    ' when it is 10. For any other divisor the label is left unchanged.
                    tempreal2 = MyTemp / GetDP()
                    tempreal1 = GetDP()
                    If tempreal1 = 1 Or tempreal1 = 10 Then
                        If GetDP() = 1 Then
                            AutoTune.PVLabel.Text = Format(tempreal2, "#")
                        Else
                            AutoTune.PVLabel.Text = Format(tempreal2, "#.0")
                        End If
                    Else
                        tempreal1 = tempreal1  ' should never happen
                    End If
                End If

            Case "SV", "SVOF" ' Thermocouple Set Value
                ' SV and SVOF are scaled the same way as PV, and the display format again follows
                ' GetDP().
                SetValue(UCID, MyTemp / GetDP())
                tempsng = GetValue(UCID)
                fmt = "#.0"
                If GetDP() = 1 Then fmt = "#"
                ' The SV box is not overwritten while the user is editing it, and the AutoTune
                ' copy is also skipped during that time.
                If Not SVHasFocus Then
                    SVTextBox.Text = tempsng.ToString(fmt)
                    If AutoTune.Visible Then AutoTune.TextBox1.Text = tempsng.ToString(fmt)
                End If
            ' PVOF2 and SPOF2 are always stored divided by 10, whatever GetDP() is. Only the
            ' number of decimals shown depends on GetDP(): for example, raw 125 with GetDP() = 10
            ' is shown as 12.5.
            Case "PVOF2", "SPOF2": SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then
                    If UCID = "PVOF2" Then
                        If GetDP() = 1 Then
                            AutoTune.tbPVOF.Text = Format(MyTemp / 10, "#0")
                        Else
                            AutoTune.tbPVOF.Text = Format(MyTemp / 10, "#0.0")
                        End If
                    Else
                        If GetDP() = 1 Then
                            AutoTune.tbSVOF.Text = Format(MyTemp / 10, "#0")
                        Else
                            AutoTune.tbSVOF.Text = Format(MyTemp / 10, "#0.0")
                        End If
                    End If
                End If
            Case "ENAB": SetValue("ENAB", MyTemp)
                ' Only the values 0 and 4 enable a button. With 0 only Enable is usable, with 4
                ' only Disable is usable, and with any other value both buttons are disabled.
                If MyTemp = 0 Then
                    EnableButton.Enabled = True
                    DisableButton.Enabled = False
                ElseIf MyTemp = 4 Then
                    EnableButton.Enabled = False
                    DisableButton.Enabled = True
                Else
                    EnableButton.Enabled = False
                    DisableButton.Enabled = False
                End If

            Case "AUTOTUNE"
                SetValue(UCID, MyTemp)
                ' When the value is 1 or 2, Autotuning becomes True on every path, and the buttons
                ' depend on how the run began. With no run and no pending request the buttons are
                ' cleared; with a pending AutotuneRequest only the flag changes; otherwise
                ' ATSetButtons runs.
                If MyTemp = 1 Or MyTemp = 2 Then
                    If Not Autotuning And AutotuneRequest = False Then
                        Autotuning = True
                        ATClearButtons()
                    ElseIf AutotuneRequest = True Then
                        Autotuning = True
                    Else
                        Autotuning = True
                        ATSetButtons()
                    End If
                Else
                    ' Any other value ends the run, but only on the change from tuning to not
                    ' tuning. That change clears the buttons, re-enables Disable and starts
                    ' AutoTune's upload, and repeated reports after that do nothing.
                    If Autotuning Then
                        Autotuning = False
                        ATClearButtons()
                        DisableButton.Enabled = True
                        AutoTune.DoUpLoad()
                    End If
                End If
            Case "OUTL"
                tempreal1 = GetValue("OUTL")
                tempreal = MyTemp / 10
                ' The range check uses the value divided by 10, but the stored value is the
                ' unscaled MyTemp. For example, raw 1005 gives 100.5, which is out of range, so
                ' the earlier OUTL value is kept.
                If tempreal > 100 Or tempreal < -100 Then Exit Select
                SetValue(UCID, MyTemp)
            Case "DP"
                SetValue(UCID, MyTemp)
                ChangingDecimal = False
                ' Only 30 (no decimal point) and 31 (decimal point) are accepted, and the two menu
                ' items are kept mutually exclusive. The value is stored through SetValue before
                ' this check, so an invalid value is still stored even though it raises the
                ' message.
                If MyTemp = 30 Then
                    UsingDecimal = False
                    UseDecimalPoint000ToolStripMenuItem.Checked = False
                    NoDecimalPoint000ToolStripMenuItem.Checked = True
                ElseIf MyTemp = 31 Then
                    UsingDecimal = True
                    UseDecimalPoint000ToolStripMenuItem.Checked = True
                    NoDecimalPoint000ToolStripMenuItem.Checked = False
                Else
                    ' The timer is paused while the modal message box is open and restarted after
                    ' it closes.
                    Timer1.Enabled = False
                    MsgBox("PDA: DP: Invalid value =" + Str(MyTemp) + " EB")
                    Timer1.Enabled = True
                End If
            Case "UNIT"
                SetValue(UCID, MyTemp)
                ' Any value other than 28 is treated as Fahrenheit, so UnitC and UnitF are always
                ' opposite after this branch.
                If MyTemp = 28 Then ' degree C
                    UnitC = True
                    UnitF = False
                    DegCFButton.Text = "Using " & Chr(176) & "C"
                Else
                    UnitC = False
                    UnitF = True
                    DegCFButton.Text = "Using " & Chr(176) & "F"
                End If

            Case "LOLT"
                ' The limits are divided by 10 regardless of GetDP(), and the AutoTune boxes read
                ' the stored value back from GetValue.
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbLowLimit.Text = Format(GetValue("LOLT"), "#.0")
            Case "HILT"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbHighLimit.Text = Format(GetValue("HILT"), "#.0")
            Case "PB1"
                ' The PB, MR, AR and ASP parameters are stored divided by 10 and shown with one
                ' decimal place. The TI and TD parameters below are stored unscaled and shown as
                ' whole numbers.
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbPB1.Text = Format(MyTemp / 10, "#0.0")
            Case "PB2"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbPB2.Text = Format(MyTemp / 10, "#0.0")
            Case "PB3"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbPB3.Text = Format(MyTemp / 10, "#0.0")
            Case "PB4"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbpb4.Text = Format(MyTemp / 10, "#0.0")
            Case "TI1"
                ' The value is stored unscaled. The "#" format shows zero as an empty text box.
                SetValue(UCID, MyTemp)
                If AutoTune.Visible Then AutoTune.tbTI1.Text = Format(MyTemp, "#")
            Case "TI2"
                SetValue(UCID, MyTemp)
                If AutoTune.Visible Then AutoTune.tbtI2.Text = Format(MyTemp, "#")
            Case "TI3"
                SetValue(UCID, MyTemp)
                If AutoTune.Visible Then AutoTune.tbTI3.Text = Format(MyTemp, "#")
            Case "TI4"
                SetValue(UCID, MyTemp)
                If AutoTune.Visible Then AutoTune.tbtI4.Text = Format(MyTemp, "#")
            Case "TD1"
                SetValue(UCID, MyTemp)
                If AutoTune.Visible Then AutoTune.tbTD1.Text = Format(MyTemp, "#")
            Case "TD2"
                SetValue(UCID, MyTemp)
                If AutoTune.Visible Then AutoTune.tbTD2.Text = Format(MyTemp, "#")
            Case "TD3"
                SetValue(UCID, MyTemp)
                If AutoTune.Visible Then AutoTune.tbTD3.Text = Format(MyTemp, "#")
            Case "TD4"
                SetValue(UCID, MyTemp)
                If AutoTune.Visible Then AutoTune.tbTD4.Text = Format(MyTemp, "#")
            Case "MR1"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbMR1.Text = Format(MyTemp / 10, "#0.0")
            Case "MR2"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbMR2.Text = Format(MyTemp / 10, "#0.0")
            Case "MR3"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbMR3.Text = Format(MyTemp / 10, "#0.0")
            Case "MR4"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbMR4.Text = Format(MyTemp / 10, "#0.0")
            Case "AR1"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbAR1.Text = Format(MyTemp / 10, "#0.0")
            Case "AR2"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbAR2.Text = Format(MyTemp / 10, "#0.0")
            Case "AR3"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbAR3.Text = Format(MyTemp / 10, "#0.0")
            Case "AR4"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbAR4.Text = Format(MyTemp / 10, "#0.0")
            Case "ASP1"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbASP1.Text = Format(MyTemp / 10, "#0.0")
            Case "ASP2"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbASP2.Text = Format(MyTemp / 10, "#0.0")
            Case "ASP3"
                SetValue(UCID, MyTemp / 10)
                If AutoTune.Visible Then AutoTune.tbASP3.Text = Format(MyTemp / 10, "#0.0")
            Case "BAND"
                ' BAND is stored divided by 10 and is not pushed to any window here.
                SetValue(UCID, MyTemp / 10)
            Case "TUNT"
                SetValue(UCID, MyTemp)
                ' RunTimeSpan is called on every TUNT report, before RampSoakTimeUnit is updated
                ' from the new value.
                RampSoak.RunTimeSpan()
                ' RampSoakTimeUnit is 1 when the value is 34 (seconds) and 60 for any other value,
                ' and the radio buttons below follow that choice.
                If MyTemp = 34 Then  ' Seconds
                    RampSoakTimeUnit = 1
                Else
                    RampSoakTimeUnit = 60
                End If
                If RampSoak.Visible Then
                    If RampSoakTimeUnit = 1 Then
                        RampSoak.RBSeconds.Checked = True
                    Else
                        RampSoak.RBMinutes.Checked = True
                    End If
                    ' The unit radio buttons are locked while a program runs and unlocked
                    ' otherwise.
                    If RampSoaking Then
                        RampSoak.RBSeconds.Enabled = False
                        RampSoak.RBMinutes.Enabled = False
                    Else
                        RampSoak.RBSeconds.Enabled = True
                        RampSoak.RBMinutes.Enabled = True
                    End If
                    RampSoak.UpdateDisplay()
                    tempint = RampSoak.CalculateRunTime()
                    ' When CalculateRunTime returns a negative number, RSProgramEstimate is not
                    ' replaced, RSTuntFlag is not cleared, and RunTimeSpan is called again before
                    ' leaving the Select.
                    If tempint < 0 Then
                        RampSoak.RunTimeSpan()
                        Exit Select
                    End If
                    RSProgramEstimate = System.TimeSpan.FromSeconds(tempint)
                    ' The running button's text is refreshed only while RSTuntFlag is set, and the
                    ' flag is then cleared. Later TUNT reports therefore leave the text alone
                    ' until something sets the flag again.
                    If RSTuntFlag Then
                        RSRunningButton.Text = "Est.RunTime: " & RampSoak.TimeDisplay(RSControllerEstimate)
                    End If
                    RSTuntFlag = False
                End If
            Case "PROG"
                SetValue(UCID, MyTemp)
                ' A value of 5 means a program is running. The button set is switched only on the
                ' change into or out of that state, so repeated reports of the same state leave
                ' the buttons as they are.
                If MyTemp = 5 Then
                    If Not RampSoaking Then
                        EnableButton.Enabled = False
                        DisableButton.Enabled = False
                        DegCFButton.Enabled = False
                        RSStartButton.Enabled = False
                        RSStopButton.Enabled = True
                        RSRunningButton.Enabled = True
                        DLButton.Enabled = True
                        ATButton.Enabled = False
                        ATStartButton.Enabled = False
                        ATStopButton.Enabled = False
                        RSButton.Enabled = True
                        ' The start time is recorded only on the change into running, so repeated
                        ' reports of 5 do not move it.
                        RampSoakStartTime = Now()
                    End If
                    RampSoaking = True
                Else
                    If RampSoaking Then
                        EnableButton.Enabled = True
                        DisableButton.Enabled = False
                        DegCFButton.Enabled = True
                        RSStartButton.Enabled = True
                        RSStopButton.Enabled = False
                        RSRunningButton.Enabled = False
                        DLButton.Enabled = True
                        ATButton.Enabled = True
                        ATStartButton.Enabled = True
                        ATStopButton.Enabled = False
                    End If
                    RampSoaking = False
                End If
            Case "RT1", "RT2", "RT3", "RT4", "RT5", "RT6", "RT7", "RT8"
                ' The digit in the name picks the step, with RT1 going to RampSoakProg(0) and RT8
                ' going to RampSoakProg(7). The value is kept both in the value store and in the
                ' step array.
                SetValue(UCID, MyTemp)
                If UCID = "RT1" Then RampSoakProg(0).RT = MyTemp
                If UCID = "RT2" Then RampSoakProg(1).RT = MyTemp
                If UCID = "RT3" Then RampSoakProg(2).RT = MyTemp
                If UCID = "RT4" Then RampSoakProg(3).RT = MyTemp
                If UCID = "RT5" Then RampSoakProg(4).RT = MyTemp
                If UCID = "RT6" Then RampSoakProg(5).RT = MyTemp
                If UCID = "RT7" Then RampSoakProg(6).RT = MyTemp
                If UCID = "RT8" Then RampSoakProg(7).RT = MyTemp
            Case "SP1", "SP2", "SP3", "SP4", "SP5", "SP6", "SP7", "SP8"
                ' Step set points are divided by 10 both in the value store and in the step array.
                SetValue(UCID, MyTemp / 10)
                If UCID = "SP1" Then RampSoakProg(0).SP = MyTemp / 10
                If UCID = "SP2" Then RampSoakProg(1).SP = MyTemp / 10
                If UCID = "SP3" Then RampSoakProg(2).SP = MyTemp / 10
                If UCID = "SP4" Then RampSoakProg(3).SP = MyTemp / 10
                If UCID = "SP5" Then RampSoakProg(4).SP = MyTemp / 10
                If UCID = "SP6" Then RampSoakProg(5).SP = MyTemp / 10
                If UCID = "SP7" Then RampSoakProg(6).SP = MyTemp / 10
                If UCID = "SP8" Then RampSoakProg(7).SP = MyTemp / 10
            Case "ST1", "ST2", "ST3", "ST4", "ST5", "ST6", "ST7", "ST8"
                ' Here the step array is written before SetValue. The two writes are independent,
                ' so their order has no effect on the result.
                If UCID = "ST1" Then RampSoakProg(0).ST = MyTemp
                If UCID = "ST2" Then RampSoakProg(1).ST = MyTemp
                If UCID = "ST3" Then RampSoakProg(2).ST = MyTemp
                If UCID = "ST4" Then RampSoakProg(3).ST = MyTemp
                If UCID = "ST5" Then RampSoakProg(4).ST = MyTemp
                If UCID = "ST6" Then RampSoakProg(5).ST = MyTemp
                If UCID = "ST7" Then RampSoakProg(6).ST = MyTemp
                If UCID = "ST8" Then RampSoakProg(7).ST = MyTemp
                SetValue(UCID, MyTemp)

            Case "SF1", "SF2", "SF3", "SF4", "SF5", "SF6", "SF7", "SF8"
                SetValue(UCID, MyTemp)
                If UCID = "SF1" Then RampSoakProg(0).SF = MyTemp
                If UCID = "SF2" Then RampSoakProg(1).SF = MyTemp
                If UCID = "SF3" Then RampSoakProg(2).SF = MyTemp
                If UCID = "SF4" Then RampSoakProg(3).SF = MyTemp
                If UCID = "SF5" Then RampSoakProg(4).SF = MyTemp
                If UCID = "SF6" Then RampSoakProg(5).SF = MyTemp
                If UCID = "SF7" Then RampSoakProg(6).SF = MyTemp
                If UCID = "SF8" Then RampSoakProg(7).SF = MyTemp
            Case "LN1", "LN2", "LN3", "LN4", "LN5", "LN6", "LN7", "LN8"
                SetValue(UCID, MyTemp)
                If UCID = "LN1" Then RampSoakProg(0).LN = MyTemp
                If UCID = "LN2" Then RampSoakProg(1).LN = MyTemp
                If UCID = "LN3" Then RampSoakProg(2).LN = MyTemp
                If UCID = "LN4" Then RampSoakProg(3).LN = MyTemp
                If UCID = "LN5" Then RampSoakProg(4).LN = MyTemp
                If UCID = "LN6" Then RampSoakProg(5).LN = MyTemp
                If UCID = "LN7" Then RampSoakProg(6).LN = MyTemp
                If UCID = "LN8" Then RampSoakProg(7).LN = MyTemp

            Case "WKERNO"
                SetValue(UCID, MyTemp)
                ' PrevWKERNO takes the first report while it is still 0, so the first value seen
                ' is not treated as a change. A report of 0 leaves it at 0.
                If PrevWKERNO = 0 Then PrevWKERNO = MyTemp
                ' A report of 0 while a program is marked running ends the run on the PC side. It
                ' stops the run, unlocks the SV entry, sends ENAB = 0 to the controller and
                ' restores the Enable and Disable buttons.
                If (MyTemp = 0) And (RampSoaking = True) Then
                    RampSoaking = False
                    RampSoak.CalculateRunTime()
                    WKERNOCount = 0
                    StopRunning()
                    SVHasFocus = False
                    SVChanging = False
                    SetSVButton.Enabled = False
                    WriteRequest("ENAB", 0)
                    EnableButton.Enabled = True
                    DisableButton.Enabled = False
                End If
                ' WKERNOCount counts reports received during a run and is reset to 0 whenever the
                ' value changes.
                If (RampSoaking) Then WKERNOCount = WKERNOCount + 1
                Select Case MyTemp
                    ' Each listed value is matched to one step, 0 to 7. If that step's SF equals
                    ' 53, RampSoakIsHolding is set. This branch only ever sets the flag to True
                    ' and never clears it.
                    Case 1296
                        If RampSoakProg(0).SF = 53 Then RampSoakIsHolding = True
                    Case 1328
                        If RampSoakProg(1).SF = 53 Then RampSoakIsHolding = True
                    Case 1360
                        If RampSoakProg(2).SF = 53 Then RampSoakIsHolding = True
                    Case 1392
                        If RampSoakProg(3).SF = 53 Then RampSoakIsHolding = True
                    Case 1424
                        If RampSoakProg(4).SF = 53 Then RampSoakIsHolding = True
                    Case 1456
                        If RampSoakProg(5).SF = 53 Then RampSoakIsHolding = True
                    Case 1488
                        If RampSoakProg(6).SF = 53 Then RampSoakIsHolding = True
                    Case 1520
                        If RampSoakProg(7).SF = 53 Then RampSoakIsHolding = True
                End Select

                ' Each check below fires only when the previous value was one of the listed step
                ' values and the new value is not the paired value that follows it. For example, a
                ' change from 1392 to 1296 adds 1 to RampSoakProg(3).ActiveLoopCount and sets
                ' steps 1 and 2 back to 0.
                If MyTemp <> PrevWKERNO Then ' new stepstartaddress has been written
                    j = 0
                    If PrevWKERNO = 1328 And MyTemp <> 1344 Then
                        RampSoakProg(1).ActiveLoopCount += 1
                    End If
                    If PrevWKERNO = 1360 And MyTemp <> 1376 Then
                        RampSoakProg(2).ActiveLoopCount += 1
                        j1 = 1
                        ' The counts of the steps below the one just counted are reset, starting
                        ' at index 1. RampSoakProg(0) is never reset here.
                        For j = 1 To j1
                            RampSoakProg(j).ActiveLoopCount = 0
                        Next
                    End If
                    If PrevWKERNO = 1392 And MyTemp <> 1408 Then
                        RampSoakProg(3).ActiveLoopCount += 1
                        j2 = 2
                        For j = 1 To j2
                            RampSoakProg(j).ActiveLoopCount = 0
                        Next
                    End If
                    If PrevWKERNO = 1424 And MyTemp <> 1440 Then
                        RampSoakProg(4).ActiveLoopCount += 1
                        j3 = 3
                        For j = 1 To j3
                            RampSoakProg(j).ActiveLoopCount = 0
                        Next
                    End If
                    If PrevWKERNO = 1456 And MyTemp <> 1472 Then
                        RampSoakProg(5).ActiveLoopCount += 1
                        j4 = 4
                        For j = 1 To j4
                            RampSoakProg(j).ActiveLoopCount = 0
                        Next
                    End If
                    If PrevWKERNO = 1488 And MyTemp <> 1504 Then
                        RampSoakProg(6).ActiveLoopCount += 1
                        j5 = 5
                        For j = 1 To j5
                            RampSoakProg(j).ActiveLoopCount = 0
                        Next
                    End If
                    ' The new value becomes the reference for the next comparison, and the
                    ' per-value report count starts again.
                    PrevWKERNO = MyTemp
                    WKERNOCount = 0
                End If

                If RampSoaking Then
                    If RampSoak.Visible Then
                        ' All eight step panels are redrawn so they show the new active step.
                        RampSoak.pb1.Refresh()
                        RampSoak.pb2.Refresh()
                        RampSoak.pb3.Refresh()
                        RampSoak.pb4.Refresh()
                        RampSoak.pb5.Refresh()
                        RampSoak.pb6.Refresh()
                        RampSoak.pb7.Refresh()
                        RampSoak.pb8.Refresh()
                    End If
                End If
                tempstr1 = ""
                ' Only these six values produce a message. Every other value leaves tempstr1
                ' empty, and no box is shown.
                If MyTemp = 4096 Then tempstr1 = "Sensor input is open."
                If MyTemp = 8192 Then tempstr1 = "Error in A/D converting."
                If MyTemp = 12288 Then tempstr1 = "Memory error."
                If MyTemp = 16384 Then tempstr1 = "Autotune error."
                If MyTemp = 20480 Then tempstr1 = "PV higher than HILT."
                If MyTemp = 24576 Then tempstr1 = "PV lower than LOLT."
                If tempstr1 <> "" Then
                    Timer1.Enabled = False
                    tempstr1 = "PDA: WKERNO: " & tempstr1
                    If MyTemp = 20480 Or MyTemp = 24576 Then
                        ' A limit error is shown, with the limit text, only the first time. After
                        ' that, IgnoreLimitFlag stays set and the error is not shown.
                        If Not IgnoreLimitFlag Then
                            tempstr1 = tempstr1 + vbCrLf + vbCrLf + "Process Value exceeds Temperature Limit."
                            tempstr1 = tempstr1 + vbCrLf + "This error will be no longer be reported so that you can fix it."
                            tempstr1 = tempstr1 + vbCrLf + vbCrLf + "Fix in 'Autotune' window."
                            IgnoreLimitFlag = True
                        Else
                            tempstr1 = ""
                        End If
                    End If
                    If tempstr1 <> "" Then MsgBox(tempstr1, MsgBoxStyle.OkOnly, "TellaNor")
                End If
                ' This runs on every WKERNO report, including those that showed no message, so the
                ' timer is always running when this branch ends.
                Timer1.Enabled = True
            Case "A1SP", "A2SP"
                ' The setpoint and hysteresis values for both alarms are divided by 10. The other
                ' alarm fields that follow are stored unscaled.
                SetValue(UCID, MyTemp / 10)
            Case "A1HY", "A2HY"
                SetValue(UCID, MyTemp / 10)
            Case "A1FU", "A2FU"
                SetValue(UCID, MyTemp)
            Case "A1MD", "A2MD"
                SetValue(UCID, MyTemp)
            Case "A1DT", "A2DT"
                SetValue(UCID, MyTemp)
            Case "A1AB", "A2AB"
                SetValue(UCID, MyTemp)
            Case "A1ER", "A2ER"
                SetValue(UCID, MyTemp)
            Case "TYPE" ' changed if not all
                ' These parameters are only stored. No window or button is updated here.
                SetValue(UCID, MyTemp)
            Case "DIR" ' changed if not ndc
                SetValue(UCID, MyTemp)
            Case "EROP" ' changed if not all
                SetValue(UCID, MyTemp)
            Case "SPOF" ' changed if not manual
                SetValue(UCID, MyTemp)
            Case "PVOF2" ' changed if not both
                SetValue(UCID, MyTemp)
            Case "FILT" ' changed if not none
                SetValue(UCID, MyTemp)
            Case "ID" ' changed if not all
                SetValue(UCID, MyTemp)
            Case "STAT" ' changed if not all
                SetValue(UCID, MyTemp)
            Case "STAR" ' changed in Sensor window
                SetValue(UCID, MyTemp)
            Case "LOCK" ' changed if not all
                SetValue(UCID, MyTemp)

            Case "RAMPSOAKREADDONE"
                ' The estimate is recalculated even when the RampSoak window is hidden, and the
                ' running button text below is updated in either case.
                RampSoak.CalculateRunTime()
                If RampSoak.Visible Then
                    RampSoak.OKButton.Enabled = True
                    RampSoak.SaveToPCButton.Enabled = True
                    RampSoak.LoadFromPCButton.Enabled = True
                    RampSoak.SaveToControllerButton.Enabled = True
                    RampSoak.LoadFromControllerButton.Enabled = True
                    RampSoak.RBSeconds.Enabled = True
                    RampSoak.RBMinutes.Enabled = True
                    RampSoak.tbBand.Enabled = True
                    RampSoak.Label3.Enabled = True
                    RampSoak.Label4.Enabled = True
                    RampSoak.UpdateDisplay()
                End If
                RSRunningButton.Text = "Est.RunTime: " & RampSoak.TimeDisplay(RSControllerEstimate)
                Timer1.Enabled = False   ' prevents further 'PV, TUNT, etc requests while  in MsgBox
                tempstr = "Ramp/Soak: Upload program..." & vbCrLf & "Read from controller complete."
                MsgBox(tempstr, MsgBoxStyle.OkOnly, "TellaNor")
                Timer1.Enabled = True
            Case "RAMPSOAKSAVEDONE"
                ' Unlike the read-done branch, these controls are re-enabled without checking
                ' whether the window is visible.
                RampSoak.OKButton.Enabled = True
                RampSoak.SaveToPCButton.Enabled = True
                RampSoak.LoadFromPCButton.Enabled = True
                RampSoak.SaveToControllerButton.Enabled = True
                RampSoak.LoadFromControllerButton.Enabled = True
                RampSoak.RBSeconds.Enabled = True
                RampSoak.RBMinutes.Enabled = True
                RampSoak.tbBand.Enabled = True
                RampSoak.Label3.Enabled = True
                RampSoak.Label4.Enabled = True
                tempint2 = RampSoak.CalculateRunTime()
                ' The program estimate is rebuilt from the recalculated run time in seconds before
                ' the constants and the display are refreshed.
                RSProgramEstimate = System.TimeSpan.FromSeconds(tempint2)
                RampSoak.CalculateRSConstants()
                RampSoak.DisplayEstimatedRuntime()
                RSRunningButton.Text = "Est.Runtime: " & RampSoak.TimeDisplay(RSControllerEstimate)
                ' The time unit is taken from the stored TUNT value, using the same rule as the
                ' TUNT branch.
                If GetValue("TUNT") = 34 Then  ' seconds
                    RampSoakTimeUnit = 1
                Else
                    RampSoakTimeUnit = 60
                End If
                Timer1.Enabled = False
                tempstr2 = "Ramp/Soak: Download program..." & vbCrLf & "Save to controller complete."
                tempstr2 = tempstr2 & vbCrLf & "All program parameters including Time Unit."
                MsgBox(tempstr2, MsgBoxStyle.OkOnly, "TellaNor - Save to Controller")
                Timer1.Enabled = True

            ' This name is accepted without any action, so it never reaches the unknown-variable
            ' message.
            Case "AUTOTUNEACTIVATED"
            Case "AUTOTUNEUPLOAD", "AUTOTUNEDOWNLOAD", "AUTOTUNESAVECLOSE"
                ' All three completion names restore the same AutoTune button states and reload
                ' its text boxes, but only while the window is visible. The two transfer names
                ' then also show their own confirmation.
                If AutoTune.Visible Then
                    AutoTune.SetValueButton.Enabled = True
                    AutoTune.StartATButton.Enabled = True
                    AutoTune.StopATButton.Enabled = False
                    AutoTune.UploadButton.Enabled = True
                    AutoTune.DownloadButton.Enabled = True
                    AutoTune.SaveButton.Enabled = True
                    AutoTune.LoadButton.Enabled = True
                    AutoTune.CloseButton.Enabled = True
                    AutoTune.DownloadCloseButton.Enabled = True
                    AutoTune.Label21.Visible = False
                    ReadRequest("HILT")  ' insures at least 1 parameter is returned
                    AutoTune.LoadTextBoxes()
                End If
                If UCID = "AUTOTUNEDOWNLOAD" Then
                    Timer1.Enabled = False   ' prevents further 'PV, TUNT, etc requests while  in MsgBox
                    MsgBox("Download to controller complete.", MsgBoxStyle.OkOnly, "Autotune: Download parameters.")
                    Timer1.Enabled = True
                End If
                If UCID = "AUTOTUNEUPLOAD" Then
                    Timer1.Enabled = False   ' prevents further 'PV, TUNT, etc requests while  in MsgBox
                    MsgBox("Upload from controller complete.", MsgBoxStyle.OkOnly, "Autotune: Upload parameters.")
                    Timer1.Enabled = True
                End If
            Case "CLONEUPLOAD"
                Dim Clonemsg As String
                Clonemsg = "File transfer to controller completed."
                MsgBox(Clonemsg, MsgBoxStyle.OkOnly, "TellaNor - Transfer")

                ' The Enable and Disable buttons are set from the stored ENAB value: any positive
                ' value locks Enable, and otherwise Disable is locked.
                tempreal = GetValue("ENAB")
                If GetValue("ENAB") > 0 Then
                    EnableButton.Enabled = False
                    DisableButton.Enabled = True
                Else
                    EnableButton.Enabled = True
                    DisableButton.Enabled = False
                End If
                ' The main form and its buttons are re-enabled, the Data Log controls are set back
                ' to their idle state, both child windows are re-enabled, and the timer is
                ' restarted.
                SVTextBox.Enabled = True
                DegCFButton.Enabled = True
                SCButton.Enabled = True
                RSButton.Enabled = True
                ReStartButton.Enabled = True
                RSStartButton.Enabled = True
                RSStopButton.Enabled = False
                RSRunningButton.Enabled = False
                DLButton.Enabled = True
                DLStartButton.Enabled = False
                DLPauseButton.Enabled = False
                DLStopButton.Enabled = False
                ATButton.Enabled = True
                ATStartButton.Enabled = True
                ATStopButton.Enabled = False
                RampSoak.Label1.Visible = False
                AutoTune.Label21.Visible = False
                RampSoak.Enabled = True
                AutoTune.Enabled = True
                Timer1.Enabled = True
                Me.Enabled = True
            Case "LOADFROMCONTROLLER"
                ' Any open child window is refreshed from the stored values before the
                ' confirmation is shown.
                Timer1.Enabled = False
                If AutoTune.Visible Then AutoTune.LoadTextBoxes()
                If RampSoak.Visible Then RampSoak.UpdateDisplay()
                MsgBox("All parameters loaded from controller.", MsgBoxStyle.OkOnly, "TellaNor - Load Parameters from Controller")
                Timer1.Enabled = True
            Case "SAVETOCONTROLLER"
                ' CompleteInit runs before the confirmation, so the form already reflects the
                ' saved values when the message appears.
                CompleteInit()
                Timer1.Enabled = False   ' prevents further 'PV, TUNT, etc requests while  in MsgBox
                MsgBox("All parameters saved to controller.", MsgBoxStyle.OkOnly, "TellaNor - Save Parameters to Controller")
                Timer1.Enabled = True
            Case "CHANGESENSOR"
                Timer1.Enabled = False   ' prevents further 'PV, TUNT, etc requests while  in MsgBox
                MsgBox("Temperature sensor Type Changed", MsgBoxStyle.OkOnly, "TellaNor - Sensor Type")
                Timer1.Enabled = True
            Case Else
                ' Any name without a case is reported instead of stored, and the value is dropped.
                Timer1.Enabled = False
                MsgBox("ProcessDataAvailable: Unknown Variable: " + UCID)
                Timer1.Enabled = True
        End Select
        ' The debug text for this value is cleared once the branch has completed.
        LastDebugTxt = ""
    End Sub

End Class
