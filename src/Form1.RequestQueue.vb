' Keeps a table of controller commands, sends them one at a time through a serial request queue,
' and turns the cached replies into a per-second data series for the form. AddCmd turns hex text
' into byte strings held in the parallel lists ID, ID_Value, Binary and MyWriteOnly, so every list
' index refers to the same command. ReadRequest and WriteRequest find a command by ID and append
' it to the 1-based Q_ID/Q_Binary/Q_Write arrays, sending it only when it is the sole entry.
' SendToPort adds a CRC and writes 8 bytes, XEQNext resends the head, and AdjustQ removes it.
' Timer1_Tick queues readings each tick and records samples from the values that GetValue returns.
Imports System.IO.Ports
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queues a read for every readable command in registration order and stops after the entry
    ''' named COMPLETEINIT, which is itself queued if readable, so commands added after it are not
    ''' read here.
    ''' </summary>
    Public Sub ReadAll()
        For I = 1 To ID.Count
            If MyWriteOnly(I - 1) = False Then
                ReadRequest(ID(I - 1))
            End If
            If ID(I - 1) = "COMPLETEINIT" Then
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets the button states once the initial reads are done and reformats the SV box; it turns
    ''' off ErrorDetectTimer, which CommSelectButton_Click turns on before ReadAll.
    ''' </summary>
    Public Sub CompleteInit()

        If RampSoaking = False Then

            ' ENAB values 4 or 6 are treated as the enabled state, so only Disable is offered;
            ' every other value offers only Enable.
            If GetValue("ENAB") = 4 Or GetValue("ENAB") = 6 Then
                EnableButton.Enabled = False
                DisableButton.Enabled = True
            Else
                EnableButton.Enabled = True
                DisableButton.Enabled = False
            End If
            SetSVButton.Enabled = False
            DegCFButton.Enabled = True
            RSButton.Enabled = True
            If RampSoaking = True Then
                RSStartButton.Enabled = False
                RSStopButton.Enabled = True
                RSRunningButton.Enabled = True
            Else
                RSStartButton.Enabled = True
                RSStopButton.Enabled = False
                RSRunningButton.Enabled = False
            End If
            DLButton.Enabled = True
            DLStartButton.Enabled = False
            DLPauseButton.Enabled = False
            DLStopButton.Enabled = False
            DLRunningButton.Enabled = False
            ATButton.Enabled = True
            ATStartButton.Enabled = True
            ATStopButton.Enabled = False
            ATRunningButton.Enabled = False
            Dim T As Integer
            ' The run time result is not used in this branch; the call runs before
            ' CalculateRSConstants.
            T = RampSoak.CalculateRunTime()
            RampSoak.CalculateRSConstants()

        Else
            'RampSoaking is TRUE
            RampSoakIsUnknown = True
            Dim I1 As Integer
            ' A negative run time from the ramp/soak program means it has no end, which
            ' Timer1_Tick shows as "Endless"; zero or more counts as finite.
            I1 = RampSoak.CalculateRunTime()
            If I1 >= 0 Then
                RampSoakIsEndless = False
            Else
                RampSoakIsEndless = True
            End If
        End If
        SCButton.Enabled = True
        ReStartButton.Enabled = True
        Label3.Enabled = True

        ' A GetDP result of 1 shows SV as a whole number, and any other result shows one decimal
        ' place, e.g. 25.37 shows as "25.4".
        If GetDP() = 1 Then
            SVTextBox.Text = Format(GetValue("SV"), "0")
        Else
            SVTextBox.Text = Format(GetValue("SV"), "#.0")
        End If

        Timer1.Enabled = True
        Timer1.Start()
        ' Remembers the SV now shown so that later SV changes can be compared with it.
        LastDecSV = GetValue("SV")

        ErrorDetectTimer.Enabled = False
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Converts a hex digit string to its value through VB's Val with an "&amp;H" prefix, e.g. "A"
    ''' gives 10 and "1F" gives 31; text that is not hex gives 0.
    ''' </summary>
    Function Hex2Dec(ByVal T As String)
        Dim V As Integer
        V = CInt(Val("&H" & T))
        Hex2Dec = V
    End Function


    ''' <summary>
    ''' Parses space-separated hex bytes into a string with one char per byte. For "01 03" the first
    ''' token builds S = 0*16+1 and is appended when the space is reached, and the last token "03"
    ''' is appended after the loop, giving ChrW(1)+ChrW(3). Each of the four lists gets its entry
    ''' for this ID here, so their indexes stay aligned.
    ''' </summary>
    Public Sub AddCmd(ByVal MyID As String, ByVal MyCode As String)
        Dim N As Integer = 0, S As Integer = 0

        Dim C As Char
        Dim T As String

        T = ""
        ID.Add(MyID)
        ID_Value.Add(0.1) 'non-0 values prevent RampSoak transfer
        For Each C In MyCode
            N = N + 1
            If C = " " Then
                ' N is 2 or 3 at a space only when the token had one or two digits, so a run of
                ' spaces adds nothing. S is always reset afterward.
                If N = 2 Or N = 3 Then T = T + ChrW(S)
                S = 0
                N = 0
            Else
                If N = 1 Then S = Hex2Dec(C)
                If N = 2 Then S = S * 16 + Hex2Dec(C)
            End If
        Next

        ' The final token has no trailing space, so it is flushed here. A code that ends in a
        ' space therefore adds a zero char.
        T = T + ChrW(S)
        Binary.Add(T)
        If T.Length > 1 Then
            ' A second byte equal to 6 marks the command as write-only. WriteRequest accepts only
            ' such entries, while ReadRequest, GetValue and SetValue skip them.
            If Mid(T, 2, 1) = ChrW(6) Then
                MyWriteOnly.Add(TriState.True)
            Else
                MyWriteOnly.Add(TriState.False)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Removes the head request (slot 1) by shifting each later slot down one. With one or no
    ''' entries it simply sets the count to 0 without moving anything.
    ''' </summary>
    Public Sub AdjustQ()
        If Q_Count <= 1 Then
            Q_Count = 0
            Exit Sub
        End If
        For I = 1 To Q_Count
            Q_ID(I) = Q_ID(I + 1)
            Q_Binary(I) = Q_Binary(I + 1)
            Q_Write(I) = Q_Write(I + 1)
        Next
        Q_Count = Q_Count - 1
    End Sub

    ''' <summary>
    ''' Computes a reflected CRC-16 over exactly the first six bytes of Msg, with an FFFF start
    ''' value and polynomial A001. It returns the low byte in element 0 and the high byte in element
    ''' 1, the order in which SendToPort appends them.
    ''' </summary>
    Function CalcCRC(ByVal Msg() As Byte) As Byte()
        Dim CRC(2) As Byte
        Dim C As ULong, i As Integer, J As Integer, Temp As Integer

        C = &HFFFF

        For J = 0 To 5
            C = C Xor Msg(J)                'Exclusive OR first byte of message with the low order byte of CRC register 
            For i = 1 To 8              'and repeat for each bit
                Temp = C Mod 2          'Get the least significant bit (LSB) of CRC register              
                C = C >> 1              'Right shift register one bit - clear last bit 
                ' C holds at most 16 bits, so after the shift this mask leaves the value unchanged
                ' while keeping it within 15 bits before the optional XOR.
                C = C And &H7FFF        'Clear MSB (new bit is already 0) 
                If Temp = 1 Then        'If previous LSB = 1 
                    C = C Xor &HA001    'Exclusive OR CRC high with A001 hex 
                End If
            Next
        Next
        CRC(0) = C And &HFF
        CRC(1) = (C >> 8)
        CalcCRC = CRC
    End Function

    ''' <summary>
    ''' Appends a read of the named command to the queue and returns. The first read in an empty
    ''' queue is sent at once, and later ones wait in order behind the request in slot 1. An unknown
    ''' or write-only ID stops the timer, shows a message and reaches Stop.
    ''' </summary>
    Public Sub ReadRequest(ByVal MyID As String)
        Dim I As Integer
        Dim DebugOut As String

        For I = 0 To ID.Count - 1
            If MyID = ID(I) Then
                If MyWriteOnly(I) = False Then
                    Q_Count = Q_Count + 1
                    ' The queue is capped at 199 pending entries; going over stops the timer,
                    ' shows an error and ends the application.
                    If Q_Count > 199 Then
                        Timer1.Enabled = False
                        MsgBox("Error writing to controller." + Chr(13) + Chr(10) + "Err 0x30 Notify Dale.")
                        End
                    End If
                    If Q_Count > 1 Then
                        If MyData.Count > 0 Then
                            DebugOut = "ReadRequest: Time=" + Str(MyData(MyData.Count - 1).TheTime)
                            DebugOut = DebugOut + ", Q_Count=" + Str(Q_Count)
                            DebugOut += ", Q_ID=" + Q_ID(Q_Count - 1)
                        End If
                    End If
                    Q_ID(Q_Count) = MyID
                    Q_Binary(Q_Count) = Binary(I)
                    Q_Write(Q_Count) = False
                    ' Only the request that makes the queue non-empty is sent here. Requests
                    ' behind it go out later through XEQNext.
                    If Q_Count = 1 Then
                        SendToPort(Q_Binary(1))
                    End If
                    Exit Sub
                End If
            End If
        Next
        Timer1.Enabled = False
        MsgBox("ReadRequest: Unrecognized request: " + MyID)
        Stop
    End Sub

    ''' <summary>
    ''' Queues a write for a write-only command. A 4-byte command gets the value appended as two
    ''' bytes, making the 6 bytes that SendToPort needs, e.g. a value of 300 adds ChrW(1)+ChrW(44).
    ''' Commands of any other length are queued exactly as stored.
    ''' </summary>
    Public Sub WriteRequest(ByVal MyID As String, ByVal Value As Integer)
        Dim I As Integer

        Dim V As String

        For I = 0 To ID.Count - 1
            If MyID = ID(I) Then
                If MyWriteOnly(I) = TriState.True Then
                    Q_Count = Q_Count + 1
                    Q_ID(Q_Count) = MyID
                    V = Binary(I)
                    If Len(Binary(I)) = 4 Then
                        V = V + Int2Bin(Value)
                    End If
                    Q_Binary(Q_Count) = V
                    Q_Write(Q_Count) = TriState.True
                    If Q_Count = 1 Then
                        SendToPort(Q_Binary(1))
                    End If
                    Exit Sub
                End If
            End If
        Next
        Timer1.Enabled = False
        MsgBox("WriteRequest: Unrecognized request: " + MyID)
        Stop
    End Sub

    ''' <summary>
    ''' Encodes Value as two big-endian chars. 100 gives NUL+ChrW(100), 300 (hex 012C) gives
    ''' ChrW(1)+ChrW(44), and a negative value is taken as 16-bit two's complement, so -2 becomes
    ''' FFFE+1-2 = 65534, giving ChrW(255)+ChrW(254).
    ''' </summary>
    Public Function Int2Bin(ByVal Value As Integer) As String
        Dim Val1 As UInt64
        Dim MB(2) As Byte
        If Value >= 0 And Value < 255 Then
            Int2Bin = vbNullChar + ChrW(Value)
        Else
            If Value >= 0 Then
                Val1 = CULng(Value)
                MB(0) = (Val1 And &HFF00) >> 8
                MB(1) = Val1 And &HFF
                Int2Bin = ChrW(MB(0)) + ChrW(MB(1))
            Else
                Val1 = CULng(&HFFFF + Value + 1)
                MB(0) = (Val1 And &HFF00) >> 8
                MB(1) = Val1 And &HFF
                Int2Bin = ChrW(MB(0)) + ChrW(MB(1))
            End If
        End If
    End Function

    ''' <summary>
    ''' Sends the first six chars of MyString as bytes followed by their two CRC bytes, 8 bytes in
    ''' all. Strings shorter than six chars are dropped without sending, and each char must have a
    ''' code of 255 or less to fit a byte.
    ''' </summary>
    Public Sub SendToPort(ByVal MyString As String)
        Dim I As Integer
        Dim MB(8) As Byte
        Dim R As Integer
        Dim S As String
        Dim V() As Byte
        Dim CRC(2) As Byte

        If Len(MyString) < 6 Then
            Exit Sub
        End If

        R = MyString.Length

        S = ""
        ReDim V(6)

        If R < 6 Then
            Stop
        End If
        S = ""
        For I = 1 To 6
            MB(I - 1) = AscW(Mid(MyString, I, 1))
        Next

        CRC = CalcCRC(MB)
        MB(6) = CRC(0)
        MB(7) = CRC(1)


        ' The port is opened on first use with the name chosen in CommPortDialog. The timer is
        ' disabled while any error box is shown so that no tick runs behind the modal message, and
        ' it is enabled again afterward.
        If SerialPort1.IsOpen = False Then
            SerialPort1.PortName = CommPortName
            Try
                SerialPort1.Open()
            Catch ex As System.Exception
                Timer1.Enabled = False
                MsgBox(ex.Message)
                Timer1.Enabled = True
            End Try
        End If
        Try

            SerialPort1.Write(MB, 0, 8)
        Catch ex As System.Exception
            Timer1.Enabled = False
            MsgBox("Exception at Write")
            Timer1.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Resends the request at the head of the queue, if any, so the next queued entry goes out once
    ''' AdjustQ has moved it into slot 1.
    ''' </summary>
    Public Sub XEQNext()
        If Q_Count > 0 Then
            SendToPort(Q_Binary(1))
        End If
    End Sub


    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Stores a value in the cache for a readable ID. Unknown or write-only IDs are ignored without
    ''' any error.
    ''' </summary>
    Public Sub SetValue(ByVal MyID As String, ByVal MyValue As Double)
        Dim I As Integer
        For I = 1 To ID.Count
            If MyWriteOnly(I - 1) = False Then
                If ID(I - 1).Equals(MyID) Then
                    ID_Value(I - 1) = MyValue
                    Exit Sub
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the last cached value for a readable ID, or 0 when the ID is unknown or write-only.
    ''' It never queues a request, so the value can lag behind the controller.
    ''' </summary>
    Public Function GetValue(ByVal MyID As String) As Double
        Dim I As Integer
        For I = 1 To ID.Count
            If MyWriteOnly(I - 1) = False Then
                If ID(I - 1).Equals(MyID) Then
                    GetValue = ID_Value(I - 1)
                    Exit Function
                End If
            End If
        Next
        GetValue = 0
    End Function


    ''' <summary>
    ''' After a port is chosen, this queues the whole initial read set and turns on
    ''' ErrorDetectTimer, then enables the menus that need a connection. If the dialog leaves
    ''' CommPortName empty, nothing happens.
    ''' </summary>
    Private Sub CommSelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommSelectButton.Click
        CommPortDialog.ShowDialog()
        If CommPortName <> "" Then
            Cursor.Current = Cursors.WaitCursor
            CommSelectButton.Enabled = False
            ErrorDetectTimer.Enabled = True
            ReadAll()

            LoadParametersFromFileToolStripMenuItem.Enabled = True
            LoadParametersFromControllerToolStripMenuItem.Enabled = True
            SaveParametersToFileToolStripMenuItem.Enabled = True
            SaveParametersToControllerToolStripMenuItem.Enabled = True
            UseDecimalPoint000ToolStripMenuItem.Enabled = True
            LoadFromFileThenSaveToControllerToolStripMenuItem.Enabled = True
            NoDecimalPoint000ToolStripMenuItem.Enabled = True
            RampSoak.RBSeconds.Enabled = True
            RampSoak.RBMinutes.Enabled = True
            SensorTypeToolStripMenuItem.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Each tick stops the timer, queues readings, and adds one sample for each whole second since
    ''' the last tick, then restarts the timer. If a handled exception occurs, the Catch re-enables
    ''' the timer instead.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim T2, T1 As Date
        Dim I As Integer
        Dim CompleteDataSeconds As Integer
        Dim DeltaSeconds As Integer
        Dim T4 As TimeSpan
        Dim RSDeltaTime As TimeSpan
        Dim TotalRunTime As Integer
        Dim S As String
        Dim OUTL As Double
        Dim PV As Double
        Dim T As UInt64
        Dim DataLogContent As String
        Dim DLWriter As StreamWriter

        Try
            Timer1.Stop()
            T2 = Nothing
            T2 = Now
            Dim T0n As Date
            T0n = Nothing
            T0n = PrevDateTime
            Dim DeltaTime As TimeSpan
            DeltaTime = Nothing
            ' For example, a 2.7 s gap floors to 2 and adds two identical samples, while a gap
            ' under 1 s still counts as 1. The first tick always counts as 1 because PrevDateTime
            ' has no earlier value yet.
            DeltaTime = T2.Subtract(PrevDateTime)
            DeltaSeconds = 0
            PrevDateTime = T2
            If Not FirstTimeThru Then
                DeltaSeconds = Math.Floor(DeltaTime.TotalSeconds)
            Else
                FirstTimeThru = False
                DeltaSeconds = 1
            End If

            If DeltaSeconds < 1 Then DeltaSeconds = 1
            ReadRequest("PV")
            If MyData.Count > 1 Then
                'Check for Data Freeze
                If PVRequestOutstanding = True Then
                    FaultMessage = "Restarted SendToPort @ " + Str(MyData.Count - 1)
                    SendToPort(Q_Binary(1))
                End If
                PVRequestOutstanding = True
            End If

            T1 = Now
            T4 = RampSoakStartTime.Subtract(T1)
            If RampSoaking = True Then

                ReadRequest("SVOF")
                ReadRequest("WKERNO")
                ' These checks run in order, so a later true flag overwrites the text: Holding
                ' wins over Endless, which wins over Unknown. A countdown is shown only when all
                ' three are false.
                If RampSoakIsUnknown = True Then
                    RSRunningButton.Text = "Running Unknown"
                End If
                If RampSoakIsEndless = True Then
                    RSRunningButton.Text = "Time Remaining: Endless"
                End If
                If RampSoakIsHolding = True Then

                    RSRunningButton.Text = "Holding..."
                End If
                If RampSoakIsEndless = False And RampSoakIsUnknown = False And RampSoakIsHolding = False Then
                    If RampSoak.TimeRemaining.TotalSeconds >= 0 Then
                        ' Spans of a day or more include a day field, e.g. 1.02:00:00, otherwise
                        ' hh:mm:ss is used.
                        If RampSoak.TimeRemaining.TotalDays >= 1 Then
                            S = RampSoak.TimeRemaining.ToString("dd\.hh\:mm\:ss")
                        Else
                            S = RampSoak.TimeRemaining.ToString("hh\:mm\:ss")
                        End If
                        RSRunningButton.Text = "Time Remaining: " + S
                    Else
                        RampSoak.CalculateRSConstants()
                        RSRunningButton.Text = "Time Remaining"
                    End If


                End If
            Else
                ReadRequest("SV")

                S = "Est.Runtime: "
                ' The controller estimate is scaled by RampSoakTimeUnit, e.g. an estimate of 90
                ' with a unit of 60 gives 5400 s, shown as 01:30:00.
                TotalRunTime = RSControllerEstimate.TotalSeconds * RampSoakTimeUnit
                RSDeltaTime = TimeSpan.FromSeconds(TotalRunTime)
                RampSoakEstimatedRunTime = RSDeltaTime
                If RSDeltaTime.TotalDays >= 1 Then
                    S = S + RSDeltaTime.ToString("dd\.hh\:mm\:ss\:")
                Else
                    S = S + RSDeltaTime.ToString("hh\:mm\:ss\:")
                End If
                RSRunningButton.Text = S

            End If

            ReadRequest("OUTL")
            If Autotuning = True Then
                ReadRequest("AUTOTUNE")
            End If

            For I = 1 To DeltaSeconds
                MyData.Add(New DataType)
                OUTL = GetValue("OUTL")
                MyData(MyData.Count - 1).OUTL = OUTL
                PV = GetValue("PV")
                MyData(MyData.Count - 1).PV = PV
                If RampSoaking = True Then
                    ' While ChangingDecimal is set, SV repeats the previous sample instead of
                    ' using the cached value. This needs at least one earlier sample in MyData.
                    If ChangingDecimal = True Then
                        MyData(MyData.Count - 1).SV = MyData(MyData.Count - 2).SV
                    Else
                        MyData(MyData.Count - 1).SV = GetValue("SVOF")
                    End If
                Else
                    If ChangingDecimal = True Then
                        MyData(MyData.Count - 1).SV = MyData(MyData.Count - 2).SV
                    Else
                        MyData(MyData.Count - 1).SV = GetValue("SV")
                    End If

                End If

                MyData(MyData.Count - 1).IsData = True
                T = T1.Subtract(RampSoakStartTime).TotalSeconds
                ' TheTime is the 1-based sample number and not clock time, so one unit equals one
                ' sample second.
                MyData(MyData.Count - 1).TheTime = MyData.Count
                If Datalogging And Not DatalogPaused Then
                    ' Only every SecCount-th sample is logged, e.g. with SecCount 5 the samples
                    ' numbered 5, 10 and 15 are logged. The file is opened in append mode for each
                    ' line and closed by the Using block.
                    If MyData.Count Mod DataLog.SecCount = 0 Then
                        DataLogContent = ""
                        Try
                            DLWriter = New StreamWriter(DataLogFileName, True)
                            Using DLWriter
                                DataLogContent = DataLogContent + Str(MyData.Count - 1 - DataLogStartTime) + ","
                                DataLogContent = DataLogContent + Str(MyData(MyData.Count - 1).PV) + ","
                                DataLogContent = DataLogContent + Str(MyData(MyData.Count - 1).SV)
                                If DataLog.cbFileHeadings.Checked = True Then
                                    ' The fourth column, OUTL divided by 10, is written only when
                                    ' cbFileHeadings is checked.
                                    DataLogContent = DataLogContent + "," + Str(MyData(MyData.Count - 1).OUTL / 10.0)
                                End If
                                DLWriter.WriteLine(DataLogContent)
                            End Using
                            DataLoggingWriteError = False
                        Catch ex1 As Exception
                            ' The error box appears only once per run of failures; the next
                            ' successful write clears the flag so that a later failure is reported
                            ' again.
                            If DataLoggingWriteError = False Then
                                DataLoggingWriteError = True
                                DataLogContent = "You have opened the file being used by DataLogging."
                                DataLogContent = DataLogContent + vbCrLf + vbCrLf + ex1.Message
                                DataLogContent = DataLogContent + vbCrLf + vbCrLf + "Shame on you."
                                DataLogContent = DataLogContent + vbCrLf + "Your recorded data will be incompete."
                                Timer1.Enabled = False
                                MsgBox(DataLogContent)
                                Timer1.Enabled = True
                            End If
                        End Try
                    End If

                End If

                CompleteDataSeconds = DisplaySeconds()

                ' Scrolling starts once samples exceed the visible window. For example, with a
                ' 600-sample window the 601st sample sets ScrollOffset to 1 and Maximum to 601,
                ' and each later sample moves the view on by one.
                If MyData.Count > CompleteDataSeconds Then
                    If HScrollBar.Enabled Then
                        ScrollOffset = ScrollOffset + 1
                        HScrollBar.Maximum = MyData.Count
                        HScrollBar.Value += 1
                    Else
                        ScrollOffset = MyData.Count - CompleteDataSeconds
                        HScrollBar.LargeChange = CompleteDataSeconds
                        HScrollBar.Maximum = MyData.Count
                        HScrollBar.Enabled = True
                        HScrollBar.Value = ScrollOffset
                    End If
                End If

                If StripChart.Visible = True Then
                    StripChart.PictureBox1.Refresh()
                End If
            Next I

            Timer1.Start()

        Catch ex As System.Exception
            Timer1.Enabled = False
            MsgBox("Timer1: " + ex.Message)
            Timer1.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Locks the ramp/soak editor while a program is running, resets the loop counters of program
    ''' entries 0 to 7, and shows the form. The band box shows the cached BAND value, not the result
    ''' of the TUNT read just queued.
    ''' </summary>
    Private Sub RSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSButton.Click
        Dim I As Integer
        SVHasFocus = False
        If RampSoaking = True Then
            RampSoak.SaveToControllerButton.Enabled = False
            RampSoak.LoadFromControllerButton.Enabled = False
            RampSoak.SaveToPCButton.Enabled = False
            RampSoak.LoadFromPCButton.Enabled = False
            RampSoak.RBSeconds.Enabled = False
            RampSoak.RBMinutes.Enabled = False
            RampSoak.DG.Enabled = False
        Else
            RampSoak.SaveToControllerButton.Enabled = True
            RampSoak.LoadFromControllerButton.Enabled = True
            RampSoak.SaveToPCButton.Enabled = True
            RampSoak.LoadFromPCButton.Enabled = True
            RampSoak.RBSeconds.Enabled = True
            RampSoak.RBMinutes.Enabled = True
            RampSoak.DG.Enabled = True
        End If
        For I = 0 To 7
            RampSoakProg(I).ActiveLoopCount = 0
        Next I

        ReadRequest("TUNT")
        RampSoak.tbBand.Text = Format(GetValue("BAND"), "#0.0")
        RampSoak.Show()

    End Sub

    ''' <summary>
    ''' Takes a copy of the display settings before opening the chart dialog so that Cancel can
    ''' restore each field. The scroll bar page is then reset to the window size that the restored
    ''' settings give.
    ''' </summary>
    Private Sub SCButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCButton.Click
        Dim TmpT As Integer
        Dim OUTL0 As Boolean
        Dim OUTL1 As Boolean
        Dim OUTLH As Boolean
        SVHasFocus = False
        SavedDisplay.AutoDefined = DisplayParameter.AutoDefined
        SavedDisplay.DisplayLeft = DisplayParameter.DisplayLeft
        SavedDisplay.DisplayOUTL = DisplayParameter.DisplayOUTL
        SavedDisplay.OUTLHalf = DisplayParameter.OUTLHalf
        SavedDisplay.OUTLShort = DisplayParameter.OUTLShort
        SavedDisplay.DisplayRange = DisplayParameter.DisplayRange
        SavedDisplay.SimpleClock = DisplayParameter.SimpleClock
        SavedDisplay.SystemClock = DisplayParameter.SystemClock
        SavedDisplay.UserDefined = DisplayParameter.UserDefined
        SavedDisplay.YMax = DisplayParameter.YMax
        SavedDisplay.YMin = DisplayParameter.YMin
        SavedDisplay.Columns = DisplayParameter.Columns
        SavedDisplay.Col1 = DisplayParameter.Col1
        SavedDisplay.Col2 = DisplayParameter.Col2
        SavedDisplay.Col3 = DisplayParameter.Col3
        SavedDisplay.Col4 = DisplayParameter.Col4

        Dim OO0 As Boolean = SavedDisplay.DisplayOUTL
        Dim OOL As Boolean = SavedDisplay.OUTLShort
        Dim OOH As Boolean = SavedDisplay.OUTLHalf
        StripChart.ShowDialog()
        If StripChart.DialogResult <> "OK" Then
            'Cancel Button was used
            DisplayParameter.AutoDefined = SavedDisplay.AutoDefined
            DisplayParameter.DisplayLeft = SavedDisplay.DisplayLeft
            DisplayParameter.DisplayOUTL = SavedDisplay.DisplayOUTL
            DisplayParameter.OUTLHalf = SavedDisplay.OUTLHalf
            DisplayParameter.OUTLShort = SavedDisplay.OUTLShort
            DisplayParameter.DisplayRange = SavedDisplay.DisplayRange
            DisplayParameter.SimpleClock = SavedDisplay.SimpleClock
            DisplayParameter.SystemClock = SavedDisplay.SystemClock
            DisplayParameter.UserDefined = SavedDisplay.UserDefined
            DisplayParameter.YMax = SavedDisplay.YMax
            DisplayParameter.YMin = SavedDisplay.YMin
            DisplayParameter.Columns = SavedDisplay.Columns
            DisplayParameter.Col1 = SavedDisplay.Col1
            DisplayParameter.Col2 = SavedDisplay.Col2
            DisplayParameter.Col3 = SavedDisplay.Col3
            DisplayParameter.Col4 = SavedDisplay.Col4
            HScrollBar.LargeChange = DisplaySeconds()
        Else
            OUTL0 = DisplayParameter.DisplayOUTL
            OUTL1 = DisplayParameter.OUTLShort
            OUTLH = DisplayParameter.OUTLHalf
            ' If the new window is wider than the data collected so far, scrolling is turned off.
            ' Otherwise the view jumps to the newest window, and the settings are saved with
            ' SaveSession.
            TmpT = DisplaySeconds()
            If TmpT > HScrollBar.Maximum Then
                HScrollBar.Enabled = False
            Else
                HScrollBar.LargeChange = TmpT
                HScrollBar.Value = (HScrollBar.Maximum - HScrollBar.LargeChange)
            End If
            SaveSession()
        End If
    End Sub
End Class
