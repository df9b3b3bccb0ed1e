''' <summary>
''' The strip chart and data log settings saved in the session file.
''' </summary>
Public Class DisplayKind
    Public AutoDefined As Boolean
    Public UserDefined As Boolean
    Public YMax As Double
    Public YMin As Double
    Public DisplayLeft As Integer
    Public DisplayRange As Integer
    Public DisplayOUTL As Boolean
    Public OUTLHalf As Boolean
    Public OUTLShort As Boolean
    Public SimpleClock As Boolean
    Public SystemClock As Boolean
    Public StringFontHeight As Integer
    Public Columns As Boolean
    Public Col1 As String
    Public Col2 As String
    Public Col3 As String
    Public Col4 As String
End Class
