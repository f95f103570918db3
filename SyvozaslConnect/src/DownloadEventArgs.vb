''' <summary>
''' Carries download progress or failure details to event handlers. Each constructor fills only some
''' of the three private fields and leaves the rest at their defaults (0 or Nothing). DownloadState
''' and FileName both read the same string field, so its meaning depends on which constructor built
''' the object. ErrorStr is set only by the two-string constructor.
''' </summary>
Public Class DownloadEventArgs
    Inherits System.EventArgs

    ' declarations de variables privees contenant les valeurs 
    Private p As Integer
    Private s As String
    Private err As String

    ''' Constructeur
    Public Sub New(ByVal percentDone As Integer)
        p = percentDone
    End Sub

    ''' Constructeur
    Public Sub New(ByVal state As String)
        s = state
    End Sub

    ''' Constructeur
    Public Sub New(ByVal percentDone As Integer, ByVal state As String)
        p = percentDone
        s = state
    End Sub

    ''' Constructeur
    Public Sub New(ByVal fileName As String, ByVal errorStr As String)
        s = fileName
        err = errorStr
    End Sub

    Public ReadOnly Property PercentDone() As Integer
        Get
            Return p
        End Get
    End Property

    Public ReadOnly Property DownloadState() As String
        Get
            Return s
        End Get
    End Property
    Public ReadOnly Property FileName() As String
        Get
            Return s
        End Get
    End Property
    Public ReadOnly Property ErrorStr() As String
        Get
            Return err
        End Get
    End Property

End Class
