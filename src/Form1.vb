' Declares the main window's shared state and its designer-managed controls, as one part of a
' partial form class. The fields fall into groups: untyped lists, queue lists, flags and times for
' datalogging, ramp/soak and autotuning, serial port state and error-tracking state, followed by
' the WithEvents control references. The constructor builds the controls through
' InitializeComponent. Dispose releases the designer's component container before the base form
' cleans up. Most fields are Public, so any code holding the form can read or change them.
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These ArrayLists start empty and are untyped, so they accept elements of any type and each
    ''' reader must cast what it takes out.
    ''' </summary>
    Public Property ID As New ArrayList
    Public Property ID_Value As New ArrayList
    Public Property Binary As New ArrayList
    Public Property MyWriteOnly As New ArrayList
    ''' <summary>
    ''' Q_Count starts at zero. Q_ID is a plain field, while Q_Binary and Q_Write are
    ''' auto-implemented properties; each list is created empty when the form is constructed.
    ''' </summary>
    Public Q_Count As Integer
    Public Q_ID As New ArrayList
    Public Property Q_Binary As New ArrayList
    Public Property Q_Write As New ArrayList

    Private _CommPortName As String 'COMPORT NAME
    Private _UsingDecimal As Boolean
    ''' <summary>
    ''' _UnitC and _UnitF are independent flags that both start False, so nothing here forces
    ''' exactly one unit to be selected.
    ''' </summary>
    Private _UnitC As Boolean
    Private _UnitF As Boolean

    Delegate Sub UpdateFormDelegate()
    ''' <summary>
    ''' UpdateFormDelegate1 stays Nothing until it is assigned, so invoking it before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Public UpdateFormDelegate1 As UpdateFormDelegate

    ''' <summary>
    ''' No array is allocated here, so inBytes is Nothing until it is assigned.
    ''' </summary>
    Public inBytes() As Byte
    Public SVHasFocus As Boolean
    Public SVChanging As Boolean
    ''' <summary>
    ''' SVValid is the only SV flag that starts True; the other SV flags start False and SVPrevious
    ''' starts as Nothing.
    ''' </summary>
    Public SVValid As Boolean = True
    Public SVPrevious As String
    Public PVRequestOutstanding As Boolean

    Public ScrollOffset As Integer = 0

    Public IgnoreLimitFlag As Boolean = False

    Public Autotuning As Boolean = False
    ''' <summary>
    ''' Because this is typed Object and initialized to False, it holds a boxed Boolean, and any
    ''' comparison with it goes through Object conversion.
    ''' </summary>
    Public AutotuneRequest As Object = False

    Public Datalogging As Boolean = False
    Public DatalogPaused As Boolean = False
    Public DataLogReady As Boolean = False
    ''' <summary>
    ''' This is the log file name in effect until another is assigned. DataLogStartTime is an
    ''' unsigned 64-bit value that starts at zero.
    ''' </summary>
    Public DataLogFileName As String = "Trash000.csv"
    Public DataLoggingWriteError As Boolean = False
    Public DataLogStartTime As ULong
    Public MyData As New List(Of DataType) 'datalogging data saved here

    Public RampSoaking As Boolean = False
    Public RampSoakProg As New List(Of RampSoakProgType)
    Public RampSoakCount As Integer
    Public RampSoakEstimatedRunTime As TimeSpan
    Public RampSoakIsEndless As Boolean = False
    Public RampSoakIsUnknown As Boolean = False
    Public RampSoakIsHolding As Boolean = False
    Public RampSoakRunTimeRemaining As TimeSpan
    ''' <summary>
    ''' RampSoakTimeUnit starts at 1. The TimeSpan fields have no initializer and start at
    ''' TimeSpan.Zero, and RampSoakStartTime starts at DateTime.MinValue.
    ''' </summary>
    Public RampSoakTimeUnit As Integer = 1
    Public RampSoakStartTime As DateTime
    Public RSControllerEstimate As TimeSpan
    Public RSProgramEstimate As TimeSpan
    Public RSTuntFlag As Boolean = False

    Public WKERNOCount As Integer = 0
    Public PrevWKERNO As Integer = 0

    Public MyRegister As New List(Of RegisterType)

    Public DisplayParameter As New DisplayKind

    Public DisableButtons As Boolean = True
    Public SavedDisplay As New DisplayKind

    ''' <summary>
    ''' Assigning Nothing to a DateTime stores its default, DateTime.MinValue, not a null, so a
    ''' later comparison with Nothing is really a test for MinValue.
    ''' </summary>
    Public PrevDateTime As DateTime = Nothing

    Public FirstTimeThru As Boolean = True

    ''' <summary>
    ''' MySerialPort is separate from the designer's SerialPort1 and stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Public MySerialPort As SerialPort

    Public FaultMessage As String = ""
    Public LastDecSV As Double
    Public ChangingDecimal As Boolean
    Public CommFault As Boolean = False 'no comm fault

    ''' <summary>
    ''' LastDebugTxt starts as a carriage return plus line feed rather than an empty string.
    ''' </summary>
    Public LastDebugTxt As String = vbCrLf
    Public ErrorDetectCounter As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if disposing the
        ' components throws.
        Try
            ' The container is disposed only on an explicit Dispose call, where disposing is True,
            ' and only when the designer created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets Handles clauses attach event handlers to them;
    ''' InitializeComponent assigns them.
    ''' </summary>
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents EnableButton As System.Windows.Forms.Button
    Friend WithEvents DisableButton As System.Windows.Forms.Button
    Friend WithEvents SetSVButton As System.Windows.Forms.Button
    Friend WithEvents DegCFButton As System.Windows.Forms.Button
    Friend WithEvents CommSelectButton As System.Windows.Forms.Button
    Friend WithEvents RSButton As System.Windows.Forms.Button
    Friend WithEvents RSStartButton As System.Windows.Forms.Button
    Friend WithEvents RSStopButton As System.Windows.Forms.Button
    Friend WithEvents DLButton As System.Windows.Forms.Button
    Friend WithEvents DLStopButton As System.Windows.Forms.Button
    Friend WithEvents DLStartButton As System.Windows.Forms.Button
    Friend WithEvents ATStopButton As System.Windows.Forms.Button
    Friend WithEvents ATStartButton As System.Windows.Forms.Button
    Friend WithEvents ATButton As System.Windows.Forms.Button
    Friend WithEvents DLPauseButton As System.Windows.Forms.Button
    Friend WithEvents RSRunningButton As System.Windows.Forms.Button
    Friend WithEvents DLRunningButton As System.Windows.Forms.Button
    Friend WithEvents SVTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SCButton As System.Windows.Forms.Button
    Friend WithEvents ReStartButton As System.Windows.Forms.Button
    Friend WithEvents HScrollBar As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' Timer1 and ErrorDetectTimer are Windows Forms timers, so their Tick events run on the UI
    ''' thread.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadParametersFromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadParametersFromControllerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UseDecimalPoint000ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoDecimalPoint000ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ATRunningButton As System.Windows.Forms.Button
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ErrorDetectTimer As System.Windows.Forms.Timer
    Friend WithEvents SaveParametersToFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveParametersToControllerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LoadFromFileThenSaveToControllerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SensorTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
