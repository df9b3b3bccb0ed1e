Imports System.Drawing
Imports System.IO
Imports System.Threading

''' <summary>Connect, live display, set point, enable/disable, unit and decimal point, and the frames they rest on.</summary>
Public Class ControllerLinkTests

    <Fact>
    Public Sub ConnectOffersTheSavedPortTestOpensItAndReadsEveryParameter()
        ' The device registers are set before the window starts. The read after connecting must
        ' give HILT as 350.0 (3500 divided by ten) and TYPE as 23.0, unscaled.
        Device()
        SetRegister(&H2, 0)
        SetRegister(&H2D, 3500)
        SetRegister(&H28, 23)
        FreshMainWindow()
        MainWindow()
        ' The MRU file is written before the dialog opens and deleted once it shows. The read
        ' after OK therefore proves that connecting wrote the chosen port to it again.
        File.WriteAllText(MruFile("CommPort.MRU"), TestPort & vbCrLf)
        Post(Sub() Forms.Form1.CommSelectButton.PerformClick())
        WaitFor(Function() Forms.CommPortDialog.Visible)
        File.Delete(MruFile("CommPort.MRU"))
        OnUi(Sub()
                 ' The port saved in the MRU file must be both listed and already chosen.
                 Assert.Contains(TestPort, Forms.CommPortDialog.ComboBox1.Items.Cast(Of String)())
                 Assert.Equal(TestPort, Forms.CommPortDialog.ComboBox1.Text)
                 Forms.CommPortDialog.OKButton.PerformClick()
             End Sub)
        ' The test treats SCButton becoming enabled as the end of connecting and reading every
        ' parameter.
        WaitFor(Function() Forms.Form1.SCButton.Enabled)
        Assert.Equal(TestPort, File.ReadAllText(MruFile("CommPort.MRU")).Trim())
        OnUi(Sub()
                 Dim Main = Forms.Form1
                 Assert.Equal(350.0, Main.GetValue("HILT"))
                 Assert.Equal(23.0, Main.GetValue("TYPE"))
                 ' CHANGESENSOR is set and read back through Form1 alone, unscaled.
                 Main.SetValue("CHANGESENSOR", 7)
                 Assert.Equal(7.0, Main.GetValue("CHANGESENSOR"))
                 ' With register 2 at 0, Enable is offered and Disable is not. Port selection is
                 ' locked, Timer1 is running and ErrorDetectTimer is off.
                 Assert.True(Main.EnableButton.Enabled)
                 Assert.False(Main.DisableButton.Enabled)
                 Assert.False(Main.CommSelectButton.Enabled)
                 Assert.True(Main.Timer1.Enabled)
                 Assert.False(Main.ErrorDetectTimer.Enabled)
                 Assert.True(Main.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub ClosingThePortDialogWithoutAPortChangesNothing()
        FreshMainWindow()
        MainWindow()
        ' The click is posted because the dialog is modal. The returned IAsyncResult shows when
        ' the click handler finally returns.
        Dim Dialog As IAsyncResult = Post(Sub() Forms.Form1.CommSelectButton.PerformClick())
        WaitFor(Function() Forms.CommPortDialog.Visible)
        ' Closing the dialog instead of pressing OK must leave no port chosen: nothing is queued,
        ' the error timer stays off and port selection is still offered.
        OnUi(Sub() Forms.CommPortDialog.Close())
        WaitFor(Function() Dialog.IsCompleted)
        OnUi(Sub()
                 Assert.True(Forms.Form1.CommSelectButton.Enabled)
                 Assert.False(Forms.Form1.ErrorDetectTimer.Enabled)
                 Assert.Equal(0, Forms.Form1.Q_Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub APortThatDoesNotOpenLeavesTimer1OffAndTheDialogOpenForTheRightPort()
        Const DeadPort As String = "/dev/ttyUSB9"
        Device()
        ' ln -sfn makes DeadPort a symbolic link to a path that does not exist. The name can then
        ' be picked in the dialog but cannot be opened.
        Process.Start("ln", "-sfn /tmp/tellanor-gone " & DeadPort).WaitForExit()
        FreshMainWindow()
        MainWindow()
        Post(Sub() Forms.Form1.CommSelectButton.PerformClick())
        WaitFor(Function() Forms.CommPortDialog.Visible)
        OnUi(Sub() Forms.CommPortDialog.ComboBox1.SelectedItem = DeadPort)
        Post(Sub() Forms.CommPortDialog.OKButton.PerformClick())
        ' The first message is dismissed without checking its text; the second must be the
        ' communication failure.
        Answer()
        Assert.StartsWith("TellaNor: Unable to communicate with the controller.", Answer())
        ' The pause gives any further message box time to appear. None may be open afterwards, and
        ' the link is removed before the checks.
        Thread.Sleep(2500)
        File.Delete(DeadPort)
        OnUi(Sub()
                 Assert.False(Forms.Form1.Timer1.Enabled)
                 ' After the failure the dialog must still be open, so another port can be picked.
                 ' Picking TestPort then has to connect normally.
                 Assert.True(Forms.CommPortDialog.Visible)
                 Assert.Equal(0, Application.OpenForms.Cast(Of Form)().Count(Function(f) f.GetType().Name = "MessageBoxForm"))
                 Forms.CommPortDialog.ComboBox1.SelectedItem = TestPort
                 Forms.CommPortDialog.OKButton.PerformClick()
             End Sub)
        WaitFor(Function() Forms.Form1.SCButton.Enabled)
    End Sub

    ''' <summary>
    ''' The second tick of ErrorDetectTimer shows the message and ends the program, ending the tests
    ''' too, so the test stops the timer after its first tick.
    ''' </summary>
    <Fact>
    Public Sub AControllerThatNeverAnswersIsCaughtByTheErrorDetectTimer()
        Device()
        FreshMainWindow()
        MainWindow()
        ' The port that never answers is stored as the saved port, so OK opens it without picking
        ' anything.
        File.WriteAllText(MruFile("CommPort.MRU"), SilentPort & vbCrLf)
        Post(Sub() Forms.Form1.CommSelectButton.PerformClick())
        WaitFor(Function() Forms.CommPortDialog.Visible)
        OnUi(Sub() Forms.CommPortDialog.OKButton.PerformClick())
        ' The wait lasts until the timer has ticked once and counted that tick.
        WaitFor(Function() Forms.Form1.ErrorDetectCounter = 1)
        OnUi(Sub()
                 Forms.Form1.ErrorDetectTimer.Enabled = False
                 Assert.False(Forms.Form1.SCButton.Enabled)
                 Assert.False(Forms.Form1.Timer1.Enabled)
                 ' A DP request still at the head of the queue shows that the first request of the
                 ' connect never got its reply.
                 Assert.Equal("DP", Forms.Form1.Q_ID(1))
             End Sub)
        ' A new main window keeps the stalled link from carrying into the next test.
        FreshMainWindow()
    End Sub

    <Fact>
    Public Sub LiveDisplayPollsPvSvAndOutlIntoTheBoxesAndTheChart()
        Connected()
        ' Register 0 at 600 must show as an SV of 60.0. Register 2 is set to 4, the same value the
        ' Enable button writes in the test below.
        SetRegister(&H0, 600)
        SetRegister(&H2, 4)
        OnUi(Sub()
                 ' 130 samples at 20 are put in by hand. A count above 133 then means at least
                 ' four samples have been polled since.
                 Forms.Form1.DisplayParameter.DisplayRange = 0
                 Forms.Form1.MyData.Clear()
                 Forms.Form1.MyData.AddRange(Enumerable.Range(1, 130).Select(Function(i) New TellaNor.DataType With {.TheTime = i, .PV = 20, .SV = 20}))
             End Sub)
        WaitFor(Function() Forms.Form1.MyData.Count > 133)
        OnUi(Sub()
                 Dim Main = Forms.Form1
                 Dim Last = Main.MyData.Last()
                 Assert.Equal(60.0, Last.SV)
                 ' PV must have moved off 20 toward the set point of 60 without reaching it.
                 Assert.InRange(Last.PV, 21.0, 59.9)
                 Assert.InRange(Last.OUTL, 1.0, 1000.0)
                 Assert.Equal("60.0", Main.SVTextBox.Text)
                 Assert.True(Main.HScrollBar.Enabled, "scroll bar")
                 ' The scroll bar's Maximum must equal the number of samples.
                 Assert.Equal(Main.MyData.Count, Main.HScrollBar.Maximum)
                 Dim Chart As New Bitmap(Main.PictureBox2.Width, Main.PictureBox2.Height)
                 Main.PictureBox2.DrawToBitmap(Chart, New Rectangle(Point.Empty, Chart.Size))
                 Dim Red As Integer = 0, Green As Integer = 0
                 ' Every pixel of the drawn chart is sorted into a count. It counts as red if R is
                 ' above 150 with G and B below 100, and as green if G is above 100 with R and B
                 ' below 100. Both counts must be above zero.
                 For x = 0 To Chart.Width - 1
                     For y = 0 To Chart.Height - 1
                         Dim c As Color = Chart.GetPixel(x, y)
                         If c.R > 150 And c.G < 100 And c.B < 100 Then Red += 1
                         If c.G > 100 And c.R < 100 And c.B < 100 Then Green += 1
                     Next
                 Next
                 Assert.True(Red > 0 And Green > 0, "red " & Red & " green " & Green)
             End Sub)
        WaitFor(Function() Forms.Form1.GetValue("PV") > 30)
        Post(Sub()
                 ' Once PV passes 30, only a 40 by 10 corner of the chart is redrawn. After a 300
                 ' ms wait, no message box may be open.
                 Forms.Form1.PictureBox2.Invalidate(New Rectangle(0, 0, 40, 10))
                 Forms.Form1.PictureBox2.Update()
             End Sub)
        Thread.Sleep(300)
        Assert.Equal(0, OnUi(Function() Application.OpenForms.Cast(Of Form)().Count(Function(f) f.GetType().Name = "MessageBoxForm")))
    End Sub

    <Fact>
    Public Sub SetPointInRangeIsWrittenScaledAndOnePastALimitIsRefused()
        Connected()
        Settled()
        SetRegister(&H0, 250)
        OnUi(Sub()
                 Forms.Form1.SVTextBox.Focus()
                 ' "123.4" must be written to register 0 as 1234, which is the value times ten.
                 Forms.Form1.SVTextBox.Text = "123.4"
                 Forms.Form1.SetSVButton.PerformClick()
             End Sub)
        WaitFor(Function() Register(&H0) = 1234)
        EnterSetPoint("400.1")
        ' "400.1" must be refused with a message that names HILT in "#.0" form.
        Assert.Contains("High Limit which is " & OnUi(Function() Format(Forms.Form1.GetValue("HILT"), "#.0")), Answer())
        EnterSetPoint("-5")
        ' The "#.0" format prints zero as ".0" with no leading digit, which is why the low limit
        ' reads ".0".
        Assert.Contains("Low Limit which is .0", Answer())
        Thread.Sleep(300)
        ' Neither refused entry may change register 0, which still holds the 1234 written above.
        Assert.Equal(1234, Register(&H0))
        OnUi(Sub()
                 ' SVPrevious holds the last good text. Typing text that is not a number, such as
                 ' "12a5", must put that text back.
                 Forms.Form1.SVPrevious = "12.5"
                 Forms.Form1.SVTextBox.Text = "12a5"
                 Assert.Equal("12.5", Forms.Form1.SVTextBox.Text)
             End Sub)
    End Sub

    ''' <summary>
    ''' The Enter key is delivered by calling SVTextBox_KeyDown through reflection. The call is
    ''' posted because a refused value shows a modal message, which the test thread then answers.
    ''' </summary>
    Private Sub EnterSetPoint(ByVal Text As String)
        Post(Sub()
                 Forms.Form1.SVTextBox.Text = Text
                 GetType(TellaNor.Form1).GetMethod("SVTextBox_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forms.Form1, {Forms.Form1.SVTextBox, New KeyEventArgs(Keys.Enter)})
             End Sub)
    End Sub

    <Fact>
    Public Sub EnableAndDisableWriteEnabAndTheButtonsFollow()
        Connected()
        Settled()
        OnUi(Sub()
                 ' Each run starts from the disabled state. If Enable is not offered, Disable is
                 ' clicked first, and the test waits until the queue is empty.
                 If Not Forms.Form1.EnableButton.Enabled Then Forms.Form1.DisableButton.PerformClick()
             End Sub)
        WaitFor(Function() Forms.Form1.EnableButton.Enabled And Forms.Form1.Q_Count = 0)
        OnUi(Sub() Forms.Form1.EnableButton.PerformClick())
        ' Enable must set ENAB and register 2 to 4, and Disable must set both to 0. The two
        ' buttons swap which one is offered.
        WaitFor(Function() Forms.Form1.GetValue("ENAB") = 4)
        Assert.Equal(4, Register(&H2))
        OnUi(Sub() Assert.True(Forms.Form1.DisableButton.Enabled And Not Forms.Form1.EnableButton.Enabled))
        OnUi(Sub() Forms.Form1.DisableButton.PerformClick())
        WaitFor(Function() Forms.Form1.GetValue("ENAB") = 0)
        Assert.Equal(0, Register(&H2))
        OnUi(Sub() Assert.True(Forms.Form1.EnableButton.Enabled And Not Forms.Form1.DisableButton.Enabled))
    End Sub

    <Fact>
    Public Sub TheUnitButtonSwitchesUnitAndItsTextFollowsTheController()
        Connected()
        Settled()
        ' The button switches register 29 hex between 28 and 29, and the text names the unit now
        ' in use: 29 reads "Using °F" and 28 reads "Using °C". The test treats any first value
        ' other than 28 as 29.
        Dim Before As Integer = Register(&H29)
        OnUi(Sub() Forms.Form1.DegCFButton.PerformClick())
        WaitFor(Function() Forms.Form1.GetValue("UNIT") <> Before)
        Assert.Equal(If(Before = 28, 29, 28), Register(&H29))
        OnUi(Sub() Assert.Equal(If(Before = 28, "Using °F", "Using °C"), Forms.Form1.DegCFButton.Text))
        OnUi(Sub() Forms.Form1.DegCFButton.PerformClick())
        WaitFor(Function() Forms.Form1.GetValue("UNIT") = Before)
        OnUi(Sub() Assert.Equal(If(Before = 28, "Using °C", "Using °F"), Forms.Form1.DegCFButton.Text))
    End Sub

    <Fact>
    Public Sub DecimalPointMenusWriteDpRescaleSvAndCheckThemselves()
        Connected()
        Settled()
        ' With a decimal point, register 0 at 253 reads as an SV of 25.3.
        SetRegister(&H0, 253)
        WaitFor(Function() Forms.Form1.GetValue("SV") = 25.3)
        OnUi(Sub() Forms.Form1.NoDecimalPoint000ToolStripMenuItem.PerformClick())
        WaitFor(Function() Forms.Form1.NoDecimalPoint000ToolStripMenuItem.Checked)
        ' Choosing no decimal point writes 30 to register 2A hex and brings register 0 down to 25.
        Assert.Equal({30, 25}, {Register(&H2A), Register(&H0)})
        OnUi(Sub() Assert.False(Forms.Form1.UseDecimalPoint000ToolStripMenuItem.Checked))
        OnUi(Sub() Forms.Form1.UseDecimalPoint000ToolStripMenuItem.PerformClick())
        WaitFor(Function() Forms.Form1.UseDecimalPoint000ToolStripMenuItem.Checked)
        ' Choosing the decimal point again writes 31, and register 0 must read 253 again rather
        ' than 250.
        Assert.Equal({31, 253}, {Register(&H2A), Register(&H0)})
        WaitFor(Function() Forms.Form1.GetValue("SV") = 25.3)
    End Sub

    ''' <summary>Hands one chunk to DataReceived2 as SerialPort1_DataReceived does, with PV at the head of the queue.</summary>
    Private Sub Feed(ByVal ParamArray Chunk As Byte())
        OnUi(Sub()
                 Dim Main = Forms.Form1
                 ' A PV request is put alone at the head of the queue, so DataReceived2 takes the
                 ' chunk as its reply. Each chunk gets one extra zero byte after its data.
                 Main.Q_Count = 1
                 Main.Q_ID(1) = "PV"
                 Main.inBytes = Chunk.Concat({CByte(0)}).ToArray()
                 Main.DataReceived2()
             End Sub)
    End Sub

    <Fact>
    Public Sub RepliesAreAssembledAcrossChunksCheckedAndDecodedWithTheirSign()
        FreshMainWindow()
        MainWindow()
        ' With DP at 31, the expected values are the reply's word divided by ten. For example, the
        ' word 9E2 hex is 2530, which gives 253.0.
        OnUi(Sub() Forms.Form1.SetValue("DP", 31))
        ' A reply split over two calls must still be put together. The bytes from the first chunk
        ' carry over into the second, even though Feed resets the queue head each time.
        Feed(1, 3, 0)
        Feed(2, 9, &HE2, &H62, &H13)
        Assert.Equal(253.0, OnUi(Function() Forms.Form1.GetValue("PV")))
        ' The same reply arrives in one chunk with one byte changed. PV must stay at 253.0, so a
        ' reply that fails its check is dropped.
        Feed(1, 3, 0, 2, 9, &HE3, &H62, &H13)
        Assert.Equal(253.0, OnUi(Function() Forms.Form1.GetValue("PV")))
        ' Thirty-two stray bytes after a complete reply must not stop it from being decoded, here
        ' as 12.3.
        Feed({CByte(1), CByte(3), CByte(0), CByte(&H20), CByte(0), CByte(&H7B)}.Concat(Enumerable.Repeat(CByte(7), 32)).ToArray())
        Assert.Equal(12.3, OnUi(Function() Forms.Form1.GetValue("PV")))
        Feed(1, 3, 0, 4, 0, &H64)
        Feed(0, 0, 0, 0)
        Assert.Equal(10.0, OnUi(Function() Forms.Form1.GetValue("PV")))
        ' FFF6 hex is read as -10, which gives -1.0. The word 8000 hex, by contrast, must give
        ' 3276.8 and not a negative value.
        Feed(1, 3, 0, 2, &HFF, &HF6, &H25, &HBC)
        Assert.Equal(-1.0, OnUi(Function() Forms.Form1.GetValue("PV")))
        Feed(1, 3, 0, 2, &H80, 0, &H85, &HCA)
        Assert.Equal(3276.8, OnUi(Function() Forms.Form1.GetValue("PV")))
        ' A reply with function 6 and a reply from address FF must both leave PV unchanged and the
        ' queue count at 1.
        Feed(1, 6, 0, 2, 0, 4, 0, 0)
        Feed(&HFF, 3, 0, 2, 0, 9, 0, 0)
        Assert.Equal(3276.8, OnUi(Function() Forms.Form1.GetValue("PV")))
        Assert.Equal(1, OnUi(Function() Forms.Form1.Q_Count))
        ' A new main window keeps the state fed in by hand from reaching later tests.
        FreshMainWindow()
    End Sub

    <Fact>
    Public Sub ValuesAreFramedHighByteFirstWithTheModbusCrcLowByteFirst()
        OnUi(Sub()
                 Dim Main = Forms.Form1
                 ' Int2Bin gives two characters with the high byte first: 300 is 1 × 256 + 44.
                 ' Negative values come out in 16-bit two's complement, so -1 is 255, 255 and -10
                 ' is 65526, which is 255, 246.
                 Assert.Equal({1, 44}, Main.Int2Bin(300).Select(Function(c) AscW(c)))
                 Assert.Equal({0, 7}, Main.Int2Bin(7).Select(Function(c) AscW(c)))
                 Assert.Equal({255, 255}, Main.Int2Bin(-1).Select(Function(c) AscW(c)))
                 Assert.Equal({255, 246}, Main.Int2Bin(-10).Select(Function(c) AscW(c)))
                 ' Each frame ends in two zero bytes. Only the first two bytes of CalcCRC's result
                 ' are compared.
                 Assert.Equal({&HC4, &HB}, Main.CalcCRC(New Byte() {1, 3, 0, 0, 0, 2, 0, 0}).Take(2).Select(Function(b) CInt(b)))
                 Assert.Equal({&H29, &HC9}, Main.CalcCRC(New Byte() {1, 6, 0, 2, 0, 4, 0, 0}).Take(2).Select(Function(b) CInt(b)))
             End Sub)
    End Sub
End Class
