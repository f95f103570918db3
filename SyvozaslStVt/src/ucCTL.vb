Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slBase.Variables
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports Syvoza.slConnect
Imports C1.C1Preview
Imports Syvoza.slTools.cTools

''' <summary>
''' Base grid control for articles. Child controls supply the cell, selection and refresh handling
''' through the overridable methods.
''' </summary>
Public Class ucCTL
    Inherits System.Windows.Forms.UserControl

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr

    ''
    '' Déclaration des variables membres
    ''

    ' Pour l'impression 
    Public modelInfoTable As RenderTable

    Protected currentDisplayMode As CTLDisplayMode

    ' pour gerer l'edition des cellules
    Private editing As Boolean

    Private initializingList As Boolean = True

    ' mode du controle passer par la propriete mode
    Protected modeVisu As ModeVisualisation
    Protected typeDeBon As TypeBon


    ' reference de l'article courant
    Protected idMod As Integer

    '' Info pour les totaux
    ' compteur de stock insuffisant
    Protected missingStock As Integer
    Protected canceledRef As Integer

    '' Info pour l'impression
    Private printMode As Boolean
    Private printFont As Integer
    Private printOption As CPrintOpt

    Private cp As cGridPrinter

    ''
    '' Gestion des elements de la ctl
    ''

    ' Tableau regroupant les differents elements de la CTL
    ' pour faciliter les tests
    Protected texteDataCTL() As String = {"", My.Resources.TxtCouleur, My.Resources.TxtTaille, My.Resources.TxtLongueur, _
                        My.Resources.TxtMagasin}

    ''' <summary>
    ''' Element counts indexed by CTLDataType. Entry 0 stays 0, so a type of none has no elements.
    ''' Entries 2 and 3 are replaced when sizes and lengths are loaded.
    ''' </summary>
    Protected nbElemCTL() As Integer = {0, 5, 23, 7, 4}

    Protected dataList As CTLDataType = CTLDataType.None
    Protected dataLigne As CTLDataType = CTLDataType.None
    Protected dataCol As CTLDataType = CTLDataType.None
    Protected dataDet As CTLDataType = CTLDataType.None

    '' Styles de la grille
    Protected styleST As CellStyle
    Protected styleTotalH As CellStyle
    Protected styleTotalHMoney As CellStyle
    Protected styleTotalHRetro As CellStyle
    Protected styleTotalV As CellStyle
    Protected styleTitreH As CellStyle
    Protected styleTitreV As CellStyle
    Protected styleDis As CellStyle

    ' Structure de données utilisée pour mémoriser les articles manquants dans la grille
    ' notemment dans le cas de matrices
    Private treeMode As Boolean

    ''' <summary>
    ''' Indexed by list entry, data row offset and data column offset, and resized by
    ''' RefreshControlLayout.
    ''' </summary>
    Protected gridData(1, 1, 1) As gridElem

    ''
    '' Totaux
    ''
    Protected allowTotalDisplay As Boolean = True

    '' Listes d'infos sur les couleurs tailles... présents sur la ctl
    Protected slCoul As cInfoList
    Protected slTail As cInfoList
    Protected slLong As cInfoList
    Protected slMag As cInfoListDestBon

    '' Niveau d'imbrication maximal pour les totaux
    Protected subTotalLevel As Integer
    ''' <summary>
    ''' Row 0 holds the column headers and row 1 the column totals. Column 0 holds the line labels
    ''' and column 1 the row totals.
    ''' </summary>
    Protected fixedRows As Integer = 2
    Protected fixedCols As Integer = 2

    '' Flags pour les cellules modifiées
    '' Lorsque l'on edite une cellule, et que la valeur est invalide, ValidateEdit ajoute la valeur précédente dans
    '' la cellule, puis lance AfterEdit. Dans ce cas l'utilsiateur ne doit pas avoir la main et on passe à la cellule
    '' suivante.
    '' Ce flag signale de passe outre l'update dans AfterEdit
    '' 
    Private cancelFirstCellEdit As Boolean = False

    '' Identifiant de la grille en cours
    Private currentIdGri As Integer

    Private _useLigneType As Boolean = False

    ''
    '' Menus contextuels et structures de données pour le copier/coller
    ''

    ' hashtable de la ligne type.  clé: idTail, valeur:qtt
    Private LigneTypeClipboard As New Dictionary(Of Integer, Integer)

    ''
    '' Evenements
    ''
    Public Event CleanSelectionInfo As EventHandler
    Public Event CleanSelectionData As EventHandler

    ''' <summary>
    ''' SelectionInfo and SelectionData carry the selected cell's row and grid data, and the Clean
    ''' events are raised when there is none.
    ''' </summary>
    Public Event SelectionInfo As EventHandler(Of SelectionInfoEventArgs)
    Public Event SelectionData As EventHandler(Of SelectionDataEventArgs)

    Public Event PrintingCTLHeader As EventHandler(Of PrintCTLHeaderEventArgs)
    Public Event NotEnoughStock As EventHandler(Of NotEnoughStockEventArgs)
    Public Event CanceledReferences As EventHandler(Of CanceledRefEventArgs)
    Public Event AfterEdit As EventHandler


#Region " Propriétés "

    Public ReadOnly Property isTree() As Boolean
        Get
            Return treeMode
        End Get
    End Property

    Public ReadOnly Property isCTL() As Boolean
        Get
            ' The grid has a side list only when the list type has elements.
            Return Not (nbElemCTL(dataList) = 0)
        End Get
    End Property

    Public ReadOnly Property isEditing() As Boolean
        Get
            Return editing
        End Get
    End Property

    Protected Property CanUseLigneType() As Boolean
        Get
            Return _useLigneType
        End Get
        Set(ByVal value As Boolean)
            _useLigneType = value
        End Set
    End Property

