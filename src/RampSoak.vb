''' <summary>
''' Edits, displays and stores an eight-step ramp/soak program held in Form1.RampSoakProg, with one
''' grid row and one picture box per step. Edits in the grid and the Function combobox write
''' straight into RampSoakProg. UpdateDisplay then re-reads the whole program, grays every step
''' after the first END, HOLD or endless repeat, repaints all step pictures through DrawPB and
''' refreshes the runtime estimate. CalculateRunTime walks the step functions and repeat counts to
''' total the ramp and soak times, and RunTimeSpan turns that total into a TimeSpan using the TUNT
''' unit. The program moves to and from the controller through Form1's WriteRequest and ReadRequest
''' calls, and to and from a one-line text file.
''' </summary>
Public Class RampSoak
    Public CloneFlag As Integer = 0

    ''' <summary>
    ''' Builds the fixed eight-row grid once. UpdateDisplay later only fills values and colors into
    ''' these rows, so the row count and each row's combobox item order must stay as set here.
    ''' </summary>
    Public Sub New()
        MyBase.New() 'required for form initialization 
        InitializeComponent() 'standard initialization 
        DG.TopLeftHeaderCell.Value = "Step" 'set the name for the upper-left corner of the grid.
        Dim MyComboBoxCell As DataGridViewComboBoxCell
        ' Row R offers NEXT (except in the last row), HOLD, END, then a loop back to each earlier
        ' step 1..R. Row 0 has three items, row 3 has six (NEXT, HOLD, END, loop back to 1, 2, 3),
        ' and row 7 has HOLD, END and loops back to 1..7. ConvertSFToIndex and ConvertIndexToSF
        ' depend on this order, with a one-place shift for row 7 because it lacks NEXT.
        For R As Integer = 0 To 7
            DG.Rows.Add() 'Add the Step's rows
            DG.Rows(R).HeaderCell.Value = (R + 1).ToString 'Set the HeaderCell (far left edge) to the step number. 
            DG.Rows(R).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            DG.Rows(R).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight 'Set the ramp and soak cells to right justify
            DG.Rows(R).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleRight 'Set the ramp and soak cells to right justify

            'Setup up the Function (combobox) columns with their items.
            MyComboBoxCell = CType(DG.Rows(R).Cells(3), DataGridViewComboBoxCell)
            ' The last step has no following step, so it gets no NEXT item.
            If R < 7 Then
                MyComboBoxCell.Items.Add("NEXT")
            End If
            MyComboBoxCell.Items.Add("HOLD")
            MyComboBoxCell.Items.Add("END")
            If R >= 1 Then MyComboBoxCell.Items.Add("Loop back to 1")
            If R >= 2 Then MyComboBoxCell.Items.Add("Loop back to 2")
            If R >= 3 Then MyComboBoxCell.Items.Add("Loop back to 3")
            If R >= 4 Then MyComboBoxCell.Items.Add("Loop back to 4")
            If R >= 5 Then MyComboBoxCell.Items.Add("Loop back to 5")
            If R >= 6 Then MyComboBoxCell.Items.Add("Loop back to 6")
            If R >= 7 Then MyComboBoxCell.Items.Add("Loop back to 7")
            DG.Rows(R).Cells(4).Style.Alignment = DataGridViewContentAlignment.MiddleRight 'Set the repeats cells to right justify
        Next R
        ' The band text is built here from the stored BAND value. tbBand_TextChanged rewrites it
        ' whenever the box text changes.
        Label4.Text = "abs(PV-SV) must be <= " & Format(Form1.GetValue("BAND"), "#0.0") & Chr(176) & vbCrLf & "to advance to next step."
    End Sub

    ''' <summary>
    ''' While a program is running, the transfer buttons, the time-unit choice and the band box are
    ''' disabled for the life of this showing.
    ''' </summary>
    Private Sub RampSoak_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Form1.RampSoaking = True Then
            SaveToControllerButton.Enabled = False
            LoadFromControllerButton.Enabled = False
            SaveToPCButton.Enabled = False
            LoadFromPCButton.Enabled = False

            RBSeconds.Enabled = False
            RBMinutes.Enabled = False
            tbBand.Enabled = False
            Label3.Enabled = False
            Label4.Enabled = False
        End If

        ' The grid is filled from RampSoakProg before the unit radiobuttons are set and before the
        ' runtime is shown.
        UpdateDisplay()

        'Setting the TUNT radiobuttons
        If Form1.GetValue("TUNT") = 34 Then
            RBSeconds.Checked = True
        Else
            RBMinutes.Checked = True
        End If
        ' Label1 is the "changed" marker. It is hidden after the radiobuttons are set, so the load
        ' itself never leaves the form marked as changed.
        Label1.Visible = False

        RunTimeSpan()

    End Sub

    ''' <summary>
    ''' Converts CalculateRunTime's total, which is counted in program time units, into
    ''' Form1.RampSoakEstimatedRunTime and shows it in Label2. A total of -1 marks the program
    ''' endless and stores a zero span. With TUNT 34 the total is seconds. With 35 it is minutes, so
    ''' 90 becomes 5400 seconds, shown as 01:30:00.
    ''' </summary>
    Public Sub RunTimeSpan()
        Dim MyS As String
        Dim SaveTUNT As Integer
        Dim RunTime As Long

        MyS = "Estimated Runtime:"

        RunTime = CalculateRunTime()
        SaveTUNT = Form1.GetValue("TUNT")
        If RunTime = -1 Then
            Label2.Text = MyS & vbCrLf & "Endless"
            Form1.RampSoakIsEndless = True
            Form1.RampSoakEstimatedRunTime = TimeSpan.FromSeconds(0)
        Else
            Form1.RampSoakIsEndless = False

            If SaveTUNT = 34 Then
                Form1.RampSoakEstimatedRunTime = TimeSpan.FromSeconds(RunTime)
            ElseIf SaveTUNT = 35 Then
                Form1.RampSoakEstimatedRunTime = TimeSpan.FromSeconds(RunTime * 60)
            Else
                ' Timer1 is paused while the modal message box is open, so the periodic update
                ' does not run behind it. No new estimate is stored in this branch, so Label2
                ' shows the previous one.
                Form1.Timer1.Enabled = False 'temporarily stop update routine
                MsgBox("Internal program error: RunTimeSpan: Invalid value 1x03." & vbCrLf & _
                       "Please contact Sam")
                Form1.Timer1.Enabled = True
            End If
            Label2.Text = MyS & vbCrLf & Form1.RampSoakEstimatedRunTime.ToString
        End If
    End Sub
    ''' <summary>
    ''' The form is hidden rather than closed, so the instance and its grid stay alive for the next
    ''' showing.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Row 0 is never grayed. After each row, an END (52) or HOLD (53) function turns MyBGC gray
    ''' and clears DenyEditFlag. For rows 1 to 6, a 9999 repeat count on any step that is not NEXT
    ''' (54) does the same. From then on every later row is drawn gray, since nothing in the call
    ''' sets either value back.
    ''' </summary>
    Public Sub UpdateDisplay()
        'This method sets the display from the controller/PC parameter values.
        'Note: the DataGridView column contents are always set as strings and are converted before used in math.
        'Note: the column order is setpoint, ramp, soak, function, repeats
        Dim R As Integer
        Dim MyComboBoxCell As DataGridViewComboBoxCell
        Dim sf As Integer
        Dim Repeats As Integer
        Dim MyBGC As System.Drawing.Color
        Dim DenyEditFlag As Boolean

        ' MyBGC and DenyEditFlag carry the inactive state forward from row to row. DenyEditFlag
        ' False means the rows that follow lie past the program's end.
        MyBGC = Color.White 'The background color for cells starts as white
        DenyEditFlag = True

        'First, assign the values to the form's parameters from the controller's parameter values, but also set the background color if a cell is inactive.
        R = 0
        DG.Rows(R).Cells(0).Value = Format(Form1.RampSoakProg(R).SP, "#0.0")
        DG.Rows(R).Cells(1).Value = Format(Form1.RampSoakProg(R).RT, "0")
        DG.Rows(R).Cells(2).Value = Format(Form1.RampSoakProg(R).ST, "0")
        MyComboBoxCell = CType(DG.Rows(R).Cells(3), DataGridViewComboBoxCell)
        ' The stored code is turned into a combobox item index. For example, SF 51 gives index 3,
        ' which in rows 1 to 6 is "Loop back to 1".
        DG.Rows(R).Cells(3).Value = MyComboBoxCell.Items(ConvertSFToIndex(Form1.RampSoakProg(R).SF))
        DG.Rows(R).Cells(4).Value = Format(Form1.RampSoakProg(R).LN, "0")
        sf = Form1.RampSoakProg(R).SF : Repeats = Form1.RampSoakProg(R).LN
        ' After row 0, only END or HOLD grays the rows below it.
        If sf = 52 Or sf = 53 Then 'change the background to gray in the "inactive" zone.
            MyBGC = Color.LightGray
            DenyEditFlag = False
        End If
        ' The repeats cell only matters on loop-back steps (codes 51 and lower), so for NEXT, HOLD
        ' and END it is gray.
        If sf > 51 Then 'change the background to gray 
            DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
        Else
            DG.Rows(R).Cells(4).Style.BackColor = Color.White
        End If

        R = 1
        ' These cells take the inactive color carried from the rows above. Row 1 is gray only when
        ' row 0 ended the program.
        DG.Rows(R).Cells(0).Value = Format(Form1.RampSoakProg(R).SP, "#0.0") : DG.Rows(R).Cells(0).Style.BackColor = MyBGC
        DG.Rows(R).Cells(1).Value = Format(Form1.RampSoakProg(R).RT, "0") : DG.Rows(R).Cells(1).Style.BackColor = MyBGC
        DG.Rows(R).Cells(2).Value = Format(Form1.RampSoakProg(R).ST, "0") : DG.Rows(R).Cells(2).Style.BackColor = MyBGC
        MyComboBoxCell = CType(DG.Rows(R).Cells(3), DataGridViewComboBoxCell)
        DG.Rows(R).Cells(3).Value = MyComboBoxCell.Items(ConvertSFToIndex(Form1.RampSoakProg(R).SF))
        DG.Rows(R).Cells(4).Value = Format(Form1.RampSoakProg(R).LN, "0") : DG.Rows(R).Cells(4).Style.BackColor = MyBGC

        sf = Form1.RampSoakProg(R).SF : Repeats = Form1.RampSoakProg(R).LN
        'changed if to set background to gray in inactive zone.
        If DenyEditFlag = False Then
            DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
        Else
            If sf > 51 Then 'change the background to gray 
                DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
            Else
                DG.Rows(R).Cells(4).Style.BackColor = Color.White
            End If
        End If
        ' A 9999 repeat count ends the program for later rows unless the step is NEXT. For
        ' example, row 1 with "Loop back to 1" and 9999 repeats grays rows 2 to 7.
        If sf = 52 Or sf = 53 Or Repeats = 9999 Then
            If sf <> 54 Then
                MyBGC = Color.LightGray
                DenyEditFlag = False
            End If
        End If 'change the background to gray in the "inactive" zone

        R = 2
        DG.Rows(R).Cells(0).Value = Format(Form1.RampSoakProg(R).SP, "#0.0") : DG.Rows(R).Cells(0).Style.BackColor = MyBGC
        DG.Rows(R).Cells(1).Value = Format(Form1.RampSoakProg(R).RT, "0") : DG.Rows(R).Cells(1).Style.BackColor = MyBGC
        DG.Rows(R).Cells(2).Value = Format(Form1.RampSoakProg(R).ST, "0") : DG.Rows(R).Cells(2).Style.BackColor = MyBGC
        MyComboBoxCell = CType(DG.Rows(R).Cells(3), DataGridViewComboBoxCell)
        DG.Rows(R).Cells(3).Value = MyComboBoxCell.Items(ConvertSFToIndex(Form1.RampSoakProg(R).SF))
        DG.Rows(R).Cells(4).Value = Format(Form1.RampSoakProg(R).LN, "0") : DG.Rows(R).Cells(4).Style.BackColor = MyBGC

        sf = Form1.RampSoakProg(R).SF : Repeats = Form1.RampSoakProg(R).LN
        'changed if to set background to gray in inactive zone.
        If DenyEditFlag = False Then
            DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
        Else
            If sf > 51 Then 'change the background to gray 
                DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
            Else
                DG.Rows(R).Cells(4).Style.BackColor = Color.White
            End If
        End If
        If sf = 52 Or sf = 53 Or Repeats = 9999 Then
            If sf <> 54 Then
                MyBGC = Color.LightGray
                DenyEditFlag = False
            End If
        End If 'change the background to gray in the "inactive" zone

        R = 3
        ' From this row on, the repeats cell is not first given MyBGC. The test below sets its
        ' color in every case.
        DG.Rows(R).Cells(0).Value = Format(Form1.RampSoakProg(R).SP, "#0.0") : DG.Rows(R).Cells(0).Style.BackColor = MyBGC
        DG.Rows(R).Cells(1).Value = Format(Form1.RampSoakProg(R).RT, "0") : DG.Rows(R).Cells(1).Style.BackColor = MyBGC
        DG.Rows(R).Cells(2).Value = Format(Form1.RampSoakProg(R).ST, "0") : DG.Rows(R).Cells(2).Style.BackColor = MyBGC
        MyComboBoxCell = CType(DG.Rows(R).Cells(3), DataGridViewComboBoxCell)
        DG.Rows(R).Cells(3).Value = MyComboBoxCell.Items(ConvertSFToIndex(Form1.RampSoakProg(R).SF))
        DG.Rows(R).Cells(4).Value = Format(Form1.RampSoakProg(R).LN, "0")

        sf = Form1.RampSoakProg(R).SF : Repeats = Form1.RampSoakProg(R).LN
        'changed if to set background to gray in inactive zone.
        If DenyEditFlag = False Then
            DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
        Else
            If sf > 51 Then 'change the background to gray 
                DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
            Else
                DG.Rows(R).Cells(4).Style.BackColor = Color.White
            End If
        End If
        If sf = 52 Or sf = 53 Or Repeats = 9999 Then
            If sf <> 54 Then
                MyBGC = Color.LightGray
                DenyEditFlag = False
            End If
        End If 'change the background to gray in the "inactive" zone

        R = 4
        DG.Rows(R).Cells(0).Value = Format(Form1.RampSoakProg(R).SP, "#0.0") : DG.Rows(R).Cells(0).Style.BackColor = MyBGC
        DG.Rows(R).Cells(1).Value = Format(Form1.RampSoakProg(R).RT, "0") : DG.Rows(R).Cells(1).Style.BackColor = MyBGC
        DG.Rows(R).Cells(2).Value = Format(Form1.RampSoakProg(R).ST, "0") : DG.Rows(R).Cells(2).Style.BackColor = MyBGC
        MyComboBoxCell = CType(DG.Rows(R).Cells(3), DataGridViewComboBoxCell)
        DG.Rows(R).Cells(3).Value = MyComboBoxCell.Items(ConvertSFToIndex(Form1.RampSoakProg(R).SF))
        DG.Rows(R).Cells(4).Value = Format(Form1.RampSoakProg(R).LN, "0")

        sf = Form1.RampSoakProg(R).SF : Repeats = Form1.RampSoakProg(R).LN
        'changed if to set background to gray in inactive zone.
        If DenyEditFlag = False Then
            DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
        Else
            If sf > 51 Then 'change the background to gray 
                DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
            Else
                DG.Rows(R).Cells(4).Style.BackColor = Color.White
            End If
        End If
        If sf = 52 Or sf = 53 Or Repeats = 9999 Then
            If sf <> 54 Then
                MyBGC = Color.LightGray
                DenyEditFlag = False
            End If
        End If 'change the background to gray in the "inactive" zone

        R = 5
        DG.Rows(R).Cells(0).Value = Format(Form1.RampSoakProg(R).SP, "#0.0") : DG.Rows(R).Cells(0).Style.BackColor = MyBGC
        DG.Rows(R).Cells(1).Value = Format(Form1.RampSoakProg(R).RT, "0") : DG.Rows(R).Cells(1).Style.BackColor = MyBGC
        DG.Rows(R).Cells(2).Value = Format(Form1.RampSoakProg(R).ST, "0") : DG.Rows(R).Cells(2).Style.BackColor = MyBGC
        MyComboBoxCell = CType(DG.Rows(R).Cells(3), DataGridViewComboBoxCell)
        DG.Rows(R).Cells(3).Value = MyComboBoxCell.Items(ConvertSFToIndex(Form1.RampSoakProg(R).SF))
        DG.Rows(R).Cells(4).Value = Format(Form1.RampSoakProg(R).LN, "0")

        sf = Form1.RampSoakProg(R).SF : Repeats = Form1.RampSoakProg(R).LN
        'changed if to set background to gray in inactive zone.
        If DenyEditFlag = False Then
            DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
        Else
            If sf > 51 Then 'change the background to gray 
                DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
            Else
                DG.Rows(R).Cells(4).Style.BackColor = Color.White
            End If
        End If
        If sf = 52 Or sf = 53 Or Repeats = 9999 Then
            If sf <> 54 Then
                MyBGC = Color.LightGray
                DenyEditFlag = False
            End If
        End If 'change the background to gray in the "inactive" zone

        R = 6
        DG.Rows(R).Cells(0).Value = Format(Form1.RampSoakProg(R).SP, "#0.0") : DG.Rows(R).Cells(0).Style.BackColor = MyBGC
        DG.Rows(R).Cells(1).Value = Format(Form1.RampSoakProg(R).RT, "0") : DG.Rows(R).Cells(1).Style.BackColor = MyBGC
        DG.Rows(R).Cells(2).Value = Format(Form1.RampSoakProg(R).ST, "0") : DG.Rows(R).Cells(2).Style.BackColor = MyBGC
        MyComboBoxCell = CType(DG.Rows(R).Cells(3), DataGridViewComboBoxCell)
        DG.Rows(R).Cells(3).Value = MyComboBoxCell.Items(ConvertSFToIndex(Form1.RampSoakProg(R).SF))
        DG.Rows(R).Cells(4).Value = Format(Form1.RampSoakProg(R).LN, "0")

        sf = Form1.RampSoakProg(R).SF : Repeats = Form1.RampSoakProg(R).LN
        'changed if to set background to gray in inactive zone.
        If DenyEditFlag = False Then
            DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
        Else
            If sf > 51 Then 'change the background to gray 
                DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
            Else
                DG.Rows(R).Cells(4).Style.BackColor = Color.White
            End If
        End If
        If sf = 52 Or sf = 53 Or Repeats = 9999 Then
            If sf <> 54 Then
                DenyEditFlag = False
                MyBGC = Color.LightGray
            End If
        End If 'change the background to gray in the "inactive" zone

        R = 7
        DG.Rows(R).Cells(0).Value = Format(Form1.RampSoakProg(R).SP, "#0.0") : DG.Rows(R).Cells(0).Style.BackColor = MyBGC
        DG.Rows(R).Cells(1).Value = Format(Form1.RampSoakProg(R).RT, "0") : DG.Rows(R).Cells(1).Style.BackColor = MyBGC
        DG.Rows(R).Cells(2).Value = Format(Form1.RampSoakProg(R).ST, "0") : DG.Rows(R).Cells(2).Style.BackColor = MyBGC
        MyComboBoxCell = CType(DG.Rows(R).Cells(3), DataGridViewComboBoxCell)
        ' The last row has no NEXT item, so its indexes sit one place lower. Adding 1 to the code
        ' before conversion makes up for that. HOLD (53) becomes 54, giving index 0, which is HOLD
        ' in this row. Loop back to 1 (51) becomes 52, giving index 2, which is "Loop back to 1"
        ' here.
        DG.Rows(R).Cells(3).Value = MyComboBoxCell.Items(ConvertSFToIndex(Form1.RampSoakProg(R).SF + 1))
        DG.Rows(R).Cells(4).Value = Format(Form1.RampSoakProg(R).LN, "0")
        sf = Form1.RampSoakProg(R).SF : Repeats = Form1.RampSoakProg(R).LN
        'changed if to set background to gray in inactive zone.
        If DenyEditFlag = False Then
            DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
        Else
            If sf > 51 Then 'change the background to gray 
                DG.Rows(R).Cells(4).Style.BackColor = Color.LightGray
            Else
                DG.Rows(R).Cells(4).Style.BackColor = Color.White
            End If
        End If

        'Next find where the end-point is so the pb's and buttons can be enabled
        Form1.RampSoakCount = 8 'initial value
        ' RampSoakCount becomes the index of the first step that ends the program by END, HOLD or
        ' a 9999 repeat on a step other than NEXT. DrawPB grays every picture after it.
        For R = 0 To 7
            ' For example, steps 1 and 2 set to NEXT and step 3 set to END give RampSoakCount 2,
            ' so pictures 4 to 8 are drawn gray.
            If (Form1.RampSoakProg(R).SF = 52) Or (Form1.RampSoakProg(R).SF = 53) Then
                Form1.RampSoakCount = R
                Exit For
            End If
            If Form1.RampSoakProg(R).LN = 9999 And Form1.RampSoakProg(R).SF <> 54 Then
                Form1.RampSoakCount = R
                Exit For
            End If
        Next R
        ' When no ending step is found, the count is set to the last index, 7, and Label13 is
        ' shown.
        If Form1.RampSoakCount = 8 Then
            Label13.Visible = True
            Form1.RampSoakCount = 7
        Else
            Label13.Visible = False
        End If

        ' Refresh makes each picture box repaint through its Paint handler, so DrawPB sees the new
        ' RampSoakCount and program values.
        pb1.Refresh() : pb2.Refresh() : pb3.Refresh() : pb4.Refresh() : pb5.Refresh() : pb6.Refresh() : pb7.Refresh() : pb8.Refresh()
        ' Recomputes the estimate after the display is rebuilt, so Label2 matches the current
        ' program.
        DisplayEstimatedRuntime()
        Label2.Visible = True

    End Sub

    ''' <summary>
    ''' Entering a cell also selects it, so the highlighted cell follows the current cell.
    ''' </summary>
    Private Sub DG_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellEnter
        Dim RowNumber As Integer
        Dim ColNumber As Integer

        RowNumber = e.RowIndex : ColNumber = e.ColumnIndex
        DG.Rows(RowNumber).Cells(ColNumber).Selected = True
    End Sub

    ''' <summary>
    ''' Copies an edited cell back into RampSoakProg, using the row index as the step index, then
    ''' marks the program changed and rebuilds the display. Negative indexes come from header cells
    ''' and are ignored.
    ''' </summary>
    Private Sub DG_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellValueChanged
        Dim MyValue As Integer
        MyValue = 0

        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub

        Dim MyText As String
        ' Val reads the leading number of the text, so "12.5" gives 12.5 and text that does not
        ' start with a number gives 0.
        MyText = DG.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

        Select Case e.ColumnIndex
            Case 0
                Dim MySP As Double
                MySP = Val(MyText)
                Form1.RampSoakProg(e.RowIndex).SP = MySP
                Exit Select
            Case 1
                ' Val returns a Double, and storing it in an Integer rounds it, so "7.6" becomes
                ' 8.
                MyValue = Val(MyText)
                If MyValue < 0 Then MyValue = -MyValue 'Always positive and no fraction
                Form1.RampSoakProg(e.RowIndex).RT = MyValue
                RunTimeSpan()
                Exit Select
            Case 2
                MyValue = Val(MyText)
                If MyValue < 0 Then MyValue = -MyValue 'Always positive and no fraction
                Form1.RampSoakProg(e.RowIndex).ST = MyValue
                RunTimeSpan()
                Exit Select
            Case 3
                ' Function changes are stored by ComboBox_SelectedIndexChanged, so nothing is
                ' stored here.
                Exit Select
            Case 4
                MyValue = Val(MyText)
                If MyValue < 0 Then MyValue = -MyValue
                ' Repeats are kept in 1..9999. "-3" becomes 3, "0" becomes 1, and "12000" becomes
                ' 9999, the value UpdateDisplay and CalculateRunTime treat as an endless loop.
                If MyValue = 0 Then MyValue = 1
                If MyValue > 9999 Then MyValue = 9999 'limit value to 9999 (9999 or more is an endless loop)
                Form1.RampSoakProg(e.RowIndex).LN = MyValue
                RunTimeSpan()
                Exit Select
        End Select
        If Form1.RampSoaking = False Then SaveToControllerButton.Enabled = True 'Don't let new values be uploaded if running            

        Label1.Visible = True ' Say that the parameters "has changed"
        ' UpdateDisplay re-reads all rows, so the graying and the step pictures follow the edit.
        UpdateDisplay()
    End Sub

    ''' <summary>
    ''' The grid can reuse the same editing combobox, so the handler is removed before it is added.
    ''' Without the removal, each edit would attach another copy and the step function would be
    ''' stored once per copy.
    ''' </summary>
    Private Sub DG_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DG.EditingControlShowing
        ' Hook the selection change of the Function column's combobox.
        If DG.CurrentCell.ColumnIndex = 3 Then
            Dim MyComboBox As ComboBox = CType(e.Control, ComboBox)
            If MyComboBox IsNot Nothing Then
                RemoveHandler MyComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
                AddHandler MyComboBox.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the step from the current row and converts the chosen item index into a step function
    ''' code in RampSoakProg. The whole display and the estimate are then rebuilt.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Store the selected step function for the current row.

        Dim MyComboBox As ComboBox = CType(sender, ComboBox)
        Dim MyRow As DataGridViewRow
        Dim StepNumber As Integer

        MyRow = DG.CurrentRow
        ' The header cell holds the 1-based step text set in the constructor, so "3" gives index
        ' 2.
        StepNumber = Val(MyRow.HeaderCell.Value) - 1
        ' The last row lacks NEXT, so its item index is shifted by one before conversion. HOLD at
        ' index 0 becomes 1, which maps to code 53.
        If StepNumber = 7 Then
            Form1.RampSoakProg(StepNumber).SF = ConvertIndexToSF(MyComboBox.SelectedIndex + 1)
        Else
            Form1.RampSoakProg(StepNumber).SF = ConvertIndexToSF(MyComboBox.SelectedIndex)
        End If
        UpdateDisplay()
        RunTimeSpan()
    End Sub
    ''' <summary>
    ''' Maps a combobox item index to its step function code: 0 is NEXT (54), 1 is HOLD (53), 2 is
    ''' END (52), and 3 to 10 give 51 down to 44. Any other index matches no case and returns the
    ''' Integer default 0.
    ''' </summary>
    Public Function ConvertIndexToSF(ByRef MyIndex As Integer) As Integer
        Select Case MyIndex
            Case 0 : Return 54
            Case 1 : Return 53
            Case 2 : Return 52
            Case 3 : Return 51
            Case 4 : Return 50
            Case 5 : Return 49
            Case 6 : Return 48
            Case 7 : Return 47
            Case 8 : Return 46
            Case 9 : Return 45
            Case 10 : Return 44
        End Select
    End Function

    ''' <summary>
    ''' This is the inverse of ConvertIndexToSF. A code outside 44..54 returns 0, which selects the
    ''' first item: NEXT in rows 0 to 6, or HOLD in the last row once its +1 shift is applied.
    ''' </summary>
    Public Function ConvertSFToIndex(ByVal MySF) As Integer
        Select Case MySF
            Case 54 : Return 0
            Case 53 : Return 1
            Case 52 : Return 2
            Case 51 : Return 3
            Case 50 : Return 4
            Case 49 : Return 5
            Case 48 : Return 6
            Case 47 : Return 7
            Case 46 : Return 8
            Case 45 : Return 9
            Case 44 : Return 10
        End Select
    End Function

    '==========================================================SaveToControllerButton_Click
    Private Sub SaveToControllerButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToControllerButton.Click
        ' Queues a write for every step's five parameters, plus BAND and TUNT, then a read
        ' request, and then disables the form's controls.
        Dim SaveTBAND As Double
        'Save response values to controller
        Form1.WriteRequest("SP1", CInt(Form1.RampSoakProg(0).SP * 10)) : Form1.WriteRequest("RT1", Form1.RampSoakProg(0).RT) : Form1.WriteRequest("ST1", Form1.RampSoakProg(0).ST)
        Form1.WriteRequest("SF1", Form1.RampSoakProg(0).SF) : Form1.WriteRequest("LN1", Form1.RampSoakProg(0).LN)

        Form1.WriteRequest("SP2", CInt(Form1.RampSoakProg(1).SP * 10)) : Form1.WriteRequest("RT2", Form1.RampSoakProg(1).RT) : Form1.WriteRequest("ST2", Form1.RampSoakProg(1).ST)
        Form1.WriteRequest("SF2", Form1.RampSoakProg(1).SF) : Form1.WriteRequest("LN2", Form1.RampSoakProg(1).LN)

        Form1.WriteRequest("SP3", CInt(Form1.RampSoakProg(2).SP * 10)) : Form1.WriteRequest("RT3", Form1.RampSoakProg(2).RT) : Form1.WriteRequest("ST3", Form1.RampSoakProg(2).ST)
        Form1.WriteRequest("SF3", Form1.RampSoakProg(2).SF) : Form1.WriteRequest("LN3", Form1.RampSoakProg(2).LN)

        Form1.WriteRequest("SP4", CInt(Form1.RampSoakProg(3).SP * 10)) : Form1.WriteRequest("RT4", Form1.RampSoakProg(3).RT) : Form1.WriteRequest("ST4", Form1.RampSoakProg(3).ST)
        Form1.WriteRequest("SF4", Form1.RampSoakProg(3).SF) : Form1.WriteRequest("LN4", Form1.RampSoakProg(3).LN)

        Form1.WriteRequest("SP5", CInt(Form1.RampSoakProg(4).SP * 10)) : Form1.WriteRequest("RT5", Form1.RampSoakProg(4).RT) : Form1.WriteRequest("ST5", Form1.RampSoakProg(4).ST)
        Form1.WriteRequest("SF5", Form1.RampSoakProg(4).SF) : Form1.WriteRequest("LN5", Form1.RampSoakProg(4).LN)

        Form1.WriteRequest("SP6", CInt(Form1.RampSoakProg(5).SP * 10)) : Form1.WriteRequest("RT6", Form1.RampSoakProg(5).RT) : Form1.WriteRequest("ST6", Form1.RampSoakProg(5).ST)
        Form1.WriteRequest("SF6", Form1.RampSoakProg(5).SF) : Form1.WriteRequest("LN6", Form1.RampSoakProg(5).LN)

        Form1.WriteRequest("SP7", CInt(Form1.RampSoakProg(6).SP * 10)) : Form1.WriteRequest("RT7", Form1.RampSoakProg(6).RT) : Form1.WriteRequest("ST7", Form1.RampSoakProg(6).ST)
        Form1.WriteRequest("SF7", Form1.RampSoakProg(6).SF) : Form1.WriteRequest("LN7", Form1.RampSoakProg(6).LN)

        Form1.WriteRequest("SP8", CInt(Form1.RampSoakProg(7).SP * 10)) : Form1.WriteRequest("RT8", Form1.RampSoakProg(7).RT) : Form1.WriteRequest("ST8", Form1.RampSoakProg(7).ST)
        Form1.WriteRequest("SF8", Form1.RampSoakProg(7).SF) : Form1.WriteRequest("LN8", Form1.RampSoakProg(7).LN)
        ' BAND is also sent in tenths, so a band of 2.5 goes out as 25.
        Form1.WriteRequest("BAND", CInt(Form1.GetValue("BAND") * 10))

        Form1.WriteRequest("TUNT", CInt(Form1.GetValue("TUNT"))) 'save both the band and TUNT
        SaveTBAND = Form1.GetValue("BAND")

        'Must Read back from controller because some of the values may have been modified when the 
        'parameters were written to the controller.
        Form1.ReadRequest("RAMPSOAKSAVEDONE")

        ' Disables every transfer and edit control, including OK. Nothing in this method turns
        ' them back on.
        OKButton.Enabled = False
        SaveToPCButton.Enabled = False
        LoadFromPCButton.Enabled = False
        SaveToControllerButton.Enabled = False
        LoadFromControllerButton.Enabled = False
        RBSeconds.Enabled = False
        RBMinutes.Enabled = False
        Label1.Visible = False
        tbBand.Enabled = False
        Label3.Enabled = False
        Label4.Enabled = False

        Dim ms As Integer
        Dim UnitText As String
        ' The runtime is recomputed from the local program, not from any read-back values. With
        ' TUNT 35 the minute total is turned into seconds, so 12 becomes 720.
        ms = CalculateRunTime()
        UnitText = " seconds"
        If ms >= 0 Then
            Form1.RampSoakEstimatedRunTime = TimeSpan.FromSeconds(If(Form1.GetValue("TUNT") = 35, ms * 60, ms))
            Form1.RampSoakIsEndless = False
        Else
            ' A -1 result means endless, and RunTimeSpan then sets the endless label and the zero
            ' estimate.
            Form1.RampSoakIsEndless = True
            RunTimeSpan()
        End If
    End Sub

    ''' <summary>
    ''' Queues reads of all forty step parameters, then BAND and TUNT, then RAMPSOAKREADDONE last.
    ''' The grid is not refreshed here; only the controls are disabled.
    ''' </summary>
    Private Sub LoadFromControllerButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadFromControllerButton.Click
        Dim s1 As String
        Dim i As Integer

        For i = 1 To 8
            ' Str puts a leading space before positive numbers, so Trim is needed to build names
            ' like "SP1" rather than "SP 1".
            s1 = Trim(Str(i))
            Form1.ReadRequest("SP" & s1)
            Form1.ReadRequest("RT" & s1)
            Form1.ReadRequest("ST" & s1)
            Form1.ReadRequest("SF" & s1)
            Form1.ReadRequest("LN" & s1)
        Next i

        Form1.ReadRequest("BAND")
        Form1.ReadRequest("TUNT")
        Form1.ReadRequest("RAMPSOAKREADDONE")

        OKButton.Enabled = False
        SaveToPCButton.Enabled = False
        LoadFromPCButton.Enabled = False
        SaveToControllerButton.Enabled = False
        LoadFromControllerButton.Enabled = False
        RBSeconds.Enabled = False
        RBMinutes.Enabled = False
        Label1.Visible = False
        tbBand.Enabled = False
        Label3.Enabled = False
        Label4.Enabled = False

    End Sub

    ''' <summary>
    ''' Writes the whole program as one line. The line starts with three spaces. Each step then adds
    ''' its set point, ramp, soak, function and repeats separated by spaces, followed by nine tabs.
    ''' The band and time unit come last. LoadFromPCButton_Click reads this layout back by splitting
    ''' on tabs and spaces.
    ''' </summary>
    Private Sub SaveToPCButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToPCButton.Click
        Dim FileName As String 'local file name where the program will be stored.
        Dim MyV As Integer
        Dim sfd As New SaveFileDialog 'Create a save file window
        Dim i As Integer

        sfd.Filter = "TellaNor Ramp-Soak Files(*.srp)|*.srp" 'Only show TellaNor files
        sfd.Title = "Save a TellaNor Ramp-Soak File"
        MyV = sfd.ShowDialog() 'Show the Save file dialog box
        FileName = sfd.FileName 'set filename to the filename entered in the file dialog
        ' ShowDialog's result 1 is DialogResult.OK, so a cancelled dialog writes nothing.
        If FileName <> "" And MyV = 1 Then
            Using sw As New IO.StreamWriter(FileName)
                sw.Write("   ")

                For i = 0 To 7
                    ' The "#" formats print nothing for zero, so a zero ramp leaves an empty field
                    ' between two spaces. The loader's Split keeps empty fields and Val of an
                    ' empty string is 0, so the value comes back as 0. "#.0" writes a zero set
                    ' point as ".0".
                    sw.Write(Format(Form1.RampSoakProg(i).SP, "#.0"))
                    sw.Write(" ")
                    sw.Write(Format(Form1.RampSoakProg(i).RT, "#"))
                    sw.Write(" ")
                    sw.Write(Format(Form1.RampSoakProg(i).ST, "#"))
                    sw.Write(" ")
                    sw.Write(Format(Form1.RampSoakProg(i).SF, "#"))
                    sw.Write(" ")
                    sw.Write(Format(Form1.RampSoakProg(i).LN, "#"))
                    sw.Write(" ")
                    ' The tabs close this step's group. The loader takes each group as the text up
                    ' to the next tab.
                    sw.Write(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
                Next i
                sw.Write(" ")
                sw.Write(Format(Form1.GetValue("BAND"), "#.0"))
                sw.Write(" " & Format(Form1.GetValue("TUNT"), "#"))

            End Using
            MsgBox("Ramp/Soak program file save complete.", vbOKOnly, "TellaNor - Save to File")
        End If

    End Sub

    ''' <summary>
    ''' Reads only the first line of the chosen file and parses it as nine groups: eight steps, then
    ''' band and unit. For each group it skips tabs and spaces from loc, splits the rest on tabs and
    ''' takes the first piece. It splits that piece on single spaces into fields, then moves loc
    ''' forward by the piece's length.
    ''' </summary>
    Private Sub LoadFromPCButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadFromPCButton.Click

        Dim FileName As String 'local file name of the program to load.
        Dim MyV As Integer
        Dim TextLine As String
        Dim ofd As New OpenFileDialog 'Create a file-selection window
        Dim TotalString, TSplit() As String
        Dim ReadString As String = ""
        Dim SubString As String = ""

        ofd.Filter = "TellaNor Ramp-Soak Files(*.srp)|*.srp" 'Only show TellaNor files
        ofd.Title = "Load a TellaNor Ramp-Soak File"
        MyV = ofd.ShowDialog() 'Show the Open file dialog box
        FileName = ofd.FileName 'set filename to the filename entered in the file dialog
        If FileName <> "" And MyV = 1 Then
            Using sr As New IO.StreamReader(FileName)
                TextLine = sr.ReadLine() 'First line contains controller settings

                Dim loc As Integer
                Dim TotalArray() As String

                loc = 0 : SubString = ""
                ' For example, with "   25.0 10 20 54 1 " followed by tabs, loc moves to 3 and the
                ' first piece is "25.0 10 20 54 1 ". Its fields give SP 25, RT 10, ST 20, SF 54
                ' and LN 1.
                Do While (TextLine.Substring(loc, 1) = Chr(9)) Or (TextLine.Substring(loc, 1) = " ")
                    loc = loc + 1
                Loop

                TotalString = TextLine.Substring(loc)
                TotalArray = TotalString.Split(Chr(9))
                TSplit = Split(TotalArray(0), " ")

                ' Each value goes through Form1.SetValue and is read back with GetValue, so
                ' RampSoakProg holds whatever Form1 stores for that parameter.
                Form1.SetValue("SP1", Val(TSplit(0))) : Form1.RampSoakProg(0).SP = Form1.GetValue("SP1")
                Form1.SetValue("RT1", Val(TSplit(1))) : Form1.RampSoakProg(0).RT = Form1.GetValue("RT1")
                Form1.SetValue("ST1", Val(TSplit(2))) : Form1.RampSoakProg(0).ST = Form1.GetValue("ST1")
                Form1.SetValue("SF1", Val(TSplit(3))) : Form1.RampSoakProg(0).SF = Form1.GetValue("SF1")
                Form1.SetValue("LN1", Val(TSplit(4))) : Form1.RampSoakProg(0).LN = Form1.GetValue("LN1")
                ' Moving loc by the piece's length lands it on the tabs that follow, which the
                ' next loop skips.
                loc = loc + TotalArray(0).Length

                Do While (TextLine.Substring(loc, 1) = Chr(9)) Or (TextLine.Substring(loc, 1) = " ")
                    loc = loc + 1
                Loop

                TotalString = TextLine.Substring(loc)
                TotalArray = TotalString.Split(Chr(9))
                TSplit = Split(TotalArray(0), " ")

                Form1.SetValue("SP2", Val(TSplit(0))) : Form1.RampSoakProg(1).SP = Form1.GetValue("SP2")
                Form1.SetValue("RT2", Val(TSplit(1))) : Form1.RampSoakProg(1).RT = Form1.GetValue("RT2")
                Form1.SetValue("ST2", Val(TSplit(2))) : Form1.RampSoakProg(1).ST = Form1.GetValue("ST2")
                Form1.SetValue("SF2", Val(TSplit(3))) : Form1.RampSoakProg(1).SF = Form1.GetValue("SF2")
                Form1.SetValue("LN2", Val(TSplit(4))) : Form1.RampSoakProg(1).LN = Form1.GetValue("LN2")
                loc = loc + TotalArray(0).Length

                Do While (TextLine.Substring(loc, 1) = Chr(9)) Or (TextLine.Substring(loc, 1) = " ")
                    loc = loc + 1
                Loop

                TotalString = TextLine.Substring(loc)
                TotalArray = TotalString.Split(Chr(9))
                TSplit = Split(TotalArray(0), " ")

                Form1.SetValue("SP3", Val(TSplit(0))) : Form1.RampSoakProg(2).SP = Form1.GetValue("SP3")
                Form1.SetValue("RT3", Val(TSplit(1))) : Form1.RampSoakProg(2).RT = Form1.GetValue("RT3")
                Form1.SetValue("ST3", Val(TSplit(2))) : Form1.RampSoakProg(2).ST = Form1.GetValue("ST3")
                Form1.SetValue("SF3", Val(TSplit(3))) : Form1.RampSoakProg(2).SF = Form1.GetValue("SF3")
                Form1.SetValue("LN3", Val(TSplit(4))) : Form1.RampSoakProg(2).LN = Form1.GetValue("LN3")
                loc = loc + TotalArray(0).Length

                Do While (TextLine.Substring(loc, 1) = Chr(9)) Or (TextLine.Substring(loc, 1) = " ")
                    loc = loc + 1
                Loop

                TotalString = TextLine.Substring(loc)
                TotalArray = TotalString.Split(Chr(9))
                TSplit = Split(TotalArray(0), " ")

                Form1.SetValue("SP4", Val(TSplit(0))) : Form1.RampSoakProg(3).SP = Form1.GetValue("SP4")
                Form1.SetValue("RT4", Val(TSplit(1))) : Form1.RampSoakProg(3).RT = Form1.GetValue("RT4")
                Form1.SetValue("ST4", Val(TSplit(2))) : Form1.RampSoakProg(3).ST = Form1.GetValue("ST4")
                Form1.SetValue("SF4", Val(TSplit(3))) : Form1.RampSoakProg(3).SF = Form1.GetValue("SF4")
                Form1.SetValue("LN4", Val(TSplit(4))) : Form1.RampSoakProg(3).LN = Form1.GetValue("LN4")
                loc = loc + TotalArray(0).Length

                Do While (TextLine.Substring(loc, 1) = Chr(9)) Or (TextLine.Substring(loc, 1) = " ")
                    loc = loc + 1
                Loop

                TotalString = TextLine.Substring(loc)
                TotalArray = TotalString.Split(Chr(9))
                TSplit = Split(TotalArray(0), " ")

                Form1.SetValue("SP5", Val(TSplit(0))) : Form1.RampSoakProg(4).SP = Form1.GetValue("SP5")
                Form1.SetValue("RT5", Val(TSplit(1))) : Form1.RampSoakProg(4).RT = Form1.GetValue("RT5")
                Form1.SetValue("ST5", Val(TSplit(2))) : Form1.RampSoakProg(4).ST = Form1.GetValue("ST5")
                Form1.SetValue("SF5", Val(TSplit(3))) : Form1.RampSoakProg(4).SF = Form1.GetValue("SF5")
                Form1.SetValue("LN5", Val(TSplit(4))) : Form1.RampSoakProg(4).LN = Form1.GetValue("LN5")
                loc = loc + TotalArray(0).Length

                Do While (TextLine.Substring(loc, 1) = Chr(9)) Or (TextLine.Substring(loc, 1) = " ")
                    loc = loc + 1
                Loop

                TotalString = TextLine.Substring(loc)
                TotalArray = TotalString.Split(Chr(9))
                TSplit = Split(TotalArray(0), " ")

                Form1.SetValue("SP6", Val(TSplit(0))) : Form1.RampSoakProg(5).SP = Form1.GetValue("SP6")
                Form1.SetValue("RT6", Val(TSplit(1))) : Form1.RampSoakProg(5).RT = Form1.GetValue("RT6")
                Form1.SetValue("ST6", Val(TSplit(2))) : Form1.RampSoakProg(5).ST = Form1.GetValue("ST6")
                Form1.SetValue("SF6", Val(TSplit(3))) : Form1.RampSoakProg(5).SF = Form1.GetValue("SF6")
                Form1.SetValue("LN6", Val(TSplit(4))) : Form1.RampSoakProg(5).LN = Form1.GetValue("LN6")
                loc = loc + TotalArray(0).Length

                Do While (TextLine.Substring(loc, 1) = Chr(9)) Or (TextLine.Substring(loc, 1) = " ")
                    loc = loc + 1
                Loop

                TotalString = TextLine.Substring(loc)
                TotalArray = TotalString.Split(Chr(9))
                TSplit = Split(TotalArray(0), " ")

                Form1.SetValue("SP7", Val(TSplit(0))) : Form1.RampSoakProg(6).SP = Form1.GetValue("SP7")
                Form1.SetValue("RT7", Val(TSplit(1))) : Form1.RampSoakProg(6).RT = Form1.GetValue("RT7")
                Form1.SetValue("ST7", Val(TSplit(2))) : Form1.RampSoakProg(6).ST = Form1.GetValue("ST7")
                Form1.SetValue("SF7", Val(TSplit(3))) : Form1.RampSoakProg(6).SF = Form1.GetValue("SF7")
                Form1.SetValue("LN7", Val(TSplit(4))) : Form1.RampSoakProg(6).LN = Form1.GetValue("LN7")
                loc = loc + TotalArray(0).Length

                Do While (TextLine.Substring(loc, 1) = Chr(9)) Or (TextLine.Substring(loc, 1) = " ")
                    loc = loc + 1
                Loop

                TotalString = TextLine.Substring(loc)
                TotalArray = TotalString.Split(Chr(9))
                TSplit = Split(TotalArray(0), " ")

                Form1.SetValue("SP8", Val(TSplit(0))) : Form1.RampSoakProg(7).SP = Form1.GetValue("SP8")
                Form1.SetValue("RT8", Val(TSplit(1))) : Form1.RampSoakProg(7).RT = Form1.GetValue("RT8")
                Form1.SetValue("ST8", Val(TSplit(2))) : Form1.RampSoakProg(7).ST = Form1.GetValue("ST8")
                Form1.SetValue("SF8", Val(TSplit(3))) : Form1.RampSoakProg(7).SF = Form1.GetValue("SF8")
                Form1.SetValue("LN8", Val(TSplit(4))) : Form1.RampSoakProg(7).LN = Form1.GetValue("LN8")
                loc = loc + TotalArray(0).Length

                Do While (TextLine.Substring(loc, 1) = Chr(9)) Or (TextLine.Substring(loc, 1) = " ")
                    loc = loc + 1
                Loop

                TotalString = TextLine.Substring(loc)
                TotalArray = TotalString.Split(Chr(9))
                TSplit = Split(TotalArray(0), " ")

                ' The last group holds the band and, when present, the time unit. A file with only
                ' the band leaves TUNT as it was.
                Form1.SetValue("BAND", Val(TSplit(0))) : tbBand.Text = Format(Form1.GetValue("BAND"), "#0.0") 'assign from the file
                If TSplit.Count > 1 Then
                    Form1.SetValue("TUNT", Val(TSplit(1))) 'assign from the file
                    ReadString = "Seconds"
                    If Val(TSplit(1)) = 35 Then ReadString = "Minutes"
                End If
            End Using

            MsgBox("Ramp/Soak program file read complete.", vbOKOnly, "TellaNor - Load from File")
        End If

        ' Runs whether or not a file was loaded, so the grid and pictures are rebuilt from
        ' RampSoakProg either way.
        UpdateDisplay()

    End Sub

    ''' <summary>
    ''' Switches TUNT between 34 and 35 on the controller, queues a read-back of TUNT, rebuilds the
    ''' display and sets RSTuntFlag. The unit radiobuttons are disabled here.
    ''' </summary>
    Private Sub TimeUnitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'Toggle the Time unit value for RS program
        Dim MyT As Integer

        MyT = Form1.GetValue("TUNT")
        If MyT = 34 Then
            Form1.WriteRequest("TUNT", 35)
        Else
            Form1.WriteRequest("TUNT", 34)
        End If
        RBSeconds.Enabled = False
        RBMinutes.Enabled = False
        Form1.ReadRequest("TUNT")
        UpdateDisplay()
        Form1.RSTuntFlag = True 'this signals that the form should re-display.
    End Sub

    ''' <summary>
    ''' Paints one step's picture. It draws a ramp from the previous set point across the left half
    ''' and a soak line at this step's set point across the right half, plus time labels and green
    ''' progress while running. Blue loop-back lines are added last.
    ''' </summary>
    Public Sub DrawPB(ByVal Index As Integer, ByVal g As Graphics)
        Dim Flag As Boolean 'Only used to set the temporary color.
        Dim width, height As Integer
        Dim SizeString As System.Drawing.SizeF
        Dim i As Integer
        Dim TempVal, Slope As Double
        Dim TempY, TempY2 As Integer
        Dim LowSP, HiSP As Double
        Dim MyText, Ramp As String
        Dim ends As Integer
        Dim MyFont As Font
        Dim MyY, MyWidth As Integer
        Dim RepStr As String
        Dim LoopStr As String
        Dim LoopEnd As Integer
        Dim MyStep As Integer

        'The crude approach to setting up the parameters.
        width = g.ClipBounds.Width - 1 : height = g.ClipBounds.Height - 1
        LowSP = 0 : HiSP = 0
        i = 0 : TempVal = 0
        Slope = 0 : TempY = 0 : TempY2 = 0
        MyText = ""
        ' ends starts as RampSoakCount for the background test and is reused below as a seconds
        ' factor and as a count.
        ends = Form1.RampSoakCount : MyFont = New Font("Arial", 8)
        MyY = 0 : MyWidth = 0 : RepStr = "" : LoopStr = "" : LoopEnd = 0
        MyStep = 0

        Dim Temp As Integer
        ' WKERNO is read once, and the progress drawing below compares it against per-step values.
        Temp = Form1.GetValue("WKERNO")
        Flag = False
        ' Steps up to and including RampSoakCount are drawn white; later ones are gray.
        If Index <= ends Then
            g.FillRectangle(Brushes.White, 0, 0, width, height)
        Else
            g.FillRectangle(Brushes.LightGray, 0, 0, width, height)
        End If

        'Need to scale the setpoints and plot them
        LowSP = Form1.GetValue("SV") 'start with the current setpoint
        HiSP = LowSP


        For i = 0 To 7
            TempVal = Form1.RampSoakProg(i).SP
            If LowSP > TempVal Then LowSP = TempVal
            If HiSP < TempVal Then HiSP = TempVal
        Next i

        ' Maps set points onto the picture with 20 pixels spare at top and bottom, higher values
        ' higher up. Example: height 72, LowSP 20 and HiSP 120 give Slope -0.32, so 120 draws at y
        ' 20 and 20 at y 52. A program whose set points all equal SV gets Slope 0: flat lines.
        Slope = -(height - 20 - 20) / (HiSP - LowSP) 'reverses Y-axis so 100 is at the top. Leave a 20-pixel offset at the top and bottom for scaling.
        ' Equal limits give no usable ratio. Slope 0 places every point at height - 20.
        If HiSP = LowSP Then Slope = 0

        'First, left-hand side.
        If Index > 0 Then
            ' The ramp starts at the previous step's set point, or at the current SV for step 0.
            TempY = (Form1.RampSoakProg(Index - 1).SP - LowSP) * Slope + height - 20
        Else
            TempVal = Form1.GetValue("SV")
            TempY = (TempVal - LowSP) * Slope + height - 20
        End If
        'plot point on the right-hand side.
        TempY2 = (Form1.RampSoakProg(Index).SP - LowSP) * Slope + height - 20

        'Draw the step lines
        g.DrawLine(Pens.Black, 0, TempY, CInt(width / 2), TempY2)
        g.DrawLine(Pens.Black, 0, TempY + 1, CInt(width / 2), TempY2 + 1) 'second line so cross isn't seen.          
        g.DrawLine(Pens.Black, CInt(width / 2), TempY2, width, TempY2) 'plot point on the right-hand side.
        g.DrawLine(Pens.Black, CInt(width / 2), TempY2 + 1, width, TempY2 + 1) 'second line so cross isn't seen.

        'Draw setpoint text
        If Form1.GetValue("UNIT") = 28 Then
            MyText = Chr(176) & "C"
        Else
            MyText = Chr(176) & "F"
        End If
        MyText = Trim(Str(Form1.RampSoakProg(Index).SP)) & MyText
        ' When the soak line lies lower on screen than the ramp start, the text goes above the
        ' line; otherwise it goes just below it.
        If TempY2 > TempY Then
            g.DrawString(MyText, MyFont, Brushes.Black, width / 2, TempY2 - MyFont.Height)
        Else
            g.DrawString(MyText, MyFont, Brushes.Black, width / 2, TempY2 + 1)
        End If

        'Draw time unit startup information.
        Dim HLine As Integer
        Dim VLine As Integer
        ' The gray layout lines mark the ramp half and the soak half along the bottom, with small
        ' ticks at the start, middle and end.
        HLine = height - MyFont.Height / 2
        VLine = width / 2
        g.DrawLine(Pens.LightGray, 0, HLine, width, HLine) 'layout middle line
        g.DrawLine(Pens.LightGray, VLine, TempY2, VLine, height) 'layout middle line
        g.DrawLine(Pens.LightGray, 0, HLine, 2, HLine - 4) 'layout ramp time triangle #1
        g.DrawLine(Pens.LightGray, VLine - 2, HLine + 4, VLine + 2, HLine - 4) 'layout ramp time triangle #2
        g.DrawLine(Pens.LightGray, width - 2, HLine + 4, width, HLine) 'layout soak time triangle
        'Draw ramp/soak text
        Ramp = "s"
        ' TUNT 35 labels the times with "m" and any other value with "s".
        If Form1.GetValue("TUNT") = 35 Then Ramp = "m"
        HLine = height - MyFont.Height
        MyText = Trim(Str(Form1.RampSoakProg(Index).RT)) & Ramp 'Add seconds or minutes to text
        SizeString = g.MeasureString(MyText, MyFont)
        ' Ramp time is centered under the left half at width/4, and soak time under the right half
        ' at 3/4 of the width.
        g.DrawString(MyText, MyFont, Brushes.Black, width / 4 - SizeString.Width / 2, HLine)
        MyText = Trim(Str(Form1.RampSoakProg(Index).ST)) & Ramp
        SizeString = g.MeasureString(MyText, MyFont)
        g.DrawString(MyText, MyFont, Brushes.Black, 0.75 * width - SizeString.Width / 2, HLine)

        'Next, add in current position indicator
        If Form1.RampSoaking Then
            Select Case Temp
                Case 1280, 1312, 1344, 1376, 1408, 1440, 1472, 1504
                    If (Index = 0) And (Temp = 1280) Then Flag = True
                    If (Index = 1) And (Temp = 1312) Then Flag = True
                    If (Index = 2) And (Temp = 1344) Then Flag = True
                    If (Index = 3) And (Temp = 1376) Then Flag = True
                    If (Index = 4) And (Temp = 1408) Then Flag = True
                    If (Index = 5) And (Temp = 1440) Then Flag = True
                    If (Index = 6) And (Temp = 1472) Then Flag = True
                    If (Index = 7) And (Temp = 1504) Then Flag = True
                    If Flag Then
                        ' The ramp time is converted to seconds, and the green part covers
                        ' WKERNOCount of those seconds across the left half. For example, width
                        ' 100 and a 2-minute ramp give 120 s; WKERNOCount 30 gives MyY = 50 / 120
                        ' * 30 = 12.5, which is stored as 12.
                        If Form1.GetValue("TUNT") = 35 Then ends = 60 Else ends = 1
                        MyWidth = Form1.RampSoakProg(Index).RT * ends
                        MyY = 0
                        If MyWidth > 0 Then
                            MyY = width / 2 / MyWidth * Form1.WKERNOCount
                        End If
                        ' Clipping to the first MyY pixels draws only that part of the green ramp.
                        ' The clip is then widened again so later drawing is not cut off.
                        g.Clip = New Region(New Rectangle(0, 0, MyY, height)) 'So we freeze the drawing at this position.
                        g.DrawLine(Pens.Green, 0, TempY - 1, CInt(width / 2), TempY2 - 1) 'second line so cross isn't seen.
                        g.DrawLine(Pens.LightGreen, 0, TempY, CInt(width / 2), TempY2)
                        g.DrawLine(Pens.Green, 0, TempY + 1, CInt(width / 2), TempY2 + 1) 'second line.   
                        g.Clip = New Region(New Rectangle(0, 0, width + 1, height + 1))
                    End If
                Case 1296, 1328, 1360, 1392, 1424, 1456, 1488, 1520
                    If (Index = 0) And (Temp = 1296) Then Flag = True
                    If (Index = 1) And (Temp = 1328) Then Flag = True
                    If (Index = 2) And (Temp = 1360) Then Flag = True
                    If (Index = 3) And (Temp = 1392) Then Flag = True
                    If (Index = 4) And (Temp = 1424) Then Flag = True
                    If (Index = 5) And (Temp = 1456) Then Flag = True
                    If (Index = 6) And (Temp = 1488) Then Flag = True
                    If (Index = 7) And (Temp = 1520) Then Flag = True
                    If Flag Then
                        g.DrawLine(Pens.Green, 0, TempY - 1, CInt(width / 2), TempY2 - 1) 'second line so cross isn't seen.
                        g.DrawLine(Pens.LightGreen, 0, TempY, CInt(width / 2), TempY2)
                        g.DrawLine(Pens.Green, 0, TempY + 1, CInt(width / 2), TempY2 + 1) 'second line.
                        ' The soak part grows the same way, as WKERNOCount over the soak seconds,
                        ' along the right half from the middle.
                        MyWidth = Form1.RampSoakProg(Index).ST
                        If Form1.GetValue("TUNT") = 35 Then MyWidth = MyWidth * 60
                        MyY = 0
                        If MyWidth > 0 Then
                            ends = Form1.WKERNOCount
                            MyY = width / 2 / MyWidth * ends
                        End If
                        g.DrawLine(Pens.Green, CInt(width / 2), TempY2 - 1, CInt(width / 2) + MyY, TempY2 - 1) 'So we freeze the drawing at this position.
                        g.DrawLine(Pens.LightGreen, CInt(width / 2), TempY2, CInt(width / 2) + MyY, TempY2)
                        g.DrawLine(Pens.Green, CInt(width / 2), TempY2 + 1, CInt(width / 2) + MyY, TempY2 + 1) 'So we freeze the drawing at this position.
                    End If
            End Select
            ' A WKERNO value above this step's second-group value draws both halves of the step
            ' green.
            Flag = False
            If Index = 0 And Temp > 1296 Then Flag = True
            If Index = 1 And Temp > 1328 Then Flag = True
            If Index = 2 And Temp > 1360 Then Flag = True
            If Index = 3 And Temp > 1392 Then Flag = True
            If Index = 4 And Temp > 1424 Then Flag = True
            If Index = 5 And Temp > 1456 Then Flag = True
            If Index = 6 And Temp > 1488 Then Flag = True
            If Index = 7 And Temp > 1520 Then Flag = True
            If Flag Then
                g.DrawLine(Pens.Green, 0, TempY - 1, CInt(width / 2), TempY2 - 1) 'second line so cross isn't seen.
                g.DrawLine(Pens.LightGreen, 0, TempY, CInt(width / 2), TempY2)
                g.DrawLine(Pens.Green, 0, TempY + 1, CInt(width / 2), TempY2 + 1) 'second line.
                g.DrawLine(Pens.Green, CInt(width / 2), TempY2 - 1, width, TempY2 - 1) 'second line so cross isn't seen.
                g.DrawLine(Pens.LightGreen, CInt(width / 2), TempY2, width, TempY2)
                g.DrawLine(Pens.Green, CInt(width / 2), TempY2 + 1, width, TempY2 + 1) 'second line.
            End If
        End If

        'Next is at the end of things so the repeats don't mess up anything else
        RepStr = ""
        LoopStr = ""
        LoopEnd = 0
        ' Repeat texts are built only for loop-back steps (codes 51 and lower). For these, TempY
        ' is set again: to the previous step's ramp start, or to 1 for step 0.
        If Form1.RampSoakProg(Index).SF <= 51 Then
            If Index = 0 Then
                TempY = 1
            Else
                TempY = (Form1.RampSoakProg(Index - 1).SP - LowSP) * Slope + height - 20
            End If
            RepStr = "Repeat " & Str(Form1.RampSoakProg(Index).LN) & "x"
            LoopStr = "On Repeat #" & Str(Form1.RampSoakProg(Index).ActiveLoopCount) & " of" & Str(Form1.RampSoakProg(Index).LN)
        End If
        ' Looks for a step, before the first END or HOLD, that loops back to this one (code 51 -
        ' Index, e.g. 49 for Index 2). If one is found, a blue arrow runs along the top at y 2 +
        ' 2*Index and down the left edge to TempY.
        For i = 1 To 7
            MyStep = 51 - Index 'The loop-back value that returns to this step.
            If (Form1.RampSoakProg(i).SF = 52) Or (Form1.RampSoakProg(i).SF = 53) Then Exit For
            If Form1.RampSoakProg(i).SF = MyStep Then
                g.DrawLine(Pens.Blue, width, 2 + 2 * Index, 10, 2 + 2 * Index)
                g.DrawLine(Pens.Blue, 10, 2 + 2 * Index, 2, 10 + 2 * Index)
                g.DrawLine(Pens.Blue, 2, 10 + 2 * Index, 2, TempY)
                g.DrawLine(Pens.Blue, 2, TempY, 4, TempY - 8)
                g.DrawLine(Pens.Blue, 4, TempY - 8, 2, TempY - 6)
                Exit For
            End If
        Next i

        ' On the looping step itself, a blue line climbs the right edge from the soak line to the
        ' top row at y 2*LoopEnd and runs left across the picture. It is labelled with the repeat
        ' count.
        LoopEnd = SFtoLoop(Form1.RampSoakProg(Index).SF)
        If LoopEnd > 0 Then
            g.DrawLine(Pens.Blue, width - 2, TempY2, width - 2, 2 * LoopEnd + 8)
            g.DrawLine(Pens.Blue, width - 2, 2 * LoopEnd + 8, width - 10, 2 * LoopEnd)
            g.DrawLine(Pens.Blue, width - 10, 2 * LoopEnd, 0, 2 * LoopEnd)

            Dim MyFont8 As New Font("Arial", 6)
            ' While running, once the step's ActiveLoopCount is nonzero, the label shows the
            ' current repeat instead of only the total.
            If Form1.RampSoaking Then
                If Form1.RampSoakProg(Index).ActiveLoopCount = 0 Then
                    g.DrawString(RepStr, MyFont8, Brushes.Blue, 2, 2 * LoopEnd)
                Else
                    g.DrawString(LoopStr, MyFont8, Brushes.Blue, 2, 2 * LoopEnd)
                End If
            Else
                g.DrawString(RepStr, MyFont8, Brushes.Blue, 2, 2 * LoopEnd)
            End If
            MyFont8.Dispose()

        End If

        ' Pictures between a loop's target and its loop-back step carry the loop's top line
        ' across. For example, step 5 (Index 4) looping back to step 2 gives LoopEnd 2, so the
        ' pictures at Index 2 and 3 draw a line at y 4. Index 1 gets the arrow from the block
        ' above, and Index 4 draws its own line.
        If Index > 0 Then
            For i = Index To 6
                LoopEnd = SFtoLoop(Form1.RampSoakProg(i + 1).SF)
                If (LoopEnd > 0) AndAlso (LoopEnd <= Index) Then
                    g.DrawLine(Pens.Blue, 0, 2 * LoopEnd, width, 2 * LoopEnd)
                End If
            Next i
        End If
        ' The outline is drawn last, so it sits over everything else in the picture.
        g.DrawRectangle(Pens.Black, 0, 0, width, height)
        MyFont.Dispose()
    End Sub

    ''' <summary>
    ''' Each picture box paints its own step: pb1 is step index 0, and so on through pb8 at index 7.
    ''' </summary>
    Private Sub pb1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb1.Paint
        DrawPB(0, e.Graphics)
    End Sub
    Private Sub pb2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb2.Paint
        DrawPB(1, e.Graphics)
    End Sub
    Private Sub pb3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb3.Paint
        DrawPB(2, e.Graphics)
    End Sub
    Private Sub pb4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb4.Paint
        DrawPB(3, e.Graphics)
    End Sub
    Private Sub pb5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb5.Paint
        DrawPB(4, e.Graphics)
    End Sub
    Private Sub pb6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb6.Paint
        DrawPB(5, e.Graphics)
    End Sub
    Private Sub pb7_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb7.Paint
        DrawPB(6, e.Graphics)
    End Sub
    Private Sub pb8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb8.Paint
        DrawPB(7, e.Graphics)
    End Sub

    ''' <summary>
    ''' Turns a loop-back code into the 1-based step it returns to: 51 gives 1, down to 45 giving 7.
    ''' NEXT, HOLD, END and any other code give 0, which callers read as "no loop".
    ''' </summary>
    Private Function SFtoLoop(ByVal SF As Integer) As Integer
        Select Case SF
            Case 51 : Return 1
            Case 50 : Return 2
            Case 49 : Return 3
            Case 48 : Return 4
            Case 47 : Return 5
            Case 46 : Return 6
            Case 45 : Return 7
            Case Else : Return 0
        End Select

    End Function

    ''' <summary>
    ''' Simulates the program step by step and sums each visit's ramp plus soak time, in program
    ''' units. It first finds EndStep, then returns -1 for endless repeats or for a later loop that
    ''' jumps inside an earlier loop's body. Only then does it walk k from step 0.
    ''' </summary>
    Public Function CalculateRunTime() As Integer
        'Estimates the runtime in the program's time units for all step programs.
        'Returns -1 if the program is endless.
        Dim i, k, MyLoop, EarlierSS, LaterSS As Integer
        Dim EndStep As Integer
        Dim FoundInner As Boolean
        Dim MyLoopVal As Integer
        Dim MyRunTime As Integer
        Dim j As Integer

        i = 0 'standard loop variable for a number of loops.
        EndStep = 0
        'Find the last step: an END or HOLD step ends the search, an endless repeat ends the calculation.
        For i = 0 To 7
            ' For example, steps 0 and 1 set to NEXT and step 2 set to HOLD give EndStep 2. A
            ' loop-back step with 9999 repeats before that returns -1 at once; a NEXT step with
            ' 9999 repeats does not.
            If (Form1.RampSoakProg(i).SF = 52) Or (Form1.RampSoakProg(i).SF = 53) Then
                EndStep = i
                Exit For
            End If
            EndStep = i
            If Form1.RampSoakProg(i).SF <= 51 AndAlso Form1.RampSoakProg(i).LN = 9999 Then
                EndStep = i
                Form1.RampSoakIsEndless = True
                Return -1
            End If
        Next i

        MyLoopVal = -1 'Initial value - all positive values are the number of repeats.
        FoundInner = False
        MyRunTime = -1
        MyLoopVal = SFtoLoop(Form1.RampSoakProg(i).SF)
        If MyLoopVal = 0 Then MyRunTime = MyLoopVal

        ' For example, suppose step index 3 loops back to step 2 (EarlierSS 2) and step index 5
        ' loops back to step 3 (LaterSS 3). Since 3 > 2 and 3 <= 3, the later loop jumps into the
        ' earlier loop's body, and -1 is returned.
        For i = 1 To EndStep - 1
            'Find the START of each LOOP, then look forward and if a later loop jumps back
            'between the start and end of this loop, the program is endless.
            If Form1.RampSoakProg(i).SF <= 51 Then
                EarlierSS = SFtoLoop(Form1.RampSoakProg(i).SF) 'Computes the loop value
                MyLoop = i 'Sets the top of the loop value.
                For k = i + 1 To EndStep
                    If Form1.RampSoakProg(k).SF <= 51 Then
                        LaterSS = SFtoLoop(Form1.RampSoakProg(k).SF)
                        If (LaterSS > EarlierSS) And (LaterSS <= MyLoop) Then Return -1 'found a value between the start and end of the loop
                    End If
                Next k
            End If
        Next i

        'Now calculate the runtime with conditional statement that states after a complete cycle, the loop counter is reset to zero.
        j = 0 : Dim StepTotalTime As Integer : StepTotalTime = 0 : Dim LoopCount As Integer = -1 : Dim LoopIndex As Integer = 0
        ' LoopCount is the simulation's per-step repeat counter. It is cleared here so counts from
        ' a previous call don't carry over.
        For k = 0 To 7
            Form1.RampSoakProg(k).LoopCount = 0
        Next k
        k = 0
        Do
            ' Every visit to a step adds its RT + ST to j, including visits made when a loop jumps
            ' back.
            StepTotalTime = Form1.RampSoakProg(k).RT + Form1.RampSoakProg(k).ST
            j = j + StepTotalTime : LoopIndex = LoopIndex + 1 'adds up the total time for this step program and increments the loop index
            ' NEXT, HOLD and END simply move to the following step. A k past EndStep ends the
            ' walk.
            If Form1.RampSoakProg(k).SF > 51 Then k = k + 1 : Continue Do

            ' A loop step runs its block LN + 1 times in all. For example: step 0 has RT 10, ST
            ' 20, NEXT; step 1 has RT 5, ST 5, loop back to 1 with LN 2; step 2 is END with zero
            ' times. The visits 0,1,0,1,0,1,2 give 30+10+30+10+30+10+0 = 120.
            If Form1.RampSoakProg(k).LoopCount >= Form1.RampSoakProg(k).LN Then
                'if at end of the loop, reset and keep going with the next step
                Form1.RampSoakProg(k).LoopCount = 0 : k = k + 1 'reset loop counter
            Else 'Otherwise add to the loop count and repeat the loop.
                Form1.RampSoakProg(k).LoopCount += 1
                ' SFtoLoop gives a 1-based step, so subtracting 1 turns it into the index to jump
                ' to.
                k = SFtoLoop(Form1.RampSoakProg(k).SF) - 1
            End If
        Loop While k <= EndStep
        Form1.RampSoakIsEndless = False

        Return j
    End Function

    ''' <summary>
    ''' Subtracts the time elapsed since RampSoakStartTime from RSControllerEstimate. The estimate
    ''' is multiplied by 60 unless RampSoakTimeUnit is 1. For example, an estimate of 90 in minute
    ''' units is 5400 s, and 1000 s elapsed leaves 4400 s (01:13:20). The result turns negative once
    ''' the run outlasts the estimate.
    ''' </summary>
    Public Function TimeRemaining() As TimeSpan
        'Simply calculates the remaining runtime = SV.runtime - (now - start).
        'First, keep the current time
        Dim LocalRunTime As TimeSpan
        Dim MySpan As TimeSpan
        Dim CurrentTime As DateTime = Now
        MySpan = CurrentTime.Subtract(Form1.RampSoakStartTime) 'Do the subtraction.

        ' RSControllerEstimate holds the unit total as its seconds count, so the unit factor is
        ' applied here.
        If Form1.RampSoakTimeUnit = 1 Then 'seconds
            LocalRunTime = TimeSpan.FromSeconds(Form1.RSControllerEstimate.TotalSeconds)
        Else
            LocalRunTime = TimeSpan.FromSeconds(Form1.RSControllerEstimate.TotalSeconds * 60)
        End If

        Return LocalRunTime.Subtract(MySpan)
    End Function
    ''' <summary>
    ''' Returns the span last stored by RunTimeSpan or SaveToControllerButton_Click.
    ''' </summary>
    Public Function EstimatedRuntime() As TimeSpan
        Return Form1.RampSoakEstimatedRunTime
    End Function

    ''' <summary>
    ''' For example, 1 day 2 h 3 min 4 s gives "01.02:03:04", and 2 h 3 min 4 s gives "02:03:04".
    ''' </summary>
    Public Function TimeDisplay(ByVal MyTS As TimeSpan) As String
        Dim Outstr As String = ""

        'MyTS is the Timespan value formatted according to its values.
        'Refer to http://msdn.microsoft.com/en-us/library/txafckwd.aspx
        'or search for "standard timespan format string".
        'The days are only displayed once the time reaches one day.
        If MyTS.TotalDays >= 1 Then
            Outstr = MyTS.ToString("dd\.hh\:mm\:ss") 'add numbers of days to the string.
        Else
            Outstr = MyTS.ToString("hh\:mm\:ss")
        End If
        Return Outstr
    End Function

    ''' <summary>
    ''' Runs on every text change. A negative value is shown in red until LostFocus makes it
    ''' positive.
    ''' </summary>
    Private Sub tbBand_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBand.TextChanged
        Dim b8 As String
        Dim b As Double

        b8 = tbBand.Text
        b = Val(b8)
        If b < 0 Then
            tbBand.ForeColor = Color.Red
        Else
            tbBand.ForeColor = Color.Black
        End If
        ' Text set by the program is formatted at once; what the user types is left as it is.
        If Not tbBand.Focused Then tbBand.Text = Format(b, "#0.0")
        ' The label uses the absolute value, so "-2.5" shows 2.5.
        Label4.Text = "|PV-SV| must be <= " & Format(Math.Abs(b), "#0.0") & Chr(176) & vbCrLf & "to advance to next step."


    End Sub

    Private Sub tbBand_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBand.Leave

    End Sub

    ''' <summary>
    ''' Commits the band. The text is made positive and formatted to one decimal, so "-7" becomes
    ''' "7.0", and the value of that text is stored as BAND. The controller receives it only when
    ''' SaveToControllerButton_Click writes BAND.
    ''' </summary>
    Private Sub tbBand_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBand.LostFocus

        Dim b8 As String
        Dim b As Double

        b8 = tbBand.Text
        b = Val(b8)
        tbBand.ForeColor = Color.Black
        If b < 0 Then b = Math.Abs(b)
        tbBand.Text = Format(b, "#0.0")
        Form1.SetValue("BAND", Val(tbBand.Text))
    End Sub

    ''' <summary>
    ''' Changes only the stored TUNT, which reaches the controller on the next save. Label1 marks
    ''' the program as changed, and the estimate is recomputed in the new unit.
    ''' </summary>
    Private Sub RBMinutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBMinutes.Click
        Form1.SetValue("TUNT", 35)
        Label1.Visible = True
        RunTimeSpan()
    End Sub


    ''' <summary>
    ''' Same as RBMinutes_Click but with 34, so the same program total is read as seconds.
    ''' </summary>
    Private Sub RBSeconds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBSeconds.Click
        Form1.SetValue("TUNT", 34)
        Label1.Visible = True
        RunTimeSpan()
    End Sub

    ''' <summary>
    ''' Recalculates and shows the estimate through RunTimeSpan.
    ''' </summary>
    Public Sub DisplayEstimatedRuntime()
        'This triggers when parameter change should begin the calculation of the estimated runtime.
        Dim CT As Integer
        CT = Form1.GetValue("TUNT")
        RunTimeSpan()
    End Sub
    ''' <summary>
    ''' Stores CalculateRunTime's total as RSControllerEstimate, passing the unit total straight to
    ''' FromSeconds, and copies it to RSProgramEstimate. It then sets the text of Form1's running
    ''' button. A negative total sets the endless and unknown flags instead.
    ''' </summary>
    Public Sub CalculateRSConstants()
        Dim MyRunTime As Integer
        MyRunTime = CalculateRunTime()
        If MyRunTime >= 0 Then
            Form1.RSControllerEstimate = TimeSpan.FromSeconds(MyRunTime)
            Form1.RSProgramEstimate = Form1.RSControllerEstimate
            If Form1.RampSoaking Then
                Form1.RSRunningButton.Text = "Count down..."
            Else
                Dim CT As Integer
                Dim MyTS As TimeSpan
                Dim MySec As Integer
                Dim OutText As String
                CT = Form1.GetValue("TUNT")
                OutText = "Est.Runtime: "
                ' With TUNT 34, the stored estimate is rounded to whole seconds through the
                ' Integer MySec. With 35, it is shown as stored.
                MySec = EstimatedRuntime().TotalSeconds
                MyTS = TimeSpan.FromSeconds(MySec)
                If CT = 34 Then OutText = OutText & MyTS.ToString
                If CT = 35 Then OutText = OutText & EstimatedRuntime().ToString
                Form1.RSRunningButton.Text = OutText
            End If
        Else
            Form1.RampSoakIsEndless = True
            Form1.RampSoakIsUnknown = True
        End If

    End Sub
End Class
