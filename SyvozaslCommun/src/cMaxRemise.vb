''' <summary>
''' Holds the maximum-discount settings and converts them to and from one pipe-separated string in
''' the order UseMaxRemise|MaxRemise|Password|AllowMagChange. The constructor parses that string,
''' Format rebuilds it in the same order, and CaisseAllowMagChange reads the stored global option
''' through the constructor.
''' </summary>
Public Class cMaxRemise
    Private _useMaxRemise As Boolean = False
    ''' <summary>
    ''' This default of 0.2 stays when the input string does not split into exactly four parts.
    ''' </summary>
    Private _maxRemise As Double = 20 / 100
    Private _password As String = ""
    Private _allowMagChange As Boolean = False


    Public Shared Function CaisseAllowMagChange() As Boolean
        Dim mr As New cMaxRemise(gGlobalOptions.OptMaxRemise)

        Return mr.AllowMagChange

    End Function

#Region " Properties "
    ' define UseMaxRemise property
    Public Property UseMaxRemise() As Boolean
        Get
            Return _useMaxRemise
        End Get
        Set(ByVal Value As Boolean)
            _useMaxRemise = Value
        End Set
    End Property


    ' define MaxRemise property
    Public Property MaxRemise() As Double
        Get
            Return _maxRemise
        End Get
        Set(ByVal Value As Double)
            _maxRemise = Value
        End Set
    End Property

    ' define Password property
    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal Value As String)
            _password = Value
        End Set
    End Property

    ' define AllowMagChange property
    Public Property AllowMagChange() As Boolean
        Get
            Return _allowMagChange
        End Get
        Set(ByVal Value As Boolean)
            _allowMagChange = Value
        End Set
    End Property


#End Region


#Region " Formatage et parsing "
    Sub New(ByVal strMaxRemise As String)

        Dim s() As String = strMaxRemise.Split("|"c)
        If s.Length = 4 Then

            ' Implicit conversions turn a field such as "True" into a Boolean and the second field
            ' into a Double; a field that cannot convert throws InvalidCastException.
            UseMaxRemise = s(0)
            MaxRemise = s(1)
            Password = s(2)
            AllowMagChange = s(3)

        End If

    End Sub


    Public ReadOnly Property Format() As String
        Get
            Return String.Format("{0}|{1}|{2}|{3}", UseMaxRemise, MaxRemise, Password, AllowMagChange)

        End Get

    End Property
#End Region


End Class
