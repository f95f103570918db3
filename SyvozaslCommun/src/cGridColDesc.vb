Imports Syvoza.slTools
Imports Syvoza.slBase
Imports C1.Win.C1FlexGrid


''' <summary>
''' Classe de manipulation des colonnes des feuilles c1FlexGrid
''' </summary>
Public Class cGridColDesc

    ''' <summary>
    ''' Enumaration des types de colonne
    ''' </summary>
    Public Enum gridColType
        ''' <summary>
        ''' UNDEF maps to Object. Columns built from a Type keep UNDEF as ColType.
        ''' </summary>
        UNDEF
        tInteger
        tString
        tMoney
        tMoneyPrecis
        tPercent
        tDecimal
        tSelector
        tDate
        tBoolean
        tDateTime
        tLong
        ' The other names the callers give these types.
        text = tString
        ColStr = tString
        coltext = tString
        Texte = tString
        txt = tString
        Str = tString
        ctStr = tString
        colString = tString
        Text_Col = tString
        Text_ColUnique = tString
        TextLeft = tString
        kText = tString
        enString = tString
        enText = tString
        gcString = tString
        fmtString = tString
        cCol_text = tString
        InputText = tString
        OutputText = tString
        label = tString
        coFixedLabel = tString
        Code = tString
        Dimension = tString
        NumStringLeft = tString
        NumStringRight = tString
        money = tMoney
        ColMoney = tMoney
        Money_Col = tMoney
        enMoney = tMoney
        moneyValue = tMoney
        fmtMontant = tMoney
        gcAmount = tMoney
        gcCurrency = tMoney
        curr = tMoney
        colmontant = tMoney
        coMontantGlobal = tMoney
        kPrice = tMoney
        enMoneyPrecis = tMoneyPrecis
        percent = tPercent
        Pct = tPercent
        ColPercent = tPercent
        fmtPercent = tPercent
        fmtTaux = tPercent
        gcPercent = tPercent
        gcMarge = tPercent
        [Decimal] = tDecimal
        Dbl = tDecimal
        coldecimal = tDecimal
        Decimal_Col = tDecimal
        enDecimal = tDecimal
        ctFloat_2decim = tDecimal
        colFloat = tDecimal
        Real_Col = tDecimal
        ColCoef = tDecimal
        Numeric2 = tDecimal
        [Integer] = tInteger
        colInt = tInteger
        intValue = tInteger
        uintValue = tInteger
        whole = tInteger
        number = tInteger
        Numeric = tInteger
        ctNumber = tInteger
        cCol_num = tInteger
        colQte = tInteger
        kQuantity = tInteger
        OutputInt = tInteger
        Measure = tInteger
        ColFixedNumeric = tInteger
        [Long] = tLong
        gcLong = tLong
        Hidden = tLong
        coHidden = tLong
        kColHidden = tLong
        ctHiddenNumeric = tLong
        [Date] = tDate
        colDate = tDate
        ctDateEu = tDate
        [DateTime] = tDateTime
        DateTime_Col = tDateTime
        Dateh = tDateTime
        bool = tBoolean
        [Boolean] = tBoolean
        enBoolean = tBoolean
        kBoolean = tBoolean
        check = tBoolean
        egCheckBox = tSelector
        CheckBox = tSelector
        Chk_Box = tSelector
        ctCkBox = tSelector
        ctCkBoxCheckVisible = tSelector
        colCheck = tSelector
        enCheckBox = tSelector
        enChecked = tSelector
        cCol_sel = tSelector
        sel = tSelector
        Selector = tSelector
        gcCol = UNDEF
        fmtDefault = UNDEF
        enCTLBonConsult = UNDEF
    End Enum

    ''' <summary>
    ''' Options des colonnes particulieres: criteres masques, stocks totalises
    ''' </summary>
    Public Enum specialCol
        Critere = COL_HIDDEN
        Stock = COL_TOTAL
    End Enum

    ''' <summary>
    ''' Titre de la colonne
    ''' </summary>
    Public Caption As String = "Caption"

    ''' <summary>
    ''' Type des donnees contenues dans la colonne
    ''' </summary>
    Public DataType As Type
    ''' <summary>
    ''' Format d'affichage par defaut des donnees dans la feuille
    ''' </summary>
    Public Format As String = ""
    ''' <summary>
    ''' Indique si la colonne est visible par defaut
    ''' </summary>
    Public Visible As Boolean = True
    ''' <summary>
    ''' Indique si la colonne est editable
    ''' </summary>
    Public AllowEdit As Boolean
    ''' <summary>
    ''' Indique si la colonne contient un total
    ''' </summary>
    Public HasTotal As Boolean
    ''' <summary>
    ''' Indique si la l'utilisateur pourra trier suivant cette colonne
    ''' </summary>
    Public AllowSorting As Boolean = True
    ''' <summary>
    ''' Type de la colonne
    ''' </summary>
    Public ColType As gridColType = gridColType.UNDEF
    ''' <summary>
    ''' Alignement dans la feuille des donnees contenues dans la colonne 
    ''' </summary>
    Public TextAlign As TextAlignEnum = TextAlignEnum.LeftTop

#Region "Constructeurs multiples"
    ''' <summary>
    ''' An option of 0 keeps the defaults: visible, sortable, not editable and no total.
    ''' </summary>
    ''' <summary>A column of any data type (UNDEF).</summary>
    Public Sub New(ByVal caption As String)
        Me.New(caption, gridColType.UNDEF)
    End Sub

    Public Sub New(ByVal caption As String, ByVal colType As gridColType)
        Me.New(caption, colType, 0)
    End Sub

    Public Sub New(ByVal caption As String, ByVal colType As gridColType, ByVal colOption As Integer)
        Me.Caption = caption
        Me.SetColType(CType(colType, gridColType))
        ' Any non-zero value applies the option bits. Zero leaves the defaults.
        If colOption Then
            Me.SetColOption(CInt(colOption))
        End If
    End Sub


    Public Sub New(ByVal caption As String, ByVal dataType As Type)
        Me.New(caption, dataType, "", 0)
    End Sub

    Public Sub New(ByVal caption As String, ByVal dataType As Type, ByVal format As String)
        Me.New(caption, dataType, format, 0)
    End Sub

    ''' <summary>
    ''' Constructeur multifonction
    ''' </summary>
    ''' <param name="caption">Titre de la colonne</param>
    ''' <param name="dataType">Type des donnees de la colonne</param>
    ''' <param name="format">Le format d'affichage dans la feuille</param>
    ''' <param name="colOption">Optionnel entier:
    ''' <list type="table">
    ''' <listheader>Valeurs permises</listheader>
    '''<item>0 Visible a la creation par defaut</item>
    '''<item>1 Colonne non visible a la creation</item>
    '''<item>2 Colonne avec total</item>
    '''<item>4 Colonne editable</item>
    '''<item>8 Non triable</item>
    '''</list>
    ''' </param>
    Public Sub New(ByVal caption As String, ByVal dataType As Type, ByVal format As String, ByVal colOption As Integer)
        Me.Caption = caption
        Me.DataType = dataType
        Me.Format = format

        ' This constructor leaves ColType as UNDEF and TextAlign as LeftTop, whatever the data
        ' type.
        If colOption Then
            Me.SetColOption(CInt(colOption))
        End If
    End Sub
#End Region

#Region "Fonctions privees"
    ''' <summary>
    ''' Definit le type de la colonnne (tInteger, tString ...)
    ''' </summary>
    ''' <param name="colType">Le type de la colonne</param>
    Private Sub SetColType(ByVal colType As gridColType)
        Me.ColType = CType(colType, gridColType)

        Select Case colType
            Case gridColType.UNDEF
                Me.DataType = GetType(Object)
            Case gridColType.tLong
                Me.DataType = GetType(Long)
            Case gridColType.tInteger
                Me.DataType = GetType(Integer)
            Case gridColType.tString
                Me.DataType = GetType(String)
                ' Strings get Nothing rather than an empty format.
                Me.Format = Nothing

            Case gridColType.tMoney
                Me.DataType = GetType(Double)
                ' "c" is currency in the current culture. "c3" keeps three decimals.
                Me.Format = "c"

            Case gridColType.tMoneyPrecis
                Me.DataType = GetType(Double)
                Me.Format = "c3"

            Case gridColType.tPercent
                Me.DataType = GetType(Double)
                ' "p" multiplies by 100, so 0.2 is shown as 20 percent.
                Me.Format = "p"

            Case gridColType.tDecimal
                Me.DataType = GetType(Double)
                ' Two decimals with group separators, for example 1234.5 shows as 1,234.50 in
                ' invariant culture.
                Me.Format = "#,##0.00"

            Case gridColType.tSelector
                Me.DataType = GetType(Boolean)
                Me.Format = ""

            Case gridColType.tDate
                Me.DataType = GetType(DateTime)
                Me.Format = My.Resources.FormatDateJour

            Case gridColType.tDateTime
                Me.DataType = GetType(DateTime)
                Me.Format = My.Resources.FormatDateHeureAnnee2Chiffres

            Case gridColType.tBoolean
                Me.DataType = GetType(Boolean)
                ' Shows X for True and nothing for False, centred in the cell.
                Me.Format = "X;"
                Me.TextAlign = TextAlignEnum.CenterCenter
        End Select
    End Sub

    ''' <summary>
    ''' Definit les differentes options de la colonne
    ''' </summary>
    ''' <param name="colOption">L'option a passer a la colonne sous la forme d'un entier</param>
    ''' <remarks>Valeurs acceptees
    ''' <list type="table">
    ''' <listheader>Valeurs permises</listheader>
    '''<item>0 Visible a la creation par defaut</item>
    '''<item>1 Colonne non visible a la creation</item>
    '''<item>2 Colonne avec total</item>
    '''<item>4 Colonne editable</item>
    '''<item>8 Non triable</item>
    ''' </list></remarks>
    Private Sub SetColOption(ByVal colOption As Integer)
        ' The bits combine. For example, 6 gives a total and allows editing, and 9 hides the
        ' column and disables sorting.
        If (colOption And 1) = 1 Then Me.Visible = False
        If (colOption And 8) = 8 Then Me.AllowSorting = False
        If (colOption And 2) = 2 Then Me.HasTotal = True
        If (colOption And 4) = 4 Then
            Me.AllowEdit = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Renvoie le nom de la colonne, utilise pour Configmger
    ''' </summary>
    ''' <remarks>Le nom de la colonne est son titre</remarks>
    Public ReadOnly Property Name() As String
        Get
            ' Two columns with the same caption get the same name.
            Return Caption
        End Get
    End Property
End Class ' cGridColDesc
