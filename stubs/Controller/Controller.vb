' Stand-in for the temperature controller that TellaNor runs. It is not the device: it keeps the
' registers that Form1_Load's AddCmd table names, answers the program's 8-byte frames (function 03
' reads, 06 writes, CRC-16 low byte first) on one end of a pseudo-terminal pair, and each second
' moves PV as a plain controller would for what it was sent: ENAB 4 controls to SV, 0 lets PV
' drift back, 1 autotunes, 5 runs the stored 8-step ramp/soak program.
' Start: Controller.exe <path of its end of the line>
Imports System.Collections.Generic
Imports System.IO
Imports System.Threading

Public Class Controller
    Public Const Ambient As Double = 21.5
    Public ReadOnly Registers As New Dictionary(Of Integer, Integer)
    Private ReadOnly Line As String
    Private Temperature As Double = Ambient
    Private StepIndex As Integer, Phase As Integer, PhaseSeconds As Integer, RampFrom As Double
    Private ReadOnly LoopCounts(7) As Integer
    Private TuneSeconds As Integer, TuneHigh As Double, TuneLow As Double

    Public Shared Sub Main(ByVal args As String())
        Dim Device As New Controller(args(0))
        Device.Start()
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub New(ByVal LinePath As String)
        Line = LinePath
        For Address = 0 To &H5F
            Registers(Address) = 0
        Next
        For Address = &H1000 To &H1003
            Registers(Address) = 0
        Next
        Registers(&H0) = 250        ' SV 25.0
        Registers(&H2A) = 31        ' DP: one decimal
        Registers(&H29) = 28        ' UNIT: degrees C
        Registers(&H28) = 23        ' TYPE: K
        Registers(&H2C) = 0         ' LOLT 0.0
        Registers(&H2D) = 4000      ' HILT 400.0
        Registers(&H2E) = 34        ' TUNT: seconds
        Registers(&H36) = 20        ' BAND 2.0
        For PidSet = 0 To 3         ' PB, TI, TD, MR, AR, ASP of sets 1 to 4
            Registers(3 + PidSet * 6) = 100
            Registers(4 + PidSet * 6) = 240
            Registers(5 + PidSet * 6) = 60
        Next
        For ProgStep = 0 To 7       ' RT, SP, ST, SF, LN: 30.0 to 65.0, NEXT, END on the last step
            Registers(&H38 + ProgStep * 5) = 300 + 50 * ProgStep
            Registers(&H3A + ProgStep * 5) = If(ProgStep = 7, 52, 54)
        Next
        Registers(&H1000) = CInt(Temperature * 10)
        Registers(&H1001) = Registers(&H0)
    End Sub

    Public Sub Start()
        Dim Input As New FileStream(Line, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        Dim Output As New FileStream(Line, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim Listener As New Thread(Sub() Listen(Input, Output)) With {.IsBackground = True}
        Dim Clock As New Thread(AddressOf Tick) With {.IsBackground = True}
        Listener.Start()
        Clock.Start()
    End Sub

    Public Shared Function CRC16(ByVal Frame As Byte(), ByVal Count As Integer) As Integer
        Dim C As Integer = &HFFFF
        For J = 0 To Count - 1
            C = C Xor Frame(J)
            For Bit = 1 To 8
                If (C And 1) = 1 Then C = (C >> 1) Xor &HA001 Else C = C >> 1
            Next
        Next
        Return C
    End Function

    Private Sub Listen(ByVal Input As Stream, ByVal Output As Stream)
        Dim Pending As New List(Of Byte)
        Dim Buffer(255) As Byte
        Do
            Dim N As Integer = Input.Read(Buffer, 0, Buffer.Length)
            For I = 0 To N - 1
                Pending.Add(Buffer(I))
            Next
            Do While Pending.Count >= 8
                If Pending(0) <> 1 Then Pending.RemoveAt(0) : Continue Do
                Dim Frame As Byte() = Pending.GetRange(0, 8).ToArray()
                Pending.RemoveRange(0, 8)
                Dim C As Integer = CRC16(Frame, 6)
                If Frame(6) <> (C And &HFF) Or Frame(7) <> (C >> 8) Then Continue Do
                Dim Reply As Byte() = Answer(Frame)
                If Reply IsNot Nothing Then Output.Write(Reply, 0, Reply.Length) : Output.Flush()
            Loop
        Loop
    End Sub

    ''' <summary>
    ''' 06 stores the value and echoes the frame. 03 answers 01 03, a two-byte byte count, the
    ''' registers it holds from the one asked for on, and the CRC.
    ''' </summary>
    Public Function Answer(ByVal Frame As Byte()) As Byte()
        Dim Address As Integer = Frame(2) * 256 + Frame(3)
        Dim Value As Integer = Frame(4) * 256 + Frame(5)
        Dim Reply As New List(Of Byte)
        SyncLock Registers
            If Frame(1) = 6 Then
                If Not Registers.ContainsKey(Address) Then Return Nothing
                Written(Address, Value)
                Return Frame
            End If
            If Frame(1) <> 3 Then Return Nothing
            Reply.AddRange(New Byte() {1, 3, 0, 0})
            Do While Value > 0 AndAlso Registers.ContainsKey(Address)
                Reply.Add(CByte((Registers(Address) >> 8) And &HFF))
                Reply.Add(CByte(Registers(Address) And &HFF))
                Address += 1 : Value -= 1
            Loop
        End SyncLock
        Reply(3) = CByte(Reply.Count - 4)
        Dim C As Integer = CRC16(Reply.ToArray(), Reply.Count)
        Reply.Add(CByte(C And &HFF))
        Reply.Add(CByte(C >> 8))
        Return Reply.ToArray()
    End Function

    Private Sub Written(ByVal Address As Integer, ByVal Value As Integer)
        Dim Previous As Integer = Registers(Address)
        Registers(Address) = Value
        Select Case Address
            Case &H29       ' UNIT: the same heat read in the other unit
                If Previous = 28 And Value = 29 Then Temperature = Temperature * 9 / 5 + 32
                If Previous = 29 And Value = 28 Then Temperature = (Temperature - 32) * 5 / 9
            Case &H2        ' ENAB
                If Value = 5 Then
                    Array.Clear(LoopCounts, 0, 8)
                    BeginStep(0)
                ElseIf Value = 1 Then
                    TuneSeconds = 0 : TuneHigh = Temperature : TuneLow = Temperature
                Else
                    Registers(&H1003) = 0
                End If
        End Select
        Show()
    End Sub

    Private Function Scale() As Double
        Return If(Registers(&H2A) = 31, 10.0, 1.0)
    End Function

    Private Shared Function Signed(ByVal Value As Integer) As Integer
        Return If(Value >= 32768, Value - 65536, Value)
    End Function

    Private Sub BeginStep(ByVal Index As Integer)
        StepIndex = Index : Phase = 0 : PhaseSeconds = 0
        RampFrom = Temperature
        Registers(&H1003) = 1296 + 32 * Index
    End Sub

    Private Sub EndProgram()
        Registers(&H2) = 0
        Registers(&H1003) = 0
    End Sub

    ' One second of the ramp/soak program: ramp SVOF to SPn over RTn, soak STn, then follow SFn.
    Private Sub RunProgram()
        Dim Base As Integer = &H37 + StepIndex * 5
        Dim Unit As Integer = If(Registers(&H2E) = 35, 60, 1)
        Dim Target As Double = Signed(Registers(Base + 1)) / 10.0
        Dim RampSeconds As Integer = Registers(Base) * Unit
        PhaseSeconds += 1
        If Phase = 0 Then
            Registers(&H1001) = CInt(If(PhaseSeconds >= RampSeconds, Target, RampFrom + (Target - RampFrom) * PhaseSeconds / RampSeconds) * Scale())
            If PhaseSeconds >= RampSeconds Then Phase = 1 : PhaseSeconds = 0
            Exit Sub
        End If
        Registers(&H1001) = CInt(Target * Scale())
        If PhaseSeconds < Registers(Base + 2) * Unit Then Exit Sub
        Dim SF As Integer = Registers(Base + 3)
        Select Case SF
            Case 53         ' HOLD: stay on this step
            Case 52         ' END
                EndProgram()
            Case 45 To 51   ' loop back to step 51 - SF + 1, LN times
                If LoopCounts(StepIndex) < Registers(Base + 4) Then
                    LoopCounts(StepIndex) += 1
                    BeginStep(51 - SF)
                ElseIf StepIndex < 7 Then
                    LoopCounts(StepIndex) = 0
                    BeginStep(StepIndex + 1)
                Else
                    EndProgram()
                End If
            Case Else       ' NEXT
                If StepIndex < 7 Then BeginStep(StepIndex + 1) Else EndProgram()
        End Select
    End Sub

    Private Sub Tick()
        Do
            Thread.Sleep(1000)
            SyncLock Registers
                Second()
            End SyncLock
        Loop
    End Sub

    ''' <summary>
    ''' One second of the process: PV moves toward the set point it is controlled to, OUTL
    ''' (tenths of a percent) shows the heating or cooling, and without control PV drifts back.
    ''' </summary>
    Public Sub Second()
        Dim Enab As Integer = Registers(&H2)
        Dim Target As Double
        Dim Drive As Double
        If Enab = 5 Then RunProgram()
        Enab = Registers(&H2)
        If Enab = 5 Then
            Target = Signed(Registers(&H1001)) / Scale()
        Else
            Registers(&H1001) = Registers(&H0)
            Target = Signed(Registers(&H0)) / Scale()
        End If
        If Enab = 4 Or Enab = 5 Or Enab = 6 Then
            Drive = Math.Max(-1.0, Math.Min(1.0, (Target - Temperature) / 10))
        ElseIf Enab = 1 Then
            Drive = If(Temperature < Target, 1.0, -1.0)
            TuneSeconds += 1
            TuneHigh = Math.Max(TuneHigh, Temperature)
            TuneLow = Math.Min(TuneLow, Temperature)
            If TuneSeconds >= 5 Then
                Registers(&H3) = Math.Max(10, CInt((TuneHigh - TuneLow) * 20))
                Registers(&H4) = TuneSeconds * 40
                Registers(&H5) = TuneSeconds * 10
                Registers(&H2) = 4
            End If
        Else
            Drive = 0
            Temperature += (If(Registers(&H29) = 29, Ambient * 9 / 5 + 32, Ambient) - Temperature) / 20
        End If
        Temperature += Drive * 3
        Registers(&H1) = CInt(Drive * 1000) And &HFFFF
        Show()
    End Sub

    Private Sub Show()
        Registers(&H1000) = CInt(Temperature * Scale()) And &HFFFF
    End Sub
End Class
