Imports System.IO
Imports System.Reflection

''' <summary>The autotune window: edits, transfers, autotune on the controller, .pid files and instructions.</summary>
Public Class AutoTuneTests

    Private Sub OpenAutoTune()
        FreshlyConnected()
        OnUi(Sub() Forms.Form1.ATButton.PerformClick())
        WaitFor(Function() Forms.AutoTune.Visible)
    End Sub

    ''' <summary>Types Text into a box of the autotune window and leaves it, as tabbing out does.</summary>
    Private Sub Edit(ByVal Box As String, ByVal Text As String)
        ' Box must name a property of TellaNor.AutoTune, public or not, whose value is a TextBox.
        ' This lets one helper reach every box by name. A name with no such property makes
        ' GetProperty return Nothing, and the call then throws.
        Dim Dialog = Forms.AutoTune
        CType(GetType(TellaNor.AutoTune).GetProperty(Box, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Dialog), TextBox).Text = Text
        ' The matching Box_LostFocus handler is called by reflection with the window as sender.
        ' This runs the same check the window runs when focus leaves a box, with no real focus
        ' change. It only works if the handler is an instance method that is not public.
        GetType(TellaNor.AutoTune).GetMethod(Box & "_LostFocus", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Dialog, {Dialog, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub EditsAreCheckedAndDownloadWritesThemToTheController()
        OpenAutoTune()
        OnUi(Sub()
                 ' The five edits cover five kinds of input: above range (150 is held at 100.0), a
                 ' fraction where a whole number is kept (12.5 becomes 12), a negative, an empty
                 ' box, and text that is not a number. The last three all come back as 0.0.
                 Edit("tbPB1", "150")
                 Edit("tbTI1", "12.5")
                 Edit("tbPB2", "-3")
                 Edit("tbMR1", "")
                 Edit("tbAR1", "x")
                 Assert.Equal({"100.0", "12", "0.0", "0.0", "0.0"}, {Forms.AutoTune.tbPB1.Text, Forms.AutoTune.tbTI1.Text, Forms.AutoTune.tbPB2.Text, Forms.AutoTune.tbMR1.Text, Forms.AutoTune.tbAR1.Text})
                 Assert.True(Forms.AutoTune.Label21.Visible)
                 Forms.AutoTune.DownloadButton.PerformClick()
             End Sub)
        Assert.Equal("Download to controller complete.", Answer())
        ' Values reach the controller scaled by ten where the box shows one decimal: 100.0 in
        ' tbPB1 is written as 1000. The whole number 12 is written as 12.
        Assert.Equal({1000, 12}, {Register(&H3), Register(&H4)})
        Assert.Equal(0, Register(&H9))
        ' These values are put straight into the device after the download, so they can only reach
        ' the window through the read and the upload that follow.
        SetRegister(&H5, 77)
        SetRegister(&H31, 25)
        OnUi(Sub() Forms.Form1.ReadRequest("PVOF2"))
        ' Register 31 hex holds 25, and tbPVOF must show "2.5" once the PVOF2 read is answered.
        WaitFor(Function() Forms.AutoTune.tbPVOF.Text = "2.5")
        OnUi(Sub() Forms.AutoTune.UploadButton.PerformClick())
        Assert.Equal("Upload from controller complete.", Answer())
        OnUi(Sub()
                 Assert.Equal("77", Forms.AutoTune.tbTD1.Text)
                 Assert.True(Forms.AutoTune.DownloadButton.Enabled)
                 Forms.AutoTune.CloseButton.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub AutotuneRunsOnTheControllerAndItsResultIsUploadedWhenItEnds()
        OpenAutoTune()
        ' Register 3 starts at 100, which the window shows as 10.0. The later check that tbPB1 is
        ' not "10.0" only passes if the run itself changed the register.
        SetRegister(&H3, 100)
        OnUi(Sub() Forms.AutoTune.StartATButton.PerformClick())
        WaitFor(Function() Forms.Form1.Autotuning)
        ' Starting autotune sets Form1.Autotuning and writes 1 to register 2.
        Assert.Equal(1, Register(&H2))
        OnUi(Sub() Assert.True(Forms.AutoTune.StopATButton.Enabled And Not Forms.AutoTune.DownloadButton.Enabled))
        ' This message comes only when the run ends, so waiting for it waits out the whole
        ' autotune. By then register 2 must read 4.
        Assert.Equal("Upload from controller complete.", Answer())
        Assert.Equal(4, Register(&H2))
        OnUi(Sub()
                 Assert.False(Forms.Form1.Autotuning)
                 ' The box must match the register divided by ten in "#0.0" form. For example, 123
                 ' gives "12.3".
                 Assert.Equal(Format(Register(&H3) / 10, "#0.0"), Forms.AutoTune.tbPB1.Text)
                 Assert.NotEqual("10.0", Forms.AutoTune.tbPB1.Text)
                 Forms.AutoTune.CloseButton.PerformClick()
             End Sub)

        ' The same run is started and stopped from the main window's buttons. Stopping must write
        ' 0 to register 2 once the queue is empty and Start is offered again.
        OnUi(Sub() Forms.Form1.ATStartButton.PerformClick())
        WaitFor(Function() Forms.Form1.Autotuning)
        OnUi(Sub() Forms.Form1.ATStopButton.PerformClick())
        WaitFor(Function() Forms.Form1.Q_Count = 0 And Forms.Form1.ATStartButton.Enabled)
        Assert.Equal(0, Register(&H2))
    End Sub

    <Fact>
    Public Sub PidFilesAreSavedAndLoadedBackAndTheInstructionsShow()
        Dim PidFile As String = TempPath(".pid")
        OpenAutoTune()
        OnUi(Sub()
                 ' The saved file is read back as Key=value lines. "42.5" keeps its decimal, while
                 ' "9" and "0" are written as whole numbers.
                 Edit("tbPB3", "42.5")
                 Edit("tbTD4", "9")
                 Edit("tbTI2", "0")
             End Sub)
        Post(Sub() Forms.AutoTune.SaveButton.PerformClick())
        ChooseFile(PidFile)
        Assert.Contains("save complete", Answer())
        Dim Saved As String() = File.ReadAllLines(PidFile)
        Assert.Contains("PB3=42.5", Saved)
        Assert.Contains("TD4=9", Saved)
        Assert.Contains("TI2=0", Saved)
        OnUi(Sub()
                 ' The boxes are changed after saving, so the load below has to put the saved
                 ' values back.
                 Edit("tbPB3", "1")
                 Edit("tbTD4", "1")
                 Edit("tbTI2", "5")
             End Sub)
        Post(Sub() Forms.AutoTune.LoadButton.PerformClick())
        ChooseFile(PidFile)
        Assert.Contains("load complete", Answer())
        OnUi(Sub()
                 ' Loading sets the values held by Form1 and also refreshes the matching boxes of
                 ' the autotune window.
                 Assert.Equal({42.5, 9.0, 0.0}, {Forms.Form1.GetValue("PB3"), Forms.Form1.GetValue("TD4"), Forms.Form1.GetValue("TI2")})
                 Assert.Equal("42.5", Forms.AutoTune.tbPB3.Text)
             End Sub)
        Post(Sub() Forms.AutoTune.LoadButton.PerformClick())
        ' A cancelled file choice loads nothing, so PB3 keeps the 42.5 from the earlier load.
        ChooseFile(Nothing)
        OnUi(Sub() Assert.Equal(42.5, Forms.Form1.GetValue("PB3")))
        OnUi(Sub()
                 Forms.Form1.SetValue("ASP1", 50)
                 ' Emptying tbASP1 stores 0 in Form1, even though the value was 50 just before.
                 Edit("tbASP1", "")
                 Assert.Equal(0.0, Forms.Form1.GetValue("ASP1"))
             End Sub)

        ' Only the opening words of each instruction message are checked.
        Post(Sub() Forms.AutoTune.Instruction1Button.PerformClick())
        Assert.StartsWith("1 - Set controller to the desired Set Point", Answer())
        Post(Sub() Forms.AutoTune.Instruction2Button.PerformClick())
        Assert.StartsWith("An Extended Range Autotune", Answer())
        Post(Sub() Forms.AutoTune.Instruction3Button.PerformClick())
        Assert.StartsWith("To manually enter PID Values", Answer())
        OnUi(Sub() Forms.AutoTune.CloseButton.PerformClick())
        File.Delete(PidFile)
    End Sub
End Class
