' Holds the card terminal settings in one csCBOpt instance that is read from and written to the
' configuration manager under the key "CBOpt". The properties read and change that instance
' directly, so changes stay in memory until SaveOptions writes them. LoadOptions replaces the
' whole instance, discarding any unsaved property changes, and repairs an unset COM port.
Imports Syvoza.slTools
Imports System.Xml.Serialization
Imports Syvoza.slConfigMgr

Public Class cCBOptMgr
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    ''' <summary>
    ''' Serial and ConnexionDirect share value 0, so a stored 0 reads back as either name and both
    ''' select the same mode.
    ''' </summary>
    Public Enum ModeConnexionTPE As Integer
        Serial
        TcpIp
        ConnexionDirect = Serial
    End Enum

    Public Class csCBOpt
        Public useTerminal As Boolean = False
        Public modeConnexion As ModeConnexionTPE = ModeConnexionTPE.Serial
        Public comPort As Integer = 1
        Public IP As String = "127.0.0.1"
        Public port As Integer = 8888
        Public currency As String = "EUR"
    End Class

    ''' <summary>
    ''' Starts with the defaults, so the properties work before LoadOptions is called.
    ''' </summary>
    Private cbOptions As New csCBOpt

    'Fonction pour charger les options lier a la carte bancaire
    Public Sub LoadOptions()
        tr.TraceFunctionEntry(False)

        Me.cbOptions = CType(ConfigurationManager.Read("CBOpt"), csCBOpt)
        ' A COM port of 0 is treated as unset: e.g. stored comPort 0 with useTerminal True becomes
        ' comPort 1 with the terminal turned off.
        If Me.cbOptions.comPort = 0 Then
            Me.cbOptions.comPort = 1
            Me.cbOptions.useTerminal = False
        End If

        tr.TraceFunctionExit()
    End Sub

    'Fonction de sauvegarde des options
    Public Sub SaveOptions()
        ' Writes the whole instance, including fields the user did not change.
        ConfigurationManager.Write("CBOpt", Me.cbOptions)
    End Sub

    'On expose ensuite les champs en Get... /Set... 
    Public Property ComPort() As Integer
        Get
            Return Me.cbOptions.comPort
        End Get
        Set(ByVal value As Integer)
            Me.cbOptions.comPort = value
        End Set
    End Property

    Public Property UseTerminal() As Boolean
        Get
            Return Me.cbOptions.useTerminal
        End Get
        Set(ByVal value As Boolean)
            Me.cbOptions.useTerminal = value
        End Set
    End Property

    Public Property ModeConnexion() As ModeConnexionTPE
        Get
            Return Me.cbOptions.modeConnexion
        End Get
        Set(ByVal value As ModeConnexionTPE)
            Me.cbOptions.modeConnexion = value
        End Set

    End Property

    Public Property TerminalIP() As String
        Get
            Return Me.cbOptions.IP
        End Get
        Set(ByVal value As String)
            Me.cbOptions.IP = value
        End Set
    End Property

    Public Property TerminalPort() As Integer
        Get
            Return Me.cbOptions.port
        End Get
        Set(ByVal value As Integer)
            Me.cbOptions.port = value
        End Set
    End Property

    Public Property Currency() As String
        Get
            Return Me.cbOptions.currency
        End Get
        Set(ByVal value As String)
            Me.cbOptions.currency = value
        End Set
    End Property

End Class