#End Region


    '''''''
    '' Methodes
    '''''''

    ' To be implemented in children controls
    Protected Overridable Sub ProcessCellChange(ByVal row As Integer, ByVal col As Integer)
        ' Child controls must override this method; the base version always throws.
        Throw New SyvozaException("La fonction doit être déclarée dans les classes héritées")

    End Sub

    Protected Overridable Sub ProcessCellHiddenChange(ByVal row As Integer, ByVal col As Integer, ByVal what As Integer, ByVal newval As Double)
        Throw New SyvozaException("La fonction doit être déclarée dans les classes héritées")
    End Sub

    Protected Overridable Function CellSelectionInfo(ByVal row As Integer, ByVal col As Integer) As C1.Data.C1DataRow
        Throw New SyvozaException("La fonction doit être déclarée dans les classes héritées")
    End Function

    Protected Overridable Sub RefreshGrid()
        Throw New SyvozaException("La fonction doit être déclarée dans les classes héritées")
    End Sub

    Protected Overridable Sub CreateArticles(ByVal row As Integer, ByVal col As Integer)
        Throw New SyvozaException("La fonction doit être déclarée dans les classes héritées")
    End Sub


    ''' <summary>
    ''' Optional hook: the base version does nothing.
    ''' </summary>
    Protected Overridable Sub SetColFormat()
        ' cette fonction est virtuelle mais ne fait rien: optionnelle.

    End Sub

#Region " Gestion des informations sur les données du modèle "

    Protected Sub SetData()
        slCoul = New cInfoList
        slTail = New cInfoList
        slLong = New cInfoList

        If Not CanUseLigneType Then
            pbLigneType.Visible = False
        End If

    End Sub


#Region " Ajout 28/06/2005 pour test ajout Couleur/Taille "
    Protected Shared Function FillCTLList(ByVal dv As C1.Data.C1DataView, ByVal sl As cInfoList, ByVal idRowName As String, ByVal rowName As String) As Integer

        Dim i As Integer

        sl.Clear()
        For i = 0 To dv.Count - 1

            ' ajout des couleurs dans l'objet de gestion
            If sl.GetIdFromName(CType(dv(i)(rowName), String)) = -1 Then
                sl.Add(CType(dv(i)(idRowName), Integer), CType(dv(i)(rowName), String))
            End If
        Next

        Return sl.Count

    End Function

    Protected Shared Function FillAndSortCTLList(ByVal dv As C1.Data.C1DataView, ByVal sl As cInfoList, ByVal idRowName As String, ByVal rowName As String) As Integer

        Dim i As Integer
        Dim s As String

        ' Keys are the names, so the list comes out ordered by name, and a name seen again keeps
        ' its first id.
        Dim sortedTable As New SortedList

        For i = 0 To dv.Count - 1
            If Not sortedTable.ContainsKey(CStr(dv(i)(rowName))) Then
                sortedTable.Add(CStr(dv(i)(rowName)), CInt(dv(i)(idRowName)))
            End If
        Next


        ' ajout des couleurs dans l'objet de gestion
        sl.Clear()
        For Each s In sortedTable.Keys
            sl.Add(CInt(sortedTable(s)), s)
        Next

        sortedTable.Clear()
        sortedTable = Nothing

        Return sl.Count

    End Function

    ' Surcharge pour avoir les tailles distinctes (+ id tails ordonnés sur les trois tables)
    Protected Shared Function FillAndSortCTLList(ByVal dv1 As C1.Data.C1DataView, ByVal dv2 As C1.Data.C1DataView, ByVal dv3 As C1.Data.C1DataView, ByVal sl As cInfoList, ByVal idRowName As String, ByVal rowName As String) As Integer

        Dim i As Integer
        Dim s As String

        Dim sortedTable As New SortedList

        ' Names found in several views keep the id from the first view that holds them.
        If Not dv1 Is Nothing Then
            For i = 0 To dv1.Count - 1
                ' ajout des couleurs dans l'objet de gestion
                If Not sortedTable.ContainsKey(CStr(dv1(i)(rowName))) Then
                    sortedTable.Add(CStr(dv1(i)(rowName)), CInt(dv1(i)(idRowName)))
                End If
            Next
        End If

        If Not dv2 Is Nothing Then
            For i = 0 To dv2.Count - 1
                ' ajout des couleurs dans l'objet de gestion
                If Not sortedTable.ContainsKey(CStr(dv2(i)(rowName))) Then
                    sortedTable.Add(CStr(dv2(i)(rowName)), CInt(dv2(i)(idRowName)))
                End If
            Next
        End If

        If Not dv3 Is Nothing Then
            For i = 0 To dv3.Count - 1
                ' ajout des couleurs dans l'objet de gestion
                If Not sortedTable.ContainsKey(CStr(dv3(i)(rowName))) Then
                    sortedTable.Add(CStr(dv3(i)(rowName)), CInt(dv3(i)(idRowName)))
                End If
            Next
        End If

        sl.Clear()
        For Each s In sortedTable.Keys
            sl.Add(CInt(sortedTable(s)), s)
        Next

        sortedTable.Clear()
        sortedTable = Nothing

        Return sl.Count

    End Function

#End Region

#Region "Gestion de l'affichage"

    Protected Sub PrepareTailLong()

        Dim fc As New FilterConditions
        fc.Add(New FilterCondition(DSModCTL, dvTail.TableViewName, "[idMod]=" & idMod))

        ' The data set is cleared before filling, so rows from the previous article do not stay in
        ' the views.
        DSModCTL.Clear()

        If gGlobalOptions.UseLongueur Then
            fc.Add(New FilterCondition(DSModCTL, dvLong.TableViewName, "[idMod]=" & idMod))
            DSModCTL.Fill(fc, dvTail.TableViewName, dvLong.TableViewName)
        Else
            DSModCTL.Fill(fc, dvTail.TableViewName)
        End If
        ' Index 2 of nbElemCTL is the size slot, matching TxtTaille in texteDataCTL.
        nbElemCTL(2) = FillCTLList(Me.dvTail, Me.slTail, "idTail", "nomTail")

        ' affectation de la longueur si celle-ci est géree 
        nbElemCTL(3) = FillCTLList(Me.dvLong, Me.slLong, "idLong", "nomLong")

    End Sub

    Protected Sub PrepareTail()

        Dim fc As New FilterConditions
        fc.Add(New FilterCondition(DSModCTL, dvTail.TableViewName, "[idMod]=" & idMod))

        DSModCTL.Clear()

        DSModCTL.Fill(fc, dvTail.TableViewName)
        nbElemCTL(2) = FillCTLList(Me.dvTail, Me.slTail, "idTail", "nomTail")

    End Sub

    Protected Sub CheckGridChange()
        If CanUseLigneType Then
            ' Assumes the size view holds at least one row. The template list is reloaded only
            ' when the grid id changes, and currentIdGri starts at 0.
            If currentIdGri <> CInt(dvTail(0)("idGri1")) Then
                currentIdGri = CInt(dvTail(0)("idGri1"))
                InitLigneType()
            End If
        End If

    End Sub

#End Region

#Region " Gestion des attributs de la grille "

    Public Sub SelectCell(ByVal row As Integer, ByVal col As Integer)
        fgDetail.Select(row, col)
        RefreshInfoPanel(fgDetail.Row, fgDetail.Col)
        fgDetail.Select()
    End Sub

    Public Sub SelectFirstCell()
        SelectCell(fixedRows, fixedCols)
    End Sub

#End Region

    Public Sub AllowEdit(ByVal allow As Boolean)
        fgDetail.AllowEditing = allow
        If allow Then
            ' Editable grids get a wider minimum column width.
            fgDetail.Cols.MinSize = 35
        Else
            fgDetail.Cols.MinSize = 20
        End If
        ChangeFocusColor(allow)
    End Sub

    Private Sub ChangeFocusColor(ByVal allow As Boolean)
        If allow Then
            fgDetail.Styles.Focus.BackColor = Color.AliceBlue
            fgDetail.Styles.Focus.ForeColor = Color.Black
        Else
            fgDetail.Styles.Focus.BackColor = Color.Blue
            fgDetail.Styles.Focus.ForeColor = Color.White
        End If
    End Sub


#Region "Gestion Styles portrait"
    Protected Sub DefineStyles()

        fgDetail.VisualStyle = VisualStyle.Custom

        If printMode Then
            fgDetail.Styles.ParseString(Utils.PrintStyle)
            ' Printing never highlights the selection.
            fgDetail.HighLight = HighLightEnum.Never
        Else
            fgDetail.Styles.ParseString(Utils.DisplayStyle)
        End If

        ' These style names must exist in the style string parsed above.
        styleST = fgDetail.Styles.Item("SousTot")
        styleTotalH = fgDetail.Styles.Item("TotalH")
        styleTotalHMoney = fgDetail.Styles.Item("TotalHDouble")
        styleTotalHRetro = fgDetail.Styles.Item("TotalHRetro")
        styleTotalV = fgDetail.Styles.Item("TotalV")
        styleTitreH = fgDetail.Styles.Item("TitresH")
        styleTitreV = fgDetail.Styles.Item("TitresV")
        styleDis = fgDetail.Styles.Item("Disable")
    End Sub
#End Region

#Region " Gestion de la police "
    Protected Sub SetFont(ByVal fontSize As Integer)
        Dim sc As CellStyle

        For Each sc In fgDetail.Styles
            ' Only the size changes; the family, style and unit of each font are kept.
            sc.Font = New Font(sc.Font.FontFamily, fontSize, sc.Font.Style, sc.Font.Unit)
        Next
    End Sub

#End Region


#Region " Affichage effectif des informations "

    ' Charge la grille suivant les preferences du moment
    Protected Sub RefreshControlLayout(ByVal list As CTLDataType, ByVal ligne As CTLDataType, ByVal colonne As CTLDataType, ByVal detail As CTLDataType)
        ' le detail, la ligne ne peut etre positionné qu'une fois

        dataDet = detail
        ' The layout fields are set before FillSideList and FillCTLMGrid, which read them.
        dataLigne = ligne
        dataList = list
        dataCol = colonne

        fgDetail.Clear(ClearFlags.Content)

        ' on determine si la treemode est active
        If detail Then
            treeMode = True

        Else
            pbExpand.Visible = False
            pbShorten.Visible = False

        End If

        Dim detailNesting As Integer
        If nbElemCTL(detail) = 1 Then
            detailNesting = 1
        Else
            detailNesting = nbElemCTL(detail)
        End If

        ' gridData is indexed by list entry, data row offset and data column offset. A single
        ' detail element still takes a subtotal row and a detail row per line. For example, 5 lines
        ' with 3 details give (3 + 1) * 5 = 20 rows, which is one subtotal row plus 3 detail rows
        ' per line.
        ReDim gridData(ListSize - 1, (detailNesting + 1) * nbElemCTL(ligne) - 1, nbElemCTL(colonne) - 1)

        ' Affichage des infos
        If list Then

            lbList.Visible = True
            lblList.Visible = True

            fgDetail.Left = lbList.Width + 8
            fgDetail.Width = gbGros.Width - fgDetail.Left - 4


            ' Remplit la liste des info supplémentaires
            FillSideList()
            lblList.Text = texteDataCTL(list)

            ' Gestion de l'adaptation lb/FG
        Else
            lbList.Visible = False
            lblList.Visible = False

            fgDetail.Left = gbGros.Left + 4
            fgDetail.Width = gbGros.Width - 8


        End If
        FillCTLMGrid()

    End Sub

#Region " Gestion de la liste flottante "

    Protected Sub FillSideList()

        Dim i As Integer

        lbList.Items.Clear()

        ' This flag is here to disable list selectionChange event while rebuilding it
        initializingList = True

        If isCTL Then
            For i = 0 To nbElemCTL(dataList) - 1
                lbList.Items.Add(GetLabel(dataList, i))
            Next
            ' Setting SelectedIndex raises SelectedIndexChanged, which initializingList mutes.
            lbList.SelectedIndex = 0

        End If

        initializingList = False

    End Sub

    Protected ReadOnly Property ListIndex() As Integer
        Get
            ' Without a side list everything is stored under a single slice at index 0.
            Return IIf(isCTL(), lbList.SelectedIndex, 0)
        End Get
    End Property

    Protected ReadOnly Property ListSize() As Integer
        Get
            Return IIf(isCTL(), nbElemCTL(dataList), 1)
        End Get
    End Property

    Protected Function GetLabel(ByVal data As CTLDataType, ByVal order As Integer) As String
        Select Case data
            Case CTLDataType.Couleur
                Return slCoul.GetNameFromPos(order)
            Case CTLDataType.Longueur
                Return slLong.GetNameFromPos(order)
            Case CTLDataType.Taille
                Return slTail.GetNameFromPos(order)
            Case CTLDataType.Magasin
                Return slMag.GetNameFromPos(order)
            Case Else
                Dim ex As New SyvozaException("Valeur invalide sl " & data)
                Throw ex
        End Select
    End Function

    ' Index d'un element de la liste flottante
    Protected Function GetIndex(ByVal r As C1.Data.C1DataRow, ByVal data As CTLDataType) As Integer

        Dim i As Integer

        Select Case data
            Case CTLDataType.Couleur
                ' An unknown colour, length or size shows a message and returns a negative index,
                ' which GetTableIndexesFromId treats as failure. Shops return without a message.
                i = slCoul.GetPosFromId(CInt(r("idCoul")))
                If i < 0 Then SyvozaMessage.Show(String.Format(My.Resources.ErrorLArticle0EstLieAUneCouleurIntrouvable, r("idArt")), My.Resources.TitleErreur)
            Case CTLDataType.Longueur
                i = slLong.GetPosFromId(CInt(r("idLong")))
                If i < 0 Then SyvozaMessage.Show(String.Format(My.Resources.ErrorLArticle0EstLieAUneLongueurQuiNeFaitPlusPartieDeLaGrille, r("idArt")), My.Resources.TitleErreur)
            Case CTLDataType.Taille
                i = slTail.GetPosFromId(CInt(r("idTail")))
                If i < 0 Then SyvozaMessage.Show(String.Format(My.Resources.ErrorLArticle0EstLieAUneTailleQuiNeFaitPlusPartieDeLaGrille, r("idArt")), My.Resources.TitleErreur)
            Case CTLDataType.Magasin
                Return slMag.GetPosFromId(CInt(r("idMag")))
            Case Else
                Dim ex As New SyvozaException("Valeur invalide sl " & data)
                Throw ex
        End Select
        Return i

    End Function

    Protected Function GetIndex(ByVal name As String, ByVal data As CTLDataType) As Integer

        Select Case data
            Case CTLDataType.Couleur
                Return slCoul.GetPosFromId(slCoul.GetIdFromName(name))
            Case CTLDataType.Longueur
                Return slLong.GetPosFromId(slLong.GetIdFromName(name))
            Case CTLDataType.Taille
                Return slTail.GetPosFromId(slTail.GetIdFromName(name))
            Case CTLDataType.Magasin
                Return slMag.GetPosFromId(slMag.GetIdFromName(name))
            Case Else
                Dim ex As New SyvozaException("Valeur invalide sl " & data)
                Throw ex
        End Select

    End Function


#End Region


    Protected Function GetTableIndexesFromId(ByVal r As C1.Data.C1DataRow, ByRef list As Integer, ByRef line As Integer, ByRef col As Integer) As Boolean

        ' positionne dans la grille un article au niveau de la dernière cellule
        ' ainsi que les éventuels récapitulatifs
        ' le flag permet de savoir si le détail doit etre oui ou non mis à jour

        If isCTL() Then
            list = GetIndex(r, dataList)
        Else
            list = 0
        End If


        ' détermination de l'index de la ligne (couleur ou bien taille par exemple)
        line = GetIndex(r, dataLigne)

        ' détermination cellule taille
        col = GetIndex(r, dataCol)

        ' determination du sous index (modele) dans la ligne
        ' on passe les titres  : GetLbel +1
        If isTree Then
            Dim det As Integer = GetIndex(r, dataDet)
            If det < 0 Then
                line = -1
            Else
                line = line * (nbElemCTL(dataDet) + 1) + 1 + det
            End If
        End If

        ' A negative index means the article has no place in the current grid.
        If line < 0 Or list < 0 Or col < 0 Then
            ' on arrete le traitement en cas d'erreur lors de la recherche
            ' surtout dans le cas ou l'erreur provient du tableau de libelle
            ' des cellules 
            GetTableIndexesFromId = False
            Exit Function
        End If

        GetTableIndexesFromId = True

    End Function

    ' en mode print, et aussi en mode affichage on c'est interressant d'utiliser un 
    ' totaux sous les colonnes, afin de ne pas scroller pour les voir.
    '
    ' En mode affichage également il serait pertinant de rajouter des totaux intermediaires
    ' pour avoir une plus grande lisibilité.

    Protected Overridable Sub FillCTLMGrid()
        ' modèle d'éffacage des elements du grid. desquel va se spécialiser
        ' chaque controle

        fgDetail.Clear(ClearFlags.Style)
        ' initialisation a la racine de la tree
        fgDetail.Tree.Column = 0

        ' initialisation du tree column.
        ' on détermine la taille de la grille. en tenant compte de la présence
        ' de deux lignes fixes en debut. valeur initiale du rows.count est à 10.
        fgDetail.Rows.Count = fixedRows
        fgDetail.Rows.Fixed = fixedRows
        fgDetail.Cols.Count = nbElemCTL(dataCol) + fixedCols
        fgDetail.Cols.Fixed = fixedCols

        ' Libellé coin supérieur gauche
        fgDetail.Cols(0).AllowEditing = False
        fgDetail.Cols(0).Caption = texteDataCTL(dataLigne) & "/" & texteDataCTL(dataCol)
        fgDetail.Cols(0).Style = styleTitreV

        ' affichage des libellés des cellules sur la première ligne
        Dim j As Integer
        Dim i As Integer
        Dim m As Integer
        For j = 0 To nbElemCTL(dataCol) - 1
            fgDetail.Cols(j + fixedCols).Caption = GetLabel(dataCol, j)
        Next

        ' m is the last row written, so the first inserted row is fixedRows.
        m = fixedRows - 1
        ' affichage des libélés dans la colonne du tableau
        For j = 0 To nbElemCTL(dataLigne) - 1

            ' en cas de treeMode
            If isTree() Then

                ' ajout du sous-total
                m = m + 1
                ' creation de la ligne de sous nivau
                fgDetail.Rows.InsertNode(m, 0)
                ' affichage du nom
                fgDetail(m, 0) = GetLabel(dataLigne, j)
                fgDetail.Rows(m).AllowDragging = False
                ' affichage du style 
                fgDetail.Rows(m).Style = styleST
                ' affichage identique sur les titres
                fgDetail.Rows(m).TextAlignFixed = fgDetail.Rows(m).TextAlign

                ' ajout des détails
                For i = 0 To nbElemCTL(dataDet) - 1

                    m = m + 1
                    fgDetail.Rows.InsertNode(m, 1)
                    ' affichage du nom
                    fgDetail(m, 0) = GetLabel(dataDet, i)

                Next
            Else
                m = m + 1
                fgDetail.Rows.Add()
                fgDetail(m, 0) = GetLabel(dataLigne, j)
            End If
        Next


        ' Titres des lignes
        fgDetail.Rows(0).Style = styleTitreH

        ' Totaux horizontaux
        With fgDetail.Rows(fixedRows - 1)
            .Item(0) = "Total"
            .AllowEditing = False
            .Style = styleTotalH
        End With

        ' Totaux verticaux
        With fgDetail.Cols(fixedCols - 1)
            .AllowEditing = False
            .Caption = "Total"
            .Style = styleTotalV
        End With

        SetColFormat()
        fgDetail.AutoSizeCols()

        ' The tree opens collapsed, showing only subtotal rows.
        Me.fgDetail.Tree.Show(0)

    End Sub

#Region " Dimensionnement de la grille "
    ' sub rajoutée pour corriger le pb de la derniere colonne invisible
    ' passe par le sizing des colonnes doubles.
    Protected Sub ResizeGrid()

        If printMode Then
            fgDetail.AutoSizeCols()
        Else
            ' On screen the fixed columns are sized to all rows, and the data columns ignore
            ' hidden rows.
            fgDetail.AutoSizeCols(0, 0, fgDetail.Rows.Count - 1, fixedCols - 1, 0, AutoSizeFlags.None)
            fgDetail.AutoSizeCols(0, fixedCols, fgDetail.Rows.Count - 1, fgDetail.Cols.Count - 1, 0, AutoSizeFlags.IgnoreHidden)
        End If

    End Sub

#End Region

#End Region

#End Region

#Region "Gestion de la mise en forme"
    Protected Sub ExpandControl(ByVal expand As Boolean)
        Me.fgDetail.Tree.Show(IIf(expand, 1, 0))
        ResizeGrid()

    End Sub

#End Region

#Region " Modification de la grille "

    ' Property to adjust the behaviour (change a full line when clicking on a Total
    ' field, depending on the DisplayMode selected
    Private ReadOnly Property ChangeFullLineData() As Boolean
        Get
            ' In PA or PV display mode with ModePAArt = 1, editing one cell writes the value into
            ' every non-empty cell of its row.
            Return ((currentDisplayMode = CTLDisplayMode.PA Or currentDisplayMode = CTLDisplayMode.PV) And gGlobalOptions.ModePAArt = 1)
        End Get

    End Property

    Protected Sub SetGroupValues(ByVal row As Integer, ByVal col As Integer)

        Dim i As Integer
        Dim val As Double

        i = row + 1
        val = fgDetail.Item(row, col)

        While i < fgDetail.Rows.Count
            If isSubTotal(i) Then Exit While

            ' Gestion de l'ajout de tous les articles précedemment supprimés
            If fgDetail.Item(i, col) Is Nothing And modeVisu = ModeVisualisation.Creation Then
                CreateArticles(i, col)
            End If
            If Not fgDetail.Item(i, col) Is Nothing Then
                fgDetail.Item(i, col) = val

                ProcessCellChange(i, col)

                ' In full-line mode the row totals are left to the caller.
                If Not ChangeFullLineData Then RecalculateTotalRow(i)
            End If

            i = i + 1
        End While

    End Sub


    ' Uses size accelerators on CTL grid (standard edition of a single cell instead of row modification
    ' in Vente and Stock Prestation
    Private Sub SetSelectionValue(ByVal newVal As Double)

        Dim j As Integer
        Dim i As Integer

        If fgDetail.Selection.IsSingleCell Then

            If isSubTotal(fgDetail.Row) Then

                ' on recop. coef si c'est une valeur, et si 
                SetGroupValues(fgDetail.RowSel, fgDetail.ColSel)

                ' mise a jour du total
                RecalculateTotal(fgDetail.RowSel, fgDetail.ColSel)


            Else
                ' The whole row is written regardless of which column was edited, and the
                ' horizontal total is computed once after all columns.
                If ChangeFullLineData Then
                    ' Single cell update but change the entire row (adjusting stock items)
                    For j = fixedCols To fgDetail.Cols.Count - 1
                        If Not fgDetail.Item(fgDetail.Row, j) Is Nothing Then
                            fgDetail.Item(fgDetail.Row, j) = newVal
                            ProcessCellChange(fgDetail.Row, j)

                            ' recalcul du total vertical
                            RecalculateTotalCol(j, fgDetail.Row)
                        End If
                    Next

                    ' Mise à jour du total horizontal à la fin
                    RecalculateTotalRow(fgDetail.Row)

                Else
                    ProcessCellChange(fgDetail.Row, fgDetail.Col)


                    ' recalcul des totaux
                    RecalculateTotal(fgDetail.Row, fgDetail.Col)
                End If

            End If


        Else ' More than one cell seleteced... Apply coefficient

            ' Changement du curseur pour indiquer que le déroulement peut être long
            Me.Cursor = Cursors.WaitCursor

            Dim rng As CellRange = fgDetail.Selection
            ' Normalize orders the corners, so the loops run top to bottom and left to right
            ' whatever the drag direction.
            rng.Normalize()

            For i = rng.TopRow To rng.BottomRow

                ' A subtotal row inside a range is propagated to its group only when it is the
                ' bottom row of the selection.
                If Not isSubTotal(i) Then
                    ' selon le coef sélectionné ca change ici

                    ' exception pour le changement de ligne complete
                    ' sinon rangecopy 
                    If ChangeFullLineData Then
                        ' l'utilsateur a selectione du plein de cellules de facon discontinues
                        ' toute la ligne passe à la valeur indiquée
                        For j = fixedCols To fgDetail.Cols.Count - 1
                            ' The whole row is written even when only some of its columns were
                            ' selected.
                            If Not fgDetail.Item(i, j) Is Nothing Then
                                fgDetail.Item(i, j) = newVal
                                ProcessCellChange(i, j)
                            End If
                        Next

                    Else
                        For j = rng.LeftCol To rng.RightCol

                            ' la cellule  sera vide au cas ou il n'y a pas d'article
                            ' Checks if the cell is visible
                            If fgDetail.Item(i, j) Is Nothing Then

                                ' Gestion de tous les articles
                                If modeVisu = ModeVisualisation.Creation Then

                                    ' In Creation mode an empty cell gets its articles created
                                    ' before the value is written. In other modes empty cells stay
                                    ' empty.
                                    CreateArticles(i, j)

                                    ' Verification du stock uniquement en cas de modif
                                    ' ou de creation. Pour les affichages ca ne sers a rien.
                                    fgDetail.Item(i, j) = newVal
                                    ProcessCellChange(i, j)
                                End If
                            Else
                                fgDetail.Item(i, j) = newVal
                                ProcessCellChange(i, j)
                            End If
                        Next
                    End If

                    ' Validation en colonne
                    ' Doit recalculer tout le grand total
                    RecalculateTotalRow(i)

                Else
                    ' dans la cas d'un sous total il faut tout repercuter

                    ' il faut updater de maniere forcee la cellule de fin de range
                    If i = rng.BottomRow Then
                        For j = rng.LeftCol To rng.RightCol
                            fgDetail.Item(i, j) = newVal
                            SetGroupValues(i, j)
                        Next
                    End If

                End If
            Next

            ' calcul horizontal
            For j = rng.LeftCol To rng.RightCol - 1
                ' Columns before the last are totalled with subtotal row totals skipped. The last
                ' column is done without skipping, so each subtotal's horizontal total is
                ' recomputed once after every column's subtotal is up to date.
                RecalculateTotalCol(j, rng.TopRow, rng.BottomRow, True)
            Next

            ' Extra care for computing grand total as all items might be changed
            ' recalcul du total vertical
            RecalculateTotalCol(rng.RightCol, rng.TopRow, rng.BottomRow, False)
            RecalculateGrandTotal()

            ' Réinitialisation du curseur
            Me.Cursor = Cursors.Default

        End If

    End Sub

    ' Utilise pour les modeles Organisateurs
    Public Sub SetSelectionHiddenValue(ByVal what As Integer, ByVal newval As Double)
        ' Changement du curseur pour indiquer que le déroulement peut être long
        Me.Cursor = Cursors.WaitCursor

        Dim i As Integer
        Dim j As Integer

        If fgDetail.Selection.IsSingleCell Then

            ' est il necessaire de tester sur les sous totaux
            If isSubTotal(fgDetail.Row) Then

                ' on recop. coef si c'est une valeur, et si 
                SetGroupHiddenValues(fgDetail.RowSel, fgDetail.ColSel, what, newval)

            Else
                ' execution de l'acte si le champs n'est pas vide
                If Not fgDetail.Item(fgDetail.Row, fgDetail.Col) Is Nothing Then
                    ' No totals are recalculated after these changes.
                    ProcessCellHiddenChange(fgDetail.Row, fgDetail.Col, what, newval)
                End If
            End If

        Else
            ' recopie de la valeur sur toute la range
            ' incrementer par ligne
            ' on passe l'appel de la fonction pour ne pas vérifier 
            ' que chaque ligny n'est pas un memebre du groupe.
            ' on a d'ailleurs jamais de range neeste à partir d'un group

            Dim rng As CellRange = fgDetail.Selection
            rng.Normalize()

            For i = rng.TopRow To rng.BottomRow

                If Not isSubTotal(i) Then
                    For j = rng.LeftCol To rng.RightCol

                        ' la cellule  sera vide au cas ou il n'y a pas d'article
                        ' Checks if the cell is visible
                        If Not fgDetail.Item(i, j) Is Nothing Then
                            ProcessCellHiddenChange(i, j, what, newval)

                        End If
                    Next

                Else
                    ' dans la cas d'un sous total il faut tout repercuter

                    ' il faut updater de maniere forcee la cellule de fin de range
                    If i = rng.BottomRow Then
                        For j = rng.LeftCol To rng.RightCol
                            SetGroupHiddenValues(i, j, what, newval)
                        Next
                    End If

                End If
            Next

        End If

        ' Réinitialisation du curseur
        Me.Cursor = Cursors.Default

    End Sub

    ' Affecte une valeur sur toutes les cellules en partant  d'une cellule sous total
    Private Sub SetGroupHiddenValues(ByVal row As Integer, ByVal col As Integer, ByVal what As Integer, ByVal newval As Double)

        Dim i As Integer
        ' The group is every row after the subtotal up to the next subtotal row or the end of the
        ' grid.
        For i = row + 1 To fgDetail.Rows.Count - 1
            If isSubTotal(i) Then Exit For

            If Not fgDetail.Item(i, col) Is Nothing Then ProcessCellHiddenChange(i, col, what, newval)

        Next

    End Sub

    Private Sub ChangeSingleCellSelection(ByVal r As Integer, ByVal c As Integer)

        If printMode Then
            Exit Sub
        End If

        RefreshInfoPanel(r, c)

        ' Outside Creation mode an empty cell cannot receive a value, so it gets the read-only
        ' focus colours.
        If fgDetail.Item(r, c) Is Nothing And Not modeVisu = ModeVisualisation.Creation Then
            ChangeFocusColor(False)
        Else
            If fgDetail.AllowEditing Then
                ChangeFocusColor(True)
            Else
                ChangeFocusColor(False)
            End If
        End If

    End Sub

    Protected Overridable Sub RefreshInfoPanel(ByVal row As Integer, ByVal col As Integer)

        ' Vérification de la disponibilité des lignes types
        Dim gridInfo As gridElem = Nothing
        Dim cellInfo As C1.Data.C1DataRow = Nothing
        If CanUseLigneType Then
            CheckNewLigneTypeAvailability(row)
        End If

        ' Gestion sel ligne couleur
        If Not (row = 0) And Not (col = 0) Then
            ' recuperation des information de la cellule

            ' if the row click is a subtotal line, we need to get the first valid nested line
            If isSubTotal(row) Then
                row = row + 1
                While (row < fgDetail.Rows.Count)

                    ' test if we have passed the subtotal node
                    If isSubTotal(row) Then Exit While

                    cellInfo = CellSelectionInfo(row, col)
                    If Not cellInfo Is Nothing Then Exit While

                    row = row + 1
                End While

                gridInfo = Nothing
            Else
                ' recuperation des information de la cellule
                cellInfo = CellSelectionInfo(row, col)
                ' gridData offsets are measured from the first data row and column, so the fixed
                ' header and total rows and columns are subtracted here.
                gridInfo = gridData(ListIndex, row - fixedRows, col - fixedCols)
            End If

            If cellInfo Is Nothing Then
                RaiseEvent CleanSelectionInfo(Me, New EventArgs)
            Else
                RaiseEvent SelectionInfo(Me, New SelectionInfoEventArgs(cellInfo))
            End If

            If gridInfo Is Nothing Then
                RaiseEvent CleanSelectionData(Me, New EventArgs)
                Exit Sub
            Else
                RaiseEvent SelectionData(Me, New SelectionDataEventArgs(gridInfo))
            End If

            Exit Sub
        End If

        Dim ligne As String
        Dim couleur As String
        If col = 0 And row = 0 Then
            ' premiere cellule... affichage couleur du premier element 

            If nbElemCTL(dataList) = 0 Then

                ' Pas de liste flottante...
                RaiseEvent CleanSelectionInfo(Me, New EventArgs)
            Else
                RaiseEvent SelectionInfo(Me, New SelectionInfoEventArgs(CType(lbList.SelectedItem, String), "", ""))

            End If

            RaiseEvent CleanSelectionData(Me, New EventArgs)


        ElseIf (col = 0) Then
            ' test s'il y a une tree mode
            If nbElemCTL(dataDet) = 0 Then
                ' couleur
                ' affichage de la tailel
                ligne = CType(fgDetail.Item(row, 0), String)
            Else
                ' modele
                ' affichage la ligne parente
                ligne = CType(fgDetail.Item(GetSTotRow(row), 0), String)
            End If

            If nbElemCTL(dataList) = 0 Then
                If dataLigne = CTLDataType.Couleur Then
                    RaiseEvent SelectionInfo(Me, New SelectionInfoEventArgs(ligne, "", ""))
                Else
                    RaiseEvent SelectionInfo(Me, New SelectionInfoEventArgs(Nothing, "", ligne))
                End If

            Else
                RaiseEvent SelectionInfo(Me, New SelectionInfoEventArgs(CType(lbList.SelectedItem, String), "", ligne))
            End If

            RaiseEvent CleanSelectionData(Me, New EventArgs)

        ElseIf (row = 0) Then
            couleur = CType(fgDetail.Item(0, col), String)

            If nbElemCTL(dataList) = 0 Then
                If dataLigne = CTLDataType.Couleur Then
                    RaiseEvent SelectionInfo(Me, New SelectionInfoEventArgs("", couleur, ""))
                Else
                    RaiseEvent SelectionInfo(Me, New SelectionInfoEventArgs(Nothing, couleur, ""))
                End If
            Else
                RaiseEvent SelectionInfo(Me, New SelectionInfoEventArgs(CType(lbList.SelectedItem, String), couleur, ""))
            End If
            RaiseEvent CleanSelectionData(Me, New EventArgs)
        End If

    End Sub

    Private Sub ChangeListSelection()

        RefreshGrid()
        ChangeSingleCellSelection(fgDetail.Row, fgDetail.Col)

    End Sub
#End Region

#Region " Gestion des lignes types "
    Private Sub InitLigneType()

        ' On enleve toutes les lignes types
        EffacerToolStripMenuItem.Enabled = False
        CollerToolStripMenuItem.Enabled = False

        ' Récupération de la liste des lignes types
        Do While ctxMenuLigneType.Items(0).Name <> Me.ToolStripSeparator2.Name
            ctxMenuLigneType.Items.RemoveAt(0)
        Loop

        Using p As New cProcExec("ListeLignesType")

            ' AJOUT DES PCKETS
            p.AddParam("idGrille", currentIdGri)

            Dim sq As SqlDataReader = p.ExecReader()

            While sq.Read
                EffacerToolStripMenuItem.Enabled = True

                ' The button Name holds the template id as text, and LigneTypeClick parses it
                ' back. Column 0 of the reader is the id and column 1 is the name.
                ctxMenuLigneType.Items.Insert(ctxMenuLigneType.Items.IndexOf(ToolStripSeparator2), New ToolStripButton(sq.GetString(1), Nothing, AddressOf Me.LigneTypeClick, CStr(sq.GetInt32(0))))
            End While
            sq.Close()
        End Using

    End Sub

    Private Sub UseLigneTypeValue(ByVal row As Integer, ByVal col As Integer, ByVal qtt As Integer)

        ' A zero quantity changes nothing and must not create articles.
        If qtt = 0 Then
            ' Pas de changement des quantites
            Exit Sub
        End If

        ' la ligne courante est un sous total...
        If isSubTotal(row) Then

            Dim i As Integer
            For i = row + 1 To fgDetail.Rows.Count - 1
                If isSubTotal(i) Then Exit For

                ' Gestion de l'ajout de tous les articles précedemment supprimés
                If fgDetail.Item(i, col) Is Nothing And modeVisu = ModeVisualisation.Creation Then
                    CreateArticles(i, col)
                End If

                If Not fgDetail.Item(i, col) Is Nothing Then
                    ' On a subtotal row the quantity is added to every detail row of the group,
                    ' and the subtotal cell itself is not written.
                    fgDetail.Item(i, col) = CInt(fgDetail.Item(i, col)) + qtt
                    ProcessCellChange(i, col)
                End If
            Next

        Else

            ' le changement ne peut pas être retaré par la fenetre de stock insuffisant
            ' et atteindre le cancel.

            ' Gestion de l'ajout de tous les articles précedemment supprimés
            If fgDetail.Item(row, col) Is Nothing And modeVisu = ModeVisualisation.Creation Then
                CreateArticles(row, col)

                ' modif du 30/04/2008... on met 0 à la place de null sans créer la condition
                '... car en AfterEdit null = 0
                fgDetail.Item(row, col) = 0
            End If

            If Not fgDetail.Item(row, col) Is Nothing Then
                fgDetail.Item(row, col) = CInt(fgDetail.Item(row, col)) + qtt
                ProcessCellChange(row, col)
            End If
        End If

    End Sub

    Private Sub UseLigneType(ByVal idLigneType As Integer)

        ' Templates apply only to a single-cell selection. Range selections are left unchanged.
        If fgDetail.Selection.IsSingleCell Then
            ' Modification de la ligne correspondante
            ' Le changement est atomique

            Using p As New cProcExec("GetLigneTypeDetail")
                With p
                    ' AJOUT DES PCKETS
                    .AddParam("idLigneType", idLigneType)
                    .AddParam("idTaille", 0)
                    .AddParam("qtt", 0, ParameterDirection.Output)

                    ' on boucle sur les 23 tailles pour ne pas avoir de difficultés 
                    ' avec les différents format...
                    ' et en excel que le pb de localisation des nombres se reglera de lui meme)
                    Dim col As Integer
                    For col = fixedCols To fgDetail.Cols.Count - 1
                        ' Each column header is a size name, and the template quantity is looked
                        ' up by that size's id. Quantities are added to the current values, not
                        ' written over them.
                        .ChangeParamValue("idTaille", slTail.GetIdFromName(CType(fgDetail(0, col), String)))
                        .Exec()

                        UseLigneTypeValue(fgDetail.Row, col, .IntParamValue("qtt"))
                    Next

                    ' Recalcule
                    RecalculateTotal()
                End With
            End Using
        End If

    End Sub

    Private Sub DeleteLigneType()

        Dim idLigneType As Integer

        Dim i As Integer

        Dim col As New ArrayList
        i = 0
        ' The template buttons are exactly the items above ToolStripSeparator2.
        Do While ctxMenuLigneType.Items(i).Name <> Me.ToolStripSeparator2.Name
            col.Add(New cListItem(ctxMenuLigneType.Items(i).Text, CInt(ctxMenuLigneType.Items(i).Name)))
            i = i + 1
        Loop

        Using lst As New frmList
            If lst.ShowDialog(My.Resources.TxtSelectionDeLaLigneTypeAEffacer, col) = Windows.Forms.DialogResult.OK Then

                idLigneType = CInt(lst.ResultValue)

                i = 0
                Do While ctxMenuLigneType.Items(i).Name <> Me.ToolStripSeparator2.Name
                    If CInt(ctxMenuLigneType.Items(i).Name) = idLigneType Then
                        ctxMenuLigneType.Items.RemoveAt(i)

                        SqlUtils.ExecSimpleProc("DeleteLigneType", "id", idLigneType)
                        Exit Do
                    End If
                    i = i + 1
                Loop

                ' When the separator is first again, no template is left to delete.
                If ctxMenuLigneType.Items(0).Name = Me.ToolStripSeparator2.Name Then
                    EffacerToolStripMenuItem.Enabled = False
                End If

            End If
        End Using
    End Sub

    Private Sub SaveLigneType()
        Dim idLigneType As Integer

        Dim nomLigneType As String = GetInput(My.Resources.TxtNomDeLaLigneType, 32)

        If Not nomLigneType Is Nothing Then

            Using p As New cProcExec("AddLigneType")
                ' AJOUT DES PCKETS
                p.AddParam("idGrille", currentIdGri)
                p.AddParam("nom", nomLigneType)
                p.AddParam("id", 0, ParameterDirection.Output)

                p.Exec()
                idLigneType = p.IntParamValue("id")

                ' An id of 0 means no template was created. The message reports a name that
                ' already exists for this grid, and no details are saved.
                If idLigneType = 0 Then
                    ' possibilités de lignes types epuisés
                    SyvozaMessage.Show(My.Resources.TxtCeNomDeLigneTypeExisteDejaPourCetteGrille, My.Resources.TitleGestionDesLignesTypes)
                    Exit Sub
                End If


            End Using


            ' on boucle sur les différentes tailles
            Using dp As New cProcExec("AddLigneTypeDetail")
                With dp
                    ' AJOUT DES PCKETS
                    .AddParam("idLigneType", idLigneType)
                    .AddParam("idTaille")
                    .AddParam("qtt")

                    ' on boucle sur les 23 tailles pour ne pas avoir de difficultés 
                    ' avec les différents format...
                    ' et en excel que le pb de localisation des nombres se reglera de lui meme)
                    Dim col As Integer
                    For col = fixedCols To fgDetail.Cols.Count - 1
                        .ChangeParamValue("idTaille", slTail.GetIdFromName(CType(fgDetail(0, col), String)))
                        ' CInt turns an empty cell into 0, so every size of the line is stored,
                        ' including empty ones.
                        .ChangeParamValue("qtt", CInt(fgDetail.Item(fgDetail.Row, col)))
                        .Exec()
                    Next

                    ' Affichage du nouveau type de ligne
                    EffacerToolStripMenuItem.Enabled = True
                    ctxMenuLigneType.Items.Insert(ctxMenuLigneType.Items.IndexOf(ToolStripSeparator2), New ToolStripButton(nomLigneType, Nothing, AddressOf Me.LigneTypeClick, CStr(idLigneType)))


                End With
            End Using

        End If
    End Sub

    Private Sub MultiplyLine()

        Dim i As Integer
        Dim j As Integer

        Dim coef As Integer = 1

        ' 1) recuperer le coef par dialogbox
        If EnterInteger("Entrez le coefficient multiplicateur", coef) Then

            ' Coefficients of 1 or less change nothing, so 0 and negative values are refused. For
            ' example, a quantity of 3 with a coefficient of 4 becomes 12, and empty cells stay
            ' empty.
            If coef <= 1 Then
                Exit Sub
            End If

            ' 2) executer la multiplication sur la ligne courante
            i = fgDetail.Row

            'On boucle sur les tailles
            For j = fixedCols To fgDetail.Cols.Count - 1
                If isSubTotal(i) Then
                    ' Application sur le sous total sélectionné
                    'On boucle pour chaque modèle appartenant au sous-total sélectionné
                    Dim it As Integer
                    For it = i + 1 To fgDetail.Rows.Count - 1
                        If isSubTotal(it) Then Exit For
                        ' on saute tous les items null
                        If Not fgDetail.Item(it, j) Is Nothing Then
                            fgDetail.Item(it, j) = CInt(fgDetail.Item(it, j)) * coef
                            ProcessCellChange(it, j)
                        End If

                    Next
                Else
                    If Not fgDetail.Item(i, j) Is Nothing Then
                        fgDetail.Item(i, j) = CInt(fgDetail.Item(i, j)) * coef
                        ProcessCellChange(i, j)
                    End If
                End If
            Next
            RecalculateTotal()

        End If
    End Sub

    Protected Overridable Sub CheckNewLigneTypeAvailability(ByVal row As Integer)

    End Sub

    Private Sub pbLigneType_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbLigneType.MouseClick
        ctxMenuLigneType.Show(pbLigneType, e.Location)
    End Sub

    Private Sub NouvelleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NouvelleToolStripMenuItem.Click
        SaveLigneType()
    End Sub

    Private Sub EffacerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EffacerToolStripMenuItem.Click
        DeleteLigneType()
    End Sub

    Private Sub LigneTypeClick(ByVal sender As Object, ByVal e As System.EventArgs)
        UseLigneType(CInt(CType(sender, ToolStripButton).Name))
    End Sub

    Private Sub MultiplierToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiplierToolStripMenuItem.Click
        MultiplyLine()
    End Sub

    Private Sub CopyLine()
        Dim i As Integer
        Dim txt As String = ""
        LigneTypeClipboard.Clear()
        Clipboard.Clear()

        ' traitement de chaque cellule
        For i = fixedCols To fgDetail.Cols.Count - 1
            ' Each column must map to a different size id, because Dictionary.Add throws on a
            ' repeated key. Empty cells are stored as 0 by CInt.
            LigneTypeClipboard.Add(slTail.GetIdFromName(CType(fgDetail(0, i), String)), CInt(fgDetail.Item(fgDetail.Row, i)))
            ' Every cell is followed by a tab, even the last one, so the text always contains the
            ' tab that PasteLine looks for. Empty cells give an empty field.
            txt = txt & CStr(fgDetail(fgDetail.Row, i)) & vbTab
        Next

        Clipboard.SetText(txt)
        CollerToolStripMenuItem.Enabled = True

    End Sub

    Private Sub PasteLine()
        ' Text that contains a tab is treated as tabular data, one grid row per text line.
        ' CopyLine always ends each cell with a tab, so the internal dictionary below is used only
        ' when the clipboard text has changed since the copy.
        If Clipboard.ContainsText AndAlso Clipboard.GetText.Contains(vbTab) Then

            Dim s As String = Clipboard.GetText
            ' RemoveEmptyEntries drops the empty line left by a trailing line break.
            Dim sLignes() As String = s.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim line() As String

            Dim sCell As String
            Dim startCol As Integer
            Dim col As Integer
            Dim row As Integer

            startCol = fgDetail.Col
            row = fgDetail.Row
            For Each s In sLignes
                line = s.Split(vbTab)
                col = startCol
                For Each sCell In line
                    ' Blank cells are skipped but still move to the next column.
                    If Not (sCell.Trim.Length = 0) Then
                        If Not cTools.IsInteger(sCell.Trim) Then
                            ' Any non-integer cell stops the whole paste, with row = -1 as the
                            ' stop marker. Values already applied stay in place and are still
                            ' totalled below.
                            row = -1
                            Exit For
                        Else
                            ' Cells beyond the last grid column are ignored.
                            If col = fgDetail.Cols.Count Then Exit For
                            UseLigneTypeValue(row, col, CInt(sCell.Trim))
                        End If
                    End If
                    col = col + 1
                Next
                If row = -1 Then Exit For

                ' passage à la prochaine ligne
                If isSubTotal(row) Then
                    Dim i As Integer
                    For i = row + 1 To fgDetail.Rows.Count - 1
                        If isSubTotal(i) Then Exit For
                    Next
                    row = i
                Else
                    row = row + 1
                End If

                If row = fgDetail.Rows.Count Then Exit For
            Next

            RecalculateTotal()

        Else
            ' coller depuis l'interne 
            If LigneTypeClipboard.Count <> 0 Then
                Dim col As Integer

                For col = fixedCols To fgDetail.Cols.Count - 1
                    ' Every column's size id must be a key of the copied line, otherwise the
                    ' dictionary lookup throws.
                    UseLigneTypeValue(fgDetail.Row, col, LigneTypeClipboard(slTail.GetIdFromName(CType(fgDetail(0, col), String))))
                Next

                RecalculateTotal()
            End If
        End If
    End Sub

    Private Sub CopierToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopierToolStripMenuItem.Click
        CopyLine()
    End Sub

    Private Sub CollerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollerToolStripMenuItem.Click
        PasteLine()
    End Sub

#End Region

#Region " Gestion des totaux "

    Protected Sub EmptyTotal()
        ' à mettre directement dans la clear function...
        fgDetail.GetCellRange(fixedRows - 1, fixedCols - 1, fixedRows - 1, fgDetail.Cols.Count - 1).Clear(ClearFlags.Content)
        ' Clears the total row and total column, and the subtotal rows from their total column on.
        fgDetail.GetCellRange(fixedRows - 1, fixedCols - 1, fgDetail.Rows.Count - 1, fixedCols - 1).Clear(ClearFlags.Content)

        Dim i As Integer
        For i = fixedRows To fgDetail.Rows.Count - 1
            If isSubTotal(i) Then
                fgDetail.GetCellRange(i, fixedCols - 1, i, fgDetail.Cols.Count - 1).Clear(ClearFlags.Content)
            End If
        Next

    End Sub

    Protected Sub RecalculateTotal()
        Dim i As Integer
        Dim j As Integer

        ' Si l'affichage des totaux est désactivé on quitte
        If Not allowTotalDisplay Then Exit Sub

        ' boucle sur les lignes
        For i = fixedRows To fgDetail.Rows.Count - 1
            If Not isSubTotal(i) Then RecalculateTotalRow(i)
        Next

        ' boucle sur les collones
        For j = fixedCols To fgDetail.Cols.Count - 1
            RecalculateTotalCol(j, fixedRows, fgDetail.Rows.Count - 1, True)
        Next

        ' The last column is recomputed without skipping for the same reason: the subtotal row
        ' totals are only correct once every column has been summed.
        RecalculateTotalCol(fgDetail.Cols.Count - 1, fixedRows, fgDetail.Rows.Count - 1, False)
        RecalculateGrandTotal()

    End Sub

    Protected Sub RecalculateSubTotalRows()
        Dim i As Integer
        Dim j As Integer

        For i = fixedRows To fgDetail.Rows.Count - 1
            If isSubTotal(i) Then
                For j = fixedCols To fgDetail.Cols.Count - 1
                    ' Subtotal row totals are not refreshed here.
                    CalculateSTotRow(i, j, True)
                Next
            End If
        Next

    End Sub

    Protected Sub RecalculateFirstCol()
        Dim i As Integer

        ' boucle sur les lignes
        For i = fixedRows To fgDetail.Rows.Count - 1
            ' Subtotal rows are included, but the total row above fixedRows is not.
            RecalculateTotalRow(i)
        Next

        fgDetail.AutoSizeCols()
    End Sub

    Private Sub RecalculateGrandTotal()
        ' Si l'affichage des totaux est désactivé on quitte
        If Not allowTotalDisplay Then Exit Sub

        ' Row fixedRows - 1 is the column-total row, so its horizontal total is the grand total.
        RecalculateTotalRow(fixedRows - 1)
        ResizeGrid()

        ' The counters are used as flags, and any nonzero count raises its event. Only one event
        ' is raised per recalculation. Canceled references are reported only when no stock is
        ' missing, and their count is then kept until a later call.
        If missingStock Then
            RaiseEvent NotEnoughStock(Me, New NotEnoughStockEventArgs(missingStock))
            missingStock = 0
        ElseIf canceledRef Then
            RaiseEvent CanceledReferences(Me, New CanceledRefEventArgs(canceledRef))
            canceledRef = 0
        End If

    End Sub

    Private Sub RecalculateTotal(ByVal row As Integer, ByVal col As Integer)

        ' Si l'affichage des totaux est désactivé on quitte
        If Not allowTotalDisplay Then Exit Sub

        RecalculateTotalRow(row)
        RecalculateTotalCol(col, row)
        RecalculateGrandTotal()
    End Sub

    Private Sub RecalculateTotalRow(ByVal row As Integer)
        Dim j As Integer
        Dim total As Double = 0
        ' Variable globale nulflag permet de savoir si tout le monde est null sur la ligne.
        ' dans ce cas le total horizontal via disparaitre de la grille
        Dim nulflag As Boolean = True

        ' Si l'affichage des totaux est désactivé on quitte
        If Not allowTotalDisplay Then Exit Sub

        For j = fixedCols To fgDetail.Cols.Count - 1

            ' Empty cells are left out, and a row with no values shows no total instead of 0.
            If Not fgDetail.Item(row, j) Is Nothing Then
                total = total + CDbl(fgDetail.Item(row, j))
                nulflag = False
            End If
        Next

        If nulflag Then
            fgDetail.Item(row, fixedCols - 1) = Nothing
        Else
            fgDetail.Item(row, fixedCols - 1) = total
        End If
    End Sub

    Protected Sub RecalculateTotalCol(ByVal col As Integer, ByVal topRow As Integer)
        RecalculateTotalCol(col, topRow, -1, False)
    End Sub

    Protected Sub RecalculateTotalCol(ByVal col As Integer, ByVal topRow As Integer, ByVal bottomRow As Integer, ByVal SkipSTotRow As Boolean)
        Dim i As Integer
        Dim total As Double = 0
        Dim nulflag As Boolean = True

        ' Si l'affichage des totaux est désactivé on quitte
        If Not allowTotalDisplay Then Exit Sub

        'Désactivation de l'affichage du grid
        fgDetail.BeginUpdate()

        ' on verifie s'il y a du mode arbo
        ' calcul du sous total
        If isTree Then

            ' determination des totaux
            If bottomRow = -1 Then
                ' A bottomRow of -1 means only the subtotal group containing topRow is refreshed.
                CalculateSTotRow(GetSTotRow(topRow), col)
            Else
                If Not isSubTotal(topRow) Then CalculateSTotRow(GetSTotRow(topRow), col)

                For i = topRow To bottomRow
                    If isSubTotal(i) Then
                        CalculateSTotRow(i, col, SkipSTotRow)
                    End If
                Next

            End If

            ' calcul du total, c'est un cumul des sous totaux
            For i = fixedRows To fgDetail.Rows.Count - 1
                ' In tree mode only subtotal rows are summed, because adding the detail rows as
                ' well would count every quantity twice.
                If (isSubTotal(i)) Then
                    If Not fgDetail.Item(i, col) Is Nothing Then
                        total = total + CDbl(fgDetail.Item(i, col))
                        nulflag = False
                    End If
                End If
            Next

        Else
            ' toutes les lignes sont des sous totaux
            For i = fixedRows To fgDetail.Rows.Count - 1
                If Not fgDetail.Item(i, col) Is Nothing Then
                    total = total + CDbl(fgDetail.Item(i, col))
                    nulflag = False
                End If
            Next
        End If

        'Set the totals for the column if any.
        If nulflag Then
            fgDetail.Item(fixedRows - 1, col) = Nothing
        Else
            fgDetail.Item(fixedRows - 1, col) = total
        End If

        'Réactivation de l'affichage du grid
        fgDetail.EndUpdate()

    End Sub

    Protected Sub CalculateSTotRow(ByVal row As Integer, ByVal col As Integer)
        CalculateSTotRow(row, col, False)
    End Sub

    Protected Sub CalculateSTotRow(ByVal row As Integer, ByVal col As Integer, ByVal skipTotalRow As Boolean)
        Dim j As Integer
        Dim total As Double = 0
        Dim nulflag As Boolean = True

        ' if the totals are not displayed, exit
        If Not allowTotalDisplay Then Exit Sub

        ' traitement  des champs
        For j = row + 1 To fgDetail.Rows.Count - 1
            If isSubTotal(j) Then Exit For
            If Not fgDetail.Item(j, col) Is Nothing Then
                total = total + CDbl(fgDetail.Item(j, col))
                nulflag = False
            End If
        Next

        'Set the totals for the column if any.
        If nulflag Then
            fgDetail.Item(row, col) = Nothing
        Else
            fgDetail.Item(row, col) = total
        End If

        ' Callers that recalculate many columns pass True and refresh the row total once at the
        ' end, because RecalculateTotalRow sums every column of the row.
        If Not skipTotalRow Then
            ' Ajout. Decembre 2006. On ajoute le recalcul du total horizontal sur le sous totaux pour qu'il 
            ' prenne en compte toute modif sous jacente. En fait à l'origine tous les sous totaux horizontaux 
            ' étaient egaux quelque soient les tailles sélectionées.
            '
            ' Dans le cadre de la modif de prix à la volée, si on avait deux tailles avec des qtes different
            ' le recalcul du prix total etait incorrect.
            RecalculateTotalRow(row)
        End If

    End Sub


    ''' <summary>
    ''' Integer sum of the group for one column, leaving out row itself.
    ''' </summary>
    Protected Function ComputeSTotRow(ByVal stRow As Integer, ByVal col As Integer, ByVal row As Integer) As Integer
        ' Renvoi la valeur du sous total pour une colonne donnée, en ne prennant en compte aucune valeur provenant de
        ' cette colonne. Le but n'ets pas d'écraser la valeur en cours avec le nouveau sous-total mais de vérfier 
        ' qu'elle n'est pas nulle... afin de creer un article s'il est manquant.

        Dim j As Integer
        Dim total As Integer = 0

        ' traitement  des champs
        For j = stRow + 1 To fgDetail.Rows.Count - 1
            If isSubTotal(j) Then Exit For
            ' The row being checked is excluded, so a zero result means no other row of the group
            ' holds a quantity.
            If j <> row AndAlso Not fgDetail.Item(j, col) Is Nothing Then total = total + CInt(fgDetail.Item(j, col))
        Next

        Return total

    End Function

    Protected Function GetSTotRow(ByVal row As Integer) As Integer
        Dim i As Integer

        ' cette fonction renvoi la ligne pere par rapport à la ligne
        ' selectionne grace aux flags de la tree
        For i = row To fixedRows Step -1
            ' detection du type de ligne
            If isSubTotal(i) Then Return i

        Next

        ' This is reached when no subtotal row lies at or above row, for example outside tree
        ' mode.
        Dim ex As New SyvozaException("Impossible de trouver le noeud parent!")
        ex.AddParam("row", row)
        Throw ex
    End Function

    Protected Function isSubTotal(ByVal row As Integer) As Boolean
        ' Only tree nodes at subTotalLevel count as subtotal rows. Rows added with Rows.Add
        ' outside tree mode are not nodes, so they are never subtotals.
        If (fgDetail.Rows(row).IsNode AndAlso fgDetail.Rows(row).Node.Level = subTotalLevel) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region " Modifications ayant trait à l'impression "

    ' MAJ. 28/06/2006. Rajoute d'un controle cGridPrinter passé en parametre
    ' afin de pouvoir cumuler les modeles dans le même document. 
    Public Sub StartPrintDoc(ByVal printOpt As CPrintOpt)

        tr.TraceFunctionEntry(True)

        ' Mise en mode impression
        SetPrintMode(printOpt)
        ' printOption must be set by SetPrintMode before the printer is created from its
        ' orientation.
        cp = New cGridPrinter(printOption.orientation)

        ' Demasquer les messages  : specifique ucCTL
        cp.HideZeroOnPrint = True
        tr.TraceFunctionExit()
    End Sub

    Public Sub SetPrintMode(ByVal printOpt As CPrintOpt)
        ' Sauvegarde parametres
        printOption = printOpt

        ' Application mode impression
        printMode = True
        ' The grid is hidden while restyled for printing and shown again by LaunchPrintDoc or
        ' EndPrintMode.
        fgDetail.Visible = False
        DefineStyles()

    End Sub

    Public Sub PrintControl(ByVal forcePreview As Boolean)
        PrintControl(Nothing, forcePreview)
    End Sub

    Public Sub PrintControl(ByVal currentPrinter As cGridPrinter)
        PrintControl(currentPrinter, False)
    End Sub

    Public Sub PrintControl(ByVal currentPrinter As cGridPrinter, ByVal forcePreview As Boolean)

        tr.TraceFunctionEntry(False)
        tr.TraceVar("singleCTL", printOption.singleCTL, System.Diagnostics.TraceLevel.Verbose)

        ' Passing an existing printer adds this grid to a document already in progress.
        If Not currentPrinter Is Nothing Then
            cp = currentPrinter
        End If

        RaiseEvent PrintingCTLHeader(Me, New PrintCTLHeaderEventArgs(cp))

        ' test si la grille doit etre imprimé d'un seul bloc
        PrepareGrids()

        ' Only a single-grid print launches the document here. Otherwise the caller launches it
        ' after adding further grids.
        If printOption.singleCTL Then
            LaunchPrintDoc(forcePreview)
        End If

        tr.TraceFunctionExit()
    End Sub

    Public Sub LaunchPrintDoc(ByVal forcePreview As Boolean)

        tr.TraceFunctionEntry(False)

        ' Lancement de l'impression.
        cp.LaunchPrintDoc(printOption.docTitle, MyPoste.DispPrintPrev Or forcePreview, 1)


        fgDetail.Visible = True

        tr.TraceFunctionExit()
    End Sub

    Public Sub EndPrintMode()
        tr.TraceFunctionEntry(False)

        ' Remet style normal
        printMode = False
        DefineStyles()

        ' Reset details
        printOption = Nothing
        fgDetail.Visible = True

        cp = Nothing

        tr.TraceFunctionExit()
    End Sub

    ' printOpt contient le paramétrage utilisateur demandant l'impression de la courte
    ' voire des deux grilles.
    Protected Overridable Function PrepareGrids() As Boolean

        tr.TraceFunctionEntry(False)

        ' On expand le control pour le convertir
        If printOption.expandCTL Then
            ExpandControl(True)
        End If

        ' Une ctl avec des elements
        Dim i As Integer
        Dim t As C1.C1Preview.RenderTable

        If nbElemCTL(dataList) <> 0 Then

            ' modelInfoTable must have been built by PrintModeleHeader before this call. It is
            ' cleared once added so the same table is never added twice.
            cp.AddElement(modelInfoTable)
            modelInfoTable = Nothing

            ' Boucle sur tous les elements de la ctl
            For i = 0 To ListSize - 1
                ' prepare le tableau de l'etat
                lbList.SelectedIndex = i

                PrepareGrid()
                t = cp.PrepareCTLTable(CType(lbList.SelectedItem, String))
                cp.AddTableGrid(t, 1, 0, fgDetail, cGridPrinter.PrintGridPosition.infoLeft)

                ' Insère le tableau dans le document
                cp.AddElement(t)

            Next
            cp.NewLine()

        Else

            PrepareGrid()

            ' dans ce grid il ya trp de données
            ' on force un passage à la page suivante
            ' pour avoir le reste du document
            Dim idxLastRow As Integer = modelInfoTable.Rows.Count

            modelInfoTable.Rows(idxLastRow).Height = 2
            modelInfoTable.Rows(idxLastRow).PageBreakBehavior = PageBreakBehaviorEnum.Remove

            ' creer une nouvelle ligne de 2 de hauteur...avec le pagebreak
            modelInfoTable.Cells(idxLastRow + 1, 0).SpanCols = modelInfoTable.Cols.Count

            modelInfoTable.Rows(idxLastRow + 1).PageBreakBehavior = PageBreakBehaviorEnum.Remove
            cp.AddTableGrid(modelInfoTable, idxLastRow + 1, 0, fgDetail, cGridPrinter.PrintGridPosition.infoLeft)

            ' Insère le tableau dans le document
            cp.AddElement(modelInfoTable)
            modelInfoTable = Nothing
        End If

        tr.TraceFunctionExit(True)

        Return True
    End Function

    Private Sub PrepareGrid()

        printFont = 9

        ' Every style of the grid is set to 9 points for printing.
        SetFont(printFont)

        ' maj 110809
        ' taille des colonnes fixes auto
        fgDetail.AutoSizeCols()

    End Sub


    ' Impression d'un element au format courte. 
    ' Méthode surchargée dans les ctls descendantes
    Public Overridable Sub PrintModeleHeader(ByVal idMod As Integer)
        PrintModeleHeader(idMod, Nothing, Nothing)

    End Sub

    Public Overridable Sub PrintModeleHeader(ByVal idMod As Integer, ByVal hideFourn As Boolean)
        PrintModeleHeader(idMod, Nothing, Nothing, hideFourn)
    End Sub

    Public Overridable Sub PrintModeleHeader(ByVal idMod As Integer, ByVal couleur As String, ByVal longueur As String)
        PrintModeleHeader(idMod, couleur, longueur, False)
    End Sub

    Private Sub PrintModeleHeader(ByVal idMod As Integer, ByVal couleur As String, ByVal longueur As String, ByVal hideFourn As Boolean)
        Dim fileName As String = Nothing

        gModInfo.Model = idMod
        ' The model image is printed only when MyPoste.PrintImages is set.
        If MyPoste.PrintImages Then
            fileName = gModInfo.ModelImageFileName
        End If

        ' The supplier is left out when the caller asks for it or when Utils.CanShowFourn is
        ' False.
        If hideFourn OrElse Not slCommun.Utils.CanShowFourn Then
            modelInfoTable = cp.PrepareModelHeader(Nothing, gModInfo.ModelCat, gModInfo.ModelSCat, gModInfo.ModelName, couleur, longueur, fileName)
        Else
            modelInfoTable = cp.PrepareModelHeader(gModInfo.ModelFourn, gModInfo.ModelCat, gModInfo.ModelSCat, gModInfo.ModelName, couleur, longueur, fileName)
        End If

    End Sub

