' Exposes four settings of the form as read/write properties that pass values straight to and from
' their backing fields, with no validation or change notification.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Property CommPortName() As String
        Get
            Return _CommPortName
        End Get
        Set(ByVal value As String)
            _CommPortName = value
        End Set
    End Property
    Public Property UsingDecimal() As Boolean
        Get
            Return _UsingDecimal
        End Get
        Set(ByVal value As Boolean)
            _UsingDecimal = value
        End Set
    End Property
    ''' <summary>
    ''' UnitC and UnitF are separate flags: setting one never clears the other, so both can be True
    ''' at once.
    ''' </summary>
    Public Property UnitC() As Boolean
        Get
            Return _UnitC
        End Get
        Set(ByVal value As Boolean)
            _UnitC = value
        End Set
    End Property
    Public Property UnitF() As Boolean
        Get
            Return _UnitF
        End Get
        Set(ByVal value As Boolean)
            _UnitF = value
        End Set
    End Property

End Class
