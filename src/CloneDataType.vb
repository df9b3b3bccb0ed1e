''' <summary>
''' Plain holder pairing a name with a double-precision value.
''' </summary>
Public Class CloneDataType
    Public Name As String
    Public Value As Double
End Class
