''' <summary>
''' Element of Form1.MyRegister; it holds nothing.
''' </summary>
Public Class RegisterType
End Class
