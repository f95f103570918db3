''' <summary>
''' Carries the outcome of one file transfer to DownloadFinished handlers: whether it succeeded, the
''' file name, and the error text on failure. The two-argument constructor, used for successful
''' transfers, leaves TransferError as Nothing. Every property is a plain read/write wrapper over
''' its backing field, so values can still be changed after construction.
''' </summary>
Public Class DownloadFinishedEventArgs
    Inherits EventArgs

    Public Sub New(ByVal isSuccess As Boolean, ByVal file As String)
        Success = isSuccess
        FileName = file
    End Sub

    Public Sub New(ByVal isSuccess As Boolean, ByVal file As String, ByVal trError As String)
        Success = isSuccess
        FileName = file
        TransferError = trError
    End Sub

    Private _success As Boolean
    Private _fileName As String
    Private _transferError As String

    Public Property Success() As Boolean
        Get
            Return _success
        End Get
        Set(ByVal value As Boolean)
            _success = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            _fileName = value
        End Set
    End Property

    Public Property TransferError() As String
        Get
            Return _transferError
        End Get
        Set(ByVal value As String)
            _transferError = value
        End Set
    End Property
End Class
