Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs TellaNor's forms as the program does: all default instances on one STA thread with a
''' message loop, joined to the controller stand-in over a pseudo-terminal pair. The tests drive
''' the forms through it and answer the message boxes and file dialogs the program opens.
''' </summary>
Friend Module Ui
    Public Const TestPort As String = "/dev/ttyUSB7"
    Public Const SilentPort As String = "/dev/ttyUSB8"
    Public ReadOnly Errors As New List(Of Exception)
    Private Pump As Control
    Private Line As Controller.Controller

    Public ReadOnly Property Forms As TellaNor.My.MyProject.MyForms
        Get
            Return TellaNor.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>A new name in the temporary folder, ending in Suffix.</summary>
    Public Function TempPath(ByVal Suffix As String) As String
        Return Path.Combine(Path.GetTempPath(), "tellanor-" & Guid.NewGuid().ToString("N") & Suffix)
    End Function

    Public Function MruFile(ByVal Name As String) As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.History) & "\" & Name
    End Function

    ''' <summary>Starts a thread with a message loop; the forms it opens are its own default instances.</summary>
    Public Function NewUiThread() As Control
        Dim Ready As New ManualResetEventSlim()
        Dim ThreadPump As Control = Nothing
        Dim UiThread As New Thread(Sub()
                                       AddHandler Application.ThreadException, Sub(s, e) Errors.Add(e.Exception)
                                       ThreadPump = New Control()
                                       ThreadPump.CreateControl()
                                       Ready.Set()
                                       Application.Run()
                                   End Sub) With {.IsBackground = True}
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
        Ready.Wait()
        Return ThreadPump
    End Function

    Private Function Target(ByVal Other As Control) As Control
        If Other IsNot Nothing Then Return Other
        If Pump Is Nothing Then Pump = NewUiThread()
        Return Pump
    End Function

    Public Sub OnUi(ByVal Work As Action, Optional ByVal Other As Control = Nothing)
        Target(Other).Invoke(Work)
    End Sub

    Public Function OnUi(Of T)(ByVal Work As Func(Of T), Optional ByVal Other As Control = Nothing) As T
        Return CType(Target(Other).Invoke(Work), T)
    End Function

    ''' <summary>
    ''' Starts work that opens a modal dialog and returns while it is open. Mono hides a dialog before
    ''' its ShowDialog returns, so what the caller does after it is seen once the result IsCompleted.
    ''' </summary>
    Public Function Post(ByVal Work As Action, Optional ByVal Other As Control = Nothing) As IAsyncResult
        Return Target(Other).BeginInvoke(Work)
    End Function

    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 20, Optional ByVal Other As Control = Nothing)
        Dim Deadline As Date = Now.AddSeconds(Seconds)
        Do Until OnUi(Condition, Other)
            If Errors.Count > 0 Then
                Dim Failure As Exception = Errors(0)
                Errors.Clear()
                Throw New Exception("The program failed", Failure)
            End If
            If Now > Deadline Then Throw New TimeoutException("Waited in vain; open: " & OnUi(Function() String.Join(", ", Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).Select(Function(f) f.GetType().Name & " " & If(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f), f.Text)))))
            Thread.Sleep(50)
        Loop
    End Sub

    Public Function OpenForm(ByVal TypeName As String) As Form
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.GetType().FullName.EndsWith(TypeName))
    End Function

    ''' <summary>Waits for a message box, closes it with Result and returns its text.</summary>
    Public Function Answer(Optional ByVal Result As DialogResult = DialogResult.OK) As String
        Dim Text As String = MessageText()
        Dim Box As Form = OnUi(Function() OpenForm("MessageBoxForm"))
        Post(Sub() Box.DialogResult = Result)
        WaitFor(Function() Not Box.Visible)
        OnUi(Sub() Application.DoEvents())
        Return Text
    End Function

    ''' <summary>Waits for a message box and returns its text, leaving it open.</summary>
    Public Function MessageText(Optional ByVal Other As Control = Nothing) As String
        WaitFor(Function() OpenForm("MessageBoxForm") IsNot Nothing, 20, Other)
        Return OnUi(Function() CStr(OpenForm("MessageBoxForm").GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(OpenForm("MessageBoxForm"))), Other)
    End Function

    ''' <summary>Waits for a file dialog and picks FileName in it, or cancels it for Nothing.</summary>
    Public Sub ChooseFile(ByVal FileName As String)
        WaitFor(Function() OpenForm("DialogForm") IsNot Nothing)
        OnUi(Sub()
                 Dim Dialog As Form = OpenForm("DialogForm")
                 Dim Buttons = Dialog.Controls.OfType(Of Button)()
                 If FileName Is Nothing Then
                     Buttons.First(Function(b) b.Text = "Cancel").PerformClick()
                 Else
                     ' Into the file's folder first, as a user would: Mono refuses a name while the
                     ' folder it remembers from an earlier run no longer exists.
                     Dim View As Control = Dialog.Controls.Cast(Of Control)().First(Function(c) c.GetType().Name = "MWFFileView")
                     View.GetType().GetMethod("ChangeDirectory", {GetType(Object), GetType(String)}).Invoke(View, {Nothing, Path.GetDirectoryName(FileName)})
                     Dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                     Buttons.First(Function(b) b.Text = "Save" Or b.Text = "Open").PerformClick()
                 End If
             End Sub)
        WaitFor(Function() OpenForm("DialogForm") Is Nothing)
        OnUi(Sub() Application.DoEvents())
    End Sub

    ''' <summary>The controller stand-in, on the far end of TestPort; SilentPort has nobody there.</summary>
    Public Function Device() As Controller.Controller
        If Line Is Nothing Then
            Dim Pairs = {({TestPort, "/tmp/tellanor-test-line"}), ({SilentPort, "/tmp/tellanor-silent-line"})}
            For Each Pair In Pairs
                File.Delete(Pair(0))
                File.Delete(Pair(1))
                Dim Socat As Process = Process.Start("socat", "pty,raw,echo=0,link=" & Pair(0) & " pty,raw,echo=0,link=" & Pair(1))
                AddHandler AppDomain.CurrentDomain.DomainUnload, Sub(s, e) Socat.Kill()
                Dim Deadline As Date = Now.AddSeconds(10)
                Do Until File.Exists(Pair(0)) And File.Exists(Pair(1)) Or Now > Deadline
                    Thread.Sleep(50)
                Loop
            Next
            Line = New Controller.Controller("/tmp/tellanor-test-line")
            Line.Start()
        End If
        Return Line
    End Function

    Public Function Register(ByVal Address As Integer) As Integer
        SyncLock Device().Registers
            Return Device().Registers(Address)
        End SyncLock
    End Function

    Public Sub SetRegister(ByVal Address As Integer, ByVal Value As Integer)
        SyncLock Device().Registers
            Device().Registers(Address) = Value
        End SyncLock
    End Sub

    ''' <summary>Disposes the main window and its port, so the next use starts the program anew.</summary>
    Public Sub FreshMainWindow()
        OnUi(Sub()
                 For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                     If Open IsNot Forms.Form1 Then Open.Hide()
                 Next
                 If Forms.Form1.SerialPort1.IsOpen Then Forms.Form1.SerialPort1.Close()
                 Forms.Form1 = Nothing
                 Forms.CommPortDialog = Nothing
             End Sub)
    End Sub

    Public Sub MainWindow()
        OnUi(Sub() Forms.Form1.Show())
    End Sub

    ''' <summary>Connects the main window to the controller stand-in as a user does.</summary>
    Public Sub Connected()
        Device()
        MainWindow()
        If OnUi(Function() Forms.Form1.SCButton.Enabled) Then Exit Sub
        If OnUi(Function() Not Forms.Form1.CommSelectButton.Enabled) Then
            FreshMainWindow()
            MainWindow()
        End If
        File.WriteAllText(MruFile("CommPort.MRU"), TestPort & vbCrLf)
        OnUi(Sub() Forms.CommPortDialog = Nothing)
        Post(Sub() Forms.Form1.CommSelectButton.PerformClick())
        WaitFor(Function() Forms.CommPortDialog.Visible)
        OnUi(Sub() Forms.CommPortDialog.OKButton.PerformClick())
        WaitFor(Function() Forms.Form1.SCButton.Enabled)
    End Sub

    ''' <summary>Starts the program anew and connects it to an idle controller.</summary>
    Public Sub FreshlyConnected()
        Device()
        SetRegister(&H2, 0)
        SetRegister(&H1003, 0)
        SetRegister(&H2A, 31)
        SetRegister(&H2E, 34)
        FreshMainWindow()
        Connected()
        Settled()
    End Sub

    ''' <summary>Waits until the main window has no request in flight.</summary>
    Public Sub Settled()
        WaitFor(Function() Forms.Form1.Q_Count = 0)
    End Sub
End Module