#End Region

#Region " Events "

    ''
    '' affiche ou masque les matrices sur double click
    '' Le comportement de la classe child n'est pas le meme

    Protected Overridable Sub HandleDoubleClick(ByVal row As Integer, ByVal col As Integer)
        ' fonction virtuelle à re-implémenter dans les controles descendants

    End Sub

    Private Sub fgDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgDetail.KeyDown

        Dim row As Integer
        Dim col As Integer

        If e.Control Then
            ' copy paste
            Select Case e.KeyCode
                Case Keys.C
                    CopyLine()
                Case Keys.V
                    PasteLine()
            End Select

        ElseIf e.KeyCode = Keys.Enter Then
            ' focus enter
            If Not fgDetail.AllowEditing Or Not fgDetail.Cols(fgDetail.Col).AllowEditing Then
                ' Enter on a cell that cannot be edited acts like a double click. The selection
                ' saved before the call is restored afterwards.
                If fgDetail.Row >= fixedRows AndAlso fgDetail.Col >= fixedCols Then
                    ' permet de sélectionner la première cellule du detail
                    ' pour démarer la creation
                    col = fgDetail.Col
                    row = fgDetail.Row

                    HandleDoubleClick(fgDetail.Row, fgDetail.Col)

                    fgDetail.Select(row, col)
                End If
            End If
        End If

    End Sub


    ' Permet de controler si l'on met a jour la valeur de la cellule qui n'a pas été déclarée
    Private Sub fgDetail_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgDetail.StartEdit
        ' In Lecture mode empty cells cannot be edited. The editing flag is cleared again in
        ' LeaveEdit.
        If fgDetail.Item(e.Row, e.Col) Is Nothing And modeVisu = ModeVisualisation.Lecture Then
            e.Cancel = True
        Else
            editing = True
        End If
    End Sub

    Private Sub fgDetail_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgDetail.ValidateEdit
        If fgDetail.Item(e.Row, e.Col) Is Nothing Then
            Select Case modeVisu
                Case ModeVisualisation.Creation
                    ' 16/02/2006
                    ' les articles sont déjà normalement tous créés à l'édition de la ligne
                    ' de lagrille. en cliquant sur une cellule vide on démarre
                    ' la création des articles.
                    CreateArticles(e.Row, e.Col)

                Case ModeVisualisation.Modification
                    ' forcer la mise à jour à la meme valeur: on laisse 
                    If fgDetail.Selection.IsSingleCell Then
                        ' In Modification mode an empty cell has no article, so a single-cell edit
                        ' on it is rejected.
                        e.Cancel = True
                    Else
                        ' on passe le flag à true pour survolter l'update dans AfterEdit
                        cancelFirstCellEdit = True
                    End If
                Case Else
                    ' on ne fait rien
            End Select
        End If

    End Sub

    Private Sub fgDetail_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgDetail.AfterEdit
        Dim oldval As Double

        RaiseEvent AfterEdit(Me, Nothing)

        ' ValidateEdit sets this flag when a multi-cell edit in Modification mode starts on an
        ' empty cell. The typed value must be read before the cell is reset to Nothing. The reset
        ' keeps that cell empty, because SetSelectionValue outside Creation mode only writes into
        ' cells that already hold a value.
        If cancelFirstCellEdit Then
            ' cas ou la cellule initiale a une nouvelle valeur invalide
            ' la rappeler à NULL dans la grille
            oldval = fgDetail.Item(e.Row, e.Col)

            fgDetail.Item(e.Row, e.Col) = Nothing
            cancelFirstCellEdit = False

            ' affectation sur la plage de cellule si mode range...
            SetSelectionValue(oldval)
        Else
            ' affectation sur la plage de cellule si mode range...
            SetSelectionValue(CDbl(fgDetail.Item(e.Row, e.Col)))

        End If

        ResizeGrid()
        RefreshInfoPanel(e.Row, e.Col)

    End Sub


    Private Sub fgDetail_LeaveEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgDetail.LeaveEdit
        editing = False
    End Sub

    ' Gestion du double click pour afficher/cacher les matrices
    Private Sub fgDetail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgDetail.DoubleClick
        ' Double clicks on header or total cells are ignored.
        If fgDetail.Row >= fixedRows And fgDetail.Col >= fixedCols Then
            HandleDoubleClick(fgDetail.Row, fgDetail.Col)
        End If
    End Sub

    ' Change de cellule
    Private Sub fgDetail_AfterSelChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgDetail.AfterSelChange

        ' Ne mets plus a jour si la fenetre est en cache ou en mode preview
        If Not (Visible = True) Or printMode Then Exit Sub

        Dim r As CellRange = e.NewRange

        If r.IsSingleCell Then
            ' recuperation des info 
            ChangeSingleCellSelection(e.NewRange.r1, e.NewRange.c1)
        Else

            ' cas ou on est sur une range de plusieurs cellules
            If e.NewRange.BottomRow = e.NewRange.TopRow Then
                ' règle de la même ligne
                RefreshInfoPanel(e.NewRange.BottomRow, 0)

            ElseIf e.NewRange.RightCol = e.NewRange.LeftCol Then
                RefreshInfoPanel(0, e.NewRange.RightCol)

            Else
                ' cas ou l'on a la ligne et la colonne 
                RefreshInfoPanel(0, 0)
            End If

            If fgDetail.AllowEditing Then
                ChangeFocusColor(True)
            Else
                ChangeFocusColor(False)
            End If

        End If

    End Sub

    Private Sub fgDetail_BeforeSelChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgDetail.BeforeSelChange
        ' Any selection touching the header or total rows or columns is refused, so user
        ' selections always lie in the data area.
        If e.NewRange.TopRow <= fixedRows - 1 Or e.NewRange.LeftCol <= fixedCols - 1 Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ' Gestion du changement d'index dans la liste flottante
    Private Sub lbList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbList.SelectedIndexChanged
        ' The flag mutes events raised while the list is being refilled. It starts as True, so
        ' selections before the first fill are ignored too.
        If Not initializingList Then ChangeListSelection()
    End Sub

    ''
    '' Dimensionnement avec picbox
    ''
    Private Sub pbExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbExpand.Click
        ExpandControl(True)
    End Sub

    Private Sub pbShorten_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbShorten.Click
        ExpandControl(False)

    End Sub


#End Region

End Class
