#Region " Imports "

Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports System.ComponentModel
Imports System.Threading
Imports C1.Win.C1FlexGrid

#End Region

''' <summary>
''' Base pour les fenêtres affichant un résultat avec C1FlexGrid.
''' </summary>
''' <remarks></remarks>
Public Class frmBaseGrid
    Inherits Syvoza.slBase.frmBaseDlg

    ''' <summary>
    ''' Choix rendu par DisplaySaveOptionDialog : document déjà fait, sauvegarde de la grille à
    ''' poursuivre, ou abandon.
    ''' </summary>
    Public Enum SaveOptionResult
        enDone
        enContinue
        enCancel
        ' The other names the callers give these results.
        kListArtPrinted = enDone
        kPrintDetail = enContinue
        kCancel = enCancel
    End Enum

    ''' <summary>
    ''' Grid column indices for an average written into colAvg on the total row as colNum divided by
    ''' colDen.
    ''' </summary>
    Private Class AverageDef
        Public colAvg As Integer
        Public colNum As Integer
        Public colDen As Integer

        Public Sub New(ByVal avg As Integer, ByVal num As Integer, ByVal den As Integer)
            colAvg = avg
            colNum = num
            colDen = den
        End Sub
    End Class

#Region " Variables privées "

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    ' Accessibles aux dérivées
    Protected fgAllowSorting As C1.Win.C1FlexGrid.AllowSortingEnum = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
    Protected fgAllowEdit, fgAllowGrouping As Boolean
    Protected fgAllowTreeZoom As Boolean
    Protected hasTotalRow As Boolean = True
    Protected fixedRows As Integer = 1
    Protected frozenCols As Integer
    Protected rankCol As Integer = -1
    Protected totalLabelCol As Integer = -1
    Protected totalRow As Integer = -1
    Protected firstDataRow As Integer = -1
    Protected lastDataRow As Integer = -1
    Protected firstSortCol As Integer = -1
    Protected lastSortCol As Integer = -1
    Protected clearGridOnFill As Boolean = True
    Protected currentSortCol As Integer
    Protected currentSortOrder As C1.Win.C1FlexGrid.SortFlags = C1.Win.C1FlexGrid.SortFlags.Ascending ' Suivi du tri courant
    ' Pour désactiver lors du clear, pas très propre
    Protected handleRowColChange As Boolean = True
    Protected showSort As Boolean = True
    Protected canSaveRequest As Boolean
    Protected modelCol As Integer = -1

    Protected colList As IList(Of cGridColDesc)
    Protected dataRows As Integer
    Private ffb As FlexFreezeBottom
    Friend WithEvents cmd_Cust3 As New C1.Win.C1Ribbon.RibbonButton
    Private isTree As Boolean

    ' Gestion du total
    Private totalCols() As Integer
    Private averageCols As New ArrayList

    ' Accessibles aux dérivées pour affichage image du grid
    Protected initializingForm As Boolean = True
    Protected searchingMode As Boolean

    ' Pour impression auto après recherche
    Public printMode As defs.AutoPrintMode = defs.AutoPrintMode.Disabled
    Private _outputFile As String
    Protected headerTable As C1.C1Preview.RenderTable
    Protected filterTable As C1.C1Preview.RenderTable
    Protected printOptions As New CPrintOpt
    Protected printAgain As Boolean

    Protected printingMode As Boolean
    Protected supportPrintingDetail As Boolean
    Protected printingDetail As Boolean
    Protected skipGridPrint As Boolean

    Private fillThread As Thread
    Private _fillGridResult As Integer
    Protected canceledSearch As Boolean
    Private penImage As Bitmap

    Private progress As Integer
    Private enableGridActions As Boolean
    Protected allowGridExport As Boolean = True

    Protected cp As cGridPrinter
    ' Force la preview y compris pour l'imprimante programmable
    Protected forcePrintPreview As Boolean = False

#End Region

#Region " Private Windows "

    ''' <summary>
    ''' Met le message dans la file de la fenêtre : il atteint son WndProc une fois les messages
    ''' en cours traités.
    ''' </summary>
    Public Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Int32, _
        ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
        Dim frm As frmBaseGrid = TryCast(Control.FromHandle(hWnd), frmBaseGrid)
        If frm Is Nothing Then Return False
        Dim m As Message = Message.Create(hWnd, Msg, wParam, lParam)
        frm.BeginInvoke(New MethodInvoker(Sub() frm.WndProc(m)))
        Return True
    End Function

#End Region

