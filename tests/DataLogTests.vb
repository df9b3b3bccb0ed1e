Imports System.IO
Imports System.Threading

''' <summary>The data log: its dialog, START, PAUSE / RESUME, STOP and the numbered copy.</summary>
Public Class DataLogTests

    <Fact>
    Public Sub DataLogWritesHeaderRowsPauseLinesAndKeepsANumberedCopy()
        ' Each run gets its own folder, which is deleted with all its files at the end.
        Dim Folder As String = TempPath("-log")
        Directory.CreateDirectory(Folder)
        Dim LogFile As String = Path.Combine(Folder, "run.csv")
        FreshlyConnected()
        Dim Dialog As IAsyncResult = Post(Sub() Forms.Form1.DLButton.PerformClick())
        WaitFor(Function() Forms.DataLog.Visible)
        ' Cancelling the file choice must keep the file name the dialog already had.
        Dim Before As String = OnUi(Function() Forms.DataLog.MyFileName)
        Post(Sub() Forms.DataLog.SelectFileButton.PerformClick())
        ChooseFile(Nothing)
        OnUi(Sub() Assert.Equal(Before, Forms.DataLog.MyFileName))
        Dim Picking As IAsyncResult = Post(Sub() Forms.DataLog.SelectFileButton.PerformClick())
        ChooseFile(LogFile)
        WaitFor(Function() Picking.IsCompleted)
        OnUi(Sub()
                 ' After DefaultButton, the heading "Load" becomes the last column of the header
                 ' "#,PV,SV,Load".
                 Forms.DataLog.DefaultButton.PerformClick()
                 Forms.DataLog.tbLoadHeading.Text = "Load"
                 Forms.DataLog.OKButton.PerformClick()
             End Sub)
        WaitFor(Function() Dialog.IsCompleted And Forms.Form1.DLStartButton.Enabled)
        ' The chosen interval of 1 second is saved to Session.MRU when OK is pressed.
        Assert.Contains("DataLogInterval= 1", File.ReadAllText(MruFile("Session.MRU")))
        OnUi(Sub() Forms.Form1.DLStartButton.PerformClick())
        ' The current sample count is the baseline for waiting on new samples, first two before
        ' the pause and then five in all.
        Dim Start As Integer = OnUi(Function() Forms.Form1.MyData.Count)
        WaitFor(Function() Forms.Form1.MyData.Count >= Start + 2)
        OnUi(Sub() Forms.Form1.DLPauseButton.PerformClick())
        Thread.Sleep(1500)
        OnUi(Sub()
                 Assert.Equal("RESUME", Forms.Form1.DLPauseButton.Text)
                 Forms.Form1.DLPauseButton.PerformClick()
             End Sub)
        WaitFor(Function() Forms.Form1.MyData.Count >= Start + 5)
        OnUi(Sub() Forms.Form1.DLStopButton.PerformClick())
        Dim Lines As String() = File.ReadAllLines(LogFile)
        Assert.Equal("#,PV,SV,Load", Lines(0))
        ' The pause must leave an empty line among the rows. Every other row has four
        ' comma-separated fields, and the first one is numbered " 0".
        Assert.Contains("", Lines.Skip(1))
        Dim Rows = Lines.Skip(1).Where(Function(l) l <> "").Select(Function(l) l.Split(","c)).ToList()
        Assert.True(Rows.Count >= 3)
        Assert.All(Rows, Sub(r) Assert.Equal(4, r.Length))
        Assert.Equal(" 0", Rows(0)(0))
        ' STOP keeps a copy of the log, line for line, as run(1).csv.
        Assert.Equal(Lines, File.ReadAllLines(Path.Combine(Folder, "run(1).csv")))
        OnUi(Sub() Assert.True(Forms.Form1.DLStartButton.Enabled And Not Forms.Form1.DLStopButton.Enabled))
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub StoppingAgainKeepsTheCopyUnderTheNextFreeNumber()
        Dim Folder As String = TempPath("-log")
        Directory.CreateDirectory(Folder)
        Dim LogFile As String = Path.Combine(Folder, "run.csv")
        ' With run(1).csv and run(2).csv already present, stopping must copy the log to run(3).csv
        ' and leave the older copies as they were.
        File.WriteAllText(LogFile, "now")
        File.WriteAllText(Path.Combine(Folder, "run(1).csv"), "first")
        File.WriteAllText(Path.Combine(Folder, "run(2).csv"), "second")
        MainWindow()
        OnUi(Sub()
                 Forms.Form1.DataLogFileName = LogFile
                 Forms.Form1.DoDLStop()
             End Sub)
        Assert.Equal("now", File.ReadAllText(Path.Combine(Folder, "run(3).csv")))
        Assert.Equal("first", File.ReadAllText(Path.Combine(Folder, "run(1).csv")))
        Directory.Delete(Folder, True)
    End Sub
End Class
