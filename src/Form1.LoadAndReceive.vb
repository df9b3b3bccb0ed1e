Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

    Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Index As Integer, ParamIndex As Integer
        Dim DegCF As String
        DegCF = Chr(176) & "C/" & Chr(176) & "F"
        CommSelectButton.Enabled = True
        EnableButton.Enabled = False
        DisableButton.Enabled = False
        SetSVButton.Enabled = False
        DegCFButton.Enabled = False
        RSButton.Enabled = False
        RSStartButton.Enabled = False
        RSStopButton.Enabled = False
        RSRunningButton.Enabled = False
        RampSoakEstimatedRunTime = TimeSpan.Zero
        DLButton.Enabled = False
        DLStartButton.Enabled = False
        DLPauseButton.Enabled = False
        DLStopButton.Enabled = False
        DLRunningButton.Enabled = False
        ATButton.Enabled = False
        ATStartButton.Enabled = False
        ATStopButton.Enabled = False
        ATRunningButton.Enabled = False
        SCButton.Enabled = False
        ReStartButton.Enabled = False
        SVHasFocus = False
        SVChanging = False
        PVRequestOutstanding = False
        ' Each list gets 200 entries up front so the queue can be indexed by position before
        ' anything is queued. Q_Write starts every slot as TriState.False.
        For ParamIndex = 1 To 200      ' Set the elements to a non-boolean value (null string will do)
            Q_ID.Add("")
            Q_Binary.Add("")
            Q_Write.Add(TriState.False)
        Next
        ' This makes nine RampSoakProg entries, while the registers below cover segments 1 to 8.
        For ParamIndex = 1 To 9          ' Set Ramp Soak to zero
            RampSoakProg.Add(New RampSoakProgType)
        Next
        ' New DateTime is DateTime.MinValue, not the current time.
        RampSoakStartTime = New DateTime     ' set to zero

        DisplayParameter.AutoDefined = False        ' set the default display parameters 
        DisplayParameter.DisplayLeft = 1
        DisplayParameter.DisplayOUTL = True 'This gets set to True by CheckBox1 under win. form designer
        DisplayParameter.OUTLHalf = False
        DisplayParameter.OUTLShort = True
        DisplayParameter.DisplayRange = DisplayRanges.s00600
        ' LargeChange is taken from the default range here, before LoadSession can change it.
        Me.HScrollBar.LargeChange = DisplaySeconds()
        Me.HScrollBar.SmallChange = 5
        Me.HScrollBar.Enabled = False
        DisplayParameter.SimpleClock = True
        DisplayParameter.SystemClock = False
        DisplayParameter.UserDefined = False
        DisplayParameter.YMax = 30
        DisplayParameter.YMin = -10
        ' The saved session is loaded after the defaults, so any stored value overrides them.
        LoadSession()       ' load custom settings after the defaults are set

        ' This runs after LoadSession, so it works from the loaded OUTL settings rather than the
        ' defaults above.
        Index = SCAdjustOUTL(True, DisplayParameter.DisplayOUTL, True, DisplayParameter.OUTLShort, False, DisplayParameter.OUTLHalf)
        PrevDateTime = Now
        ChangingDecimal = False

        ' Entries are Modbus RTU frames without CRC: address 01, function 03 (read) or 06 (write),
        ' a two-byte register, then a two-byte count or value. A read and a write share the same
        ' name, and only the function code tells them apart.
        AddCmd("DP", "01 03 00 2A 00 01")     ' decimal place
        ' Write entries stop after the register address, so the 16-bit value is not part of the
        ' stored text. Entries with six bytes and function 06 always write that fixed value.
        AddCmd("DP", "01 06 00 2A")

        AddCmd("UNIT", "01 03 00 29 00 01")         ' Unit type '1C is deg C, 1D is deg F
        AddCmd("UNITC", "01 06 00 29 00 1C")
        AddCmd("UNITF", "01 06 00 29 00 1D")

        AddCmd("PV", "01 03 10 00 00 01")         ' Actual temperature
        ' A count of 2 reads registers 0000 and 0001 together, and every other read here asks for
        ' one register.
        AddCmd("SV", "01 03 00 00 00 02")         ' Set point + 1 decimal point consideration
        AddCmd("SV", "01 06 00 00")
        ' PVOF reads register 1000, the same as PV, so its reply value cannot be told apart from a
        ' PV reply.
        AddCmd("PVOF", "01 03 10 00 00 01")         ' Duplicate display, OFST instead of SP1
        AddCmd("PVOF2", "01 03 00 31 00 01")
        AddCmd("PVOF2", "01 06 00 31")
        AddCmd("SVOF", "01 03 10 01 00 01")         ' Duplicate display, OFST instead of SP1
        AddCmd("SPOF2", "01 03 00 30 00 01")
        AddCmd("SPOF2", "01 06 00 30")
        AddCmd("OUTL", "01 03 00 01 00 01")         ' control output
        AddCmd("LOLT", "01 03 00 2C 00 01")         ' Low limit
        AddCmd("LOLT", "01 06 00 2C")
        AddCmd("HILT", "01 03 00 2D 00 01")         ' Hi limit
        AddCmd("HILT", "01 06 00 2D")
        AddCmd("ENAB", "01 03 00 02 00 01")         ' Run, Stop, Hold
        AddCmd("ENAB", "01 06 00 02")
        AddCmd("OFF", "01 06 00 02 00 00")
        AddCmd("PB1", "01 03 00 03 00 01")          ' Proportional band
        AddCmd("PB1", "01 06 00 03")
        AddCmd("TI1", "01 03 00 04 00 01")          ' Integration Time
        AddCmd("TI1", "01 06 00 04")
        AddCmd("TD1", "01 03 00 05 00 01")          ' Derivative Time
        AddCmd("TD1", "01 06 00 05")
        AddCmd("MR1", "01 03 00 06 00 01")          ' Manual Reset
        AddCmd("MR1", "01 06 00 06")
        AddCmd("AR1", "01 03 00 07 00 01")          ' Automatic Reset
        AddCmd("AR1", "01 06 00 07")
        AddCmd("ASP1", "01 03 00 08 00 01")         ' Anti-Windup
        AddCmd("ASP1", "01 06 00 08")
        AddCmd("PB2", "01 03 00 09 00 01")          ' Proportional band
        AddCmd("PB2", "01 06 00 09")
        AddCmd("TI2", "01 03 00 0A 00 01")          ' Integration Time
        AddCmd("TI2", "01 06 00 0A")
        AddCmd("TD2", "01 03 00 0B 00 01")          ' Derivative Time
        AddCmd("TD2", "01 06 00 0B")
        AddCmd("MR2", "01 03 00 0C 00 01")          ' Manual Reset
        AddCmd("MR2", "01 06 00 0C")
        AddCmd("AR2", "01 03 00 0D 00 01")          ' Automatic Reset
        AddCmd("AR2", "01 06 00 0D")
        AddCmd("ASP2", "01 03 00 0E 00 01")         ' Anti-Windup
        AddCmd("ASP2", "01 06 00 0E")
        AddCmd("PB3", "01 03 00 0F 00 01")          ' Proportional band
        AddCmd("PB3", "01 06 00 0F")
        AddCmd("TI3", "01 03 00 10 00 01")          ' Integration Time
        AddCmd("TI3", "01 06 00 10")
        AddCmd("TD3", "01 03 00 11 00 01")          ' Derivative Time
        AddCmd("TD3", "01 06 00 11")
        AddCmd("MR3", "01 03 00 12 00 01")          ' Manual Reset
        AddCmd("MR3", "01 06 00 12")
        AddCmd("AR3", "01 03 00 13 00 01")          ' Automatic Reset
        AddCmd("AR3", "01 06 00 13")
        AddCmd("ASP3", "01 03 00 14 00 01")         ' Anti-Windup
        AddCmd("ASP3", "01 06 00 14")
        AddCmd("PB4", "01 03 00 15 00 01")          ' Proportional band
        AddCmd("PB4", "01 06 00 15")
        AddCmd("TI4", "01 03 00 16 00 01")          ' Integration Time
        AddCmd("TI4", "01 06 00 16")
        AddCmd("TD4", "01 03 00 17 00 01")          ' Derivative Time
        AddCmd("TD4", "01 06 00 17")
        AddCmd("MR4", "01 03 00 18 00 01")          ' Manual Reset
        AddCmd("MR4", "01 06 00 18")
        AddCmd("AR4", "01 03 00 19 00 01")          ' Automatic Reset
        AddCmd("AR4", "01 06 00 19")


        AddCmd("BAND", "01 03 00 36 00 01")         ' Read the PID set number
        AddCmd("BAND", "01 06 00 36")
        AddCmd("TUNT", "01 03 00 2E 00 01")         ' Read/Write the Tune Offset Temperature
        AddCmd("TUNT", "01 06 00 2E")
        AddCmd("TUNTSEC", "01 06 00 2E 00 22")          ' Tune offset uses raw seconds
        AddCmd("TUNTMIN", "01 06 00 2E 00 23")          ' Tune offset uses non-displayed minutes as 0x23 in register
        ' Register 0002 is written by ENAB, OFF, PROG, HOLD, STOP and AUTOTUNE. OFF and STOP send
        ' identical bytes.
        AddCmd("PROG", "01 03 00 02 00 01")         ' Paths are GOTO (00), HOLD (01), END (02), or Invalid (FF)
        AddCmd("PROG", "01 06 00 02 00 05")
        AddCmd("HOLD", "01 06 00 02 00 06")
        AddCmd("STOP", "01 06 00 02 00 00")
        AddCmd("RT1", "01 03 00 37 00 01")          ' Ramp time of segment 1
        AddCmd("RT1", "01 06 00 37")
        AddCmd("SP1", "01 03 00 38 00 01")          ' Target temperature of segment 1
        AddCmd("SP1", "01 06 00 38")
        AddCmd("ST1", "01 03 00 39 00 01")          ' Soak time of segment 1
        AddCmd("ST1", "01 06 00 39")
        AddCmd("SF1", "01 03 00 3A 00 01")          ' Next step
        AddCmd("SF1", "01 06 00 3A")
        AddCmd("LN1", "01 03 00 3B 00 01")          ' number of loops for segment 1
        AddCmd("LN1", "01 06 00 3B")
        AddCmd("RT2", "01 03 00 3C 00 01")          ' Ramp time of segment 2
        AddCmd("RT2", "01 06 00 3C")
        AddCmd("SP2", "01 03 00 3D 00 01")          ' Target temperature of segment 2
        AddCmd("SP2", "01 06 00 3D")
        AddCmd("ST2", "01 03 00 3E 00 01")          ' Soak time of segment 2
        AddCmd("ST2", "01 06 00 3E")
        AddCmd("SF2", "01 03 00 3F 00 01")          ' Next step
        AddCmd("SF2", "01 06 00 3F")
        AddCmd("LN2", "01 03 00 40 00 01")          ' number of loops for segment 1
        AddCmd("LN2", "01 06 00 40")
        AddCmd("RT3", "01 03 00 41 00 01")          ' Ramp time of segment 3
        AddCmd("RT3", "01 06 00 41")
        AddCmd("SP3", "01 03 00 42 00 01")          ' Target temperature of segment 3
        AddCmd("SP3", "01 06 00 42")
        AddCmd("ST3", "01 03 00 43 00 01")          ' Soak time of segment 3
        AddCmd("ST3", "01 06 00 43")
        AddCmd("SF3", "01 03 00 44 00 01")          ' Next step
        AddCmd("SF3", "01 06 00 44")
        AddCmd("LN3", "01 03 00 45 00 01")          ' number of loops for segment 1
        AddCmd("LN3", "01 06 00 45")
        AddCmd("RT4", "01 03 00 46 00 01")          ' Ramp time of segment 4
        AddCmd("RT4", "01 06 00 46")
        AddCmd("SP4", "01 03 00 47 00 01")          ' Target temperature of segment 4
        AddCmd("SP4", "01 06 00 47")
        AddCmd("ST4", "01 03 00 48 00 01")          ' Soak time of segment 4
        AddCmd("ST4", "01 06 00 48")
        AddCmd("SF4", "01 03 00 49 00 01")          ' Next step
        AddCmd("SF4", "01 06 00 49")
        AddCmd("LN4", "01 03 00 4A 00 01")          ' number of loops for segment 1
        AddCmd("LN4", "01 06 00 4A")
        AddCmd("RT5", "01 03 00 4B 00 01")          ' Ramp time of segment 5
        AddCmd("RT5", "01 06 00 4B")
        AddCmd("SP5", "01 03 00 4C 00 01")          ' Target temperature of segment 5
        AddCmd("SP5", "01 06 00 4C")
        AddCmd("ST5", "01 03 00 4D 00 01")          ' Soak time of segment 5
        AddCmd("ST5", "01 06 00 4D")
        AddCmd("SF5", "01 03 00 4E 00 01")          ' Next step
        AddCmd("SF5", "01 06 00 4E")
        AddCmd("LN5", "01 03 00 4F 00 01")          ' number of loops for segment 1
        AddCmd("LN5", "01 06 00 4F")
        AddCmd("RT6", "01 03 00 50 00 01")          ' Ramp time of segment 6
        AddCmd("RT6", "01 06 00 50")
        AddCmd("SP6", "01 03 00 51 00 01")          ' Target temperature of segment 6
        AddCmd("SP6", "01 06 00 51")
        AddCmd("ST6", "01 03 00 52 00 01")          ' Soak time of segment 6
        AddCmd("ST6", "01 06 00 52")
        AddCmd("SF6", "01 03 00 53 00 01")          ' Next step
        AddCmd("SF6", "01 06 00 53")
        AddCmd("LN6", "01 03 00 54 00 01")          ' number of loops for segment 1
        AddCmd("LN6", "01 06 00 54")
        AddCmd("RT7", "01 03 00 55 00 01")          ' Ramp time of segment 7
        AddCmd("RT7", "01 06 00 55")
        AddCmd("SP7", "01 03 00 56 00 01")          ' Target temperature of segment 7
        AddCmd("SP7", "01 06 00 56")
        AddCmd("ST7", "01 03 00 57 00 01")          ' Soak time of segment 7
        AddCmd("ST7", "01 06 00 57")
        AddCmd("SF7", "01 03 00 58 00 01")          ' Next step
        AddCmd("SF7", "01 06 00 58")
        AddCmd("LN7", "01 03 00 59 00 01")          ' number of loops for segment 1
        AddCmd("LN7", "01 06 00 59")
        AddCmd("RT8", "01 03 00 5A 00 01")          ' Ramp time of segment 8
        AddCmd("RT8", "01 06 00 5A")
        AddCmd("SP8", "01 03 00 5B 00 01")          ' Target temperature of segment 8
        AddCmd("SP8", "01 06 00 5B")
        AddCmd("ST8", "01 03 00 5C 00 01")          ' Soak time of segment 8
        AddCmd("ST8", "01 06 00 5C")
        AddCmd("SF8", "01 03 00 5D 00 01")          ' Next step
        AddCmd("SF8", "01 06 00 5D")
        AddCmd("LN8", "01 03 00 5E 00 01")          ' number of loops for segment 1
        AddCmd("LN8", "01 06 00 5E")
        AddCmd("WKERNO", "01 03 10 03 00 01")

        AddCmd("A1SP", "01 03 00 1A 00 01")         ' Alarm 1 setpoint 
        AddCmd("A1SP", "01 06 00 1A")
        AddCmd("A1HY", "01 03 00 1B 00 01")         ' Alarm 1 hysteresis
        AddCmd("A1HY", "01 06 00 1B")
        AddCmd("A1FU", "01 03 00 1C 00 01")         ' Alarm 1 fuction
        AddCmd("A1FU", "01 06 00 1C")
        AddCmd("A1MD", "01 03 00 1D 00 01")         ' Alarm 1 mode like high, low, high+low 
        AddCmd("A1MD", "01 06 00 1D")
        AddCmd("A1DT", "01 03 00 1E 00 01")         ' Alarm 1 wait seconds
        AddCmd("A1DT", "01 06 00 1E")
        AddCmd("A1AB", "01 03 00 1F 00 01")         ' Alarm 1 Alarm BLOCK
        AddCmd("A1AB", "01 06 00 1F")
        AddCmd("A1ER", "01 03 00 20 00 01")         ' Alarm 1 error correction value
        AddCmd("A1ER", "01 06 00 20")

        AddCmd("A2SP", "01 03 00 21 00 01")         ' Alarm 2 setpoint 
        AddCmd("A2SP", "01 06 00 21")
        AddCmd("A2HY", "01 03 00 22 00 01")         ' Alarm 2 hysteresis
        AddCmd("A2HY", "01 06 00 22")
        AddCmd("A2FU", "01 03 00 23 00 01")         ' Alarm 2 fuction
        AddCmd("A2FU", "01 06 00 23")
        AddCmd("A2MD", "01 03 00 24 00 01")         ' Alarm 2 mode like high, low, high+low 
        AddCmd("A2MD", "01 06 00 24")
        AddCmd("A2DT", "01 03 00 25 00 01")         ' Alarm 2 wait seconds
        AddCmd("A2DT", "01 06 00 25")
        AddCmd("A2AB", "01 03 00 26 00 01")         ' Alarm 2 Alarm BLOCK
        AddCmd("A2AB", "01 06 00 26")
        AddCmd("A2ER", "01 03 00 27 00 01")         ' Alarm 2 error correction value
        AddCmd("A2ER", "01 06 00 27")

        AddCmd("TYPE", "01 03 00 28 00 01")         ' Sensor type
        AddCmd("TYPE", "01 06 00 28")
        AddCmd("UNIT", "01 03 00 29 00 01")         ' Unit type '1C is deg C, 1D is deg F
        AddCmd("UNIT", "01 06 00 29")
        AddCmd("DIR", "01 03 00 2B 00 01")
        AddCmd("DIR", "01 06 00 2B")
        AddCmd("EROP", "01 03 00 2F 00 01")
        AddCmd("EROP", "01 06 00 2F")
        AddCmd("FILT", "01 03 00 32 00 01")
        AddCmd("FILT", "01 06 00 32")
        AddCmd("ID", "01 03 00 33 00 01")
        AddCmd("ID", "01 06 00 33")
        AddCmd("STAT", "01 03 00 34 00 01")
        AddCmd("STAT", "01 06 00 34")
        AddCmd("STAR", "01 03 00 35 00 01")
        AddCmd("STAR", "01 06 00 35")
        AddCmd("LOCK", "01 03 00 5F 00 01")
        AddCmd("LOCK", "01 06 00 5F")
        AddCmd("A1SP", "01 03 00 1A 00 01")         ' Alarm 1 setpoint 
        AddCmd("A1SP", "01 06 00 1A")
        AddCmd("A1HY", "01 03 00 1B 00 01")         ' Alarm 1 hysteresis
        AddCmd("A1HY", "01 06 00 1B")
        AddCmd("A1FU", "01 03 00 1C 00 01")         ' Alarm 1 fuction
        AddCmd("A1FU", "01 06 00 1C")
        AddCmd("A1MD", "01 03 00 1D 00 01")         ' Alarm 1 mode like high, low, high+low 
        AddCmd("A1MD", "01 06 00 1D")
        AddCmd("A1DT", "01 03 00 1E 00 01")         ' Alarm 1 wait seconds
        AddCmd("A1DT", "01 06 00 1E")
        AddCmd("A1AB", "01 03 00 1F 00 01")         ' Alarm 1 Alarm BLOCK
        AddCmd("A1AB", "01 06 00 1F")
        AddCmd("A1ER", "01 03 00 20 00 01")         ' Alarm 1 error correction value
        AddCmd("A1ER", "01 06 00 20")

        AddCmd("A2SP", "01 03 00 21 00 01")         ' Alarm 2 setpoint 
        AddCmd("A2SP", "01 06 00 21")
        AddCmd("A2HY", "01 03 00 22 00 01")         ' Alarm 2 hysteresis
        AddCmd("A2HY", "01 06 00 22")
        AddCmd("A2FU", "01 03 00 23 00 01")         ' Alarm 2 fuction
        AddCmd("A2FU", "01 06 00 23")
        AddCmd("A2MD", "01 03 00 24 00 01")         ' Alarm 2 mode like high, low, high+low 
        AddCmd("A2MD", "01 06 00 24")
        AddCmd("A2DT", "01 03 00 25 00 01")         ' Alarm 2 wait seconds
        AddCmd("A2DT", "01 06 00 25")
        AddCmd("A2AB", "01 03 00 26 00 01")         ' Alarm 2 Alarm BLOCK
        AddCmd("A2AB", "01 06 00 26")
        AddCmd("A2ER", "01 03 00 27 00 01")         ' Alarm 2 error correction value
        AddCmd("A2ER", "01 06 00 27")

        '1. Auto tune execution: write FFFFH to [00 02H]*1 When the PID value is set automatically, read data then each 0000H is available because it is automatically set from value FFFFH.

        AddCmd("AUTOTUNE", "01 06 00 02 00 01")
        AddCmd("AUTOTUNE", "01 03 00 02 00 01")

        AddCmd("COMPLETEINIT", "01 03 00 00 00 01")

        ' These names all read register 1000, the same as PV. When the reply arrives, the name at
        ' Q_ID(1) is the only thing that separates them.
        AddCmd("RAMPSOAKREADDONE", "01 03 10 00 00 01")
        AddCmd("RAMPSOAKSAVEDONE", "01 03 10 00 00 01")
        AddCmd("AUTOTUNEACTIVATED", "01 03 10 00 00 01")
        AddCmd("AUTOTUNEUPLOAD", "01 03 10 00 00 01")
        AddCmd("AUTOTUNEDOWNLOAD", "01 03 10 00 00 01")
        AddCmd("CLONEUPLOAD", "01 03 10 00 00 01")
        ' A count of 10 hex asks for sixteen registers starting at 1000.
        AddCmd("LOADFROMCONTROLLER", "01 03 10 00 00 10")
        AddCmd("SAVETOCONTROLLER", "01 03 10 00 00 10")
        AddCmd("CHANGESENSOR", "01 03 10 00 00 10")
    End Sub
    Public Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' Called on a thread in the background. Update the form on the main thread.
        Dim BytesToRead As Integer
        UpdateFormDelegate1 = New UpdateFormDelegate(AddressOf DataReceived2)
        ' The count is read once so that the array size and the Read length agree even if more
        ' bytes arrive meanwhile.
        BytesToRead = SerialPort1.BytesToRead     ' Do this so the value doesn't change during REDIM 
        ' ReDim takes an upper bound, so inBytes gets one element more than BytesToRead. For 5
        ' bytes waiting, inBytes has 6 slots and only 0 to 4 are filled.
        ReDim inBytes(BytesToRead)
        SerialPort1.Read(inBytes, 0, BytesToRead)
        ' Invoke waits until DataReceived2 has finished on the form's thread. The next
        ' DataReceived cannot replace inBytes while that chunk is being parsed.
        Me.Invoke(UpdateFormDelegate1)    ' Update the screen data
    End Sub
    Public Sub DataReceived2()      ' Receives incoming data from port, analyzes it
        ' Static locals keep their values between calls, so a reply split across several
        ' DataReceived events builds up here. bBuffer has slots 0 to 40, room for the 38 bytes of
        ' a sixteen-register reply.
        Static bBuffer(40) As Byte      ' Hold incoming characters
        Static bCount As Integer        ' Points to where to put next character
        Dim x As Integer
        Dim Temperature As Double
        Dim B2 As Byte, B3 As Byte
        Dim DebugTxt As String, hhh As String
        Dim t As Integer
        Dim MsgTxt As String
        Dim NoQ As Boolean      ' The CRC matches and there is an ID on the stack
        Dim TwosComp As UInteger
        Dim CRC As Byte(), CRC2 As Byte()
        ' Only the count goes down; the bytes stay where they are, and the next bytes overwrite
        ' from the new bCount onward.
        If bCount > 10 Then     'Hopelessly backlogged command; discard backwards since old data is less important
            Dim hh0 As String = Hex(bBuffer(0)), hh1 As String = Hex(bBuffer(1)), hh2 As String = Hex(bBuffer(2)), hh3 As String = Hex(bBuffer(3))
            Dim hh4 As String = Hex(bBuffer(4)), hh5 As String = Hex(bBuffer(5)), hh6 As String = Hex(bBuffer(6)), hh7 As String = Hex(bBuffer(7)), hh8 As String = Hex(bBuffer(8))
            Dim hh9 As String = Hex(bBuffer(9))
            hhh = hh0 & hh1 & hh2 & hh3 & hh4 & hh5 & hh6 & hh7 & hh9
            Debugger.Break()
            bCount -= 10
        End If
        DebugTxt = "DataIn [" & Str(inBytes.Count - 1) & "] :"
        'Read in in the IN buffer and assembe it into a command/response in the bBuffer
        For x = 1 To inBytes.Count - 1
            ' The store below needs bCount at 40 or less, since 40 is the last slot of bBuffer.
            If bCount >= 40 Then
                DebugTxt += Q_ID(1) + "(?)"
                Debugger.Break()
            End If
            bBuffer(bCount) = inBytes(x - 1)     'Assemble the incoming buffer into a working buffer
            ' While bCount is 0, each byte overwrites slot 0. The count moves on only when the
            ' first byte of this chunk is 1.
            If bCount = 0 Then      'Always starts with 1 which is the only byte not to increment the bCount
                If inBytes(0) = 1 Then       'But the first char be 1 or it's ignored
                    bCount += 1
                End If
            Else
                bCount += 1 'Move on the next byte
            End If
            DebugTxt &= " " & Hex(inBytes(x - 1))
        Next
        LastDebugTxt &= DebugTxt & vbCrLf
        ' With fewer than 8 bytes the partial reply stays in bBuffer, and the next event adds to
        ' it.
        If bCount < 8 Then Exit Sub 'Wait for at least a 1 & 3 & <cnt> & <one data byte> & 2 CRCs

        ' Realignment: if the leading 01 was lost and the buffer starts with 03 00 or 06 00,
        ' everything shifts up one slot and 01 is put back in front. For example, 03 00 … becomes
        ' 01 03 00 ….
        If bBuffer(0) <> 1 Then
            If Not (bBuffer(1) = 3 Or bBuffer(1) = 6) Then '1&3 or 1&6 only first two
                If (bCount >= 8) Then
                    If (bBuffer(0) = 3 Or bBuffer(0) = 6) And (bBuffer(1) = 0) Then
                        For x = bCount + 1 To 1 Step -1 'Some errant data
                            bBuffer(x) = bBuffer(x - 1)
                        Next
                        bBuffer(0) = 1
                    End If
                End If
            End If
        End If
        ' If the frame still does not start with 01 03 or 01 06, Timer1 stops and the raw and
        ' assembled bytes are shown.
        If bBuffer(0) <> 1 Then
            If Not (bBuffer(1) = 3 Or bBuffer(1) = 6) Then
                MsgTxt = "inBytes = "
                For t = 0 To inBytes.Count - 1
                    MsgTxt &= Hex(inBytes(t)) & " "
                Next
                MsgTxt &= vbCrLf & "bBuffer = "
                For t = 0 To bCount - 1
                    MsgTxt &= Hex(bBuffer(t)) & " "
                Next
                MsgTxt += vbCrLf + "Q_ID(1) = " + Q_ID(1)
                Timer1.Enabled = False
                MsgBox("Error xin DataReceived2: Mangled incoming data - Contact Alex" & vbCrLf & MsgTxt)
                Debugger.Break()
            End If
        End If

        ' At this point bBuffer() holds the received message.
        If bCount >= 8 Then       ' At least 1 & 6 & <addr hi & lo> & 2 CRCs
            ' A frame starting 01 06 is discarded without a value. AdjustQ and XEQNext below still
            ' run, so the queue moves on after a write as well as after a read.
            If bBuffer(0) = 1 And bBuffer(1) = 6 Then  'First 2 chars will be a 1 and 3 or 6, but drop it if an echo
                bCount = 0  'Drop this since it's just an echo of what we just sent
            End If
            If bBuffer(0) = 1 And bBuffer(1) = 3 Then  'First 2 chars will be a 1 and 3 or 6
                NoQ = False
                ' When bBuffer(3) is 4, this waits for 10 bytes before taking the value; bCount is
                ' not reset, so the bytes wait for the next event.
                If bBuffer(3) = 4 And bCount < 10 Then Exit Sub '1,3,4,xx,Hi,Lo,CRChi,CRClo,CRC,CRC
                ' The value is always taken from slots 4 and 5, whatever the frame length.
                B2 = bBuffer(4) : B3 = bBuffer(5)  'Plain value High and Low bytes
                NoQ = True
                NoQ = True
                ' Only a high byte whose top four bits are all 1 counts as negative. Values 8000
                ' to EFFF hex are kept positive.
                If (B2 And &HF0) = &HF0 Then   'Negative temperature built in twos complement 
                    TwosComp = CUInt((B2 * 256) + B3)
                    ' Not inverts all 32 bits of the UInteger, so the And &HFFFF drops the upper
                    ' half. Example: FFF6 gives FFFF0009, +1 gives FFFF000A, masked to 000A, so
                    ' the temperature is -10.
                    TwosComp = Not TwosComp : TwosComp += 1 : Temperature = -(TwosComp And &HFFFF)
                Else : Temperature = CDbl((B2 * 256) + B3)
                End If
                'Complete incoming command set
                bCount = 0
                ' A value is passed on only when something is queued. It is always credited to the
                ' command at Q_ID(1).
                If Q_Count <> 0 Then
                    If Q_Count > 0 Then
                        CRC = CalcCRC(bBuffer)   'Fact checking to make sure CRC status is OK
                        CRC2 = CalcCRC(bBuffer)
                        ' CalcCRC covers the first six bytes, the whole of a one-register reply
                        ' (count 2), whose CRC follows in slots 6 and 7; such a reply that fails it
                        ' is dropped. Temperature is always a whole number here, so CInt does no
                        ' rounding.
                        If bBuffer(3) <> 2 Or (CRC(0) = bBuffer(6) And CRC(1) = bBuffer(7)) Then ProcessDataAvailable(Q_ID(1), CInt(Temperature))
                    End If
                End If
            End If   'if 1,3
            AdjustQ()
            XEQNext()
        End If   'bCount >= 8

    End Sub
    ' Array that contains the variables to display and it's attributes
#Region " ID decections "

#Region " Plain Text of Commands. Basically the key "
#End Region 'ID decections

#End Region 'ID decections

#Region " Binary and Write"
    ' Array that contains the Binary of ID
    ' Array that contains whether item needs to have data written or need to be read
#End Region ' BinaryID and Write

    ' Whether a PV request is outstanding
    ' A copy of important parameters for the Ramp and Soak program
    ' Time variables for RampSoak
End Class