#Region " Propriétés "

    ' Propriétés
    Private _autoSearchMode As Boolean = False
    ''' <summary>
    ''' Indique ou renvoie si une recherche doit être automatiquement lancée après le Show.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(True), _
    Category("Syvoza"), _
    Description("Lancement automatique d'une recherche")> _
    Public Overridable Property AutoSearch() As Boolean
        Get
            Return _autoSearchMode
        End Get
        Set(ByVal Value As Boolean)
            _autoSearchMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this recomputes the data and total row bounds from the current row count. With
    ''' fixedRows 1 and 12 rows, a total below gives data rows 1 to 10 and total row 11. A total
    ''' above gives total row 1 and data rows 2 to 11.
    ''' </summary>
    Protected Property isTreeMode() As Boolean
        Get
            Return isTree
        End Get
        Set(ByVal Value As Boolean)
            isTree = Value
            ' Sortir pour total
            If dataRows = 0 Then
                ' Pas de ligne
                firstDataRow = -1
                lastDataRow = -1
                totalRow = -1
            Else
                If fgResult.SubtotalPosition = SubtotalPositionEnum.BelowData Then
                    ' Total en bas
                    Me.firstDataRow = fixedRows
                    If hasTotalRow Then
                        totalRow = fgResult.Rows.Count - 1
                        lastDataRow = fgResult.Rows.Count - 2
                    Else
                        totalRow = -1
                        lastDataRow = fgResult.Rows.Count - 1
                    End If
                Else
                    ' Total en haut : Toujours 1 ligne de fixe pour total
                    Me.firstDataRow = fixedRows + 1
                    If hasTotalRow Then
                        totalRow = fgResult.Rows.Fixed
                    Else
                        totalRow = -1
                    End If
                    lastDataRow = fgResult.Rows.Count - 1
                End If
            End If
        End Set
    End Property

    ' Propriété ajoutée pour gérer une impression auto après recherche
    ''' <summary>
    ''' Impression auto et sur quel device
    ''' </summary>
    ''' <remarks></remarks>
    Protected ReadOnly Property AutoPrint() As Boolean
        Get
            Return (printMode <> defs.AutoPrintMode.Disabled)
        End Get
    End Property

    <Browsable(False)> _
    Public Property OutputFile() As String
        Get
            ' The temporary name is created once and then kept, so later reads return the same
            ' file.
            If _outputFile Is Nothing Then _outputFile = My.Computer.FileSystem.GetTempFileName
            Return _outputFile
        End Get
        Set(ByVal Value As String)
            _outputFile = Value
        End Set
    End Property

    ' Propriétés ajoutées pour gérer le nombre d'impression
    Private _nbrPrint As Integer = 1
    <Browsable(False)> _
    Public Property NbrPrint() As Integer
        Get
            Return _nbrPrint
        End Get
        Set(ByVal Value As Integer)
            _nbrPrint = Value
        End Set
    End Property

#End Region

#Region " Friend "

    ''' <summary>
    ''' Renvoie la ligne sélectionnée, null si aucune ligne sélectionnée
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedRow() As Row
        Get
            ' Row is -1 when nothing is selected.
            If fgResult.Row >= 0 Then
                Return fgResult.Rows(fgResult.Row)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Modules Privés "

    Public Sub New()
        InitializeComponent()
        ' Troisième menu personnalisé, après les deux du designer
        cmd_Cust3.Name = "cmd_Cust3"
        stBarMenu.Items.Add(cmd_Cust3)
        tr.TraceTimer = True
    End Sub

    ''' <summary>
    ''' Surclassement de Show pour gérer le refresh de données en cours
    ''' et éviter le flicker d'affichage lors du chargement de la liste des rowsets
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Function ShowDialog() As DialogResult
        tr.TraceFunctionEntry(False)
        Cursor.Current = Cursors.WaitCursor

        ' Process pre-show
        InitializeDialog()

        ' Loaded before PrepareGrid, which places it in header cells.
        penImage = My.Resources.Pen_16

        ' Init menu avant préparation grille pour pouvoir
        ' basculer la visibilité de cmd_PrintModImage
        InitializeMenu()

        ' Initialisation de la barre d'état
        InitializeStatusBar()
        PrepareGrid()
        ' While this is True, the press that InitializeMenu makes on cmd_ShowModImages does not
        ' open the viewer. OnCreateFloatingForms opens it once the form exists.
        initializingForm = False

        ' Process post-show
        PostInitializeDialog()

        If AutoSearch Then
            ' A False from PostProcessSearch ends the dialog before it is shown.
            If Not ProcessStartSearch() Then Return DialogResult.Abort
        End If
        If AutoPrint Then
            ' Automatic printing runs without ever showing the form; Abort tells the caller that
            ' no interactive session took place.
            ProcessPrintGrid()
            Return DialogResult.Abort
        End If

        Cursor.Current = Cursors.Default
        tr.TraceFunctionExit()
        Return MyBase.ShowDialog()

    End Function

    Protected Overrides Sub SetVisualStyle()
        MyBase.SetVisualStyle()
        C1StatusBar1.VisualStyle = VisualStyle
        slCommun.Utils.SetGridVisualStyle(fgResult)
    End Sub

    Protected Overridable Sub InitializeDialog()
        printOptions.orientation = slCommun.defs.EPrintMode.Landscape
        printOptions.docTitle = My.Resources.TxtImpression
    End Sub

    Protected Overridable Sub PostInitializeDialog()
    End Sub

    ''' <summary>
    ''' Chargement des données nécessaires au dialogue
    ''' Chargement des données à aggréger, s'il y en a
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub LoadDialog()
    End Sub

    ''' <summary>
    ''' Préparation de la grille
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub PrepareGrid()
        Dim li As Integer
        Dim colTotalCount As Integer = 0
        Dim i As Integer
        With fgResult
            ' Options pour toutes les grilles
            .AllowEditing = fgAllowEdit
            .AllowSorting = fgAllowSorting
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.FixedOnly
            .ShowSort = showSort
            ' colList must be filled by the derived class before PrepareGrid runs; its length
            ' fixes the column count.
            .Cols.Count = colList.Count
            ' Every column of colList holds data, the first one included
            .Cols.Fixed = 0
            .Cols.Frozen = frozenCols
            .Rows.Count = 1

            .SelectionMode = SelectionModeEnum.Row

            ' Parcours des colonnes pour les arranger correctement
            For li = 0 To colList.Count - 1
                .Cols(li).Caption = colList(li).Caption
                .Cols(li).Name = colList(li).Caption
                .Cols(li).DataType = colList(li).DataType
                .Cols(li).Format = colList(li).Format
                .Cols(li).Visible = colList(li).Visible
                .Cols(li).AllowEditing = colList(li).AllowEdit
                If colList(li).TextAlign <> C1.Win.C1FlexGrid.TextAlignEnum.LeftTop Then
                    .Cols(li).TextAlign = colList(li).TextAlign
                End If
                .Cols(li).AllowSorting = colList(li).AllowSorting
                If colList(li).HasTotal Then
                    colTotalCount += 1
                End If
                ' The pen icon marks editable columns in the header, and check-box columns never
                ' get it. EndProcessPrintGrid puts it back after printing or export.
                If colList(li).AllowEdit AndAlso colList(li).ColType <> cGridColDesc.gridColType.egCheckBox _
                    AndAlso fgAllowEdit Then .SetCellImage(0, li, penImage)
            Next

            ' Positionnement première ligne
            For li = 2 To fixedRows
                ' Rows.Count was set to 1, so this brings the row count up to fixedRows. fixedRows
                ' 3 inserts two rows; fixedRows 1 inserts none.
                .Rows.Insert(0)
            Next
            .Rows.Fixed = fixedRows

            ' Mémorisation des colonnes à total
            ReDim totalCols(colTotalCount - 1)
            i = 0
            For li = 0 To colList.Count - 1
                If colList(li).HasTotal Then
                    totalCols(i) = li
                    i += 1
                End If
            Next

            ' mise en place des colonnes à total
            If totalLabelCol <> -1 Then
                ' Subtotal writes its caption into the tree column, so the total label goes to
                ' totalLabelCol.
                fgResult.Tree.Column = totalLabelCol
            End If
        End With

        If hasTotalRow Then SetupSubTotal()
        fgResult.AutoSizeCols()
    End Sub

    ''' <summary>
    ''' Enable ou disable les options de la grille, le menu de sauvegarde et l'impression.
    ''' </summary>
    ''' <param name="enabled"></param>
    ''' <remarks>Fonction à dériver</remarks>
    Protected Overridable Sub EnableActionButtons(ByVal enabled As Boolean)
        ' Dérivée pour les vraies grilles
        If MyPoste Is Nothing OrElse Not (MyPoste.DispPrintPrev() OrElse slCommun.Utils.HasPrinterInstalled) Then _
             btPrint.Enabled = False _
        Else btPrint.Enabled = enabled
        ' Zoom on double-click or Enter depends on this flag.
        enableGridActions = enabled
    End Sub

#End Region

