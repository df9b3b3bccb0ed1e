' Lets the user choose a serial port from those the computer reports, preselecting one read from a
' file in the History special folder. On OK it tests the choice by closing, renaming and opening
' Form1's SerialPort1. On success it saves the name to that file, closes the port again and hides
' the dialog. On failure it shows two messages and clears Form1.CommPortName. Closing the form
' also clears that name.
Imports System.IO
Public Class CommPortDialog

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' OK is enabled only after a non-empty port name is chosen.
        If ComboBox1.Text <> "" Then
            Label2.Text = "You are currently using communication port " & ComboBox1.Text

            OKButton.Enabled = True
        End If
    End Sub


    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Dim MRUFn As String
        Dim SpecialDirectoryName As String
        ' Set before the test so Form1 already holds the name; the failure path below resets it to
        ' "".
        Form1.CommPortName = ComboBox1.Text
        Try
            If Form1.SerialPort1.IsOpen Then
                Form1.SerialPort1.Close()
            End If
            ' An open port refuses a new name, so it is named once closed.
            Form1.SerialPort1.PortName = Form1.CommPortName
            Form1.SerialPort1.Open()
            SpecialDirectoryName = System.Environment.GetFolderPath(Environment.SpecialFolder.History)
            ' Same path as in New, so the save and the preselect must change together.
            MRUFn = SpecialDirectoryName & "\" & "CommPort" & ".MRU"
            ' StreamWriter overwrites the file, so it keeps just the last port that opened.
            Using sw As StreamWriter = New StreamWriter(MRUFn)
                sw.WriteLine(Form1.CommPortName)
            End Using 'sw is closed and disposed

            Form1.SerialPort1.Close()
            Me.Hide()
        Catch ex As Exception
            ' Timer1 pauses around each message box so ticks wait for the user, then goes back
            ' as it was: before COMPLETEINIT it is off.
            Dim TimerWasEnabled As Boolean = Form1.Timer1.Enabled
            Form1.Timer1.Enabled = False
            MsgBox(ex.Message)
            Form1.Timer1.Enabled = TimerWasEnabled
            Dim ErrorMsg As String = "TellaNor: Unable to communicate with the controller."
            ErrorMsg = ErrorMsg & vbCrLf & "The device may be turned off."
            ErrorMsg = ErrorMsg & vbCrLf & vbCrLf & "Turn the device on and click 'OK' again."
            Form1.Timer1.Enabled = False
            MsgBox(ErrorMsg)
            Form1.Timer1.Enabled = TimerWasEnabled
            ' The dialog stays visible, so the user can fix the device and click OK again.
            Form1.CommPortName = ""
            Exit Sub
        End Try
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Dim CurrentPortName As String
        For Each CurrentPortName In My.Computer.Ports.SerialPortNames
            ComboBox1.Items.Add(CurrentPortName)
        Next
        Dim SpecialDirectoryName As String
        SpecialDirectoryName = System.Environment.GetFolderPath(Environment.SpecialFolder.History)

        Dim MRUFn As String
        MRUFn = SpecialDirectoryName & "\" & "CommPort" & ".MRU"
        If System.IO.File.Exists(MRUFn) Then
            ' Setting SelectedIndex raises SelectedIndexChanged, which updates the label and
            ' enables OK. If several lines match, the last one wins. With items COM1 and COM3 and
            ' a line "COM3", h reaches 1.
            For Each line As String In File.ReadLines(MRUFn)
                Dim Value As String
                Value = line
                If Value <> "" Then
                    Dim h = 0
                    For Each item As String In ComboBox1.Items
                        If item = line Then
                            ComboBox1.SelectedIndex = h
                            Exit For
                        End If
                        h = h + 1
                    Next
                End If
            Next
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub CommPortDialog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing without a successful OK leaves no port name.
        Form1.CommPortName = ""

    End Sub
End Class
