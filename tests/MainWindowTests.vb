Imports System.Drawing
Imports System.IO

''' <summary>Start, the strip chart set-up, restart chart, About and Exit.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartLoadsTheSessionOverTheDefaults()
        ' The session file is written before the window starts. Every value checked below comes
        ' from it rather than from the defaults; for example, DisplayOUTL=0 reads as False and
        ' DataLogInterval= 60 gives a SecCount of 60.
        File.WriteAllLines(MruFile("Session.MRU"), {"Version=1.0", "DisplayRange= 3", "UserDefined=True", "AutoDefined=False",
                                                   "YMax= 80", "YMin= 20", "OUTLShort=False", "OUTLHalf=True", "DisplayOUTL=0", "DataLogInterval= 60"})
        FreshMainWindow()
        MainWindow()
        OnUi(Sub()
                 Dim Main = Forms.Form1
                 Assert.Equal("TellaNor v5m", Main.Text)
                 Assert.Empty(Main.MyData)
                 Assert.Equal(3, Main.DisplayParameter.DisplayRange)
                 Assert.True(Main.DisplayParameter.UserDefined)
                 Assert.Equal(80.0, Main.DisplayParameter.YMax)
                 Assert.Equal(20.0, Main.DisplayParameter.YMin)
                 Assert.False(Main.DisplayParameter.DisplayOUTL)
                 Assert.True(Main.DisplayParameter.OUTLHalf)
                 Assert.Equal(60, Forms.DataLog.SecCount)
                 Assert.True(Main.CommSelectButton.Enabled)
                 Assert.False(Main.SCButton.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub SessionLimitsAreSwappedWhenReversedAndSpreadWhenEqual()
        ' Limits given in reverse order are swapped, so 10 and 50 become 50 and 10. Equal limits
        ' of 20.5 become 25 and 15, and with no session file the limits are 30 and -10.
        File.WriteAllLines(MruFile("Session.MRU"), {"YMax= 10", "YMin= 50"})
        FreshMainWindow()
        MainWindow()
        Assert.Equal({50.0, 10.0}, OnUi(Function() {Forms.Form1.DisplayParameter.YMax, Forms.Form1.DisplayParameter.YMin}))
        File.WriteAllLines(MruFile("Session.MRU"), {"YMax= 20.5", "YMin= 20.5"})
        FreshMainWindow()
        MainWindow()
        Assert.Equal({25.0, 15.0}, OnUi(Function() {Forms.Form1.DisplayParameter.YMax, Forms.Form1.DisplayParameter.YMin}))
        File.Delete(MruFile("Session.MRU"))
        FreshMainWindow()
        MainWindow()
        Assert.Equal({30.0, -10.0}, OnUi(Function() {Forms.Form1.DisplayParameter.YMax, Forms.Form1.DisplayParameter.YMin}))
    End Sub

    <Fact>
    Public Sub StripChartOkKeepsAndSavesTheSettingsAndCancelRestoresThem()
        Connected()
        Dim SetUp As IAsyncResult = Post(Sub() Forms.Form1.SCButton.PerformClick())
        WaitFor(Function() Forms.StripChart.Visible)
        OnUi(Sub()
                 Dim Dialog = Forms.StripChart
                 ' The choices take effect in Form1 as they are made, which is why DisplayRange is
                 ' already 4 before OK. The preview must have at least one non-white pixel across
                 ' its middle row.
                 Dialog.rbRange4.Checked = True
                 Dialog.rbUser.Checked = True
                 Dialog.tbYMax.Text = "90"
                 Dialog.tbYMin.Text = "10"
                 Dialog.CheckBox1.Checked = True
                 Dialog.rbOutputHalf.Checked = True
                 Assert.Equal(4, Forms.Form1.DisplayParameter.DisplayRange)
                 Dim Preview As New Bitmap(Dialog.PictureBox1.Width, Dialog.PictureBox1.Height)
                 Dialog.PictureBox1.DrawToBitmap(Preview, New Rectangle(Point.Empty, Preview.Size))
                 Assert.Contains(Enumerable.Range(0, Preview.Width).Select(Function(x) Preview.GetPixel(x, Preview.Height \ 2).ToArgb()), Function(c) c <> Color.White.ToArgb())
                 Dialog.OKButton.PerformClick()
             End Sub)
        WaitFor(Function() SetUp.IsCompleted And Forms.Form1.Enabled)
        OnUi(Sub()
                 Assert.Equal({4.0, 90.0, 10.0}, {Forms.Form1.DisplayParameter.DisplayRange, Forms.Form1.DisplayParameter.YMax, Forms.Form1.DisplayParameter.YMin})
                 Assert.True(Forms.Form1.DisplayParameter.OUTLHalf)
                 ' Display range 4 spans 7200 seconds.
                 Assert.Equal(7200, Forms.Form1.DisplaySeconds())
             End Sub)
        ' OK also writes the new settings to Session.MRU.
        Dim Saved As String = File.ReadAllText(MruFile("Session.MRU"))
        Assert.Contains("DisplayRange= 4", Saved)
        Assert.Contains("YMax= 90", Saved)
        Assert.Contains("OUTLHalf=True", Saved)

        SetUp = Post(Sub() Forms.Form1.SCButton.PerformClick())
        WaitFor(Function() Forms.StripChart.Visible)
        OnUi(Sub()
                 Forms.StripChart.rbRange1.Checked = True
                 Forms.StripChart.rbAuto.Checked = True
                 ' Cancel must undo the live changes, leaving range 4 and AutoDefined False.
                 Forms.StripChart.CancelButton.PerformClick()
             End Sub)
        WaitFor(Function() SetUp.IsCompleted And Forms.Form1.Enabled)
        OnUi(Sub()
                 Assert.Equal(4, Forms.Form1.DisplayParameter.DisplayRange)
                 Assert.False(Forms.Form1.DisplayParameter.AutoDefined)
                 Assert.True(Forms.Form1.Enabled)
                 ' A 10-minute chart only a little wider than its time labels still draws.
                 Forms.Form1.DisplayParameter.DisplayRange = 1
                 ' Every width from 500 to 700 in steps of 4 is drawn through a clipped Graphics,
                 ' and each drawing must finish without an exception.
                 For Width = 500 To 700 Step 4
                     Using Chart As New Bitmap(Width, 200), g As Graphics = Graphics.FromImage(Chart)
                         g.SetClip(New Rectangle(0, 0, Width, 200))
                         Forms.Form1.DrawStripChart(g, 1)
                     End Using
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub RestartChartClearsTheSamplesAndTheTimeLine()
        Connected()
        WaitFor(Function() Forms.Form1.MyData.Count > 1)
        OnUi(Sub()
                 ' Restarting empties the samples and sets RampSoakStartTime to the last five
                 ' seconds or so. New samples must then be numbered from 1.
                 Forms.Form1.ReStartButton.PerformClick()
                 Assert.Empty(Forms.Form1.MyData)
                 Assert.InRange(Forms.Form1.RampSoakStartTime, Now.AddSeconds(-5), Now)
             End Sub)
        WaitFor(Function() Forms.Form1.MyData.Count > 0 AndAlso Forms.Form1.MyData(0).TheTime = 1)
    End Sub

    <Fact>
    Public Sub AboutShowsItsTextAndExitClosesTheProgram()
        MainWindow()
        ' The instance is captured before Exit, so the checks after it refer to the window that
        ' was closed.
        Dim Main As TellaNor.Form1 = OnUi(Function() Forms.Form1)
        Post(Sub() Forms.Form1.AboutToolStripMenuItem.PerformClick())
        Assert.StartsWith("TellaNor v1.0", Answer())
        OnUi(Sub() Forms.Form1.ExitToolStripMenuItem.PerformClick())
        WaitFor(Function() Main.IsDisposed Or Not Main.Visible)
        ' If the serial port is still open after Exit, it is closed here.
        OnUi(Sub() If Main.SerialPort1.IsOpen Then Main.SerialPort1.Close())
    End Sub
End Class