#Region " Modules Protégés "

    ''' <summary>
    ''' Sauvegarde d'une colonne pour moyenne
    ''' </summary>
    ''' <param name="colAvg"></param>
    ''' <param name="colNum"></param>
    ''' <param name="colDen"></param>
    ''' <remarks></remarks>
    Protected Sub AddAverageCol(ByVal colAvg As Integer, ByVal colNum As Integer, ByVal colDen As Integer)
        Dim def As New AverageDef(colAvg, colNum, colDen)
        averageCols.Add(def)
    End Sub

    ''' <summary>
    ''' Zoom sur la ligne. Doit être redéfinie pour gérer dpt in/out ....
    ''' </summary>
    ''' <param name="gridRow"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub ZoomGrid(ByVal gridRow As Row)
    End Sub

    Private inZoomGrid As Boolean
    Private Sub StartZoomGrid()
        ' Blocks re-entry while a zoom is still running, for example on a second double-click.
        If inZoomGrid Then Exit Sub
        If dataRows = 0 Then Return
        ' Stays False until EnableActionButtons(True) runs after a search with results.
        If Not enableGridActions Then Exit Sub
        ' Test si c'est bien une ligne "feuille"
        If isTreeMode AndAlso fgResult.Rows(fgResult.RowSel).IsNode And Not fgAllowTreeZoom Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        inZoomGrid = True
        Try
            ZoomGrid(fgResult.Rows(fgResult.RowSel))
        Finally
            inZoomGrid = False
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Remise à jour éventuelle de la colonne de rank
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub UpdateRankColumn()
        Dim idx As Integer
        Dim newRank As Integer = 1
        For idx = firstDataRow To lastDataRow
            ' Ranks follow the current row order, so data rows 2 to 5 receive 1 to 4.
            fgResult(idx, rankCol) = newRank
            newRank += 1
        Next
    End Sub

    ''' <summary>
    ''' Renvoie le numéro de colonne dans la grille lorsque des colonnes
    ''' ont été déplacées
    ''' </summary>
    ''' <param name="colDefNbr">Numéro de colonne dans le tableau rowbinding</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function RealIndex(ByVal colDefNbr As Integer) As Integer
        ' Name is set from the caption in PrepareGrid, so this lookup finds the intended column
        ' only when captions are distinct.
        Return fgResult.Cols(colList(colDefNbr).Name).Index
    End Function

    ''' <summary>
    ''' Méthode permettant de gérer un Menu Contextuel
    ''' </summary>
    ''' <param name="x">La position horizontale de la souris dans le contrôle utilisé</param>
    ''' <param name="y">La position verticale de la souris dans le contrôle utilisé</param>
    ''' <remarks>La fonction est appelée sur le MouseDown du Contrôle utilisé</remarks>
    Protected Overridable Sub RightClick(ByVal x As Integer, ByVal y As Integer)

    End Sub

    ''' <summary>
    ''' Changement Col / Row. Redéfinir pour changer cette méthode.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ChangeRowColPosition()
        If fgResult.Col >= 0 Then
            ' Editable leaf cells get a heavy white focus rectangle so the edited cell stands out.
            ' Other cells take the highlight colours so the whole row reads as one selection.
            If fgResult.Cols(fgResult.Col).AllowEditing AndAlso fgAllowEdit Then
                ' Cas éventuel de ligne de total
                If Not isTreeMode OrElse Not fgResult.Rows(fgResult.Row).IsNode Then
                    ' Différencie focus et highlight pour retrouver le focus lorsque l'on arrive 
                    ' sur la grille par exemple en sélectionnant un autre onglet
                    ' et en revenant sur le premier
                    fgResult.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
                    fgResult.Styles.Focus.BackColor = Color.White
                    fgResult.Styles.Focus.ForeColor = Color.Black
                    Exit Sub
                End If
            End If
            fgResult.Styles.Focus.BackColor = fgResult.Styles.Highlight.BackColor
            fgResult.Styles.Focus.ForeColor = fgResult.Styles.Highlight.ForeColor
            If fgAllowEdit Then
                fgResult.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            Else
                fgResult.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            End If

        End If
    End Sub

    ''' <summary>
    ''' Changement de ligne courante. Redéfinir pour changer cette méthode.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ChangeRowPosition()
        DisplayModelImage()
    End Sub

    ''' <summary>
    ''' Méthode permettant de gérer l'édition d'une case
    ''' </summary>
    ''' <param name="r">Ligne de la cellule</param>
    ''' <param name="c">Colonne de la cellule</param>
    ''' <returns>True ou False si valide</returns>
    ''' <remarks></remarks>
    Protected Overridable Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As CheckEnum) As Boolean
        Return True
    End Function

    Protected Function AddRow() As Row
        ' ProcessStartSearch overwrites dataRows and both bounds after FillGrid returns. These
        ' counters matter only to code that reads them during the fill.
        AddRow = fgResult.Rows.Add()
        dataRows += 1
        lastDataRow += 1
        If firstDataRow = -1 Then firstDataRow = fixedRows
    End Function

    Protected Function HasSelection(ByVal colSel As Integer) As Boolean
        Dim idx As Integer
        If dataRows = 0 Then Return False
        For idx = firstDataRow To lastDataRow
            ' An empty cell converts to False.
            If CBool(fgResult(idx, colSel)) Then Return True
        Next
        Return False
    End Function

    Protected Function CountSelection(ByVal colSel As Integer) As Integer
        Dim idx As Integer
        If dataRows = 0 Then Return 0
        For idx = firstDataRow To lastDataRow
            If CBool(fgResult(idx, colSel)) Then CountSelection += 1
        Next
    End Function

    ''' <summary>
    ''' Sélection de toutes les lignes
    ''' </summary>
    ''' <param name="selCol">Numéro de la colonne devant contenir
    ''' la case à cocher (ColCheck pour une grille à 2 colonnes gelées)
    ''' </param>
    ''' <remarks></remarks>
    Protected Overridable Sub CheckAllLines(ByVal selCol As Integer)
        Dim newState As Boolean
        Dim idx As Integer
        If dataRows = 0 Then Exit Sub
        ' The new state is the opposite of the first data row, so mixed selections become uniform.
        ' If the first row is checked, all rows end up unchecked.
        newState = Not CBool(fgResult(firstDataRow, selCol))
        For idx = firstDataRow To lastDataRow
            fgResult(idx, selCol) = newState
        Next
    End Sub

    ''' <summary>
    ''' Inversion de toutes les lignes sur la première colonne case à cocher
    ''' </summary>
    Protected Overridable Sub CheckAllRows()
        CheckAllLines(CheckCol())
    End Sub

    ''' <summary>
    ''' Première colonne case à cocher de colList, -1 sans colonne case à cocher
    ''' </summary>
    Private Function CheckCol() As Integer
        For c As Integer = 0 To colList.Count - 1
            If colList(c).ColType = cGridColDesc.gridColType.egCheckBox Then Return c
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Lignes de données cochées dans la première colonne case à cocher
    ''' </summary>
    Protected Function CheckedRows() As IEnumerable(Of Row)
        Dim checked As New List(Of Row)
        If dataRows = 0 Then Return checked
        Dim selCol As Integer = CheckCol()
        For idx As Integer = firstDataRow To lastDataRow
            If CBool(fgResult(idx, selCol)) Then checked.Add(fgResult.Rows(idx))
        Next
        Return checked
    End Function

    Protected Function CountCheckedRows() As Integer
        Return CheckedRows().Count
    End Function

    Protected Overridable Sub MouseEnterCell(ByVal row As Integer, ByVal col As Integer)
    End Sub

    Protected Overridable Sub MouseLeaveCell()
        tTip.SetToolTip(fgResult, "")
    End Sub


    ''' <summary>
    ''' Appelée juste avant un remplissage sans arborescence pour gérer d'autres traitements
    ''' spécifiques (annulation des toolbars de FlexGrid, etc...)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub SetupSubTotal()
        ' Traitement commun pour tous les subtotals
        If fgResult.SubtotalPosition = SubtotalPositionEnum.BelowData AndAlso ffb Is Nothing Then
            ' Created only once, so a second call does not attach another bottom freeze to the
            ' same grid.
            ffb = New FlexFreezeBottom(fgResult, 1) ' la ligne total
        End If
    End Sub

    ''' <summary>
    ''' A appeler juste après le refresh des totaux pour que les éventuelles feuilles 
    ''' qui se trouvent en dessous ne soient pas décalées
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub DisplayTotalCorrectly()
        If fgResult.SubtotalPosition = SubtotalPositionEnum.BelowData Then
            ' Total en bas--------------------------------------------------------------
            If fgResult.BottomRow <= fgResult.Rows.Count - 1 Then ' Son absence empêche les mises à jour du bas de provoquer des Focus inutiles
                ' Selecting the bottom row and then the first visible data cell scrolls the grid
                ' back to the top after totals are refreshed. Check-box columns are skipped when
                ' picking that cell.
                fgResult.Select(fgResult.BottomRow, 0)
                Dim r, c As Integer ' r: row - c: col
                For r = firstDataRow To lastDataRow
                    If fgResult.Rows(r).Visible Then ' Seule première ligne visible
                        For c = 0 To colList.Count - 1
                            If fgResult.Cols(c).Visible And colList(c).ColType <> cGridColDesc.gridColType.egCheckBox Then ' Uniquement pour premières colonnes visibles
                                fgResult.Select(r, c)
                                Exit For
                            End If
                        Next
                        ' Stops after the first visible row, whether or not a column was selected
                        ' in it.
                        Exit For
                    End If
                Next
                fgResult.Select() ' Gardage du Focus sur le Grid
            End If
        Else
            ' Total en haut-------------------------------------------------------------
            fgResult.Rows.Frozen = 1
            fgResult.Select(firstDataRow, fgResult.Cols.Frozen)
        End If
    End Sub

    ''' <summary>
    ''' Réactualisation des totaux selon la définition du total.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub RefreshTotal()
        RefreshTotal(My.Resources.TxtTotal, -1)
    End Sub

    ''' <summary>
    ''' Réactualisation des totaux selon la définition du total pour un niveau précis(-1= tous les niveaux).
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub RefreshTotal(ByVal totalTitle As String, ByVal totalLevel As Integer)
        tr.TraceFunctionEntry(False)
        Dim icol As Integer
        With fgResult
            For Each icol In totalCols
                .Subtotal(AggregateEnum.Sum, totalLevel, totalLevel, icol, totalTitle)
            Next
        End With
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Nettoyage de la ligne et de la colonne de total pour le layout en ligne du total. Permet de
    ''' se fixer dans un état cohérent et de gérer totalRow ne casse pas les lignes de libellé 
    ''' du total intermédiaire en cas de tri, par exemple
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ClearTotalRows()
        fgResult.Subtotal(AggregateEnum.Clear)
        If dataRows <> 0 Then
            firstDataRow = fixedRows
            lastDataRow = fgResult.Rows.Count - 1
        Else
            firstDataRow = -1
            lastDataRow = -1
        End If
        totalRow = -1
    End Sub

    Protected Function ProcessStartSearch() As Boolean
        ' DoEvents in the wait loop can let a second search request arrive. It is ignored while a
        ' search is running and reported as success.
        If searchingMode Then Return True

        ' Status text from before the search, restored once post-processing succeeds.
        Dim currentState As String = stBarLabel.Text

        tr.TraceFunctionEntry(False)
        ' A refused pre-check is not a failure. Returning True lets ShowDialog go on and show the
        ' form with the current grid.
        If Not PreProcessSearch() Then
            tr.TraceFunctionExit("Cancel preprocess")
            Return True
        End If
        searchingMode = True
        canceledSearch = False
        Cursor.Current = Cursors.WaitCursor
        stBarBtStop.Visible = True
        stBarProgress.Visible = True
        stBarSep1.Visible = True
        stBarMenu.Enabled = False
        CleanGrid()
        ' Mode raw
        fgResult.BeginUpdate()
        tr.TraceTime("Fin clean grille")

        ' Efface l'image
        If defs.gImageViewer IsNot Nothing Then defs.gImageViewer.ClearImage()

        tr.TraceTime("Remplissage data")
        _fillGridResult = 0

        ' The fill runs on a worker thread while this loop keeps the form pumping messages. That
        ' is what lets the stop button reach CancelSearch during a search.
        fillThread = New Thread(AddressOf FillGridThread)
        fillThread.Start()
        ' Travail d'affichage ici
        While fillThread.IsAlive
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            ' Reste de l'affichage
            If progress >= 0 Then
                MoveStatus()
                ' At 80 ms per step, one full up-and-down sweep of 201 steps takes a little over
                ' 16 seconds, not counting the time spent in DoEvents.
                Thread.Sleep(80)
            End If
        End While
        fillThread = Nothing
        EnableControls()
        ' FillGrid's return value replaces any count AddRow built up, so a derived FillGrid must
        ' return the number of data rows it added.
        dataRows = _fillGridResult
        tr.TraceTime("Fin remplissage data")

        If dataRows = 0 Then
            NoResult()
            EnableActionButtons(False)
        Else
            HasResult()
            firstDataRow = fixedRows

            lastDataRow = fgResult.Rows.Count - 1
            If rankCol <> -1 Then UpdateRankColumn()
            If hasTotalRow Then
                tr.TraceTime("Calcul total")
                ComputeTotal()
                tr.TraceTime("Fin calcul total")
            End If
            EnableActionButtons(True)
        End If

        ' tri initial non récursif (on vient d'ajouter les données)
        If firstSortCol <> -1 Then
            Dim sr As CellRange = fgResult.GetCellRange(firstDataRow, firstSortCol, lastDataRow, lastSortCol)
            fgResult.Sort(SortFlags.Ascending, sr)
        End If

        PostFillGrid()

        fgResult.AutoSizeCols()

        fgResult.EndUpdate()

        ' Totals are repositioned only after EndUpdate, because DisplayTotalCorrectly moves the
        ' selection to scroll the grid.
        If hasTotalRow And dataRows <> 0 Then
            DisplayTotalCorrectly()
        End If

        searchingMode = False
        Cursor.Current = Cursors.Default

        ' A False here makes ShowDialog return Abort without showing the form when the search was
        ' automatic.
        If PostProcessSearch() Then
            ' Si des lignes sont présentes, on cherche à se positionner sur
            ' une cellule valide
            If dataRows <> 0 Then
                ChangeRowColPosition()
                ChangeRowPosition()
                fgResult.Select()
            End If

            SetStatusInfo(currentState)
            stBarBtStop.Visible = False
            stBarProgress.Visible = False
            stBarSep1.Visible = False
            stBarMenu.Enabled = True

            tr.TraceFunctionExit()
            Return True
        End If

        tr.TraceFunctionExit()
        Return False

    End Function

    Protected Sub FillGridThread()
        Try
            ' Called on the worker thread before filling; EnableControls, after the wait loop, is
            ' its counterpart.
            DisableControls(C1StatusBar1, stBarBtStop)
            ' FillGrid runs on this worker thread, not on the UI thread. An abort or interrupt
            ' ends it quietly; any other exception goes to the global handler and leaves the
            ' result at 0.
            _fillGridResult = FillGrid()
        Catch e As ThreadAbortException
        Catch e As ThreadInterruptedException
        Catch e As Exception
            Dim gesTh As New cTools.GlobalExceptionHandler
            gesTh.OnThreadException(New ThreadExceptionEventArgs(e))
        End Try
    End Sub

    ''' <summary>
    ''' Gestion des totaux
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ComputeTotal()
        ComputeTotal(True)
    End Sub

    ''' <summary>
    ''' Calcul le total. A surclasser uniquement pour la gestion de rank. Faire
    ''' le traitement avant d'appeler MyBase.CompteTotal puis updater le rank dans
    ''' la classe dérivée (lors du GetData).
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ComputeTotal(ByVal clearGrid As Boolean)
        tr.TraceFunctionEntry(False)
        If clearGrid Then
            ' Subtotal adds rows on every call, so clearing first keeps a single set of total
            ' rows. Pass False only when no totals exist yet.
            fgResult.Subtotal(AggregateEnum.Clear)
            tr.TraceTime("After clear tot")
        End If

        RefreshTotal()
        tr.TraceTime("after refresh total")
        ' Below, the grand total is the last row. Above, it takes the first row after the fixed
        ' rows and pushes the data down by one, so the bounds move too.
        If fgResult.SubtotalPosition = SubtotalPositionEnum.BelowData Then
            totalRow = fgResult.Rows.Count - 1
        Else
            totalRow = fgResult.Rows.Fixed
            firstDataRow = fgResult.Rows.Fixed + 1
            lastDataRow = fgResult.Rows.Count - 1
        End If

        ' Gestion moyennes
        If averageCols.Count <> 0 Then
            ' Only the grand total row gets averages, and totalRow must already point at it, which
            ' the lines above ensure.
            Dim r As Row = fgResult.Rows(totalRow)
            Dim def As AverageDef
            For Each def In averageCols
                ' The value on the total row is the ratio of the two column totals, not the mean
                ' of per-row ratios: totals 150 and 4 give 37.5. A zero denominator gives 0. IIf
                ' evaluates both branches, but Double division by zero does not throw.
                r(def.colAvg) = IIf(CDbl(r(def.colDen)) <> 0, CDbl(r(def.colNum)) / CDbl(r(def.colDen)), 0)
            Next
        End If

        tr.TraceFunctionExit()

    End Sub

    ''' <summary>
    ''' Interface
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function PreProcessSearch() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Post remplissage de la grille, appelé avant final autosize et total
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub PostFillGrid()
    End Sub

    ''' <summary>
    ''' Interface
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function PostProcessSearch() As Boolean
        Return True
    End Function

    Protected Sub CleanGrid()
        ' When clearGridOnFill is False nothing is removed, and the new search adds to the
        ' existing rows.
        If clearGridOnFill Then
            If dataRows <> 0 Then
                If hasTotalRow Then
                    ClearTotalRows()
                    ' Removes every non-fixed row, totals included. This relies on ClearTotalRows
                    ' having just reset firstDataRow to fixedRows.
                    fgResult.Rows.RemoveRange(firstDataRow, fgResult.Rows.Count - fixedRows)
                    totalRow = -1
                Else
                    fgResult.Rows.RemoveRange(firstDataRow, fgResult.Rows.Count - fixedRows)
                End If
                dataRows = 0 : firstDataRow = -1 : lastDataRow = -1
            Else
                ' On peut avoir une première ligne de libellé
                ' avec pas de data
                If fgResult.Rows.Count <> fixedRows Then
                    fgResult.Rows.Count = fixedRows ' Clear all left
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A surcharger pour exécuter l'action de recherche
    ''' </summary>
    ''' <returns>Nombre de lignes remplies</returns>
    ''' <remarks></remarks>
    Protected Overridable Function FillGrid() As Integer
        ' The base version throws, which on the worker thread reaches the global handler and
        ' leaves no rows.
        Dim e As New cTools.SyvozaException("FillGrid doit être defini dans la classe dérivée")
        Throw e
    End Function

    ''' <summary>
    ''' Pas de résultat
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub NoResult()
    End Sub

    ''' <summary>
    ''' A appeler en surclassement pour gérer ce qui disparaît quand la grille est affichée
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub HasResult()
    End Sub

    Protected Sub BeginDatabaseSearch()
        progress = 0
        SetStatusInfo(My.Resources.TxtRechercheEnCours)
    End Sub

    Protected Sub EndDatabaseSearch()
        progress = -1
        stBarProgress.Value = 0
        SetStatusInfo(My.Resources.TxtAffichageEnCours)
    End Sub

    Private Sub MoveStatus()
        Try
            ' Drives a back-and-forth animation. Values 1 to 99 climb, values 100 to 200 map to
            ' 100 down to 0 (progress 150 shows 50), and 201 wraps back to 0.
            progress += 1
            If progress < 100 Then
                stBarProgress.Value = progress
            ElseIf progress <= 200 Then
                stBarProgress.Value = 200 - progress
            Else
                progress = 0
            End If
        Catch e As Exception
        End Try
    End Sub

    Protected Sub StepProgressBar(ByVal ratio As Double)
        ' The ratio is expected between 0 and 1; 0.42 shows 42.
        stBarProgress.Value = CInt(ratio * 100)
    End Sub

    Protected Sub SetStatusInfo(ByVal info As String)
        stBarLabel.Text = info
    End Sub

    Private Sub InitializeStatusBar()
        stBarBtStop.Visible = False
        stBarProgress.Visible = False
        stBarSep1.Visible = False
        stBarLabel.Text = ""
    End Sub

    Private Sub InitializeMenu()
        Dim oneVisible As Boolean = False
        If Not allowGridExport Then
            cmd_Export.Visible = False
            cmd_ExportExcel.Visible = False
        Else
            oneVisible = True
        End If

        ' Set image buttons
        If modelCol = -1 Then
            cmd_PrintModImage.Visible = False
            cmd_ShowModImages.Visible = False
            stBarSepMenuImage.Visible = False
        Else
            oneVisible = True
        End If

        If oneVisible Then
            ' Le menu sera donc visible
            If MyPoste.ViewModelImage And modelCol <> -1 Then
                cmd_ShowModImages.Pressed = True
            End If
            cmd_PrintModImage.Pressed = MyPoste.PrintImages
        Else
            stBarMenu.Visible = False
        End If

        If Not supportPrintingDetail Then
            cmd_SavePdfDetail.Visible = False
            cmd_SendDetailMail.Visible = False
        End If

        HideCustomMenu(1)
        HideCustomMenu(2)
        HideCustomMenu(3)
    End Sub

    Private Sub CancelSearch()
        ' Join blocks until the worker has left FillGridThread, so the wait loop in
        ' ProcessStartSearch sees IsAlive False as soon as this returns.
        fillThread.Abort()
        fillThread.Join()
        ' The abort lands before FillGrid returns, so _fillGridResult keeps the 0 set before the
        ' thread started and the search ends down the no-result path.
        canceledSearch = True
    End Sub

    Protected Sub HideCustomMenu(ByVal menuNumber As Integer)
        Select Case menuNumber
            Case 1 : cmd_Cust1.Visible = False
            Case 2 : cmd_Cust2.Visible = False
            ' Menus 1 to 3 exist; any other number changes nothing but the separator.
            Case 3 : cmd_Cust3.Visible = False
        End Select
        ' The separator is shown while at least one custom entry is visible.
        stBarSepMenuCustom.Visible = cmd_Cust1.Visible Or cmd_Cust2.Visible Or cmd_Cust3.Visible
    End Sub

    Protected Sub AddCustomMenu(ByVal menuNumber As Integer, ByVal title As String, Optional ByVal image As Image = Nothing)
        Select Case menuNumber
            Case 1
                cmd_Cust1.Text = title
                cmd_Cust1.SmallImage = image
                cmd_Cust1.Visible = True
            Case 2
                cmd_Cust2.Text = title
                cmd_Cust2.SmallImage = image
                cmd_Cust2.Visible = True
            Case 3
                cmd_Cust3.Text = title
                cmd_Cust3.SmallImage = image
                cmd_Cust3.Visible = True
        End Select
        stBarSepMenuCustom.Visible = cmd_Cust1.Visible Or cmd_Cust2.Visible Or cmd_Cust3.Visible
    End Sub

    ''' <summary>
    ''' A private message in the WM_APP range (0x8000 to 0xBFFF), used only between OnCreateControl
    ''' and WndProc.
    ''' </summary>
    Const WM_CREATEFLOATINGFORMS As Integer = &H83E7

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ' Posted instead of called directly, so OnCreateFloatingForms runs from the message queue
        ' after control creation has finished.
        PostMessage(Me.Handle, WM_CREATEFLOATINGFORMS, _
                    IntPtr.Zero, _
                    IntPtr.Zero)

    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            ' This message is consumed here and never passed to the base WndProc.
            Case WM_CREATEFLOATINGFORMS
                OnCreateFloatingForms()
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    Protected Overridable Sub OnCreateFloatingForms()
        If cmd_ShowModImages.Pressed Then
            ' defs.gImageViewer must be set whenever the image button can be pressed.
            defs.gImageViewer.ShowImageWindow(Me)
            DisplayModelImage()
        End If
    End Sub

    Private Sub DisplayModelImage()
        ' The model column value for the current row must convert to Integer.
        If dataRows <> 0 AndAlso modelCol <> -1 Then defs.gImageViewer.DisplayModelImage(CInt(fgResult(fgResult.Row, modelCol)))

    End Sub

    Protected Overridable Function AllowClosingForm() As Boolean
        tr.TraceFunctionEntry(False)
        ' Hides the image window when the form closes; an override returning False keeps the form
        ' open.
        If Not defs.gImageViewer Is Nothing Then defs.gImageViewer.HideImageWindow(True)
        tr.TraceFunctionExit(True)
        Return True
    End Function

    Protected Overridable Sub ProcessPrintGrid()
        ProcessPrintGrid(False)
    End Sub
    Protected Overridable Sub ProcessPrintGrid(ByVal forcePreview As Boolean)
        ' Printing to a printer when none is installed ends here without a message.
        If printMode = defs.AutoPrintMode.Printer AndAlso Not slCommun.Utils.HasPrinterInstalled Then Exit Sub
        printingMode = True
        forcePrintPreview = forcePreview
        ' Force sinon dans l'état suite à AutoPrint
        printOptions.orientation = slCommun.defs.EPrintMode.Landscape
        If Not DisplayPrintOptionDialog() Then
            printingMode = False
            Exit Sub
        End If
        InternalPrintGrid()
        Select Case printMode
            Case defs.AutoPrintMode.Disabled
                If forcePreview Then
                    cp.LaunchPrintDoc(printOptions.docTitle, True, 1)
                Else
                    ' A forced preview passes True and 1 in place of the workstation preview
                    ' setting and _nbrPrint.
                    cp.LaunchPrintDoc(printOptions.docTitle, MyPoste.DispPrintPrev, _nbrPrint)
                End If
            Case defs.AutoPrintMode.Printer
                cp.LaunchPrintDoc(printOptions.docTitle, False, _nbrPrint)
            Case defs.AutoPrintMode.Pdf
                ' PDF mode writes to OutputFile, which falls back to a temporary file name.
                cp.BuildPdf(OutputFile)
        End Select
        InternalEndPrintGrid()
    End Sub

    Private Sub InternalPrintGrid()
        Cursor.Current = Cursors.WaitCursor
        PrepareGridForPrint()
        fgResult.AutoSizeCols()
        cp = New cGridPrinter(printOptions.orientation, printMode = defs.AutoPrintMode.Pdf)
        PrintHeader()
        ' The header and PostPrintGrid still run for an empty grid; only the grid body is left
        ' out.
        If dataRows <> 0 AndAlso Not skipGridPrint Then
            cp.AddGrid(fgResult, cGridPrinter.PrintGridPosition.General)
        End If
        PostPrintGrid()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub InternalEndPrintGrid()
        Cursor.Current = Cursors.WaitCursor
        EndProcessPrintGrid()
        Cursor.Current = Cursors.Default
        cp = Nothing
        printingDetail = False
        printingMode = False
    End Sub

    Protected Overridable Function DisplayPrintOptionDialog() As Boolean
        Return True
    End Function

    Protected Overridable Sub PrepareGridForPrint()
        ' This BeginUpdate is balanced by the EndUpdate in EndProcessPrintGrid, so every caller
        ' must run both.
        fgResult.BeginUpdate()
        fgResult.Cols.Frozen = 0
        fgResult.ShowSort = False
        fgResult.HighLight = HighLightEnum.Never
        If fgAllowEdit Then
            For i As Integer = 0 To fgResult.Cols.Count - 1
                ' effacement des boutons checkBox sinon ils sont imprimés/exportés
                ' etc... dans le header.
                If colList(i).ColType = cGridColDesc.gridColType.egCheckBox Then fgResult.Cols(i).Visible = False
                ' The pen icon is removed so it does not appear in print or export.
                fgResult.SetCellImage(fgResult.Rows.Fixed - 1, i, Nothing)
            Next
        End If
        fgResult.AutoSizeCols()
        fgResult.AutoSizeRows()

    End Sub

    ''' <summary>
    ''' Tâche à exécuter APRES prepareGridForPrint (et avant le EndProcessPrintGrid)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub PostPrintGrid()
        'Surchargée dans la classe dérivée quand le dataRows <> 0
        If printingDetail Then
            ' ShowDialog returns only when the window closes, so the PrintDetails override, which
            ' receives pw as its state, is expected to close it when done.
            Using pw As New ProgressWindow
                pw.Text = My.Resources.TxtImpression
                pw.DisplayIcon(ProgressWindow.progressIcon.Print)
                cp.HideZeroOnPrint = True
                ' PrintDetails runs on a thread-pool thread while the modal progress window holds
                ' the UI.
                ThreadPool.QueueUserWorkItem(AddressOf PrintDetails, pw)
                pw.ShowDialog()
            End Using
        End If
    End Sub

    Protected Overridable Sub PrintDetails(ByVal status As Object)
        Dim e As New cTools.SyvozaException("PrintDetails doit être surchargée pour les classes qui le traitent")
        Throw e
    End Sub

    Protected Overridable Sub EndProcessPrintGrid()
        fgResult.Cols.Frozen = frozenCols
        If fgAllowEdit Then
            For i As Integer = 0 To fgResult.Cols.Count - 1
                ' Ne fonctionne que pour les grilles avec checkBox
                If colList(i).ColType = cGridColDesc.gridColType.egCheckBox Then fgResult.Cols(i).Visible = colList(i).Visible
                If fgResult.Cols(i).AllowEditing AndAlso Not (colList(i).ColType = cGridColDesc.gridColType.egCheckBox) AndAlso fgAllowEdit Then
                    fgResult.SetCellImage(fgResult.Rows.Fixed - 1, i, penImage)
                End If
            Next
        End If
        fgResult.ShowSort = showSort
        fgResult.HighLight = HighLightEnum.Always
        fgResult.AutoSizeCols()
        fgResult.AutoSizeRows()
        fgResult.EndUpdate()
        If hasTotalRow Then DisplayTotalCorrectly()
    End Sub

    ''' <summary>
    ''' typiquement on appelle cp.AddTitle puis cp.AddHeaders
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub PrintHeader()
        PrepareHeaders()
        If IncludeLogoInHeader() Then
            Dim logo As Image = slCommun.Utils.GetLogoImage()
            If logo IsNot Nothing Then cp.AddElement(New C1.C1Preview.RenderImage(logo))
        End If
        cp.AddTitle(GetTextReportHeader)
        PrintExtendedReportHeader()
    End Sub

    ''' <summary>
    ''' Mise en place de headerTable et filterTable
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub PrepareHeaders()
    End Sub

    ''' <summary>
    ''' Logo du magasin en tête de l'impression
    ''' </summary>
    Protected Overridable Function IncludeLogoInHeader() As Boolean
        Return False
    End Function

    Protected Overridable Function GetTextReportHeader() As String
        Return Me.Text
    End Function

    ''' <summary>
    ''' Appeler la méthode de la classe parent juste après avoir fait un cp.AddTitle. Ne pas l'appeler dans les 
    ''' méthodes surchargées PrintGrid.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub PrintExtendedReportHeader()
        If Not headerTable Is Nothing Then
            cp.AddElement(headerTable)
            ' Each table is added once and then dropped, so PrepareHeaders must build it again for
            ' every print.
            headerTable = Nothing
        End If
        If Not filterTable Is Nothing Then
            cp.AddElement(filterTable)
            filterTable = Nothing
        End If
    End Sub

    Private Sub ExportGrid()
        If dataRows = 0 Then Exit Sub
        PrepareGridForPrint()
        cExport.ExportGrid(fgResult)
        EndProcessPrintGrid()
    End Sub

    Protected Overridable Sub ExportExcelGrid()
        If dataRows = 0 Then Exit Sub
        PrepareGridForPrint()
        cExport.ExportExcelGrid(fgResult)
        EndProcessPrintGrid()
    End Sub

    Protected Sub EmailGrid()
        ' The e-mail settings check comes first, so the message appears even when the grid is
        ' empty.
        If Not MyPoste.EmailIsFilled Then
            SyvozaMessage.Show(My.Resources.TxtVousDevezEntrerVosOptionsDEmailDansLaBoiteDeDialogueDesOptionsAvantDePouvoirUtiliserCetteFonctionnalite, My.Resources.TxtEnvoiDEMail, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            printingDetail = False
            Exit Sub
        End If

        If dataRows = 0 Then printingDetail = False : Exit Sub
        printingMode = True
        printOptions.orientation = slCommun.defs.EPrintMode.Landscape
        InternalPrintGrid()
        cp.EmailDoc(printOptions.docTitle, GetEmailDestination)
        InternalEndPrintGrid()

    End Sub

    Protected Sub SavePdfGrid()
        If dataRows = 0 Then printingDetail = False : Exit Sub
        printingMode = True
        printOptions.orientation = slCommun.defs.EPrintMode.Landscape
        Select Case DisplaySaveOptionDialog()
            Case SaveOptionResult.enCancel
                printingMode = False
                Exit Sub
            Case SaveOptionResult.enDone
                ' Le document préparé par la dérivée est dans cp
                cp.BuildPdf(Nothing)
                cp = Nothing
                printingDetail = False
                printingMode = False
                Exit Sub
        End Select
        InternalPrintGrid()
        cp.BuildPdf(Nothing)
        InternalEndPrintGrid()
    End Sub

    ''' <summary>
    ''' Options de sauvegarde demandées avant la sauvegarde de la grille
    ''' </summary>
    Protected Overridable Function DisplaySaveOptionDialog() As SaveOptionResult
        Return SaveOptionResult.enContinue
    End Function

    Protected Overridable Function GetEmailDestination() As String
        Return ""
    End Function

#End Region

#Region " Evènements grille "

    Private Sub fgResult_AfterSort(ByVal sender As Object, _
                ByVal e As C1.Win.C1FlexGrid.SortColEventArgs) _
                Handles fgResult.AfterSort


        ' Renumbers after each sort so the rank reflects the new order.
        If (Not rankCol = -1) And (Not dataRows = 0) Then UpdateRankColumn()
        currentSortCol = e.Col
        currentSortOrder = e.Order

    End Sub

    Dim rowBeforeChange As Integer = -1
    Private Sub fgResult_BeforeRowColChange(ByVal sender As Object, _
                ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) _
                    Handles fgResult.BeforeRowColChange
        ' A multi-row old range leaves -1, which never equals a real row, so ChangeRowPosition
        ' always runs afterwards.
        If e.OldRange.r1 = e.OldRange.r2 Then
            rowBeforeChange = e.OldRange.r1
        Else
            rowBeforeChange = -1
        End If
    End Sub

    Private Sub fgResult_RowColChange(ByVal sender As Object, _
                ByVal e As System.EventArgs) _
                Handles fgResult.RowColChange
        Try
            ' The total row cannot stay selected. Setting Row here raises RowColChange again,
            ' which then takes the other branch. Below data, lastDataRow is used; above, totalRow
            ' + 1 is the first data row.
            If fgResult.Row = totalRow Then
                ' Renvoyer sur rowSubTotal automatiquement
                If fgResult.SubtotalPosition = SubtotalPositionEnum.BelowData Then
                    fgResult.Row = lastDataRow ' le BottomRow serait trop court si dernière = groupde
                Else
                    fgResult.Row = totalRow + 1
                End If
            Else
                ' Ignored during a search so that events raised by the fill do not drive focus
                ' styles or image updates.
                If (Not dataRows = 0) And Not searchingMode Then
                    If handleRowColChange Then ChangeRowColPosition()
                    ' Pour consommation processeur en avancé droite et saut page bas-haut
                    If rowBeforeChange <> fgResult.Row Then
                        ' Mise à jour image
                        ChangeRowPosition()
                    End If
                End If
            End If
        Catch e1 As Exception
            ' constaté sur un fgResult qui s'est retrouvé avec dataRows = 0 et
            ' dans lequel on tentait un dblClic suite à renommage de grille
        End Try
    End Sub

    Private Sub fgResult_DoubleClick(ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles fgResult.DoubleClick
        Dim r, c As Integer
        r = fgResult.MouseRow : c = fgResult.MouseCol
        ' Test si r ou c sont incorrects (nonaffichage du menu header si droit)
        If c >= 0 AndAlso c < fgResult.Cols.Count AndAlso r >= 0 AndAlso r < fgResult.Rows.Count Then
            ' A double-click on a check-box column's header inverts all rows; header cells are the
            ' rows above fixedRows.
            If colList(c).ColType = cGridColDesc.gridColType.egCheckBox AndAlso r < fixedRows Then
                ' Ne traite que sur la première colonne qui est une case à cocher
                ' Inversion de toutes les lignes
                CheckAllRows()
            Else
                ' Si on ne peut pas éditer la cellule il y a zoom
                If Not fgResult.AllowEditing OrElse Not fgResult.Cols(fgResult.Col).AllowEditing Then StartZoomGrid()
            End If
        End If

    End Sub

    Private Sub fgResult_KeyDown(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.KeyEventArgs) _
                    Handles fgResult.KeyDown
        ' zoom sur entrée. 20061024 => gère le fAllowEditing (désactivé sur grille inspection/quantité)
        If e.KeyCode = Keys.Enter AndAlso (Not fgResult.AllowEditing _
                    Or Not fgResult.Cols(fgResult.Col).AllowEditing) Then StartZoomGrid()
    End Sub

    Private Sub fgResult_BeforeSort(ByVal sender As Object, _
                    ByVal e As C1.Win.C1FlexGrid.SortColEventArgs) _
                    Handles fgResult.BeforeSort
        ' The rank column is never sorted, since its values are rewritten after every sort.
        If Not colList(e.Col).AllowSorting _
            Or e.Col = rankCol Then e.Cancel = True

    End Sub

    Private Sub fgResult_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgResult.MouseDown
        ' contextuel
        If e.Button = MouseButtons.Right Then RightClick(e.X, e.Y)
    End Sub

    Private Sub fgResult_StartEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgResult.StartEdit
        ' Évènement pour empêcher l'édition des cases Null (à part les checkbox de sélection qui sont Nothing == False)
        If (fgResult.Cols(e.Col).DataType IsNot GetType(Boolean)) AndAlso (fgResult.Item(e.Row, e.Col) Is Nothing) Then e.Cancel = True
    End Sub

    Private Sub fgResult_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgResult.ValidateEdit
        ' appels multiples normaux
        If Not ValidateEdit(e.Row, e.Col, e.Checkbox) Then e.Cancel = True
    End Sub

    Private Sub fgResult_MouseEnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgResult.MouseEnterCell
        MouseEnterCell(fgResult.MouseRow, fgResult.MouseCol)
    End Sub

    Private Sub fgResult_MouseLeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgResult.MouseLeaveCell
        MouseLeaveCell()
    End Sub

#End Region

#Region " Evènements form "

    Private Sub frmBaseGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDialog()
    End Sub

    Private Sub frmBaseGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                If btPrint.Enabled AndAlso btPrint.Visible Then
                    btPrint.Select()
                    ' Shift+F5 forces a preview, as Shift+click does on the print button.
                    ProcessPrintGrid(e.Shift)
                    fgResult.Select()
                    e.Handled = True
                End If
            Case Keys.Escape
                ' Escape closes the dialog only when no cell is being edited; otherwise it cancels
                ' the edit and keeps the form open.
                If fgResult.Editor Is Nothing Then
                    Me.DialogResult = DialogResult.Cancel
                Else
                    fgResult.FinishEditing(True)
                End If
                e.Handled = True
        End Select
    End Sub

    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            ProcessPrintGrid(True)
        Else
            ProcessPrintGrid()
        End If
    End Sub

#End Region

#Region " Evènementiel "

    ' Evènement FormClosing pour éventuellement interceoter un cancel close
    ' avec message descriptif à surcharger
    Private Sub frmBaseGrid_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        tr.TraceFunctionEntry(False)
        If Not AllowClosingForm() Then
            tr.TraceMsg("Cancel Close", TraceLevel.Verbose)
            e.Cancel = True
        End If
        tr.TraceFunctionExit()
    End Sub

    Private Sub cmd_ShowModImages_PressedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_ShowModImages.PressedChanged
        If cmd_ShowModImages.Pressed Then
            ' Ignores the programmatic press made by InitializeMenu; the window is opened later by
            ' OnCreateFloatingForms.
            If initializingForm Then Exit Sub
            defs.gImageViewer.ShowImageWindow(Me)
        Else
            defs.gImageViewer.HideImageWindow(False)
        End If
    End Sub

    Private Sub cmd_PrintModImage_PressedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PrintModImage.PressedChanged
        ' The print-images choice is stored straight into the workstation settings.
        MyPoste.PrintImages = cmd_PrintModImage.Pressed
    End Sub

    Private Sub cmd_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Export.Click
        ExportGrid()
    End Sub

    Private Sub cmd_ExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_ExportExcel.Click
        ExportExcelGrid()
    End Sub

    Private Sub cmd_SendMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SendMail.Click
        EmailGrid()
    End Sub

    Private Sub cmd_SendDetailMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SendDetailMail.Click
        ' Set before the shared path runs; InternalEndPrintGrid resets it after printing.
        printingDetail = True
        EmailGrid()
    End Sub

    Private Sub cmd_SavePdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SavePdf.Click
        SavePdfGrid()
    End Sub

    Private Sub cmd_SavePdfDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SavePdfDetail.Click
        printingDetail = True
        SavePdfGrid()
    End Sub

    Private Sub cmd_Cust1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Cust1.Click
        HandleCustomMenu1()
    End Sub

    Private Sub cmd_Cust2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Cust2.Click
        HandleCustomMenu2()
    End Sub

    Private Sub cmd_Cust3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Cust3.Click
        HandleCustomMenu3()
    End Sub

    Protected Overridable Sub HandleCustomMenu1()
    End Sub

    Protected Overridable Sub HandleCustomMenu2()
    End Sub

    Protected Overridable Sub HandleCustomMenu3()
    End Sub

    Private Sub stBarBtStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stBarBtStop.Click
        If stBarBtStop.Visible AndAlso stBarBtStop.Enabled Then CancelSearch()
    End Sub

#End Region

End Class
