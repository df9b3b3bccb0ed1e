Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These lists start as Nothing until a setter assigns them, so reading Count or indexing
    ''' before that throws NullReferenceException.
    ''' </summary>
    Private _ID As ArrayList
    Private _ID_Value As ArrayList
    Private _Binary As ArrayList
    Private _MyWriteOnly As ArrayList

    Private _Q_Binary As ArrayList
    Private _Q_Write As ArrayList

    ''' <summary>
    ''' The getter returns the stored list itself, so a caller's Add or Remove changes the form's
    ''' state directly. The setter replaces the reference without checks and accepts Nothing.
    ''' </summary>
    Public Property ID() As ArrayList
        Get
            Return _ID
        End Get
        Set(ByVal value As ArrayList)
            _ID = value
        End Set
    End Property
    Public Property ID_Value() As ArrayList
        Get
            Return _ID_Value
        End Get
        Set(ByVal value As ArrayList)
            _ID_Value = value
        End Set
    End Property
    Public Property Binary() As ArrayList
        Get
            Return _Binary
        End Get
        Set(ByVal value As ArrayList)
            _Binary = value
        End Set
    End Property
    Public Property MyWriteOnly() As ArrayList
        Get
            Return _MyWriteOnly
        End Get
        Set(ByVal value As ArrayList)
            _MyWriteOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Q_Binary and Q_Write are fields of their own, so assigning either one leaves Binary and
    ''' MyWriteOnly unchanged.
    ''' </summary>
    Public Property Q_Binary() As ArrayList
        Get
            Return _Q_Binary
        End Get
        Set(ByVal value As ArrayList)
            _Q_Binary = value
        End Set
    End Property

    Public Property Q_Write() As ArrayList
        Get
            Return _Q_Write
        End Get
        Set(ByVal value As ArrayList)
            _Q_Write = value
        End Set
    End Property
    ''' <summary>
    ''' The setter does no validation, so any string, including Nothing or an empty one, is stored
    ''' as the port name.
    ''' </summary>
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
