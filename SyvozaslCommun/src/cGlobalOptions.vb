' Keeps the application-wide options as one database string split on '¤'. The position of each
' value is its index in a private enum. Values live in a hashtable keyed by that enum, and each
' typed property converts its value on get and set. The constructor reads through OptionsRead when
' a connection exists, using the built-in default string if none is stored. SetOptions fills every
' position missing from its input with the default at the same position. Save joins the values in
' enum order and writes them through OptionsWrite. A new option therefore needs an enum member
' before lastOpt and a default at the matching position.
Imports System.Text
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports System.Data.SqlClient

''' <summary>
''' Stored as its integer value; 0 is none.
''' </summary>
Public Enum LogoPos0Enum
    none
    left
    center
    right
End Enum

Public Class cGlobalOptions
    ''' <summary>
    ''' One value per option in enum order, 33 values for indexes 0 to 32. Index 12 is a seven-field
    ''' inventory format of the kind cFormatInventaire.Initialize reads, and the final "0" is
    ''' logoPosition none. '|' inside a value is parsed by the code that uses that value.
    ''' </summary>
    Private defaultOptionStr As String = "1¤¤False¤False¤False¤VISA|AMEX¤0|¤2¤False¤False¤1¤55555¤invent*|1|6|8|6|1|;¤False¤True¤0¤False¤1¤False|0,2||False¤False¤¤False¤Soldes¤False¤False¤False¤False¤False¤False¤False¤False¤False¤0"
    ''' <summary>
    ''' Keys are optIdEnum values. Most values are strings, but some setters store a boxed Integer
    ''' or Boolean, which Save turns back into text.
    ''' </summary>
    Private optList As New Hashtable
    ''' <summary>
    ''' A value containing this character would shift every later option when the saved string is
    ''' split again.
    ''' </summary>
    Private separator As Char = "¤"c

    ''' <summary>
    ''' Enumaration des options globales
    ''' </summary>
    Private Enum optIdEnum
        txMarqueMin
        serverName
        useLongueur
        showFourn
        useFidel
        cartesCredit
        formuleFidel
        arrondiRemise
        avoirGlobal
        useEANFourn
        modePAArt
        idEAN
        formatInventaire
        canUsePR
        shareFidelInMag
        idDepot
        acompteGlobal
        formatExportComptable
        optMaxRemise
        autoriserQttNegSurBLC
        tauxFidelFixe
        autoNumBC
        messageSolde
        freeEanCode
        saisieCodeVendeur
        bloquerVendeurDivers
        exportComptaAvoirInCA
        exportComptableDeduireDepensesDesEspeces
        exportComptableHideEspBQ
        afficheCAPrecDansObj
        retroViaCentral
        qttDecimal
        logoPosition
        lastOpt
    End Enum

    Public Property TauxMarqueMin() As Double
        Get
            ' A missing key gives Nothing, which CDbl turns into 0. Likewise CBool gives False,
            ' CInt gives 0 and CStr gives Nothing in the other getters.
            Return CDbl(optList.Item(optIdEnum.txMarqueMin))
        End Get
        Set(ByVal value As Double)
            ' CStr and CDbl both use the current culture, so a value round-trips on a machine with
            ' the same culture settings.
            optList.Item(optIdEnum.txMarqueMin) = CStr(value)
        End Set
    End Property

    Public Property ServerName() As String
        Get
            Return CStr(optList.Item(optIdEnum.serverName))
        End Get
        Set(ByVal value As String)
            optList.Item(optIdEnum.serverName) = value
        End Set
    End Property

    Public Property UseLongueur() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.useLongueur))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.useLongueur) = CStr(value)
        End Set
    End Property

    Public Property ShowFourn() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.showFourn))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.showFourn) = CStr(value)
        End Set
    End Property

    Public Property UseFidel() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.useFidel))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.useFidel) = CStr(value)
        End Set
    End Property


    Public Property CardList() As String
        Get
            Return CStr(optList.Item(optIdEnum.cartesCredit))
        End Get
        Set(ByVal value As String)
            optList.Item(optIdEnum.cartesCredit) = value
        End Set
    End Property


    Public Property FormuleFidel() As String
        Get
            Return CStr(optList.Item(optIdEnum.formuleFidel))
        End Get
        Set(ByVal value As String)
            optList.Item(optIdEnum.formuleFidel) = value
        End Set
    End Property


    Public Property ArrondiRemise() As Integer
        Get
            Return CInt(optList.Item(optIdEnum.arrondiRemise))
        End Get
        Set(ByVal value As Integer)
            ' Stored as an Integer rather than text. Save's CStr still writes it as digits, for
            ' example 2 becomes "2".
            optList.Item(optIdEnum.arrondiRemise) = value
        End Set
    End Property

    Public Property AvoirGlobal() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.avoirGlobal))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.avoirGlobal) = CStr(value)
        End Set
    End Property

    Public Property UseEANFourn() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.useEANFourn))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.useEANFourn) = CStr(value)
        End Set
    End Property

    Public Property ModePAArt() As ModeModifArticlePA
        Get
            Return CType(CInt(optList.Item(optIdEnum.modePAArt)), ModeModifArticlePA)
        End Get
        Set(ByVal value As ModeModifArticlePA)
            ' The enum is stored as its integer and cast back on read, with no range check.
            optList.Item(optIdEnum.modePAArt) = CInt(value)
        End Set
    End Property

    Public Property IdEAN() As String
        Get
            Return CStr(optList.Item(optIdEnum.idEAN))
        End Get
        Set(ByVal value As String)
            optList.Item(optIdEnum.idEAN) = value
        End Set
    End Property

    Public Property FormatInventaire() As String
        Get
            Return CStr(optList.Item(optIdEnum.formatInventaire))
        End Get
        Set(ByVal value As String)
            optList.Item(optIdEnum.formatInventaire) = value
        End Set
    End Property


    Public Property CanUsePR() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.canUsePR))
        End Get
        Set(ByVal value As Boolean)
            ' Stored as a Boolean. CStr writes "True" or "False", which CBool reads back.
            optList.Item(optIdEnum.canUsePR) = value
        End Set
    End Property

    Public Property ShareFidelInMags() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.shareFidelInMag))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.shareFidelInMag) = CStr(value)
        End Set
    End Property

    Public Property IdDepot() As Integer
        Get
            Return CInt(optList.Item(optIdEnum.idDepot))
        End Get
        Set(ByVal value As Integer)
            optList.Item(optIdEnum.idDepot) = value
        End Set
    End Property

    Public Property AcompteGlobal() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.acompteGlobal))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.acompteGlobal) = CStr(value)
        End Set
    End Property

    Public Property FormatExportComptable() As cOptCompta.ExportFormat
        Get
            Return CType(CInt(optList.Item(optIdEnum.formatExportComptable)), cOptCompta.ExportFormat)
        End Get
        Set(ByVal value As cOptCompta.ExportFormat)
            optList.Item(optIdEnum.formatExportComptable) = CInt(value)
        End Set
    End Property

    Public Property OptMaxRemise() As String
        Get
            Return CStr(optList.Item(optIdEnum.optMaxRemise))
        End Get
        Set(ByVal value As String)
            optList.Item(optIdEnum.optMaxRemise) = value
        End Set
    End Property

    Public Property AutoriserQttNegSurBLC() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.autoriserQttNegSurBLC))
        End Get
        Set(ByVal Value As Boolean)
            optList.Item(optIdEnum.autoriserQttNegSurBLC) = Value
        End Set
    End Property

    Public Property AutoNumBC() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.autoNumBC))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.autoNumBC) = CStr(value)
        End Set
    End Property

    Public Property MessageSolde() As String
        Get
            Return CStr(optList.Item(optIdEnum.messageSolde))
        End Get
        Set(ByVal value As String)
            optList.Item(optIdEnum.messageSolde) = value
        End Set
    End Property

    Public Property FreeEanCode() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.freeEanCode))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.freeEanCode) = CStr(value)
        End Set
    End Property

    Public Property SaisieCodeVendeur() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.saisieCodeVendeur))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.saisieCodeVendeur) = CStr(value)
        End Set
    End Property

    Public Property BloquerVendeurDivers() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.bloquerVendeurDivers))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.bloquerVendeurDivers) = CStr(value)
        End Set
    End Property

    Public Property ExportComptaAvoirInCA() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.exportComptaAvoirInCA))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.exportComptaAvoirInCA) = CStr(value)
        End Set
    End Property

    Public Property ExportComptableDeduireDepensesDesEspeces() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.exportComptableDeduireDepensesDesEspeces))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.exportComptableDeduireDepensesDesEspeces) = CStr(value)
        End Set
    End Property

    Public Property ExportComptableHideEspBQ() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.exportComptableHideEspBQ))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.exportComptableHideEspBQ) = CStr(value)
        End Set
    End Property

    Public Property AfficheCAPrecDansObj() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.afficheCAPrecDansObj))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.afficheCAPrecDansObj) = CStr(value)
        End Set
    End Property

    Public Property RetroViaCentral() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.retroViaCentral))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.retroViaCentral) = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Quantites avec decimales (vente au metre, au poids) plutot qu'entieres. QttType,
    ''' QttStringFormat et QttValue en suivent.
    ''' </summary>
    Public Property QttDecimal() As Boolean
        Get
            Return CBool(optList.Item(optIdEnum.qttDecimal))
        End Get
        Set(ByVal value As Boolean)
            optList.Item(optIdEnum.qttDecimal) = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Place of the shop logo (logo.jpg) at the top of the A4 sale documents, or none.
    ''' </summary>
    Public Property LogoPosition() As LogoPos0Enum
        Get
            ' Any stored integer is cast unchecked, so a value outside 0 to 3 gives an unnamed
            ' LogoPos0Enum.
            Return CType(CInt(optList.Item(optIdEnum.logoPosition)), LogoPos0Enum)
        End Get
        Set(ByVal value As LogoPos0Enum)
            optList.Item(optIdEnum.logoPosition) = CInt(value)
        End Set
    End Property

    Public ReadOnly Property QttType() As Type
        Get
            ' Decimal or Integer must agree with QttValue, which returns a boxed value of the same
            ' type.
            Return If(QttDecimal, GetType(Decimal), GetType(Integer))
        End Get
    End Property

    Public ReadOnly Property QttStringFormat() As String
        Get
            ' In the decimal mode there are up to three optional decimals, for example 1234.5
            ' shows as "1,234.5" with the current culture's separators.
            Return If(QttDecimal, "#,##0.###", "#,##0")
        End Get
    End Property

    Public Function QttValue(ByVal qtt As Decimal) As Object
        If QttDecimal Then Return qtt
        ' CInt rounds half to even, so 2.5 gives 2 and 3.5 gives 4.
        Return CInt(qtt)
    End Function

    Public Property TauxFidelFixes() As String
        Get
            Return CStr(optList.Item(optIdEnum.tauxFidelFixe))
        End Get
        Set(ByVal value As String)
            optList.Item(optIdEnum.tauxFidelFixe) = value
        End Set
    End Property


    ''' <summary>
    ''' Constructeur
    ''' </summary>
    Public Sub New()
        ' The connection must be open before construction. Otherwise no option is loaded and every
        ' getter returns its type's default.
        Me.Read()
    End Sub


    ''' <summary>
    ''' Every property reads optList, so this instance cannot be used after this call.
    ''' </summary>
    Public Sub Dispose()
        optList.Clear()
        optList = Nothing
    End Sub

    ''' <summary>
    ''' Extraction des options dans la chaine de base
    ''' </summary>
    Public Sub SetOptions(ByVal str As String)
        ' Defaults come from the built-in string on every call, not from values already loaded.
        Dim strs() As String = defaultOptionStr.Split(separator)
        Dim opris() As String = str.Split(separator)
        Dim opt As optIdEnum


        opt = optIdEnum.txMarqueMin
        ' Existing keys are overwritten, so a second call on the same instance replaces the
        ' earlier values.
        Try
            ' Visits every index from 0 to lastOpt - 1. Input "5¤srv" sets the margin to "5" and
            ' the server to "srv" and gives every other option its default. Extra input fields are
            ' ignored.
            Do While opt < optIdEnum.lastOpt
                ' On a trouve moins d'options que d'habitude
                ' on prend la valeur par defaut
                If opris.Length <= CInt(opt) OrElse opris(opt) Is Nothing Then
                    optList.Item(opt) = strs(opt)
                Else
                    optList.Item(opt) = opris(opt)
                End If
                opt = CType(CInt(opt) + 1, optIdEnum)
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ' Sauvegarde des options en base
    Public Sub Save()
        ' Example: values "1", "" and "False" build "1¤¤False¤", and the trailing '¤' is then
        ' removed. A missing key is written as an empty field, because CStr(Nothing) is "".
        Dim i As optIdEnum = optIdEnum.txMarqueMin
        Dim sb As New System.Text.StringBuilder

        Do While i < optIdEnum.lastOpt
            sb.Append(CStr(optList.Item(i)) + CStr(separator))
            i = (CType(CInt(i) + 1, optIdEnum))
        Loop
        ' lastOpt is above zero, so at least one separator is always there to remove. This keeps
        ' the field count equal to the option count.
        sb.Remove(sb.Length - 1, 1)

        SqlUtils.ExecSimpleProc("OptionsWrite", "optionStr", sb.ToString)
    End Sub

    ''' <summary>
    ''' Lecture des options en base
    ''' </summary>
    Private Sub Read()
        ' Without a connection the hashtable stays empty until SetOptions is called.
        If slConnect.defs.gTxMgr.isConnected Then
            Dim optionStr As String = SqlUtils.ExecReturnProc("OptionsRead", "optionStr", "", 512)

            ' Si les options ne sont pas definies en base on prend les valeurs par defaut
            If optionStr.Length = 0 Then
                ' An empty result means no options are stored, so the full default string is
                ' parsed instead.
                optionStr = defaultOptionStr
            End If

            Me.SetOptions(optionStr)
        End If
    End Sub
End Class
