' Keeps the display options (port, message texts, flags, display mode) in one private structure
' and gives read/write properties over its fields. LoadOptions fills the structure from the
' configuration entry "AfficheurOpt" and SaveOptions writes the whole structure back under the
' same key. Property setters change only the in-memory copy, so edits persist only after
' SaveOptions is called. Until LoadOptions runs, every property returns the structure's default:
' 0, False or Nothing.
Imports Syvoza.slTools
Imports Syvoza.slConfigMgr

Public Class cAfficheurOptMgr
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    ''' <summary>
    ''' Read and written as one value under a single configuration key, so adding or renaming a
    ''' field changes what is stored and read back.
    ''' </summary>
    Public Structure csAfficheurOpt
        Public useDisplay As Boolean
        Public comPort As Integer
        Public printerConnected As Boolean
        'Config
        Public msg1Line1 As String
        Public msg1Line2 As String
        Public useMsg1 As Boolean

        Public msg2Line1 As String
        Public msg2Line2 As String
        Public useMsg2 As Boolean

        Public msg3Line1 As String
        Public msg3Line2 As String
        Public useMsg3 As Boolean

        ''' <summary>
        ''' Held as a plain Integer and converted to and from cAfficheur.AffDisplayMethod by the
        ''' ModeAffichage property.
        ''' </summary>
        Public modeAff As Integer
        Public comPortConfig As String
    End Structure

    ''' <summary>
    ''' Being a structure field, it is changed in place by each property setter, with no copy
    ''' involved.
    ''' </summary>
    Private afficheurOptions As csAfficheurOpt

    Public Sub New()

    End Sub

    Public Sub LoadOptions()
        tr.TraceFunctionEntry(False)
        ' If Read returns Nothing, CType gives a zeroed structure, so comPort is 0 and the default
        ' branch below applies.
        afficheurOptions = CType(ConfigurationManager.Read("AfficheurOpt"), csAfficheurOpt)
        ' A port of 0 is taken as "no usable settings": the port becomes 1 and the display and
        ' printer are switched off. The message texts and the mode are left as read.
        If afficheurOptions.comPort = 0 Then
            afficheurOptions.comPort = 1
            afficheurOptions.useDisplay = False
            afficheurOptions.printerConnected = False
        End If
        tr.TraceFunctionExit()
    End Sub

    Public Sub SaveOptions()
        ' Writes every field, including ones never set since the last load.
        ConfigurationManager.Write("AfficheurOpt", afficheurOptions)
    End Sub

    Public Property ComPort() As Integer
        Get
            Return afficheurOptions.comPort
        End Get

        Set(ByVal Value As Integer)
            afficheurOptions.comPort = Value
        End Set
    End Property

    Public Property ComPortConfig() As String
        Get
            Return afficheurOptions.comPortConfig
        End Get

        Set(ByVal Value As String)
            afficheurOptions.comPortConfig = Value
        End Set
    End Property

    Public Property UseDisplay() As Boolean
        Get
            Return afficheurOptions.useDisplay
        End Get

        Set(ByVal Value As Boolean)
            afficheurOptions.useDisplay = Value
        End Set
    End Property

    Public Property PrinterConnected() As Boolean
        Get
            Return afficheurOptions.printerConnected
        End Get

        Set(ByVal Value As Boolean)
            afficheurOptions.printerConnected = Value
        End Set
    End Property

    Public Property Msg1Line1() As String
        Get
            Return afficheurOptions.msg1Line1
        End Get

        Set(ByVal Value As String)
            afficheurOptions.msg1Line1 = Value
        End Set
    End Property

    Public Property Msg1Line2() As String
        Get
            Return afficheurOptions.msg1Line2
        End Get

        Set(ByVal Value As String)
            afficheurOptions.msg1Line2 = Value
        End Set
    End Property

    Public Property UseMsg1() As Boolean
        Get
            Return afficheurOptions.useMsg1
        End Get

        Set(ByVal Value As Boolean)
            afficheurOptions.useMsg1 = Value
        End Set
    End Property

    Public Property Msg2Line1() As String
        Get
            Return afficheurOptions.msg2Line1
        End Get

        Set(ByVal Value As String)
            afficheurOptions.msg2Line1 = Value
        End Set
    End Property

    Public Property Msg2Line2() As String
        Get
            Return afficheurOptions.msg2Line2
        End Get

        Set(ByVal Value As String)
            afficheurOptions.msg2Line2 = Value
        End Set
    End Property

    Public Property UseMsg2() As Boolean
        Get
            Return afficheurOptions.useMsg2
        End Get

        Set(ByVal Value As Boolean)
            afficheurOptions.useMsg2 = Value
        End Set
    End Property

    Public Property Msg3Line1() As String
        Get
            Return afficheurOptions.msg3Line1
        End Get

        Set(ByVal Value As String)
            afficheurOptions.msg3Line1 = Value
        End Set
    End Property

    Public Property Msg3Line2() As String
        Get
            Return afficheurOptions.msg3Line2
        End Get

        Set(ByVal Value As String)
            afficheurOptions.msg3Line2 = Value
        End Set
    End Property

    Public Property UseMsg3() As Boolean
        Get
            Return afficheurOptions.useMsg3
        End Get

        Set(ByVal Value As Boolean)
            afficheurOptions.useMsg3 = Value
        End Set
    End Property

    Public Property ModeAffichage() As cAfficheur.AffDisplayMethod
        Get
            Return CType(afficheurOptions.modeAff, cAfficheur.AffDisplayMethod)
        End Get

        Set(ByVal Value As cAfficheur.AffDisplayMethod)
            ' The enum value is stored as its Integer value, and the getter casts it back without
            ' checking that it is a defined member.
            afficheurOptions.modeAff = Value
        End Set
    End Property
End Class
