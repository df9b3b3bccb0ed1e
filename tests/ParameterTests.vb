Imports System.IO
Imports System.Threading

''' <summary>The File menu's parameter transfers, the clone, and the sensor type.</summary>
Public Class ParameterTests

    ''' <summary>
    ''' Saves every parameter through the File menu to a new .ATEC path and returns that path.
    ''' Callers delete the file.
    ''' </summary>
    Private Function SavedParameters() As String
        Dim Atec As String = TempPath(".ATEC")
        Post(Sub() Forms.Form1.SaveParametersToFileToolStripMenuItem.PerformClick())
        ChooseFile(Atec)
        Assert.Equal("Parameters saved to file.", Answer())
        Return Atec
    End Function

    Private Sub Replace(ByVal Atec As String, ByVal Key As String, ByVal Value As String)
        ' Only lines starting with Key followed by "=" are replaced. Including "=" keeps a key
        ' from matching a longer key with the same start, and a key that is not present leaves the
        ' file unchanged.
        File.WriteAllLines(Atec, File.ReadAllLines(Atec).Select(Function(l) If(l.StartsWith(Key & "="), Key & "=" & Value, l)))
    End Sub

    <Fact>
    Public Sub ParametersAreSavedToAFileAndLoadedBack()
        FreshlyConnected()
        ' Register 9 at 123 must be read as a PB2 of 12.3.
        SetRegister(&H9, 123)
        OnUi(Sub() Forms.Form1.ReadRequest("PB2"))
        Settled()
        Dim Atec As String = SavedParameters()
        Dim Lines As String() = File.ReadAllLines(Atec)
        ' The file's first line is DALMEVEX=1.0, and the parameters follow as Key=value lines.
        Assert.Equal("DALMEVEX=1.0", Lines(0))
        Assert.Contains("PB2=12.3", Lines)
        Assert.Contains("DP=31", Lines)
        Replace(Atec, "PB2", "33.3")
        ' Loading the file also writes SV to the controller, so 45.0 in the file becomes 450 in
        ' register 0.
        Replace(Atec, "SV", "45.0")
        Post(Sub() Forms.Form1.LoadParametersFromFileToolStripMenuItem.PerformClick())
        ChooseFile(Atec)
        Assert.Equal("All parameters read from file.", Answer())
        Assert.Equal(33.3, OnUi(Function() Forms.Form1.GetValue("PB2")))
        WaitFor(Function() Register(&H0) = 450)
        Post(Sub() Forms.Form1.LoadParametersFromFileToolStripMenuItem.PerformClick())
        ' Cancelling the file choice must leave SaveAll's CancelFlag set.
        ChooseFile(Nothing)
        Thread.Sleep(300)
        OnUi(Sub() Assert.True(Forms.SaveAll.CancelFlag))
        ' The appended line cannot be read as True or False. The message names it, and no message
        ' box may be left open afterwards.
        File.AppendAllLines(Atec, {"OUTLHalf=maybe"})
        Post(Sub() Forms.Form1.LoadParametersFromFileToolStripMenuItem.PerformClick())
        ChooseFile(Atec)
        Assert.Equal("This line could not be read, so the file was not loaded past it:" & vbCrLf & "OUTLHalf=maybe", Answer())
        Thread.Sleep(300)
        OnUi(Sub()
                 Assert.True(Forms.SaveAll.CancelFlag)
                 Assert.Null(OpenForm("MessageBoxForm"))
             End Sub)
        File.Delete(Atec)
    End Sub

    <Fact>
    Public Sub ParametersAreLoadedFromAndSavedToTheController()
        FreshlyConnected()
        OnUi(Sub() Forms.Form1.ATButton.PerformClick())
        WaitFor(Function() Forms.AutoTune.Visible)
        OnUi(Sub() Forms.AutoTune.CloseButton.PerformClick())
        ' Register 3 at 444 must appear as 44.4 in tbPB1, and register 15 hex at 555 as a PB4 of
        ' 55.5.
        SetRegister(&H3, 444)
        SetRegister(&H15, 555)
        Post(Sub() Forms.Form1.LoadParametersFromControllerToolStripMenuItem.PerformClick())
        Assert.Equal("All parameters loaded from controller.", Answer())
        OnUi(Sub()
                 Assert.Equal(55.5, Forms.Form1.GetValue("PB4"))
                 Forms.Form1.ATButton.PerformClick()
                 Assert.Equal("44.4", Forms.AutoTune.tbPB1.Text)
                 Forms.AutoTune.CloseButton.PerformClick()
                 Assert.True(Forms.Form1.SCButton.Enabled And Forms.Form1.RSButton.Enabled)
                 ' TI2 is changed in the window only. After saving, register A hex must hold 321,
                 ' and register 15 hex must keep 555.
                 Forms.Form1.SetValue("TI2", 321)
             End Sub)
        Post(Sub() Forms.Form1.SaveParametersToControllerToolStripMenuItem.PerformClick())
        Assert.Equal("All parameters saved to controller.", MessageText())
        ' The message text is read at once, but the box is dismissed only after six seconds. The
        ' registers are checked after that.
        Thread.Sleep(6000)
        Answer()
        Assert.Equal({321, 555}, {Register(&HA), Register(&H15)})
        Settled()
    End Sub

    <Fact>
    Public Sub CloneLoadsAFileAndSavesItToTheController()
        FreshlyConnected()
        Dim Atec As String = SavedParameters()
        ' The clone must write PB1 scaled (22.2 becomes 222) and TD3 unscaled (17). It must
        ' re-enable the window and timer, and refresh tbPB1.
        Replace(Atec, "PB1", "22.2")
        Replace(Atec, "TD3", "17")
        Post(Sub() Forms.Form1.LoadFromFileThenSaveToControllerToolStripMenuItem.PerformClick())
        ChooseFile(Atec)
        Assert.Equal("File transfer to controller completed.", Answer())
        Assert.Equal({222, 17}, {Register(&H3), Register(&H11)})
        OnUi(Sub()
                 Assert.True(Forms.Form1.Enabled And Forms.Form1.Timer1.Enabled)
                 Assert.True(Forms.Form1.SCButton.Enabled And Forms.Form1.ReStartButton.Enabled)
                 Assert.Equal("22.2", Forms.AutoTune.tbPB1.Text)
             End Sub)
        Post(Sub() Forms.Form1.LoadFromFileThenSaveToControllerToolStripMenuItem.PerformClick())
        ' A cancelled clone must still hand the window back enabled with Timer1 running, and no
        ' message box may remain after 1.5 seconds.
        ChooseFile(Nothing)
        WaitFor(Function() Forms.Form1.Enabled And Forms.Form1.Timer1.Enabled)
        Thread.Sleep(1500)
        Assert.Null(OnUi(Function() OpenForm("MessageBoxForm")))
        File.Delete(Atec)
    End Sub

    <Fact>
    Public Sub ANewSensorTypeIsWrittenOnlyAfterConfirmation()
        FreshlyConnected()
        ' With TYPE at 23, the dialog checks RadioButton2, and the confirmation calls that type K.
        SetRegister(&H28, 23)
        OnUi(Sub() Forms.Form1.ReadRequest("TYPE"))
        Settled()
        Post(Sub() Forms.Form1.SensorTypeToolStripMenuItem.PerformClick())
        WaitFor(Function() Forms.Sensor.Visible)
        OnUi(Sub()
                 Assert.True(Forms.Sensor.RadioButton2.Checked)
                 Forms.Sensor.RadioButton3.Checked = True
             End Sub)
        Post(Sub() Forms.Sensor.OkButton.PerformClick())
        ' Answering Cancel to the confirmation must leave register 28 hex at 23.
        Assert.StartsWith("Change sensor type from K to T.", Answer(DialogResult.Cancel))
        WaitFor(Function() Not Forms.Sensor.Visible And Forms.Form1.Enabled)
        Assert.Equal(23, Register(&H28))

        Post(Sub() Forms.Form1.SensorTypeToolStripMenuItem.PerformClick())
        WaitFor(Function() Forms.Sensor.Visible)
        OnUi(Sub() Forms.Sensor.RadioButton1.Checked = True)
        Post(Sub() Forms.Sensor.OkButton.PerformClick())
        ' Confirming a change to J writes 22 to register 28 hex and to TYPE, after a second
        ' message reports the change.
        Assert.StartsWith("Change sensor type from K to J.", Answer())
        Assert.Equal("Temperature sensor Type Changed", Answer())
        Assert.Equal(22, Register(&H28))
        Assert.Equal(22.0, OnUi(Function() Forms.Form1.GetValue("TYPE")))
    End Sub
End Class
