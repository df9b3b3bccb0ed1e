' Moves controller parameters between Form1 and two places: a KEY=value text file, and the
' instrument through Form1's write and read requests. FileSaveAll gathers values with
' Form1.GetValue, plus display and data-log settings from Form1.DisplayParameter, DataLog and
' StripChart, and writes one line per setting. FileLoadAll reads such a file back in two stages:
' DP, HILT and LOLT each come from a separate scan done by FileReadParameter, and then one pass
' over every line applies the remaining keys it recognises. SaveAllToController pushes Form1's
' current values to the instrument, scaling many of them by Form1.GetDP, and ReReadAll asks Form1
' to read values back. CancelFlag records whether the last load ran to completion.
Imports System
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Math
Imports System.Console
Imports Microsoft.VisualBasic
Imports System.Threading

''' <summary>
''' Form whose buttons drive saving and loading. All parameter data lives in other forms (Form1,
''' DataLog, StripChart), so apart from CancelFlag this class holds no state of its own.
''' </summary>
Public Class SaveAll
    ''' <summary>
    ''' Set to False after a load that reads the whole file. Set to True when the dialog is
    ''' cancelled, the path is empty, or a line fails to parse. It is Public so it can be checked
    ''' after FileLoadAll returns.
    ''' </summary>
    Public CancelFlag As Boolean = False
    Private Sub SaveAll_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Writes Form1's current parameters to a file the user picks.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FileSaveAll()
    End Sub

    ''' <summary>
    ''' Button2 and Button3 run the same load.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FileLoadAll()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FileLoadAll()
    End Sub

    ''' <summary>
    ''' Hide keeps the form instance alive, so CancelFlag and the state of its controls are
    ''' unchanged the next time the form is shown.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Hide()
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        FileClone()
    End Sub

    ''' <summary>
    ''' Asks for a target path, then writes a fixed sequence of lines. Blank lines only group the
    ''' sections, because the loader turns them into "=" and matches no case. Line order matters
    ''' only where two keys feed the same field on load, as OUTL and DisplayOUTL do.
    ''' </summary>
    Sub FileSaveAll()
        Dim Path As String
        Dim Outcome As Integer
        Dim FileDialog As New SaveFileDialog

        ' The filter lists only .ATEC files; with the dialog's default settings the extension is
        ' added when the user types a bare name.
        FileDialog.Filter = "TellaNor Controller Files(*.ATEC)|*.ATEC"
        FileDialog.Title = "Save a TellaNor Controller File"
        Outcome = FileDialog.ShowDialog()    'Result as 'Ok', OR 'Cancel'
        Path = FileDialog.FileName  'get back path the user saved as

        ' ShowDialog returns DialogResult.OK, whose value is 1, only when the user confirms. The
        ' empty-path test also blocks a write when no name came back.
        If Path <> "" And Outcome = 1 Then

            ' A StreamWriter opened on a path creates the file, or overwrites an existing one. The
            ' Using block flushes and closes the file before the message box appears, so the file
            ' is complete by the time the user sees it.
            Using writer As New StreamWriter(Path)
                ' The loader has no case for DALMEVEX or Notes, so these header lines are skipped
                ' on load. Edits to them have no effect.
                writer.WriteLine("DALMEVEX=1.0")          ' Place some text directly into the file.
                writer.WriteLine("Notes=ATEC Controller Parameters")
                writer.WriteLine("Notes=Parameters may be edited")
                writer.WriteLine("Notes=Be mindful of valid ranges(!)")
                writer.WriteLine("Notes=Whitespace is ignored")
                writer.WriteLine("Notes=Case may be mixed")
                writer.WriteLine("")
                ' Format with "#" writes zero as nothing, so a DP of 0 is saved as "DP=". Val
                ' reads that back as 0, and the loader then replaces it with its default. "#0.0"
                ' keeps one decimal, so 12.34 is saved as 12.3 and the finer digits are lost on
                ' the round trip.
                writer.WriteLine("DP=" + Format(Form1.GetValue("DP"), "#"))
                writer.WriteLine("LOLT=" + Format(Form1.GetValue("LOLT"), "#0.0"))
                writer.WriteLine("HILT=" + Format(Form1.GetValue("HILT"), "#0.0"))
                writer.WriteLine("SV=" + Format(Form1.GetValue("SV"), "#0.0"))
                Dim I As Integer
                Dim EN As Integer
                Dim S, T As String
                I = Form1.GetValue("ENABLE")
                EN = Form1.GetValue("ENAB")
                S = Format(I, "0")
                T = Format(EN, "0")
                ' ENAB is saved from Form1's ENAB value. The loader restores it with SetValue, and
                ' SaveAllToController sends it to the instrument after every other parameter.
                writer.WriteLine("ENAB=" + Format(Form1.GetValue("ENAB"), "#0"))
                writer.WriteLine("")
                writer.WriteLine("PB1=" + Format(Form1.GetValue("PB1"), "#0.0"))
                writer.WriteLine("TI1=" + Format(Form1.GetValue("TI1"), "#"))
                writer.WriteLine("TD1=" + Format(Form1.GetValue("TD1"), "#"))
                writer.WriteLine("MR1=" + Format(Form1.GetValue("MR1"), "#0.0"))
                writer.WriteLine("AR1=" + Format(Form1.GetValue("AR1"), "#0.0"))
                writer.WriteLine("ASP1=" + Format(Form1.GetValue("ASP1"), "#0.0"))
                writer.WriteLine("")
                writer.WriteLine("PB2=" + Format(Form1.GetValue("PB2"), "#0.0"))
                writer.WriteLine("TI2=" + Format(Form1.GetValue("TI2"), "#"))
                writer.WriteLine("TD2=" + Format(Form1.GetValue("TD2"), "#"))
                writer.WriteLine("MR2=" + Format(Form1.GetValue("MR2"), "#0.0"))
                writer.WriteLine("AR2=" + Format(Form1.GetValue("AR2"), "#0.0"))
                writer.WriteLine("ASP2=" + Format(Form1.GetValue("ASP2"), "#0.0"))
                writer.WriteLine("")
                writer.WriteLine("PB3=" + Format(Form1.GetValue("PB3"), "#0.0"))
                writer.WriteLine("TI3=" + Format(Form1.GetValue("TI3"), "#"))
                writer.WriteLine("TD3=" + Format(Form1.GetValue("TD3"), "#"))
                writer.WriteLine("MR3=" + Format(Form1.GetValue("MR3"), "#0.0"))
                writer.WriteLine("AR3=" + Format(Form1.GetValue("AR3"), "#0.0"))
                writer.WriteLine("ASP3=" + Format(Form1.GetValue("ASP3"), "#0.0"))
                writer.WriteLine("")
                writer.WriteLine("PB4=" + Format(Form1.GetValue("PB4"), "#0.0"))
                writer.WriteLine("TI4=" + Format(Form1.GetValue("TI4"), "#"))
                writer.WriteLine("TD4=" + Format(Form1.GetValue("TD4"), "#"))
                writer.WriteLine("MR4=" + Format(Form1.GetValue("MR4"), "#0.0"))
                writer.WriteLine("AR4=" + Format(Form1.GetValue("AR4"), "#0.0"))
                writer.WriteLine("")
                ' These keys use "#", so 0 is saved as an empty value such as "DIR=", and Val
                ' turns that empty text back into 0 on load.
                writer.WriteLine("TYPE=" + Format(Form1.GetValue("TYPE"), "#"))
                writer.WriteLine("UNIT=" + Format(Form1.GetValue("UNIT"), "#"))
                writer.WriteLine("DIR=" + Format(Form1.GetValue("DIR"), "#"))
                writer.WriteLine("TUNT=" + Format(Form1.GetValue("TUNT"), "#"))
                writer.WriteLine("EROP=" + Format(Form1.GetValue("EROP"), "#"))
                ' The file keys SPOF and PVOF carry Form1's SPOF2 and PVOF2 values. The loader
                ' maps them back to SPOF2 and PVOF2, so these are the only keys whose file name
                ' differs from the Form1 name.
                writer.WriteLine("SPOF=" + Format(Form1.GetValue("SPOF2"), "#0.0"))
                writer.WriteLine("PVOF=" + Format(Form1.GetValue("PVOF2"), "#0.0"))
                ' "#.0" drops the leading zero, so 0.5 is written ".5" and 0 is written ".0". Val
                ' reads both back correctly.
                writer.WriteLine("FILT=" + Format(Form1.GetValue("FILT"), "#.0"))
                writer.WriteLine("ID=" + Format(Form1.GetValue("ID"), "#"))
                writer.WriteLine("")
                writer.WriteLine("BAND=" + Format(Form1.GetValue("BAND"), "#0.0"))
                ' Each of the eight RT/SP/ST/SF/LN groups is loaded twice: once into Form1 with
                ' SetValue, and once into RampSoakProg at the index given by the digit minus one.
                writer.WriteLine("RT1=" + Format(Form1.GetValue("RT1"), "#"))
                writer.WriteLine("SP1=" + Format(Form1.GetValue("SP1"), "#0.0"))
                writer.WriteLine("ST1=" + Format(Form1.GetValue("ST1"), "#"))
                writer.WriteLine("SF1=" + Format(Form1.GetValue("SF1"), "#"))
                writer.WriteLine("LN1=" + Format(Form1.GetValue("LN1"), "#"))
                writer.WriteLine("")
                writer.WriteLine("RT2=" + Format(Form1.GetValue("RT2"), "#"))
                writer.WriteLine("SP2=" + Format(Form1.GetValue("SP2"), "#0.0"))
                writer.WriteLine("ST2=" + Format(Form1.GetValue("ST2"), "#"))
                writer.WriteLine("SF2=" + Format(Form1.GetValue("SF2"), "#"))
                writer.WriteLine("LN2=" + Format(Form1.GetValue("LN2"), "#"))
                writer.WriteLine("")
                writer.WriteLine("RT3=" + Format(Form1.GetValue("RT3"), "#"))
                writer.WriteLine("SP3=" + Format(Form1.GetValue("SP3"), "#0.0"))
                writer.WriteLine("ST3=" + Format(Form1.GetValue("ST3"), "#"))
                writer.WriteLine("SF3=" + Format(Form1.GetValue("SF3"), "#"))
                writer.WriteLine("LN3=" + Format(Form1.GetValue("LN3"), "#"))
                writer.WriteLine("")
                writer.WriteLine("RT4=" + Format(Form1.GetValue("RT4"), "#"))
                writer.WriteLine("SP4=" + Format(Form1.GetValue("SP4"), "#0.0"))
                writer.WriteLine("ST4=" + Format(Form1.GetValue("ST4"), "#"))
                writer.WriteLine("SF4=" + Format(Form1.GetValue("SF4"), "#"))
                writer.WriteLine("LN4=" + Format(Form1.GetValue("LN4"), "#"))
                writer.WriteLine("")
                writer.WriteLine("RT5=" + Format(Form1.GetValue("RT5"), "#"))
                writer.WriteLine("SP5=" + Format(Form1.GetValue("SP5"), "#0.0"))
                writer.WriteLine("ST5=" + Format(Form1.GetValue("ST5"), "#"))
                writer.WriteLine("SF5=" + Format(Form1.GetValue("SF5"), "#"))
                writer.WriteLine("LN5=" + Format(Form1.GetValue("LN5"), "#"))
                writer.WriteLine("")
                writer.WriteLine("RT6=" + Format(Form1.GetValue("RT6"), "#"))
                writer.WriteLine("SP6=" + Format(Form1.GetValue("SP6"), "#0.0"))
                writer.WriteLine("ST6=" + Format(Form1.GetValue("ST6"), "#"))
                writer.WriteLine("SF6=" + Format(Form1.GetValue("SF6"), "#"))
                writer.WriteLine("LN6=" + Format(Form1.GetValue("LN6"), "#"))
                writer.WriteLine("")
                writer.WriteLine("RT7=" + Format(Form1.GetValue("RT7"), "#"))
                writer.WriteLine("SP7=" + Format(Form1.GetValue("SP7"), "#0.0"))
                writer.WriteLine("ST7=" + Format(Form1.GetValue("ST7"), "#"))
                writer.WriteLine("SF7=" + Format(Form1.GetValue("SF7"), "#"))
                writer.WriteLine("LN7=" + Format(Form1.GetValue("LN7"), "#"))
                writer.WriteLine("")
                writer.WriteLine("RT8=" + Format(Form1.GetValue("RT8"), "#"))
                writer.WriteLine("SP8=" + Format(Form1.GetValue("SP8"), "#0.0"))
                writer.WriteLine("ST8=" + Format(Form1.GetValue("ST8"), "#"))
                writer.WriteLine("SF8=" + Format(Form1.GetValue("SF8"), "#"))
                writer.WriteLine("LN8=" + Format(Form1.GetValue("LN8"), "#"))
                writer.WriteLine("")
                writer.WriteLine("LOCK=" + Format(Form1.GetValue("LOCK"), "#"))
                writer.WriteLine("")
                ' Alarm groups. On the instrument write only SP and HY are scaled; FU, MD, DT, AB
                ' and ER are sent unscaled.
                writer.WriteLine("A1SP=" + Format(Form1.GetValue("A1SP"), "#0.0"))
                writer.WriteLine("A1HY=" + Format(Form1.GetValue("A1HY"), "#0.0"))
                writer.WriteLine("A1FU=" + Format(Form1.GetValue("A1FU"), "#"))
                writer.WriteLine("A1MD=" + Format(Form1.GetValue("A1MD"), "#"))
                writer.WriteLine("A1DT=" + Format(Form1.GetValue("A1DT"), "#0.0"))
                writer.WriteLine("A1AB=" + Format(Form1.GetValue("A1AB"), "#"))
                writer.WriteLine("A1ER=" + Format(Form1.GetValue("A1ER"), "#"))
                writer.WriteLine("")
                writer.WriteLine("A2SP=" + Format(Form1.GetValue("A2SP"), "#0.0"))
                writer.WriteLine("A2HY=" + Format(Form1.GetValue("A2HY"), "#0.0"))
                writer.WriteLine("A2FU=" + Format(Form1.GetValue("A2FU"), "#"))
                writer.WriteLine("A2MD=" + Format(Form1.GetValue("A2MD"), "#"))
                writer.WriteLine("A2DT=" + Format(Form1.GetValue("A2DT"), "#0.0"))
                writer.WriteLine("A2AB=" + Format(Form1.GetValue("A2AB"), "#"))
                writer.WriteLine("A2ER=" + Format(Form1.GetValue("A2ER"), "#"))
                writer.WriteLine("")
                ' A DisplayRange of 6 is stored as 0, so after a load the range is 0, not 6. Other
                ' values go through Str, which puts a space before non-negative numbers (3 becomes
                ' " 3"); that matches the space in the literal, and the loader trims it off.
                If Form1.DisplayParameter.DisplayRange = 6 Then
                    writer.WriteLine("DisplayRange= 0")
                Else
                    writer.WriteLine("DisplayRange=" + Str(Form1.DisplayParameter.DisplayRange))
                End If
                ' The loader trims and upper-cases these values and compares them with TRUE, so
                ' any other text loads as False.
                writer.WriteLine("UserDefined=" + Str(Form1.DisplayParameter.UserDefined))
                writer.WriteLine("AutoDefined=" + Str(Form1.DisplayParameter.AutoDefined))
                If Form1.DisplayParameter.UserDefined Then
                    writer.WriteLine("YMax=" + Str(Form1.DisplayParameter.YMax))
                    writer.WriteLine("YMin=" + Str(Form1.DisplayParameter.YMin))
                Else
                    writer.WriteLine("YMax=" + Str(Form1.DisplayParameter.YMax))
                    writer.WriteLine("YMin=" + Str(Form1.DisplayParameter.YMin))
                End If
                ' OUTL and the later DisplayOUTL line both load into DisplayParameter.DisplayOUTL.
                ' DisplayOUTL comes after OUTL in the file and the last line wins, so the
                ' strip-chart checkbox state is the one applied.
                writer.WriteLine("OUTL=" + Str(Form1.DisplayParameter.DisplayOUTL))
                ' OUTLHalf and OUTLShort are loaded with CBool, so their text must be something
                ' CBool can convert.
                writer.WriteLine("OUTLHalf=" + Str(Form1.DisplayParameter.OUTLHalf))
                writer.WriteLine("OUTLShort=" + Str(Form1.DisplayParameter.OUTLShort))
                ' Saved from the DataLog checkbox, but on load this value goes into
                ' Form1.DisplayParameter.Columns, not back into the checkbox.
                If DataLog.cbFileHeadings.Checked = True Then
                    writer.WriteLine("DataLogColumns=" + "True")
                Else
                    writer.WriteLine("DataLogColumns=" + "False")
                End If

                ' Heading texts are written as they are. On load, anything after a second "=" in a
                ' heading is lost, because Split returns more pieces and only V(1) is used.
                writer.WriteLine("DataLogColumn1=" + DataLog.tbDataUnit.Text)
                writer.WriteLine("DataLogColumn2=" + DataLog.tbPVHeading.Text)
                writer.WriteLine("DataLogColumn3=" + DataLog.tbSVHeading.Text)
                writer.WriteLine("DataLogColumn4=" + DataLog.tbLoadHeading.Text)

                If StripChart.CheckBox1.Checked = True Then
                    writer.WriteLine("DisplayOUTL=" + "1")
                Else
                    writer.WriteLine("DisplayOUTL=" + "0")
                End If

                ' On load this value goes straight back into DataLog.SecCount.
                writer.WriteLine("DataLogInterval=" + Str(DataLog.SecCount))

                writer.WriteLine("")
            End Using

            ' Reached only when the Using block finished without an exception.
            MsgBox("Parameters saved to file.", , "TellaNor - Save Parameters to File")
        End If

    End Sub

    ''' <summary>
    ''' Applies a saved file to Form1 in two stages. DP, HILT and LOLT are read first by separate
    ''' scans. One pass over all lines then applies the other keys in file order, so when a key
    ''' repeats, its last line wins.
    ''' </summary>
    Sub FileLoadAll()
        ' The brackets let the keywords Of and As serve as variable names here and below.
        Dim [OF] As New OpenFileDialog
        Dim Outcome As Integer
        Dim Path As String
        Dim [aS] As String

        Dim Temp As Double
        Dim LoLimit As Double
        Dim HiLimit As Double

        Dim B As String
        Dim UCS_IN As String
        Dim VarList2 As New ArrayList
        Dim Bcheck2 As String = ""
        Dim V As String()

        ' Show the TIP File Load dialog box.
        [aS] = ""

        [OF].Filter = "TellaNor Controller Files(*.ATEC)|*.ATEC"
        [OF].Title = "File Load - TellaNor Controller Files"

        Outcome = [OF].ShowDialog()
        Path = [OF].FileName  'get back path the user saved as

        ' Cancel or an empty path leaves Form1 untouched and sets CancelFlag.
        If Path <> "" And Outcome = 1 Then

            '='=================================================================================  
            '= READ LoLimit
            '='=================================================================================  
            Temp = CInt(FileReadParameter(Path, "DP"))
            ' Only 30 and 31 are kept; any other value becomes 31, including the 0 returned when
            ' the file has no DP line. CInt rounds first, so 30.6 becomes 31 and is kept.
            If (Temp = 30 Or Temp = 31) Then
                'keep previous

            Else
                Temp = 31 'Set to default
            End If
            Form1.SetValue("DP", Temp)

            ' HILT and LOLT go to Form1 exactly as read, or as 0 when the key is absent. The main
            ' pass has no case for DP, HILT or LOLT, so these are the only places they are
            ' applied.
            Temp = FileReadParameter(Path, "HILT")
            Form1.SetValue("HILT", Temp)
            HiLimit = Temp

            Temp = FileReadParameter(Path, "LOLT")
            Form1.SetValue("LOLT", Temp)
            LoLimit = Temp

            ' When both limits are 0 the locals become -10 and 100. A low limit at or above the
            ' high one is swapped: LOLT=200 with HILT=50 gives LoLimit 50 and HiLimit 200.
            If LoLimit = 0 And HiLimit = 0 Then
                LoLimit = -10
                HiLimit = 100
            End If

            If LoLimit >= HiLimit Then
                Temp = LoLimit
                LoLimit = HiLimit
                HiLimit = Temp
            End If

            '='=================================================================================  
            '= READ ALL OF THE REST OF THE PARAMETERS (BUT NOT CALIBRATE)
            '= NOTE THAT SPOF & PVOF follow DP
            '='=================================================================================  
            Dim Bcheck As String
            Dim FileReader1 As StreamReader
            Dim Count As Integer
            ' This reader starts again at the top of the file; every reader opened by
            ' FileReadParameter has already been closed.
            FileReader1 = New StreamReader(Path)
            Count = 8
            ' Any exception stops the pass at the failing line, and values already applied are
            ' kept. A non-empty line without "=" makes V(1) fail, and so does a bad value for
            ' CBool. The line is shown, and the load ends as cancelled, without SaveSession.
            Try

                While FileReader1.Peek() >= 0

                    B = FileReader1.ReadLine   'read a line

                    ' An empty line becomes "=", which splits into two empty parts, so V(1)
                    ' exists. It then matches no case.
                    If B = "" Then
                        B = "=" 'just to prevent run-time errors
                    End If
                    V = B.Split(New [Char]() {"="c})

                    ' Keys and values are both trimmed and upper-cased, so " sv = 25" matches case
                    ' SV with the value "25".
                    UCS_IN = Trim(UCase(V(0)))

                    Bcheck = Trim(UCase(V(1)))

                    Select Case UCS_IN
                        Case "SPOF", "PVOF"
                            ' we already converted to half PV resolution
                            ' and set the load cell type
                            If UCS_IN = "SPOF" Then Form1.SetValue("SPOF2", Val(Bcheck))
                            If UCS_IN = "PVOF" Then Form1.SetValue("PVOF2", Val(Bcheck))
                        ' SV is applied three ways: stored with SetValue, sent to the instrument
                        ' multiplied by GetDP, and shown in SVTextBox with one decimal, so 25
                        ' shows "25.0" and 0 shows ".0".
                        Case "SV"
                            Form1.SetValue("SV", Val(Bcheck))
                            Dim DP As Double
                            Dim SP As Double
                            DP = Form1.GetDP
                            SP = Val(Bcheck)
                            Form1.WriteRequest("SV", SP * Form1.GetDP())
                            Form1.SVTextBox.Text = Format(Val(Bcheck), "#.0")
                        Case "ENAB"
                            Form1.SetValue("ENAB", Val(Bcheck))
                        Case "TYPE"
                            Form1.SetValue("TYPE", Val(Bcheck))

                        ' No range is checked here. Val reads only the leading number and ignores
                        ' the rest, so "12.5X" gives 12.5 and "ABC" gives 0.
                        Case "PB1", "PB2", "PB3", "PB4" 'ParameterValue(,,,0.1,0,65535)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "TI1", "TI2", "TI3", "TI4" 'ParameterValue(,,,1,0,65535)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "TD1", "TD2", "TD3", "TD4" 'ParameterValue(,,,1,0,65535)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "MR1", "MR2", "MR3", "MR4" 'ParameterValue(,,,0.1,-100,100)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "AR1", "AR2", "AR3", "AR4" ' ParameterValue(,,,0.1,-200,200)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "ASP1", "ASP2", "ASP3" 'ParameterValue(,,,0.1,-200,200)
                            Form1.SetValue(UCS_IN, Val(Bcheck))

                        Case "UNIT"
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "DIR"
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "TUNT"
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "EROP"
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "FILT"
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "ID"
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "BAND" 'ParameterValue(,,,0.1,0,100)
                            Form1.SetValue(UCS_IN, Val(Bcheck))

                        ' The digit picks the RampSoakProg slot minus one, so RT5 sets
                        ' RampSoakProg(4).RT. The same mapping is used for SP, ST, SF and LN
                        ' below.
                        Case "RT1", "RT2", "RT3", "RT4", "RT5", "RT6", "RT7", "RT8" 'ParameterValue(,,,1,0,65535)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                            Select Case UCS_IN
                                Case "RT1"
                                    Form1.RampSoakProg(0).RT = Val(Bcheck)
                                Case "RT2"
                                    Form1.RampSoakProg(1).RT = Val(Bcheck)
                                Case "RT3"
                                    Form1.RampSoakProg(2).RT = Val(Bcheck)
                                Case "RT4"
                                    Form1.RampSoakProg(3).RT = Val(Bcheck)
                                Case "RT5"
                                    Form1.RampSoakProg(4).RT = Val(Bcheck)
                                Case "RT6"
                                    Form1.RampSoakProg(5).RT = Val(Bcheck)
                                Case "RT7"
                                    Form1.RampSoakProg(6).RT = Val(Bcheck)
                                Case "RT8"
                                    Form1.RampSoakProg(7).RT = Val(Bcheck)
                            End Select


                        ' SP values keep their decimals here. They are scaled only when
                        ' SaveAllToController sends them to the instrument.
                        Case "SP1", "SP2", "SP3", "SP4", "SP5", "SP6", "SP7", "SP8" 'ParameterValue(,,,0.1,-18000,18000)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                            Select Case UCS_IN
                                Case "SP1"
                                    Form1.RampSoakProg(0).SP = Val(Bcheck)
                                Case "SP2"
                                    Form1.RampSoakProg(1).SP = Val(Bcheck)
                                Case "SP3"
                                    Form1.RampSoakProg(2).SP = Val(Bcheck)
                                Case "SP4"
                                    Form1.RampSoakProg(3).SP = Val(Bcheck)
                                Case "SP5"
                                    Form1.RampSoakProg(4).SP = Val(Bcheck)
                                Case "SP6"
                                    Form1.RampSoakProg(5).SP = Val(Bcheck)
                                Case "SP7"
                                    Form1.RampSoakProg(6).SP = Val(Bcheck)
                                Case "SP8"
                                    Form1.RampSoakProg(7).SP = Val(Bcheck)
                            End Select
                        Case "ST1", "ST2", "ST3", "ST4", "ST5", "ST6", "ST7", "ST8" 'ParameterValue(,,,1,0,5999)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                            Select Case UCS_IN
                                Case "ST1"
                                    Form1.RampSoakProg(0).ST = Val(Bcheck)
                                Case "ST2"
                                    Form1.RampSoakProg(1).ST = Val(Bcheck)
                                Case "ST3"
                                    Form1.RampSoakProg(2).ST = Val(Bcheck)
                                Case "ST4"
                                    Form1.RampSoakProg(3).ST = Val(Bcheck)
                                Case "ST5"
                                    Form1.RampSoakProg(4).ST = Val(Bcheck)
                                Case "ST6"
                                    Form1.RampSoakProg(5).ST = Val(Bcheck)
                                Case "ST7"
                                    Form1.RampSoakProg(6).ST = Val(Bcheck)
                                Case "ST8"
                                    Form1.RampSoakProg(7).ST = Val(Bcheck)
                            End Select

                        Case "SF1", "SF2", "SF3", "SF4", "SF5", "SF6", "SF7", "SF8" 'ParameterValue(,,,1,1,8)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                            Select Case UCS_IN
                                Case "SF1"
                                    Form1.RampSoakProg(0).SF = Val(Bcheck)
                                Case "SF2"
                                    Form1.RampSoakProg(1).SF = Val(Bcheck)
                                Case "SF3"
                                    Form1.RampSoakProg(2).SF = Val(Bcheck)
                                Case "SF4"
                                    Form1.RampSoakProg(3).SF = Val(Bcheck)
                                Case "SF5"
                                    Form1.RampSoakProg(4).SF = Val(Bcheck)
                                Case "SF6"
                                    Form1.RampSoakProg(5).SF = Val(Bcheck)
                                Case "SF7"
                                    Form1.RampSoakProg(6).SF = Val(Bcheck)
                                Case "SF8"
                                    Form1.RampSoakProg(7).SF = Val(Bcheck)
                            End Select

                        Case "LN1", "LN2", "LN3", "LN4", "LN5", "LN6", "LN7", "LN8" 'ParameterValue(,,,1,0,9998)
                            Form1.SetValue(UCS_IN, Val(Bcheck))
                            Select Case UCS_IN
                                Case "LN1"
                                    Form1.RampSoakProg(0).LN = Val(Bcheck)
                                Case "LN2"
                                    Form1.RampSoakProg(1).LN = Val(Bcheck)
                                Case "LN3"
                                    Form1.RampSoakProg(2).LN = Val(Bcheck)
                                Case "LN4"
                                    Form1.RampSoakProg(3).LN = Val(Bcheck)
                                Case "LN5"
                                    Form1.RampSoakProg(4).LN = Val(Bcheck)
                                Case "LN6"
                                    Form1.RampSoakProg(5).LN = Val(Bcheck)
                                Case "LN7"
                                    Form1.RampSoakProg(6).LN = Val(Bcheck)
                                Case "LN8"
                                    Form1.RampSoakProg(7).LN = Val(Bcheck)
                            End Select

                        Case "LOCK"
                            Form1.SetValue(UCS_IN, Val(Bcheck))

                            '='=================================================================================  
                        Case "A1SP", "A2SP" 'ParameterValue(,,,0.1,-18000,18000)
                            Call Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "A1HY", "A2HY" 'ParameterValue(,,,0.1,1,18000)
                            Call Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "A1FU", "A2FU" 'ParameterValue(,,,1,0,1)
                            Call Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "A1MD", "A2MD" 'ParameterValue(,,,1,0,3)
                            Call Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "A1DT", "A2DT" 'ParameterValue(,,,1,0,60)
                            Call Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "A1AB", "A2AB" 'ParameterValue(,,,1,0,1)
                            Call Form1.SetValue(UCS_IN, Val(Bcheck))
                        Case "A1ER", "A2ER" 'ParameterValue(,,,1,0,1)
                            Call Form1.SetValue(UCS_IN, Val(Bcheck))

                        ' Val ignores the leading space that Str wrote, and Trim has already
                        ' removed it.
                        Case "DISPLAYRANGE"
                            Form1.DisplayParameter.DisplayRange = Val(Bcheck)

                        ' Any text other than TRUE, including "1" or an empty value, sets False.
                        Case "USERDEFINED"
                            If UCase(Bcheck) = "TRUE" Then
                                Form1.DisplayParameter.UserDefined = True
                            Else
                                Form1.DisplayParameter.UserDefined = False
                            End If
                        Case "AUTODEFINED"
                            If UCase(Bcheck) = "TRUE" Then
                                Form1.DisplayParameter.AutoDefined = True
                            Else
                                Form1.DisplayParameter.AutoDefined = False
                            End If

                        Case "YMAX"
                            Form1.DisplayParameter.YMax = Val(Bcheck)
                        Case "YMIN"
                            Form1.DisplayParameter.YMin = Val(Bcheck)

                        ' Fills DisplayParameter.Columns, not the DataLog checkbox it was saved
                        ' from.
                        Case "DATALOGCOLUMNS"
                            If UCase(Bcheck) = "TRUE" Then
                                Form1.DisplayParameter.Columns = True
                            Else
                                Form1.DisplayParameter.Columns = False
                            End If

                        ' Col1 receives the trimmed, upper-cased value. Col2 to Col4 take V(1)
                        ' directly, so they keep the text after "=" with its spaces and case as
                        ' written.
                        Case "DATALOGCOLUMN1"
                            Form1.DisplayParameter.Col1 = Bcheck
                        Case "DATALOGCOLUMN2"
                            Form1.DisplayParameter.Col2 = V(1)
                        Case "DATALOGCOLUMN3"
                            Form1.DisplayParameter.Col3 = V(1)
                        Case "DATALOGCOLUMN4"
                            Form1.DisplayParameter.Col4 = V(1)

                        ' Accepts TRUE or 1 for either key; any other value sets False.
                        Case "DISPLAYOUTL", "OUTL"
                            If UCase(Bcheck) = "TRUE" Or UCase(Bcheck) = "1" Then
                                Form1.DisplayParameter.DisplayOUTL = True
                            Else
                                Form1.DisplayParameter.DisplayOUTL = False
                            End If
                        Case "OUTLHALF"
                            Form1.DisplayParameter.OUTLHalf = CBool(Bcheck)

                        Case "OUTLSHORT"
                            Form1.DisplayParameter.OUTLShort = CBool(Bcheck)

                        ' Val turns Str's " 5" into 5. Non-numeric text gives 0.
                        Case "DATALOGINTERVAL"
                            DataLog.SecCount = Val(Bcheck)

                    End Select
                End While
            Catch Ex As Exception
                FileReader1.Close()
                MsgBox("This line could not be read, so the file was not loaded past it:" & vbCrLf & B, MsgBoxStyle.OkOnly, "TellaNor - Load from File")
                CancelFlag = True
                Exit Sub
            End Try

            FileReader1.Close()

            ' Reached only when every line was processed without an exception.
            CancelFlag = False
            ' The session is saved after every load that was read to its end.
            Form1.SaveSession() 'Save this session

        Else
            CancelFlag = True
        End If
    End Sub
    ''' <summary>
    ''' Opens its own reader on FullPath and returns the Val of the first line whose trimmed key
    ''' equals P, ignoring case. It returns 0 when no line matches or reading throws. Because it
    ''' stops at the first match, an earlier duplicate wins here, unlike the main load pass, and
    ''' each call rereads the file from the start.
    ''' </summary>
    Function FileReadParameter(ByVal FullPath As String, ByVal P As String) As Double
        Dim B As String
        Dim UCS_IN As String
        Dim D As Double = 0

        Dim Bcheck As String
        Dim FileReader1 As StreamReader
        FileReader1 = New StreamReader(FullPath)

        Dim UpperString As String = P.ToUpper
        Dim V As String()

        Try

            While FileReader1.Peek() >= 0

                B = FileReader1.ReadLine   'read a line

                ' Same guard as in FileLoadAll: an empty line becomes "=" so that V(1) exists.
                If B = "" Then
                    B = "=" 'just to prevent run-time errors
                End If
                V = B.Split(New [Char]() {"="c})

                UCS_IN = Trim(UCase(V(0)))

                Bcheck = Trim(UCase(V(1)))

                ' Both sides are upper-cased, so P "hilt" matches the line " Hilt = 150.5" and
                ' returns 150.5.
                If UCS_IN = UpperString Then
                    D = Val(Bcheck)
                    FileReader1.Close()
                    FileReadParameter = D
                    Exit Function
                End If

            End While

        Catch Ex As Exception
            FileReader1.Close()
        End Try
        FileReader1.Close()

        Return D
    End Function
    Sub FileClone()

    End Sub
    ''' <summary>
    ''' Disables the same sixteen Form1 buttons that SaveAllToController disables, then calls
    ''' Form1.ReadAll and sends the LOADFROMCONTROLLER read request. The buttons are disabled before
    ''' either read is requested.
    ''' </summary>
    Sub ReReadAll()
        Form1.EnableButton.Enabled = False
        Form1.DisableButton.Enabled = False
        Form1.SCButton.Enabled = False
        Form1.RSButton.Enabled = False
        Form1.DegCFButton.Enabled = False
        Form1.ReStartButton.Enabled = False
        Form1.RSStartButton.Enabled = False
        Form1.RSStopButton.Enabled = False
        Form1.DLButton.Enabled = False
        Form1.DLPauseButton.Enabled = False
        Form1.DLStartButton.Enabled = False
        Form1.DLStopButton.Enabled = False
        Form1.DLRunningButton.Enabled = False
        Form1.ATButton.Enabled = False
        Form1.ATStartButton.Enabled = False
        Form1.ATStopButton.Enabled = False

        Form1.ReadAll()
        Form1.ReadRequest("LOADFROMCONTROLLER")
    End Sub
    ''' <summary>
    ''' Sends every parameter that Form1 holds to the instrument with WriteRequest. Values the file
    ''' keeps with one decimal, such as HILT, SV, PB, MR, AR, ASP, SPOF2, PVOF2, FILT, BAND, SP and
    ''' the alarm SP and HY, are multiplied by the GetDP result. Whole-number settings are sent as
    ''' they are.
    ''' </summary>
    Sub SaveAllToController()

        ' THIS ROUTINE WRITES ALL PARAMETERS TO THE INSTRUMENT.
        ' UNIT WHICH FOLLOWS DP UNDER THE INSTRUMENT PARAMETER GROUP 
        ' IT MUST BE CALIBRATED FIRST!
        ' NOTE THAT DP, HILT, & LOLT ARE IN THE DISPLAY PARAMETERS GROUP
        ' NOTE THAT SV IS IN OPERATING PARAMETERS
        ' THE REST ARE ALL IN THE CONTROL PARAMETERS GROUP
        Dim DP As Double
        Dim SV As Double

        Form1.EnableButton.Enabled = False
        Form1.DisableButton.Enabled = False
        Form1.DegCFButton.Enabled = False
        Form1.SCButton.Enabled = False
        Form1.RSButton.Enabled = False
        Form1.ReStartButton.Enabled = False
        Form1.RSStartButton.Enabled = False
        Form1.RSStopButton.Enabled = False
        Form1.DLButton.Enabled = False
        Form1.DLPauseButton.Enabled = False
        Form1.DLStartButton.Enabled = False
        Form1.DLStopButton.Enabled = False
        Form1.DLRunningButton.Enabled = False
        Form1.ATButton.Enabled = False
        Form1.ATStartButton.Enabled = False
        Form1.ATStopButton.Enabled = False

        '='=================================================================================
        '= WRITE ALL OF THE INSTRUMENT PARAMETERS (BUT NOT CALIBRATE
        '='=================================================================================
        'NOTE that DP<HILT<=1000
        'NOTE that DP>LOLT>=-1000
        DP = Form1.GetDP
        ' DP is sent first and unscaled. The local DP was read just before, so every scaled write
        ' below uses that same multiplier.
        Form1.WriteRequest("DP", Form1.GetValue("DP"))
        ' With a multiplier of 10, a HILT of 150.5 would be sent as 1505 and a LOLT of -10 as
        ' -100.
        Form1.WriteRequest("HILT", Form1.GetValue("HILT") * DP)
        Form1.WriteRequest("LOLT", Form1.GetValue("LOLT") * DP)
        Form1.WriteRequest("UNIT", Form1.GetValue("UNIT"))
        SV = Form1.GetValue("SV")
        Form1.WriteRequest("SV", Form1.GetValue("SV") * DP) ' Save the SV

        Form1.WriteRequest("PB1", Form1.GetValue("PB1") * DP)
        ' TI and TD are sent unscaled, matching their whole-number "#" format in the saved file.
        Form1.WriteRequest("TI1", Form1.GetValue("TI1"))
        Form1.WriteRequest("TD1", Form1.GetValue("TD1"))
        Form1.WriteRequest("MR1", Form1.GetValue("MR1") * DP)
        Form1.WriteRequest("AR1", Form1.GetValue("AR1") * DP)
        Form1.WriteRequest("ASP1", Form1.GetValue("ASP1") * DP)

        Form1.WriteRequest("PB2", Form1.GetValue("PB2") * DP)
        Form1.WriteRequest("TI2", Form1.GetValue("TI2"))
        Form1.WriteRequest("TD2", Form1.GetValue("TD2"))
        Form1.WriteRequest("MR2", Form1.GetValue("MR2") * DP)
        Form1.WriteRequest("AR2", Form1.GetValue("AR2") * DP)
        Form1.WriteRequest("ASP2", Form1.GetValue("ASP2") * DP)

        Form1.WriteRequest("PB3", Form1.GetValue("PB3") * DP)
        Form1.WriteRequest("TI3", Form1.GetValue("TI3"))
        Form1.WriteRequest("TD3", Form1.GetValue("TD3"))
        Form1.WriteRequest("MR3", Form1.GetValue("MR3") * DP)
        Form1.WriteRequest("AR3", Form1.GetValue("AR3") * DP)
        Form1.WriteRequest("ASP3", Form1.GetValue("ASP3") * DP)

        Form1.WriteRequest("PB4", Form1.GetValue("PB4") * DP)
        Form1.WriteRequest("TI4", Form1.GetValue("TI4"))
        Form1.WriteRequest("TD4", Form1.GetValue("TD4"))
        Form1.WriteRequest("MR4", Form1.GetValue("MR4") * DP)
        Form1.WriteRequest("AR4", Form1.GetValue("AR4") * DP)

        Form1.WriteRequest("TYPE", Form1.GetValue("TYPE")) ' Save the onoff output type
        Form1.WriteRequest("DIR", Form1.GetValue("DIR"))
        Form1.WriteRequest("TUNT", Form1.GetValue("TUNT"))
        Form1.WriteRequest("EROP", Form1.GetValue("EROP"))
        ' These writes use the Form1 names SPOF2 and PVOF2, not the SPOF and PVOF keys used in the
        ' file.
        Form1.WriteRequest("SPOF2", Form1.GetValue("SPOF2") * DP)
        Form1.WriteRequest("PVOF2", Form1.GetValue("PVOF2") * DP)
        Form1.WriteRequest("FILT", Form1.GetValue("FILT") * DP)
        Form1.WriteRequest("ID", Form1.GetValue("ID"))

        Form1.WriteRequest("BAND", Form1.GetValue("BAND") * DP)
        ' RT, ST, SF and LN are sent unscaled; only SP in each group is multiplied.
        Form1.WriteRequest("RT1", Form1.GetValue("RT1"))
        Form1.WriteRequest("SP1", Form1.GetValue("SP1") * DP)
        Form1.WriteRequest("ST1", Form1.GetValue("ST1"))
        Form1.WriteRequest("SF1", Form1.GetValue("SF1"))
        Form1.WriteRequest("LN1", Form1.GetValue("LN1"))

        Form1.WriteRequest("RT2", Form1.GetValue("RT2"))
        Form1.WriteRequest("SP2", Form1.GetValue("SP2") * DP)
        Form1.WriteRequest("ST2", Form1.GetValue("ST2"))
        Form1.WriteRequest("SF2", Form1.GetValue("SF2"))
        Form1.WriteRequest("LN2", Form1.GetValue("LN2"))

        Form1.WriteRequest("RT3", Form1.GetValue("RT3"))
        Form1.WriteRequest("SP3", Form1.GetValue("SP3") * DP)
        Form1.WriteRequest("ST3", Form1.GetValue("ST3"))
        Form1.WriteRequest("SF3", Form1.GetValue("SF3"))
        Form1.WriteRequest("LN3", Form1.GetValue("LN3"))

        Form1.WriteRequest("RT4", Form1.GetValue("RT4"))
        Form1.WriteRequest("SP4", Form1.GetValue("SP4") * DP)
        Form1.WriteRequest("ST4", Form1.GetValue("ST4"))
        Form1.WriteRequest("SF4", Form1.GetValue("SF4"))
        Form1.WriteRequest("LN4", Form1.GetValue("LN4"))

        Form1.WriteRequest("RT5", Form1.GetValue("RT5"))
        Form1.WriteRequest("SP5", Form1.GetValue("SP5") * DP)
        Form1.WriteRequest("ST5", Form1.GetValue("ST5"))
        Form1.WriteRequest("SF5", Form1.GetValue("SF5"))
        Form1.WriteRequest("LN5", Form1.GetValue("LN5"))

        Form1.WriteRequest("RT6", Form1.GetValue("RT6"))
        Form1.WriteRequest("SP6", Form1.GetValue("SP6") * DP)
        Form1.WriteRequest("ST6", Form1.GetValue("ST6"))
        Form1.WriteRequest("SF6", Form1.GetValue("SF6"))
        Form1.WriteRequest("LN6", Form1.GetValue("LN6"))

        Form1.WriteRequest("RT7", Form1.GetValue("RT7"))
        Form1.WriteRequest("SP7", Form1.GetValue("SP7") * DP)
        Form1.WriteRequest("ST7", Form1.GetValue("ST7"))
        Form1.WriteRequest("SF7", Form1.GetValue("SF7"))
        Form1.WriteRequest("LN7", Form1.GetValue("LN7"))

        Form1.WriteRequest("RT8", Form1.GetValue("RT8"))
        Form1.WriteRequest("SP8", Form1.GetValue("SP8") * DP)
        Form1.WriteRequest("ST8", Form1.GetValue("ST8"))
        Form1.WriteRequest("SF8", Form1.GetValue("SF8"))
        Form1.WriteRequest("LN8", Form1.GetValue("LN8"))

        ' LOCK is written after all of the control and ramp/soak values but before the alarm
        ' groups and ENAB.
        Form1.WriteRequest("LOCK", Form1.GetValue("LOCK"))

        Form1.WriteRequest("A1SP", Form1.GetValue("A1SP") * DP)
        Form1.WriteRequest("A1HY", Form1.GetValue("A1HY") * DP)
        Form1.WriteRequest("A1FU", Form1.GetValue("A1FU"))
        Form1.WriteRequest("A1MD", Form1.GetValue("A1MD"))
        Form1.WriteRequest("A1DT", Form1.GetValue("A1DT"))
        Form1.WriteRequest("A1AB", Form1.GetValue("A1AB"))
        Form1.WriteRequest("A1ER", Form1.GetValue("A1ER"))

        Form1.WriteRequest("A2SP", Form1.GetValue("A2SP") * DP)
        Form1.WriteRequest("A2HY", Form1.GetValue("A2HY") * DP)
        Form1.WriteRequest("A2FU", Form1.GetValue("A2FU"))
        Form1.WriteRequest("A2MD", Form1.GetValue("A2MD"))
        Form1.WriteRequest("A2DT", Form1.GetValue("A2DT"))
        Form1.WriteRequest("A2AB", Form1.GetValue("A2AB"))
        Form1.WriteRequest("A2ER", Form1.GetValue("A2ER"))

        ' Enable at the last
        Form1.WriteRequest("ENAB", Form1.GetValue("ENAB"))

        ' Request all parameters to sync with the controller
        Form1.ReadRequest("SV")
        Form1.ReadRequest("DP")
        Form1.ReadRequest("UNIT")
    End Sub
End Class
