''' <summary>
''' One ramp/soak step: set point (one decimal), ramp and soak times, step function, repeats.
''' </summary>
Public Class RampSoakProgType
    Public SP As Double
    Public RT As Integer
    Public ST As Integer
    Public SF As Integer
    Public LN As Integer
    Public ActiveLoopCount As Integer
    Public LoopCount As Integer
End Class
