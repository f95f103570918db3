' Defines four EventArgs subclasses that each carry a few values handed to their constructor. Each
' constructor writes through the public properties rather than the backing fields. No member holds
' logic beyond storing and returning a value, so a handler can read or overwrite every value after
' construction.
Imports System
Imports System.Windows.Forms

'----------------------------------------------------------------------------------------
Public Class ShowBonClientEventArgs
    Inherits EventArgs

    Dim _typeOp As slBase.TypeOperation
    Dim _idBon As Integer

    Property TypeOp() As slBase.TypeOperation
        Get
            Return _typeOp
        End Get
        Set(ByVal value As slBase.TypeOperation)
            _typeOp = value
        End Set
    End Property

    'Id du bon
    Property IdBon() As Integer
        Get
            Return _idBon
        End Get
        Set(ByVal value As Integer)
            _idBon = value
        End Set
    End Property

    ''' <summary>
    ''' Both values pass through the property setters, which only store them, so this is the same as
    ''' setting the fields directly.
    ''' </summary>
    Public Sub New(ByVal typeOp As slBase.TypeOperation, ByVal idBon As Integer)
        Me.TypeOp = typeOp
        Me.IdBon = idBon
    End Sub
End Class


Public Class ShowFactureAvoirEventArgs
    Inherits EventArgs

    Dim _IdBon As Integer
    Private _libre As Boolean

    'Id du bon
    Property IdBon() As Integer
        Get
            Return _IdBon
        End Get
        Set(ByVal value As Integer)
            _IdBon = value
        End Set
    End Property
    Public Property libre() As Boolean
        Get
            Return _libre
        End Get
        Set(ByVal value As Boolean)
            _libre = value
        End Set
    End Property

    Public Sub New(ByVal idBon As Integer, ByVal libre As Boolean)
        Me.IdBon = idBon
        Me.libre = libre
    End Sub
End Class
'----------------------------------------------------------------------------------------
Public Class ShowInventEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' This is the backing field for IdInvent. The constructor's idLog argument lands here, so the
    ''' same number is idLog inside the class and IdInvent outside it.
    ''' </summary>
    Dim _idLog As Integer

    Property IdInvent() As Integer
        Get
            Return _idLog
        End Get
        Set(ByVal value As Integer)
            _idLog = value
        End Set
    End Property
    Public Sub New(ByVal idLog As Integer)
        Me.IdInvent = idLog
    End Sub
End Class

Public Class ShowAutomatisationLogEventArgs
    Inherits EventArgs

    Private _Log As String
    Public Property Log() As String
        Get
            Return _Log
        End Get
        Set(ByVal Value As String)
            _Log = Value
        End Set
    End Property

    Private _Success As Boolean
    Public Property Success() As Boolean
        Get
            Return _Success
        End Get
        Set(ByVal value As Boolean)
            _Success = value
        End Set
    End Property

    ''' <summary>
    ''' logStr is stored as given, so Log can be Nothing or empty.
    ''' </summary>
    Public Sub New(ByVal logStr As String, ByVal success As Boolean)
        Me.Log = logStr
        Me.Success = success
    End Sub
End Class
