''' <summary>
''' One strip-chart sample: the sample number, process value, set value and output load.
''' </summary>
Public Class DataType
    Public TheTime As Integer
    Public PV As Double
    Public SV As Double
    Public OUTL As Double
    Public IsData As Boolean
End Class
