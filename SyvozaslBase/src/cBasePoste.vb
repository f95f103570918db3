Imports Syvoza.slC
Imports Syvoza.slConfigMgr
Imports Syvoza.slTools

Public MustInherit Class cBasePoste

    ''' <summary>
    ''' Holds the per-station display and printing options. Every writable property in the
    ''' config-flag region saves it immediately after changing a field.
    ''' </summary>
    Private posteOpt As cOptions
    Protected Sub New()
        posteOpt = New cOptions
    End Sub

#Region "Informations Variables"
    ''' <summary>
    ''' Station identity persisted as a whole through ConfigurationManager under the "PosteInfo"
    ''' key, by SaveData and ReadData.
    ''' </summary>
    Public Structure gPosteInfo
        Public m_posteName As String
        Public m_idMag As Integer
        Public m_MagName As String
        Public m_distant As Boolean
        Public m_options As Integer

        ''' <summary>
        ''' Packed value of the form "flag|formula". UseFidelLocal parses the part before the first
        ''' "|" and FormuleFideliteLocale returns the part after it.
        ''' </summary>
        Public m_FormuleFidelLocal As String
        Public m_nbrCaisses As Integer
    End Structure

    ''' <summary>
    ''' This is a public field of structure type, so the property setters here modify it in place.
    ''' Its changes are persisted only when SaveData runs.
    ''' </summary>
    Public posteInfo As gPosteInfo
#End Region

    Public Property FormuleFideliteLocale As String
        Get
            ' Empty text, or text for which cTools.SubstringAfterFirst finds no part after "|",
            ' yields an empty string instead of Nothing.
            If posteInfo.m_FormuleFidelLocal.Length = 0 OrElse cTools.SubstringAfterFirst(posteInfo.m_FormuleFidelLocal, "|") Is Nothing Then
                Return ""
            Else
                Return cTools.SubstringAfterFirst(posteInfo.m_FormuleFidelLocal, "|")
            End If
        End Get
        Set(ByVal value As String)
            ' Stores the value exactly as given. A caller must pass the full "flag|formula" text,
            ' since the getter returns only the part after "|".
            posteInfo.m_FormuleFidelLocal = value
        End Set
    End Property


    Public ReadOnly Property UseFidelLocal As Boolean
        Get
            If posteInfo.m_FormuleFidelLocal.Length = 0 OrElse cTools.SubstringBeforeFirst(posteInfo.m_FormuleFidelLocal, "|") Is Nothing Then
                Return False
            Else
                ' The leading part is converted with CBool, so it must be text that VB can convert
                ' to Boolean, such as "True" or "1". For example, "True|X" gives True here and "X"
                ' from FormuleFideliteLocale.
                Return CBool(cTools.SubstringBeforeFirst(posteInfo.m_FormuleFidelLocal, "|"))
            End If
        End Get
    End Property

