' Holds the till's persisted settings, including the post id, the global options string, the last
' saved article id and the interface language, in one csOpt structure. That structure is stored
' through ConfigurationManager under the CaisseConfig2 key. LoadOptions must run first, and the
' properties change only the in-memory copy until SaveOptions writes the whole structure back.
Imports System.Drawing.Printing
Imports Syvoza.slTools
Imports Syvoza.slConfigMgr
Imports Syvoza.slBase

Public Class cCaisseOptMgr
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    Private caisseOptions As csOpt

    Structure csOpt
        Dim posteId As Integer
        Dim globalOpt As String
        Dim vendeurCount As Integer

        Dim lastIdArt As Long
        Dim currentInterface As InterfaceLanguage
    End Structure

    Public Sub LoadOptions()
        tr.TraceFunctionEntry(False)

        ' When CaisseConfig.xml exists, the current key is read and the file is copied once to a
        ' backup. Otherwise the older CaisseConfig entry is moved to the new key and overwritten
        ' with an empty structure.
        If My.Computer.FileSystem.FileExists(System.Windows.Forms.Application.StartupPath + "\CaisseConfig.xml") Then

            Me.caisseOptions = CType(ConfigurationManager.Read("CaisseConfig2"), csOpt)

            ' Sauvegarde du fichier de config la premiere fois
            If Not My.Computer.FileSystem.FileExists(System.Windows.Forms.Application.StartupPath + "\CaisseConfig.backup.xml") Then
                My.Computer.FileSystem.CopyFile(System.Windows.Forms.Application.StartupPath + "\CaisseConfig.xml", System.Windows.Forms.Application.StartupPath + "\CaisseConfig.backup.xml")

                tr.TraceMsg("Sauvegarde de la config", Diagnostics.TraceLevel.Verbose)
            End If
        Else
            Me.caisseOptions = CType(ConfigurationManager.Read("CaisseConfig"), csOpt)
            Me.SaveOptions()
            ConfigurationManager.Write("CaisseConfig", New csOpt)
        End If


        tr.TraceFunctionExit()
    End Sub

    Public Sub SaveOptions()
        ' Writes every field at once, so all properties should be set before calling it.
        ConfigurationManager.Write("CaisseConfig2", caisseOptions)
    End Sub

#Region "Accessors"
    Public Property PosteId() As Integer
        Get
            Return Me.caisseOptions.posteId
        End Get
        Set(ByVal value As Integer)
            Me.caisseOptions.posteId = value
        End Set
    End Property

    ''' <summary>
    ''' Filled from the OptionsRead procedure during each connected SaveDBData.
    ''' </summary>
    Public Property GlobalOpt() As String
        Get
            Return Me.caisseOptions.globalOpt
        End Get
        Set(ByVal value As String)
            Me.caisseOptions.globalOpt = value
        End Set
    End Property

    Public Property LastIdArt() As Long
        Get
            Return Me.caisseOptions.lastIdArt
        End Get
        Set(ByVal value As Long)
            Me.caisseOptions.lastIdArt = value
        End Set
    End Property

    Public Property CurrentInterface() As InterfaceLanguage
        Get
            Return Me.caisseOptions.currentInterface
        End Get
        Set(ByVal value As InterfaceLanguage)
            Me.caisseOptions.currentInterface = value
        End Set
    End Property
#End Region
End Class
