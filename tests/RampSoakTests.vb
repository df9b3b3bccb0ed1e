Imports System.Drawing
Imports System.IO

''' <summary>The ramp/soak window, its transfers, the run on the controller, and the rules they rest on.</summary>
Public Class RampSoakTests

    ''' <summary>Sets step Index (0 to 7) through the grid; the step function is set as the combobox handler does.</summary>
    Private Sub SetStep(ByVal Index As Integer, ByVal SP As String, ByVal RT As String, ByVal ST As String, ByVal SF As Integer, ByVal LN As String)
        ' Column 3 is skipped; the step function goes straight into RampSoakProg(Index).SF, so the
        ' grid's combobox cell is never written.
        Dim Grid = Forms.RampSoak.DG
        Grid.Rows(Index).Cells(0).Value = SP
        Grid.Rows(Index).Cells(1).Value = RT
        Grid.Rows(Index).Cells(2).Value = ST
        Forms.Form1.RampSoakProg(Index).SF = SF
        Grid.Rows(Index).Cells(4).Value = LN
    End Sub

    Private Sub OpenRampSoak()
        FreshlyConnected()
        OnUi(Sub() Forms.Form1.RSButton.PerformClick())
        ' The grid is only edited once the window is shown and the main window has no request in
        ' flight.
        WaitFor(Function() Forms.RampSoak.Visible And Forms.Form1.Q_Count = 0)
    End Sub

    <Fact>
    Public Sub TheGridIsSavedToAndLoadedFromTheController()
        OpenRampSoak()
        OnUi(Sub()
                 SetStep(0, "40.5", "5", "3", 54, "1")
                 SetStep(1, "35", "2", "2", 52, "1")
                 Assert.True(Forms.RampSoak.SaveToControllerButton.Enabled)
                 ' Step 0 gives 5 + 3 = 8 seconds and step 1 gives 2 + 2 = 4, so the label shows a
                 ' total of 00:00:12.
                 Assert.Contains("00:00:12", Forms.RampSoak.Label2.Text)
                 Forms.RampSoak.RBMinutes.PerformClick()
                 Forms.RampSoak.SaveToControllerButton.PerformClick()
                 ' With minutes chosen, the same 12 units are read as minutes: 12 × 60 = 720
                 ' seconds.
                 Assert.Equal(720.0, Forms.Form1.RampSoakEstimatedRunTime.TotalSeconds)
             End Sub)
        Assert.Contains("Save to controller complete.", Answer())
        ' Each step takes five registers in the order RT, SP, ST, SF, LN. Step 0 starts at &H37,
        ' and SP 40.5 is stored as 405, one implied decimal.
        Assert.Equal({5, 405, 3, 54, 1}, Enumerable.Range(&H37, 5).Select(Function(a) Register(a)))
        ' Step 1 starts five registers later, at &H3C, so 35 becomes 350.
        Assert.Equal({2, 350, 2, 52}, Enumerable.Range(&H3C, 4).Select(Function(a) Register(a)))
        ' FreshlyConnected set &H2E to 34, so the save itself must have written the 35 read here.
        Assert.Equal(35, Register(&H2E))
        OnUi(Sub()
                 Forms.RampSoak.tbBand.Focus()
                 ' A lone minus sign is kept while typing, so a negative value can still be
                 ' entered.
                 Forms.RampSoak.tbBand.Text = "-"
                 Assert.Equal("-", Forms.RampSoak.tbBand.Text)
                 Forms.RampSoak.tbBand.Text = "-12"
                 Assert.Equal(Color.Red, Forms.RampSoak.tbBand.ForeColor)
                 ' Moving focus away turns the red -12 into the text 12.0.
                 Forms.RampSoak.DG.Focus()
                 Assert.Equal("12.0", Forms.RampSoak.tbBand.Text)
             End Sub)
        ' &H3D is step 1's SP register (&H3C + 1), so 777 must come back as 77.7.
        SetRegister(&H3D, 777)
        ' &H3B is step 0's LN register (&H37 + 4).
        SetRegister(&H3B, 3)
        OnUi(Sub() Forms.RampSoak.LoadFromControllerButton.PerformClick())
        Answer()
        OnUi(Sub()
                 Assert.Equal(77.7, Forms.Form1.RampSoakProg(1).SP)
                 Assert.Equal("77.7", Forms.RampSoak.DG.Rows(1).Cells(0).Value)
                 Assert.Equal(3, Forms.Form1.RampSoakProg(0).LN)
                 Assert.True(Forms.RampSoak.OKButton.Enabled)
                 Forms.RampSoak.OKButton.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub TheProgramIsSavedToAndLoadedFromAPcFile()
        ' A fresh name for each run, so no earlier file is read back by mistake.
        Dim Program As String = TempPath(".srp")
        OpenRampSoak()
        OnUi(Sub()
                 SetStep(0, "60", "10", "20", 54, "1")
                 SetStep(1, "20", "5", "5", 51, "2")
                 SetStep(2, "30", "1", "1", 52, "1")
             End Sub)
        ' Post is used because the save opens a modal file dialog; ChooseFile then answers it from
        ' the test thread.
        Post(Sub() Forms.RampSoak.SaveToPCButton.PerformClick())
        ChooseFile(Program)
        Assert.Contains("save complete", Answer())
        ' The first step's SP is right-aligned to seven characters with one decimal. The fields
        ' are separated by single spaces with a trailing space, and nine tabs come before the next
        ' step.
        Assert.StartsWith("   60.0 10 20 54 1 " & StrDup(9, vbTab) & "20.0 5 5 51 2 ", File.ReadAllText(Program))
        OnUi(Sub()
                 ' These values overwrite the grid, so the checks below can only pass if the load
                 ' restores the file's values.
                 SetStep(0, "1", "1", "1", 52, "1")
                 SetStep(1, "1", "1", "1", 52, "1")
             End Sub)
        Post(Sub() Forms.RampSoak.LoadFromPCButton.PerformClick())
        ChooseFile(Program)
        Assert.Contains("read complete", Answer())
        OnUi(Sub()
                 Dim Prog = Forms.Form1.RampSoakProg
                 Assert.Equal({60.0, 10, 20, 54, 1}, {Prog(0).SP, Prog(0).RT, Prog(0).ST, Prog(0).SF, Prog(0).LN})
                 Assert.Equal({20.0, 5, 5, 51, 2}, {Prog(1).SP, Prog(1).RT, Prog(1).ST, Prog(1).SF, Prog(1).LN})
                 ' After the load the grid is refilled from the program, with SP shown to one
                 ' decimal.
                 Assert.Equal("60.0", Forms.RampSoak.DG.Rows(0).Cells(0).Value)
                 Forms.RampSoak.OKButton.PerformClick()
             End Sub)
        ' The temporary file is left behind if an assertion above fails.
        File.Delete(Program)
    End Sub

    <Fact>
    Public Sub StartRunsTheProgramOnTheControllerFollowsItsStepsAndStops()
        OpenRampSoak()
        OnUi(Sub()
                 ' Short times keep the whole run within the 30-second waits below; step 1 has
                 ' function 51 with LN 1.
                 SetStep(0, "26", "2", "1", 54, "1")
                 SetStep(1, "27", "1", "1", 51, "1")
                 SetStep(2, "25", "1", "1", 52, "1")
                 Forms.RampSoak.SaveToControllerButton.PerformClick()
             End Sub)
        Answer()
        OnUi(Sub()
                 Forms.RampSoak.OKButton.PerformClick()
                 Forms.Form1.RSStartButton.PerformClick()
             End Sub)
        WaitFor(Function() Forms.Form1.RampSoaking)
        ' FreshlyConnected set &H2 to 0, so the 5 read here was written by the start.
        Assert.Equal(5, Register(&H2))
        OnUi(Sub() Assert.True(Forms.Form1.RSStopButton.Enabled And Not Forms.Form1.RSStartButton.Enabled))
        WaitFor(Function() Forms.Form1.RSRunningButton.Text.StartsWith("Time Remaining: "))
        ' The run must pass step 1's loop once before it ends by itself.
        WaitFor(Function() Forms.Form1.RampSoakProg(1).ActiveLoopCount = 1, 30)
        WaitFor(Function() Not Forms.Form1.RampSoaking, 30)
        Assert.Equal(0, Register(&H1003))
        OnUi(Sub() Assert.True(Forms.Form1.RSStartButton.Enabled And Not Forms.Form1.RSStopButton.Enabled And Forms.Form1.DegCFButton.Enabled))

        OnUi(Sub()
                 Forms.Form1.RSButton.PerformClick()
                 Forms.Form1.RSStartButton.PerformClick()
             End Sub)
        WaitFor(Function() Forms.Form1.RampSoaking)
        ' A report of 4096 opens a modal message box, so it is posted rather than invoked, and
        ' Answer reads and closes the box.
        Post(Sub() Forms.Form1.ProcessDataAvailable("WKERNO", 4096))
        Assert.Equal("PDA: WKERNO: Sensor input is open.", Answer())
        OnUi(Sub()
                 ' A following report of 0 leaves Enable on and Disable off.
                 Forms.Form1.ProcessDataAvailable("WKERNO", 0)
                 Assert.True(Forms.Form1.EnableButton.Enabled And Not Forms.Form1.DisableButton.Enabled)
             End Sub)
        WaitFor(Function() Forms.Form1.Q_Count = 0)
        ' After the sensor error, &H2 goes back to 0, unlike the 4 written by a stop.
        Assert.Equal(0, Register(&H2))

        OnUi(Sub() Forms.Form1.RSStartButton.PerformClick())
        WaitFor(Function() Forms.Form1.RampSoaking)
        ' The band box is locked while a run is active and unlocked again once it stops.
        OnUi(Sub() Assert.False(Forms.RampSoak.tbBand.Enabled))
        OnUi(Sub() Forms.Form1.RSStopButton.PerformClick())
        WaitFor(Function() Not Forms.Form1.RampSoaking And Forms.Form1.Q_Count = 0)
        Assert.Equal(4, Register(&H2))
        Assert.Equal(0, Register(&H1003))
        OnUi(Sub() Assert.True(Forms.RampSoak.tbBand.Enabled))
    End Sub

    ''' <summary>The rows of column X that DrawPB paints black for step Index on a 160 x 100 picture, inside its frame.</summary>
    Private Function StepLineRows(ByVal Index As Integer, ByVal X As Integer) As Integer()
        ' The bitmap is 160 x 100 and the clip covers all of it.
        Dim Picture As New Bitmap(160, 100)
        Using g As Graphics = Graphics.FromImage(Picture)
            g.SetClip(New Rectangle(0, 0, 160, 100))
            Forms.RampSoak.DrawPB(Index, g)
        End Using
        ' Only rows 1 to 97 are scanned, so the frame rows are not counted. A pixel counts when
        ' all three channels are below 60.
        Return Enumerable.Range(1, 97).Where(Function(y) Picture.GetPixel(X, y).R < 60 And Picture.GetPixel(X, y).G < 60 And Picture.GetPixel(X, y).B < 60).ToArray()
    End Function

    <Fact>
    Public Sub StepPicturesScaleOverAllEightStepsAndDrawAFlatProgramFlat()
        MainWindow()
        OnUi(Sub()
                 Dim Main = Forms.Form1
                 ' SV and every step's SP equal 25 with function 54, so each step must draw flat
                 ' at rows 79 and 80 at both edges.
                 Main.SetValue("SV", 25)
                 For i = 0 To 7
                     Main.RampSoakProg(i).SP = 25
                     Main.RampSoakProg(i).SF = 54
                 Next
                 For i = 0 To 7
                     Assert.Equal({79, 80}, StepLineRows(i, 5))
                     Assert.Equal({79, 80}, StepLineRows(i, 155))
                 Next
                 Main.SetValue("SV", 20)
                 ' Step 0 at 100 is the highest SP of all eight steps (the others run from 30 to
                 ' 60). Its right end lands at rows 20 and 21, so the scale covers all steps, not
                 ' just step 0.
                 Main.RampSoakProg(0).SP = 100
                 For i = 1 To 7
                     Main.RampSoakProg(i).SP = 25 + 5 * i
                 Next
                 Assert.Equal({20, 21}, StepLineRows(0, 155))
             End Sub)
    End Sub

    <Fact>
    Public Sub RunTimeCountsLoopsAndFindsEndlessPrograms()
        MainWindow()
        OnUi(Sub()
                 Dim Prog = Forms.Form1.RampSoakProg
                 Dim Steps = Sub(Values As Integer()())
                                 For i = 0 To 7
                                     ' Steps past the given ones are filled with {0, 0, 52, 1},
                                     ' which add no time.
                                     Dim v = If(i < Values.Length, Values(i), {0, 0, 52, 1})
                                     Prog(i).RT = v(0) : Prog(i).ST = v(1) : Prog(i).SF = v(2) : Prog(i).LN = v(3)
                                 Next
                             End Sub
                 Steps({({5, 10, 54, 1}), ({2, 3, 52, 1})})
                 ' (5 + 10) + (2 + 3) = 20 seconds.
                 Assert.Equal(20, Forms.RampSoak.CalculateRunTime())
                 Forms.Form1.SetValue("TUNT", 34)
                 Forms.RampSoak.RunTimeSpan()
                 Forms.RampSoak.CalculateRSConstants()
                 ' With TUNT 34, the 20 seconds show as 00:00:20 on the running button.
                 Assert.Equal("Est.Runtime: 00:00:20", Forms.Form1.RSRunningButton.Text)
                 Steps({({5, 10, 54, 1}), ({2, 3, 51, 2}), ({4, 0, 52, 1})})
                 ' With LN 2, steps 0 and 1 are counted three times: 3 × 20 = 60. Step 2 adds 4 +
                 ' 0, giving 64.
                 Assert.Equal(64, Forms.RampSoak.CalculateRunTime())
                 Steps({({5, 10, 54, 1}), ({2, 3, 51, 9999})})
                 ' A repeat count of 9999 yields -1, the result for an endless program.
                 Assert.Equal(-1, Forms.RampSoak.CalculateRunTime())
                 Steps({({1, 1, 54, 1}), ({1, 1, 54, 1}), ({1, 1, 51, 1}), ({1, 1, 54, 1}), ({1, 1, 50, 1}), ({1, 1, 52, 1})})
                 ' This mix, with functions 51 and 50 between 54 steps, is also reported as
                 ' endless.
                 Assert.Equal(-1, Forms.RampSoak.CalculateRunTime())
             End Sub)
    End Sub

    <Fact>
    Public Sub StepFunctionsMapToComboboxItemsAndBack()
        MainWindow()
        OnUi(Sub()
                 Dim Codes = Enumerable.Range(0, 11).Select(Function(i) Forms.RampSoak.ConvertIndexToSF(i)).ToList()
                 ' Combobox index i maps to code 54 − i for indexes 0 to 10, and the reverse check
                 ' restores each index.
                 Assert.Equal({54, 53, 52, 51, 50, 49, 48, 47, 46, 45, 44}, Codes)
                 Assert.Equal(Enumerable.Range(0, 11), Codes.Select(Function(c) Forms.RampSoak.ConvertSFToIndex(c)))
                 ' Out-of-range input gives 0 in both directions.
                 Assert.Equal(0, Forms.RampSoak.ConvertIndexToSF(-1))
                 Assert.Equal(0, Forms.RampSoak.ConvertSFToIndex(60))
             End Sub)
    End Sub

    <Fact>
    Public Sub LeavingALoopStepCountsItsRepeatAndResetsTheInnerSteps()
        MainWindow()
        OnUi(Sub()
                 Dim Main = Forms.Form1
                 Main.SetValue("DP", 31)
                 Main.RampSoaking = True
                 ' PrevWKERNO and every loop count are cleared, so only the reports below change
                 ' the counts; step 1 starts with 2.
                 Main.PrevWKERNO = 0
                 For i = 0 To 7
                     Main.RampSoakProg(i).ActiveLoopCount = 0
                 Next
                 Main.RampSoakProg(1).ActiveLoopCount = 2
                 For Each Report In {1296, 1328, 1360, 1296, 1328, 1360, 1392}
                     Main.ProcessDataAvailable("WKERNO", Report)
                 Next
                 ' After the seven reports only step 2 holds 2, and step 1's preset 2 has been
                 ' reset to 0.
                 Assert.Equal({0, 0, 2, 0}, Main.RampSoakProg.Take(4).Select(Function(p) p.ActiveLoopCount))
                 Main.RampSoaking = False
             End Sub)
        ' DP and RampSoaking were changed on this instance, so it is disposed for the next test.
        FreshMainWindow()
    End Sub
End Class