#Region "Variables"
    ''' <summary>
    ''' Stays False until ReadData sets it to True after loading the station info. Nothing else
    ''' changes it.
    ''' </summary>
    Private m_NoConnection As Boolean
    ''' <summary>La connexion a posiblement été établie</summary>
    Public ReadOnly Property NoConnection() As Boolean
        Get
            Return m_NoConnection
        End Get
    End Property

    Private m_posteId As Integer
    ''' <summary>Identifiant de la caisse dans la base de données</summary>
    Public Property PosteId() As Integer
        Get
            Return m_posteId
        End Get
        Protected Set(ByVal value As Integer)
            m_posteId = value
        End Set
    End Property

    ''' <summary>
    ''' A plain name is returned unchanged. A numbered name such as "Shop_2" becomes the part before
    ''' the underscore, as cut by cTools.SubstringBefore, followed by the number, giving "Shop (2)".
    ''' </summary>
    Public ReadOnly Property CleanPosteName() As String
        Get
            Select Case CaisseNumber
                Case 0
                    Return PosteName
                Case Else
                    Return String.Format("{0} ({1})", cTools.SubstringBefore(PosteName, "_"), CaisseNumber)
            End Select
        End Get
    End Property
    Public ReadOnly Property CaisseNumber() As Integer
        Get
            ' Uses the last underscore, and requires i > 0, so a leading underscore is ignored.
            ' "Caisse_3" gives 3, while "Caisse" or "Caisse_A" give 0.
            Dim i As Integer = posteInfo.m_posteName.LastIndexOf("_")
            If i > 0 Then
                If cTools.IsInteger(posteInfo.m_posteName.Substring(i + 1)) Then
                    Return CInt(posteInfo.m_posteName.Substring(i + 1))
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
    End Property

    Private m_Solde As Boolean
    ''' <summary>Impression de l'étiquette solde à côté de l'étiquette de prix</summary>
    Public Property PassageSolde() As Boolean
        Get
            Return m_Solde
        End Get
        Protected Set(ByVal value As Boolean)
            m_Solde = value
        End Set
    End Property

    Public ReadOnly Property IdMag() As Integer
        Get
            Return posteInfo.m_idMag
        End Get
    End Property
    Public ReadOnly Property MagName() As String
        Get
            Return posteInfo.m_MagName
        End Get
    End Property
    Public ReadOnly Property IsDistant() As Boolean
        Get
            Return posteInfo.m_distant
        End Get
    End Property

    Public ReadOnly Property Options() As Integer
        Get
            Return posteInfo.m_options
        End Get
    End Property

    ''' <summary>
    ''' A station counts as valid once a subclass has set a non-zero PosteId through the protected
    ''' setter.
    ''' </summary>
    Public ReadOnly Property isValid() As Boolean
        Get
            Return Not (m_posteId = 0)
        End Get
    End Property

    ''' <summary>
    ''' IsCaisse and IsCentral are exact opposites. A store id of 0 marks the central station and
    ''' any other id marks a till.
    ''' </summary>
    Public ReadOnly Property IsCaisse() As Boolean
        Get
            Return Not (posteInfo.m_idMag = 0)
        End Get
    End Property

    Public ReadOnly Property IsCentral() As Boolean
        Get
            Return posteInfo.m_idMag = 0
        End Get
    End Property

    Public ReadOnly Property PosteName() As String
        Get
            Return posteInfo.m_posteName
        End Get
    End Property

    Public ReadOnly Property NbrCaisses() As Integer
        Get
            Return posteInfo.m_nbrCaisses
        End Get
    End Property

#End Region

    Protected Sub SaveData()
        ' Writes the whole posteInfo structure, including any changes made through
        ' FormuleFideliteLocale.
        ConfigurationManager.Write("PosteInfo", posteInfo)
    End Sub

    '===================================
    ' Description : Permet de charger les données du post
    Protected Sub ReadData()
        ' Replaces posteInfo wholesale with the stored structure. If the read returns Nothing,
        ' CType yields a default structure whose strings are Nothing.
        posteInfo = CType(ConfigurationManager.Read("PosteInfo"), gPosteInfo)
        m_NoConnection = True
    End Sub

#Region "flags de config"

    ''' <summary>visibilité de l'image des articles</summary>
    Public Property ViewModelImage() As Boolean
        Get
            Return posteOpt.opt.m_viewModelImage
        End Get
        Set(ByVal value As Boolean)
            ' Each setter in this region updates a single field of posteOpt.opt and saves
            ' immediately, so every assignment causes a save.
            posteOpt.opt.m_viewModelImage = value
            posteOpt.Save()
        End Set
    End Property

    Public Property DispPrintPrev() As Boolean
        Get
            Return posteOpt.opt.m_displayPrintPreview
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_displayPrintPreview = value
            posteOpt.Save()
        End Set
    End Property

    ''' <summary>Permet de savoir s'il faut inclure les images lors de impression</summary>
    Public Property PrintImages() As Boolean
        Get
            Return posteOpt.opt.m_printImages
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_printImages = value
            posteOpt.Save()
        End Set
    End Property

    Public Property ImageDirectory() As String
        Get
            Return posteOpt.opt.m_imageDirectory
        End Get
        Set(ByVal value As String)
            posteOpt.opt.m_imageDirectory = value
            posteOpt.Save()
        End Set
    End Property


    Public Property SMTPServer() As String
        Get
            Return posteOpt.opt.m_SMTPServer
        End Get
        Set(ByVal value As String)
            posteOpt.opt.m_SMTPServer = value
            posteOpt.Save()
        End Set
    End Property

    Public Property MailSender() As String
        Get
            Return posteOpt.opt.m_mailSender
        End Get
        Set(ByVal value As String)
            posteOpt.opt.m_mailSender = value
            posteOpt.Save()
        End Set
    End Property

    Public ReadOnly Property EmailIsFilled() As Boolean
        Get
            ' True only when both the sender and the SMTP server are non-empty, which is what is
            ' needed before mail can be sent.
            Return Not (MailSender.Length = 0 OrElse SMTPServer.Length = 0)
        End Get
    End Property



    Public Property TypeFormatEtiqProduct() As TypeFormatEtiq
        Get
            Return posteOpt.opt.m_typeFormatEtiqProduct
        End Get
        Set(ByVal value As TypeFormatEtiq)
            posteOpt.opt.m_typeFormatEtiqProduct = value
            posteOpt.Save()
        End Set
    End Property

    Public Property DefaultProductEtiqFileFormat() As String
        Get
            Return posteOpt.opt.m_defaultProductEtiqFileFormat
        End Get
        Set(ByVal value As String)
            posteOpt.opt.m_defaultProductEtiqFileFormat = value
            posteOpt.Save()
        End Set
    End Property


    Public Property ProductEtiqFileFormatPort() As String
        Get
            Return posteOpt.opt.m_portEtiqFileFormat
        End Get
        Set(ByVal value As String)
            posteOpt.opt.m_portEtiqFileFormat = value
            posteOpt.Save()
        End Set
    End Property


    Public Property ProductEtiqFileFormatPortConfig() As String
        Get
            Return posteOpt.opt.m_portConfigEtiqFileFormat
        End Get
        Set(ByVal value As String)
            posteOpt.opt.m_portConfigEtiqFileFormat = value
            posteOpt.Save()
        End Set
    End Property

    Public Property DefaultProductEtiq() As Integer
        Get
            Return posteOpt.opt.m_defaultProductEtiqId
        End Get
        Set(ByVal value As Integer)
            posteOpt.opt.m_defaultProductEtiqId = value
            posteOpt.Save()
        End Set
    End Property

    Public Property DefaultFidelEtiq() As Integer
        Get
            Return posteOpt.opt.m_defaultFidelEtiqId
        End Get
        Set(ByVal value As Integer)
            posteOpt.opt.m_defaultFidelEtiqId = value
            posteOpt.Save()
        End Set
    End Property

    Public Property FormatInventaire() As String
        Get
            Return posteOpt.opt.m_formatInventaire
        End Get
        Set(ByVal value As String)
            posteOpt.opt.m_formatInventaire = value
            posteOpt.Save()
        End Set
    End Property


    Public Property DefaultCrit() As Integer
        Get
            Return posteOpt.opt.m_defaultCrit
        End Get
        Set(ByVal value As Integer)
            posteOpt.opt.m_defaultCrit = value
            posteOpt.Save()
        End Set
    End Property

    Public Property MainWindowBackColor() As Integer
        Get
            Return posteOpt.opt.m_mainWindowBackColor
        End Get
        Set(ByVal value As Integer)
            posteOpt.opt.m_mainWindowBackColor = value
            posteOpt.Save()
        End Set
    End Property

    Public Property GlobalVisualStyle() As C1.Win.C1Ribbon.VisualStyle
        Get
            ' The option is stored as a raw value and cast to the ribbon's VisualStyle enum on
            ' read. The setter stores the enum value back unchanged.
            Return CType(posteOpt.opt.m_visualStyle, C1.Win.C1Ribbon.VisualStyle)
        End Get
        Set(ByVal value As C1.Win.C1Ribbon.VisualStyle)
            posteOpt.opt.m_visualStyle = value
            posteOpt.Save()
        End Set
    End Property

    Public Property LoadSimpleProductFilter() As Boolean
        Get
            Return posteOpt.opt.m_loadSimpleProductFilter
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_loadSimpleProductFilter = value
            posteOpt.Save()
        End Set
    End Property

    ''' <summary>valeur de la remise maximale autorisée pour le bon de vente</summary>
    Public Property OptMaxRemise() As String
        Get
            Return posteOpt.opt.m_optMaxRemise
        End Get
        Set(ByVal value As String)
            posteOpt.opt.m_optMaxRemise = value
            posteOpt.Save()
        End Set
    End Property

    Public Property UsePreformatedPaper() As Boolean
        Get
            Return posteOpt.opt.m_usePreformatedPaper
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_usePreformatedPaper = value
            posteOpt.Save()
        End Set
    End Property

    Public Property PrintRetroTicket() As Boolean
        Get
            Return posteOpt.opt.m_printRetroTicket
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_printRetroTicket = value
            posteOpt.Save()
        End Set
    End Property

    Public Property AutoPrintRecap() As Boolean
        Get
            Return posteOpt.opt.m_autoPrintRecap
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_autoPrintRecap = value
            posteOpt.Save()
        End Set
    End Property

    Public Property PrintEtiqGroupByMag() As Boolean
        Get
            Return posteOpt.opt.m_printEtiqGroupByMag
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_printEtiqGroupByMag = value
            posteOpt.Save()
        End Set
    End Property

    Public Property PrintEtiqSort() As Integer
        Get
            Return posteOpt.opt.m_printEtiqSort
        End Get
        Set(ByVal value As Integer)
            posteOpt.opt.m_printEtiqSort = value
            posteOpt.Save()
        End Set
    End Property

    Public Property EnterPReventeOnNewArt() As Boolean
        Get
            Return posteOpt.opt.m_enterPReventeOnNewArt
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_enterPReventeOnNewArt = value
            posteOpt.Save()
        End Set
    End Property

    Public Property HideFournOnPrint() As Boolean
        Get
            Return posteOpt.opt.m_hideFournOnPrint
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_hideFournOnPrint = value
            posteOpt.Save()
        End Set
    End Property

    Public Property ShowAssistVente() As Boolean
        Get
            Return posteOpt.opt.m_showAssistVente
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_showAssistVente = value
            posteOpt.Save()
        End Set
    End Property

    Public Property ShowEAN() As Boolean
        Get
            Return posteOpt.opt.m_showEAN
        End Get
        Set(ByVal value As Boolean)
            posteOpt.opt.m_showEAN = value
            posteOpt.Save()
        End Set
    End Property

    ''' <summary>
    ''' This property and those that follow are read-only here, so this class never changes their
    ''' values; they only reflect what posteOpt already holds.
    ''' </summary>
    Public ReadOnly Property AssistanceSaisieModeles() As Boolean
        Get
            Return posteOpt.opt.m_assistanceSaisieModeles
        End Get
    End Property

    Public ReadOnly Property AssistVenteLarge() As Boolean
        Get
            Return posteOpt.opt.m_assistVenteLarge
        End Get
    End Property

    Public ReadOnly Property BlocageDeplacementReglement() As Boolean
        Get
            Return posteOpt.opt.m_blocageDeplacementReglement
        End Get
    End Property

    ''' <summary>Code demandé pour le vendeur divers, vide si aucun</summary>
    Public ReadOnly Property CodeVendeurDivers() As String
        Get
            ' Maps a Nothing option to an empty string, so callers can test Length without a null
            ' check.
            Return If(posteOpt.opt.m_codeVendeurDivers, "")
        End Get
    End Property

    Public ReadOnly Property ShowNumpad() As Boolean
        Get
            Return posteOpt.opt.m_showNumpad
        End Get
    End Property


#End Region

End Class
