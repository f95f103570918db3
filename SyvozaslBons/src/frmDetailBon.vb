' Shows one stock document (a "bon") in a result grid: it loads the header row into DSBon, fills
' the grid with its lines and lets the user open a line, save, close, print or export. ShowDialog
' must run first, because it sets IdBon, which DSBon_BeforeFill uses to filter the fill, and it
' loads the source and destination info that printing and e-mail rely on. Closing goes through
' ValidateChanges or AllowClosingForm; both use OKPressed, lineBonChanged and DSBon's pending
' changes to choose the DialogResult. Printing either renders the grid plus one ucCTLBonConsult
' per model row (PrintDetails), or builds a plain article table straight from stored procedures
' (PrintListArt and its per-supplier variant). Derived forms supply WriteLog, AddCode, access
' rules and the print hooks.
Imports System.Data.SqlClient
Imports System.Data.Linq.SqlClient
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slStVt
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1List
Imports System.Linq
Imports System.Threading
Imports C1.C1Preview

Public Class frmDetailBon

#Region "Déclarations"
    ''' <summary>
    ''' Header mode of the document; in ShowDialog, ModeBon.Commande relabels the source and
    ''' destination captions, and PrintHeader uses it to lay out the address block.
    ''' </summary>
    Protected modeDeBon As ModeBon
    Protected typeDeBon As TypeBon
    ''' <summary>
    ''' Document kind; it decides line read-only rules, colis commands, lot printing, address layout
    ''' and which stored procedures are queried.
    ''' </summary>
    Protected typeBonText As String = ""
    Protected idSource As Integer
    ''' <summary>
    ''' Destination id read from the idFourn column of the header row; it stays -1 until ShowDialog
    ''' has loaded the row.
    ''' </summary>
    Protected idDest As Integer = -1
    Protected IdBon As Integer

    Protected destInfo As cFournMagInfo
    Protected sourceInfo As cFournMagInfo

    ''' <summary>
    ''' Multiplier applied to the gross purchase price to fill the column right after colPABrut (see
    ''' ChangeVisualisation); it is also passed to the line and print controls.
    ''' </summary>
    Protected coefRemiseMarge As Double

    Protected ReadOnlyMode As Boolean
    ''' <summary>
    ''' When set, ValidateChanges returns OK at once without saving, and ZoomGrid opens lines
    ''' read-only.
    ''' </summary>
    Protected modeSaisieCB As Boolean
    Protected colIsPrinted As Integer
    Protected colNomModel As Integer
    Protected colObs, colNomCoul, colIdCoul, colPAExp, colPABrut, colQte, colPVM As Integer
    ''' <summary>
    ''' Column holding the supplier; -1 means the grid has no such column, and the print preparation
    ''' then leaves visibility alone.
    ''' </summary>
    Protected colFourn As Integer = -1
    Protected colStartSort As Integer 'pour le tri qui doit exclure les 1,2,3....
    Protected WithEvents ctlBon As ucCTLBonConsult
    Protected currentPrintRow As Integer
    ''' <summary>
    ''' Column indices of the result grid; derived forms are expected to set them.
    ''' ChangeVisualisation treats 0 in colPAExp and colPVM as "no such column".
    ''' </summary>
    Protected initialTotal As Double
    Protected initialQtt As Decimal
    ''' <summary>
    ''' Set once a line edit has been confirmed in ZoomGrid, so closing returns OK even when DSBon
    ''' itself has no changes.
    ''' </summary>
    Protected lineBonChanged As Boolean
    Protected coefChanged As Boolean = False
    ''' <summary>
    ''' True once the user has validated; AllowClosingForm then skips the save prompt.
    ''' </summary>
    Protected OKPressed As Boolean
    Protected totalPAExp As Double
    ''' <summary>
    ''' Raised only around the WriteLog call in ZoomGrid and reset right after, so the log sees
    ''' whether the line edit touched stocks and statistics.
    ''' </summary>
    Protected stocksUpdated As Boolean = False
    Protected statsUpdated As Boolean = False
    ''' <summary>
    ''' Whether the document has packages; it shows pbColis and makes PostPrintGrid append the
    ''' package list.
    ''' </summary>
    Protected hasColis As Boolean = False
    ''' <summary>
    ''' True for delivery-of-order documents when gDBConfigMgr.IsDorsatec is set; it adds the lot
    ''' and D.L.U.O columns to the article list print.
    ''' </summary>
    Private _isDorsatecBLC As Boolean

    Private _printCanceled As Boolean
    Private _isPointe As Boolean


    Dim tr As CBaseTrace = CBaseTrace.GetTracePtr()

#End Region

#Region "Propriétés"

    Protected ReadOnly Property HasPAExp() As Boolean
        Get
            ' The expense-loaded purchase price is shown only when it has a nonzero total and the
            ' user may see purchase prices.
            Return totalPAExp <> 0 AndAlso CanViewPA()
        End Get
    End Property

    Public Property PrintCanceled As Boolean
        Get
            Return Me._printCanceled
        End Get
        Protected Set(ByVal value As Boolean)
            Me._printCanceled = value
        End Set
    End Property

    Public Property IsPointe As Boolean
        Get
            Return Me._isPointe
        End Get
        Set(ByVal value As Boolean)
            Me._isPointe = value
        End Set
    End Property

    Private ReadOnly Property TypeBonCommande() As Boolean
        Get
            ' True for order documents; it picks the order stored procedures (ListBCLines,
            ' ExportBC) and the colis lookup mode.
            Return IsTypeBonCommande(typeDeBon)
        End Get
    End Property

    Protected Overridable ReadOnly Property TypeBonFacture() As Boolean
        Get
            ' Base forms are never invoices; an override returning True removes the address block
            ' from PrintHeader.
            Return False
        End Get
    End Property


    Protected ReadOnly Property SortieStockMode() As Boolean
        Get
            Return IsTypeBonSortieStock(Me.typeDeBon)
        End Get
    End Property

    Protected ReadOnly Property ClientMode() As Boolean
        Get
            Return IsTypeBonClient(Me.typeDeBon)
        End Get
    End Property


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.fgAllowTreeZoom = True
        ' The detail print option is on by default; HidePrintDetailCommand may switch it off again
        ' from ShowDialog.
        Me.supportPrintingDetail = True
    End Sub

    ''' <summary>
    ''' A fiscal printer cannot print documents: the commands that print or send the detail are
    ''' then hidden.
    ''' </summary>
    Private Sub HidePrintDetailCommand()
        If Utils.UseFiscalPrinter() Then supportPrintingDetail = False
    End Sub

    ''' <summary>
    ''' Opens the document with the given id. The order matters: IdBon is set before DSBon.Fill so
    ''' BeforeFill filters on it, and the header row must exist because row 0 is read right away.
    ''' Missing rights leave the form open but read-only.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idDuBon As Integer, ByVal aPrintMode As slBaseGrid.defs.AutoPrintMode) As System.Windows.Forms.DialogResult
        Me.IdBon = idDuBon
        Me.PrintMode = aPrintMode

        If modeDeBon = ModeBon.Commande Then
            lblTSource.Text = My.Resources.TxtMagasin
            lblTDest.Text = My.Resources.TxtFournisseur
        End If
        ' Only the header table view is filled; the grid lines are loaded by the base search.
        Dim tabName() As String = {dvBon.TableViewName}
        DSBon.Fill(tabName)
        RequiredAccess = GetRequiredAccess(dvBon.Item(0))
        If Not CheckRights(True) Then
            ReadOnlyMode = True
            Me.tbNum.ReadOnly = True
        End If
        ' Supplier and shop ids come from the loaded header; cFournMagInfo supplies their names
        ' for the labels and their addresses for printing.
        Me.idDest = dvBon.Item(0)("idFourn")
        Me.idSource = dvBon(0)("idMag")
        destInfo = New cFournMagInfo(idDest)
        sourceInfo = New cFournMagInfo(idSource)

        Me.lblDest.Value = destInfo.nom
        Me.lblSource.Value = sourceInfo.nom


        ' In auto-print mode the number field is filled here, before the dialog shows, so the
        ' printed output already has it.
        If Me.AutoPrint Then
            RefreshPrintModeBoundControls()
        End If
        ' The colis icon is shown only when packages exist; the check uses the order or delivery
        ' mode of the document.
        hasColis = cColisMgr.HasColis(idDuBon, Me.TypeBonCommande)
        pbColis.Visible = hasColis
        HidePrintDetailCommand()
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub InitializeDialog()
        ' Lot handling applies only to delivery-of-order documents in an Dorsatec database.
        Me._isDorsatecBLC = gDBConfigMgr.IsDorsatec AndAlso Me.typeDeBon = TypeBon.LivraisonDeCommande
        Me.cmd_DorsatecLots.Visible = Me._isDorsatecBLC
        ' Package creation is offered only for Achat, RetourCommercant and Rendu2 documents.
        Me.cmd_CreateColis.Visible = (Me.typeDeBon = TypeBon.Achat OrElse Me.typeDeBon = TypeBon.RetourCommercant OrElse Me.typeDeBon = TypeBon.Rendu2)
        MyBase.InitializeDialog()
    End Sub

#End Region

    ''' <summary>
    ''' No access is required by default; derived forms return the access needed for the given
    ''' header row, and ShowDialog falls back to read-only when CheckRights fails.
    ''' </summary>
    Protected Overridable Function GetRequiredAccess(ByVal row As C1.Data.C1DataRow) As UserAccess
        Return UserAccess.None
    End Function

    ''' <summary>
    ''' Hook that fills controls needed for auto-print; the base only copies the document number
    ''' from the header row.
    ''' </summary>
    Protected Overridable Sub RefreshPrintModeBoundControls()
        Me.tbNum.Value = dvBon.Item(0)("numero")
    End Sub

    Protected Overrides Sub EnableActionButtons(ByVal enable As Boolean)
        MyBase.EnableActionButtons(enable)
        Me.btPrintEtiq.Enabled = enable
    End Sub

    ''' <summary>
    ''' Switches the grid between a flat list with one row per colour and a tree grouped on the
    ''' colObs column, whose node rows carry quantity-weighted average prices. It does nothing
    ''' unless chkShowCoul is visible. During printing or searching the grid is not suspended and
    ''' the cursor is left alone; the matching EndUpdate is guarded by the same test.
    ''' </summary>
    Protected Overridable Sub ChangeVisualisation()
        If Me.chkShowCoul.Visible Then
            With fgResult
                If Not printingMode And Not searchingMode Then
                    .BeginUpdate()
                    Cursor.Current = Cursors.WaitCursor
                End If

                ' Existing total rows are removed first so they are not sorted in with the data
                ' rows; ComputeTotal rebuilds them after the sort.
                ClearTotalRows()

                .Cols(colNomCoul).Visible = Me.chkShowCoul.Checked
                If Me.chkShowCoul.Checked Then
                    If Me.dataRows Then
                        ' Flat mode sorts on every column from colStartSort through the colour
                        ' name, so each colour of a model stays on its own row.
                        .Sort(SortFlags.Ascending, .GetCellRange(firstDataRow, colStartSort, lastDataRow, colNomCoul))
                        ComputeTotal()
                    End If
                    Me.isTreeMode = False
                    .AllowSorting = AllowSortingEnum.SingleColumn
                Else
                    If Me.dataRows Then
                        ' Tree mode sorts only through colObs so rows of one model and observation
                        ' are adjacent before Tree.Show groups them into nodes.
                        .Sort(SortFlags.Ascending, .GetCellRange(firstDataRow, colStartSort, Me.lastDataRow, colObs))
                        ComputeTotal()
                        RefreshTotal("", colObs)
                        .Tree.Show(colObs)
                        Me.isTreeMode = True
                        For r As Integer = firstDataRow To lastDataRow
                            If .Rows(r).IsNode Then
                                ' A node with a single child simply copies that child's prices.
                                If .Rows(r).Node.Children = 1 Then
                                    'recopie pour un seul coul
                                    Me.fgResult(r, colPABrut) = Me.fgResult(r + 1, colPABrut)
                                    Me.fgResult(r, colPABrut + 1) = Me.fgResult(r + 1, colPABrut + 1)
                                    ' A nonzero colPAExp or colPVM means that column exists; a
                                    ' price column index of 0 is taken as "absent".
                                    If Me.colPAExp Then Me.fgResult(r, Me.colPAExp) = Me.fgResult(r + 1, Me.colPAExp)
                                    If Not colPVM = 0 Then Me.fgResult(r, Me.colPVM) = Me.fgResult(r + 1, Me.colPVM)
                                Else
                                    Dim somQtt As Decimal
                                    Dim somPABrut, somPAExp, somPVM As Double
                                    somPABrut = 0
                                    somPAExp = 0
                                    somPVM = 0
                                    somQtt = CType(0, Decimal)
                                    ' Children run until the next node row or lastDataRow. Prices
                                    ' are weighted by quantity: children with 2 at 10 and 3 at 20
                                    ' give 80 / 5 = 16 on the node.
                                    For c As Integer = r + 1 To lastDataRow
                                        If .Rows(c).IsNode Then Exit For
                                        somPABrut += CType(Me.fgResult(c, colPABrut), Double) * CType(Me.fgResult(c, colQte), Decimal)
                                        If colPAExp Then somPAExp += CType(Me.fgResult(c, Me.colPAExp), Double) * CType(Me.fgResult(c, colQte), Decimal)
                                        If Not colPVM = 0 Then somPVM += CType(Me.fgResult(c, colPVM), Double) * CType(Me.fgResult(c, colQte), Decimal)
                                        somQtt += CType(Me.fgResult(c, colQte), Decimal)
                                    Next
                                    ' A node whose children add up to zero quantity gets zero
                                    ' prices instead of a division by zero.
                                    If somQtt = CType(0, Decimal) Then
                                        Me.fgResult(r, colPABrut) = 0
                                        Me.fgResult(r, colPABrut + 1) = 0
                                        If Me.colPAExp Then Me.fgResult(r, Me.colPAExp) = 0
                                        If Not colPVM = 0 Then Me.fgResult(r, Me.colPVM) = 0
                                    Else
                                        Me.fgResult(r, colPABrut) = somPABrut / CType(somQtt, Double)
                                        ' The column right of colPABrut holds the gross price
                                        ' times coefRemiseMarge; with an average of 16 and a
                                        ' coefficient of 0.9 it shows 14.4.
                                        Me.fgResult(r, colPABrut + 1) = CType(Me.fgResult(r, colPABrut), Double) * Me.coefRemiseMarge
                                        If Me.colPAExp Then Me.fgResult(r, Me.colPAExp) = somPAExp / CType(somQtt, Double)
                                        If Not colPVM = 0 Then Me.fgResult(r, Me.colPVM) = somPVM / CType(somQtt, Double)
                                    End If
                                End If

                                ' The node row takes the key columns and the model id from its
                                ' first child, so ZoomGrid can open the model from a node row.
                                For c As Integer = Me.colStartSort To Me.colObs
                                    Me.fgResult(r, c) = Me.fgResult(r + 1, c)
                                Next
                                Me.fgResult(r, Me.modelCol) = Me.fgResult(r + 1, Me.modelCol)

                            End If
                        Next
                    End If
                    ' Sorting is turned off in tree mode, because a column sort would break the
                    ' node structure.
                    .AllowSorting = AllowSortingEnum.None
                End If
                .AutoSizeCols()
                .AutoSizeRows()
                If Not printingMode And Not searchingMode Then
                    Cursor.Current = Cursors.Default
                    .EndUpdate()

                    ' Totals are laid out only when the grid is displayed, not during print or
                    ' search passes.
                    If Me.dataRows Then DisplayTotalCorrectly()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Per-row hook for derived forms that compute their own total columns; SetTotalCols calls it
    ''' for every data row.
    ''' </summary>
    Protected Overridable Sub SetTotalCol(ByVal r As Integer)

    End Sub

    Protected Sub SetTotalCols()
        Dim r As Integer
        For r = firstDataRow To lastDataRow
            SetTotalCol(r)
        Next

    End Sub

    Protected Overrides Sub PostFillGrid()
        ' The chosen flat or tree view is reapplied after every fill, before the base
        ' post-processing sees the grid.
        ChangeVisualisation()
        MyBase.PostFillGrid()

    End Sub

    ''' <summary>
    ''' Handles OK (button or F8). In scan entry mode it closes with OK without saving. Otherwise it
    ''' saves pending DSBon changes and stays open if saving fails. Without pending changes it
    ''' returns OK only when a line or the coefficient was changed, else Cancel with OKPressed
    ''' cleared so the close prompt can run.
    ''' </summary>
    Protected Overridable Sub ValidateChanges()
        tr.TraceFunctionEntry()
        tr.TraceMsg("True -> OKPressed", TraceLevel.Verbose)
        OKPressed = True
        If modeSaisieCB Then
            tr.TraceMsg("modeSaisieCB", TraceLevel.Verbose)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            tr.TraceMsg("mode normal", TraceLevel.Verbose)
            If DataHasChanged() Then
                tr.TraceMsg("DataHasChanged", TraceLevel.Verbose)
                If SaveDataChanges() Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    'There were errors while saving.
                    tr.TraceFunctionExit("Erreur de sauvegarde")
                    Exit Sub
                End If
            Else
                If lineBonChanged OrElse coefChanged Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    tr.TraceMsg("False -> OKPressed", TraceLevel.Verbose)
                    OKPressed = False
                End If
            End If
        End If
        tr.TraceFunctionExit(Me.DialogResult.ToString)
    End Sub

    ''' <summary>
    ''' When the user did not validate and DSBon holds changes, it asks whether to save. Cancel, or
    ''' a failed save, keeps the form open; No discards and returns Cancel. Without pending changes,
    ''' a confirmed line edit still yields OK.
    ''' </summary>
    Protected Overrides Function AllowClosingForm() As Boolean
        tr.TraceFunctionEntry()
        If Not OKPressed Then
            tr.TraceMsg("Not OKPressed", TraceLevel.Verbose)
            If DataHasChanged() Then
                tr.TraceMsg("HasChanges", TraceLevel.Verbose)
                Select Case SyvozaMessage.Show(My.Resources.TxtVoulezVousSauvegarderVosChangements, My.Resources.TitleValidation, SyvozaMessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case Windows.Forms.DialogResult.Cancel
                        tr.TraceFunctionExit(False)
                        Return False
                    Case Windows.Forms.DialogResult.No
                        CancelDataChanges()
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Case Windows.Forms.DialogResult.Yes
                        If SaveDataChanges() Then
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                        Else
                            tr.TraceFunctionExit("False: Erreur de sauvegarde")
                            Return False
                        End If
                End Select


            Else
                tr.TraceMsg("No Changes", TraceLevel.Verbose)
                If Me.lineBonChanged Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
            End If
        End If
        tr.TraceFunctionExit("DialogResult = " & Me.DialogResult.ToString + "; Return MyBase.Allow")
        Return MyBase.AllowClosingForm

    End Function

    Protected Overridable Function DataHasChanged() As Boolean
        tr.TraceFunctionEntry()
        Dim res As Boolean = False
        ' Pending edits in the bound controls are pushed into DSBon first; without this, a value
        ' still being typed would not count as a change.
        Me.BindingContext(dvBon).EndCurrentEdit()
        If DSBon.HasChanges Then
            tr.TraceVar("HasChanged", True)
            res = True
        End If
        tr.TraceFunctionExit()
        Return res
    End Function

    ''' <summary>
    ''' Writes DSBon inside gTxMgr's open transaction when there is one, so the save commits or
    ''' rolls back with it. WriteLog runs even when nothing was pending. It returns True whenever it
    ''' completes.
    ''' </summary>
    Protected Overridable Function SaveDataChanges() As Boolean
        tr.TraceFunctionEntry()
        If DSBon.HasChanges() Then
            If gTxMgr.CurrentTransaction IsNot Nothing Then
                Me.DSBon.Schema.Connections(0).DbConnection = gTxMgr.cx
                Me.DSBon.Schema.Connections(0).DbTransaction = gTxMgr.CurrentTransaction
            End If
            DSBon.Update()
        End If
        WriteLog()
        tr.TraceFunctionExit(True)
        Return True
    End Function

    Protected Overridable Sub CancelDataChanges()
    End Sub

    Protected Overridable Sub WriteLog()
        ' The base has no log format; every derived form that saves must override this.
        Throw New cTools.SyvozaException("WriteLog doit être implémentée dans la classe dérivée")
    End Sub

    ''' <summary>
    ''' Opens the line detail of the clicked model (and colour when colours are shown). Lines are
    ''' read-only in read-only or scan mode, and for any document that is neither an order nor a
    ''' warehouse transfer unless the user has LigneImmuable access. A confirmed edit marks the
    ''' document as changed and reloads the grid.
    ''' </summary>
    Protected Overrides Sub ZoomGrid(ByVal gridRow As Row)
        Dim gridRowIndex As Integer = gridRow.Index
        Using frm As New frmLCDConsult
            frm.IsPointe = Me.IsPointe
            If Me.ReadOnlyMode _
            OrElse Me.modeSaisieCB _
            OrElse Not slBase.Utils.IsBonCommande(Me.typeDeBon) AndAlso Me.typeDeBon <> TypeBon.TransfertEntrepot AndAlso Not gAccessRights.HasAccess(UserAccess.LigneImmuable) Then
                frm.SetMode(Me.typeDeBon, ModeVisualisation.ReadOnly_)
                frm.NoChangeRequest = True
            Else
                frm.SetMode(Me.typeDeBon, ModeVisualisation.Modify)
            End If
            frm.SetInfo(Me.idSource, Me.idDest, Me.coefRemiseMarge)
            Dim res As DialogResult
            ' The colour id is passed only when the grid shows one row per colour; in tree mode 0
            ' is passed.
            If Me.fgResult.Cols(colNomCoul).Visible Then
                res = frm.ShowDialog(Me.IdBon, gridRow.Item(modelCol), gridRow.Item(colIdCoul))
            Else
                res = frm.ShowDialog(Me.IdBon, gridRow.Item(modelCol), 0)
            End If
            If res = Windows.Forms.DialogResult.OK Then
                lineBonChanged = True
                ' Order documents are cleaned up in the database right after a line edit, before
                ' the grid is reloaded.
                If slBase.Utils.IsBonCommande(Me.typeDeBon) Then
                    Using db = New dcBonsDataContext(gDBConfigMgr.cxString)
                        db.CleanBC(Me.IdBon)
                    End Using
                End If
                ProcessStartSearch()
                ' Delivery-of-order documents are not logged here; for the others the stock and
                ' statistics flags are raised only around this WriteLog call.
                If Not slBase.Utils.IsBonLivraisonDeCommande(Me.typeDeBon) Then
                    stocksUpdated = frm.UpdateStockStat
                    statsUpdated = stocksUpdated
                    WriteLog()
                    Me.stocksUpdated = False
                    Me.statsUpdated = False
                End If
                ' The row index is restored after the reload; the grid may now have fewer rows, so
                ' a failure is ignored.
                Try
                    Me.fgResult.Row = gridRowIndex
                Catch ex As Exception
                End Try
            End If
        End Using
    End Sub

    Protected Overridable Sub AddCode()
        Throw New cTools.SyvozaException("WriteLog doit être implémentée dans la classe dérivée")
    End Sub

    Protected Function DisplayColis() As Boolean

        ' Opens the package list of this document as a modal dialog.
        Using frm As New frmDetailBonColis(Me.IdBon, Me.typeDeBon)
            frm.ShowDialog()
        End Using
    End Function

#Region "Impression"

    ''' <summary>
    ''' Supplier column visibility saved by PrepareGridForPrint and restored by EndProcessPrintGrid;
    ''' the two calls must come in pairs.
    ''' </summary>
    Dim showFourn As Boolean

    Protected Overrides Sub PrepareGridForPrint()
        MyBase.PrepareGridForPrint()
        If colFourn <> -1 Then
            showFourn = fgResult.Cols(colFourn).Visible
            ' The supplier column prints only if it was visible, the user may see suppliers and
            ' this workstation does not hide suppliers on print.
            fgResult.Cols(colFourn).Visible = showFourn AndAlso slCommun.Utils.CanShowFourn() AndAlso Not MyPoste.HideFournOnPrint
        End If


    End Sub

    Protected Overrides Sub EndProcessPrintGrid()
        MyBase.EndProcessPrintGrid()
        If colFourn <> -1 Then fgResult.Cols(colFourn).Visible = showFourn
    End Sub

    Protected Overrides Sub PrintHeader()

        ' The address block is built by kind: none for invoices, destination and source for
        ' orders. Inventory-type documents put the source in the destination slot and the
        ' destination in the source slot, and the second address is left out for client loans.
        cp.DoNotPrintDateInFooter()

        If Not Me.TypeBonFacture Then
            Select Case modeDeBon
                Case ModeBon.Facture
                Case ModeBon.Commande
                    Dim adr As RenderTable = Me.cp.PrepareAdressHeader
                    destInfo.FillAdressTable(adr, cFournMagInfo.FillAddressTablePosition.Dest)
                    sourceInfo.FillAdressTable(adr, cFournMagInfo.FillAddressTablePosition.Src)
                    CType(cp, cPrinter).AddElement(adr)
                Case ModeBon.Inventaire
                    Dim adr As RenderTable = Me.cp.PrepareAdressHeader
                    sourceInfo.FillAdressTable(adr, cFournMagInfo.FillAddressTablePosition.Dest)
                    If Me.typeDeBon <> TypeBon.PretClient AndAlso Me.typeDeBon <> TypeBon.PretConsignationClient Then
                        destInfo.FillAdressTable(adr, cFournMagInfo.FillAddressTablePosition.Src)
                    End If
                    CType(cp, cPrinter).AddElement(adr)
            End Select

        End If

        'Cette instruction est la LAST CALL....
        MyBase.PrintHeader()
    End Sub

    ''' <summary>
    ''' Hook run at the start of each detail print; empty in the base.
    ''' </summary>
    Protected Overridable Sub InitPrintDetails()

    End Sub

    ''' <summary>
    ''' Prints one ucCTLBonConsult per grid row whose colIsPrinted flag is still False, reporting
    ''' progress by row index. All flags are cleared first, so a row whose flag is set before the
    ''' loop reaches it is skipped. currentPrintRow holds the row being printed.
    ''' </summary>
    Protected Overrides Sub PrintDetails(ByVal status As Object)
        Dim i As Integer

        Dim stc As IProgressCallback = status
        InitPrintDetails()
        printOptions.docTitle = My.Resources.TitleImpressionDetailleeDUnBon
        printOptions.singleCTL = False

        Try
            stc.Begin(firstDataRow, lastDataRow)


            For i = firstDataRow To lastDataRow
                fgResult(i, colIsPrinted) = False
            Next

            For i = firstDataRow To lastDataRow
                If Not fgResult(i, colIsPrinted) Then
                    currentPrintRow = i
                    ' The user's abort is checked once per printed row, and Sleep(0) lets the
                    ' progress dialog update.
                    If stc.IsAborting Then Exit Sub
                    stc.SetText(String.Format(My.Resources.TxtFormatImpressionModele0, fgResult(i, colNomModel)))
                    stc.StepTo(i)
                    Thread.Sleep(0)
                    ctlBon = New ucCTLBonConsult()
                    ctlBon.SetPrintMode(printOptions)
                    ' Each control is built read-only for the row's model with colour 0;
                    ' ChangeDisplayMode chooses its layout before it renders into cp.
                    ctlBon.SetData(Me.IdBon, CInt(fgResult(i, modelCol)), Me.coefRemiseMarge, 0)
                    ctlBon.SetModeBon(Me.typeDeBon, ModeVisualisation.ReadOnly_)
                    ChangeDisplayMode(ctlBon)
                    ctlBon.RefreshCtrl()
                    ctlBon.PrintControl(cp)

                End If
            Next
        Catch ex As ThreadAbortException
        Catch itp As ThreadInterruptedException
        Finally
            If stc IsNot Nothing Then stc.End()
        End Try

    End Sub

    Protected Overrides Sub PostPrintGrid()
        MyBase.PostPrintGrid()
        ' When the document has packages, the package grid is loaded in a form opened with True
        ' and appended after the main grid.
        If Me.hasColis Then
            cp.NewLine(2)
            cp.AddText("Liste des colis", CGridPrinter.PrintStyleEnum.Caption)
            Using frm As New frmDetailBonColis(IdBon, Me.typeDeBon)
                frm.ShowDialog(True)
                cp.AddGrid(frm.GetGrid(), CGridPrinter.PrintGridPosition.right)
            End Using
            cp.NewLine(1)
        End If
    End Sub

    ''' <summary>
    ''' Default detail layout: colours shown as rows; derived forms may override it.
    ''' </summary>
    Protected Overridable Sub ChangeDisplayMode(ByVal ctlbon As ucCTLBonConsult)
        ctlbon.ChangeDisplayMode(CTLDisplayMode.ShowCoulInRows, False)
    End Sub

    ''' <summary>
    ''' Builds a printed article list straight from ListBCLines or ListBLLines, not from the grid.
    ''' Cells are added in the same order and under the same flags as the header row, which must
    ''' match the table PrepareTableLignesBon creates. Lines are sorted, then followed by a blank
    ''' row and a TOTAL row. When noPrint is True, the document is left in cp and printingMode stays
    ''' set for the caller.
    ''' </summary>
    Protected Sub PrintListArt(ByVal showPABrut As Boolean, ByVal showPANet As Boolean, ByVal showPV As Boolean, ByVal noPrint As Boolean, Optional ByVal showEntrepot As Boolean = False, Optional ByVal nbrPrint As Integer = 1, Optional ByVal descriptionInCols As Boolean = False)

        Dim lignesBonTable As RenderTable
        Dim totalQte As Decimal = CType(0, Decimal)
        Dim totalPV As Double = 0
        Dim totalPANet As Double = 0
        Dim totalPABrut As Double = 0

        Dim ligneData As New List(Of String)

        Me.printingMode = True

        If descriptionInCols Then printOptions.orientation = EPrintMode.paysage

        Cursor.Current = Cursors.WaitCursor

        cp = New CGridPrinter(Me.printOptions.orientation)

        PrintHeader()
        lignesBonTable = Me.cp.PrepareTableLignesBon(showPABrut, showPANet, showPV, _isDorsatecBLC, showEntrepot, descriptionInCols)

        ' The header row's order decides every row's columns: code, description (one or six
        ' columns), quantity, lot and D.L.U.O if any, shelves, then the price columns that are
        ' shown.
        ligneData.Add(My.Resources.TxtCode)
        If descriptionInCols Then
            ligneData.Add("EAN")
            ligneData.Add("Fournisseur")
            ligneData.Add("Model")
            ligneData.Add("Observation")
            ligneData.Add("Couleur")
            ligneData.Add("Taille")
        Else
            ligneData.Add(My.Resources.ButtonDesignation)

        End If
        ligneData.Add(My.Resources.ButtonQte)
        If _isDorsatecBLC Then
            ligneData.Add("Lot")
            ligneData.Add("D.L.U.O")
        End If
        If showEntrepot Then ligneData.Add("Etagères")
        If showPABrut Then
            ligneData.Add("P.A Brut")
        End If
        If showPANet Then
            ligneData.Add(My.Resources.TxtPA)
        End If
        If showPV Then
            ligneData.Add(My.Resources.TxtPV)
        End If

        cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.Caption)
        ligneData.Clear()
        ligneData.Add("")
        cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.none)
        ' The sort key is an index into each row's cells. Without descriptionInCols: 1 is the
        ' description, 3 the shelves column, or 5 when the two lot columns come first. With
        ' descriptionInCols, 8 is the column after the quantity. 0 sorts on the code numerically
        ' when gDBConfigMgr.IsObberex is set.
        Dim colTriListe = -1
        If descriptionInCols Then
            If showEntrepot Then
                colTriListe = 8
            Else
                colTriListe = CInt(IIf(gDBConfigMgr.IsObberex, 0, 3))
            End If
        Else
            If showEntrepot Then
                colTriListe = If(_isDorsatecBLC, 5, 3)
            Else
                colTriListe = CInt(IIf(gDBConfigMgr.IsObberex, 0, 1))
            End If
        End If
        Dim lignesBon As List(Of List(Of String)) = New List(Of List(Of String))
        Dim qte As Decimal
        Using db = New dcBonsDataContext(gDBConfigMgr.cxString)
            Using p As New cProcExec(If(Me.TypeBonCommande, "ListBCLines", "ListBLLines"))
                p.AddParam("id", Me.IdBon)
                Dim dr As SqlClient.SqlDataReader = p.ExecReader()
                While dr.Read()


                    Dim idArt As Long = dr.GetInt64(0)
                    ligneData = New List(Of String)
                    ' The code cell is the EAN (reader column 1) when supplier EANs are enabled or
                    ' this workstation shows EANs, else the article id.
                    If gGlobalOptions.UseEANFourn OrElse MyPoste.ShowEAN Then
                        ligneData.Add(dr.GetString(1))
                    Else
                        ligneData.Add(idArt.ToString)
                    End If

                    If descriptionInCols Then
                        ligneData.Add(dr.GetString(1)) 'EAN
                        ligneData.Add(dr.GetString(12)) 'Nom Fourn
                        ligneData.Add(dr.GetString(2)) 'nom model
                        ligneData.Add(dr.GetString(14)) 'observation
                        ligneData.Add(dr.GetString(5)) 'nom coul
                        ligneData.Add(dr.GetString(6)) 'taille
                    Else
                        ' The one-column description joins reader columns 2 to 7 with spaces.
                        ligneData.Add(dr.GetString(2) + " " + dr.GetString(3) + " " + dr.GetString(4) + " " + dr.GetString(5) + " " + dr.GetString(6) + " " + dr.GetString(7))
                    End If
                    qte = dr.GetDecimal(8)
                    ligneData.Add(gGlobalOptions.QttValue(qte))
                    If _isDorsatecBLC Then
                        ' The two lot cells are padded with empty strings if reading them fails,
                        ' so later cells stay under their headers.
                        Dim nbAvantLot As Integer = ligneData.Count
                        Try
                            ligneData.Add(dr.GetString(12)) 'id lot
                            ligneData.Add(dr.GetString(13))
                        Catch ex As Exception
                            While ligneData.Count < nbAvantLot + 2
                                ligneData.Add("")
                            End While
                        End Try
                    End If
                    If showEntrepot Then
                        Dim empl As String = ""
                        ' Shelf locations come from a separate database call per article, through
                        ' the shared data context.
                        db.EntrepotGetEmplacements(idArt, empl)
                        ligneData.Add(empl)
                    End If
                    If showPABrut Then ligneData.Add(dr.GetDecimal(9).ToString("c"))

                    If showPANet Then ligneData.Add(dr.GetDecimal(11).ToString("c"))

                    If showPV Then ligneData.Add(dr.GetDecimal(10).ToString("c"))
                    lignesBon.Add(ligneData)
                    totalQte += dr.GetDecimal(8)
                    ' Price totals are unit price times quantity: 3 units at 12.50 add 37.50.
                    totalPABrut += dr.GetDecimal(9) * qte
                    totalPV += dr.GetDecimal(10) * qte
                    totalPANet += dr.GetDecimal(11) * qte
                End While
                dr.Close()
                dr = Nothing
            End Using
        End Using
        'fin du while....
        If colTriListe = 0 Then
            ' Numeric sort: codes 9 and 10 come out 9 then 10, where a text sort would give 10
            ' then 9; a code that is not a number makes Long.Parse throw.
            lignesBon = (From x In lignesBon Order By Long.Parse(x(0)) Ascending Select x).ToList
        Else
            lignesBon.Sort(Function(x, y) x(colTriListe).CompareTo(y(colTriListe)))
        End If
        For Each ligneData In lignesBon
            cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.none)
        Next
        ligneData.Clear()
        ' The blank cells put TOTAL just before the quantity column. With descriptionInCols, six
        ' blanks put TOTAL at index 6 and the quantity at 7, under Qte; otherwise TOTAL sits at 1
        ' and the quantity at 2.
        If descriptionInCols Then
            ligneData.Add("")
            ligneData.Add("")
            ligneData.Add("")
            ligneData.Add("")
            ligneData.Add("")
            ligneData.Add("")
        Else
            ligneData.Add("")
        End If
        cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.none)
        ligneData.Add(My.Resources.TxtTOTAL)


        ligneData.Add(gGlobalOptions.QttValue(totalQte))
        ' Empty cells under the lot, D.L.U.O and shelf columns keep the totals under their price
        ' headers.
        If _isDorsatecBLC Then
            ligneData.Add("")
            ligneData.Add("")
        End If

        If showEntrepot Then ligneData.Add("")

        If showPABrut Then ligneData.Add(totalPABrut.ToString("c"))

        If showPANet Then ligneData.Add(totalPANet.ToString("c"))

        If showPV Then ligneData.Add(totalPV.ToString("c"))
        cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.Caption)
        CType(cp, cPrinter).AddElement(lignesBonTable)


        PrintProformatFooter()

        Cursor.Current = Cursors.Default

        If noPrint = False Then

            'faire un objet cPrinter
            If forcePrintPreview Then
                CType(cp, cPrinter).LaunchPrintDoc(printOptions.docTitle, True, nbrPrint)
            Else
                CType(cp, cPrinter).LaunchPrintDoc(printOptions.docTitle, MyPoste.DispPrintPrev, nbrPrint)
            End If
            cp = Nothing
            printingMode = False
        End If

    End Sub

    ''' <summary>
    ''' Like PrintListArt but from ListBCLinesObberex, split by supplier name from reader column 12.
    ''' Each supplier gets its own table on a new page, closed by a supplier total, and the last
    ''' table ends with a grand total. Groups follow consecutive equal names only, so the
    ''' procedure's row order decides the grouping. The price of sale comes before the quantity
    ''' here.
    ''' </summary>
    Protected Sub PrintListArtBCIEntrepotObberex(ByVal showPABrut As Boolean, ByVal showPANet As Boolean, ByVal showPV As Boolean, ByVal noPrint As Boolean, Optional ByVal showEntrepot As Boolean = False, Optional ByVal nbrPrint As Integer = 1, Optional ByVal descriptionInCols As Boolean = False)

        Dim lignesBonTable As RenderTable = Nothing
        Dim totQte As Decimal = CType(0, Decimal)
        Dim totPV As Double = 0
        Dim totPANet As Double = 0
        Dim totPABrut As Double = 0
        Dim totFournQte As Decimal = CType(0, Decimal)
        Dim totFournPV As Double = 0
        Dim totFournPANet As Double = 0
        Dim totFournPABrut As Double = 0
        Dim ligneDataEntete As New List(Of String)
        Dim ligneData As New List(Of String)

        Me.printingMode = True

        If descriptionInCols Then
            printOptions.orientation = EPrintMode.paysage
        End If

        Cursor.Current = Cursors.WaitCursor

        cp = New CGridPrinter(Me.printOptions.orientation)
        PrintHeader()

        If descriptionInCols Then

            ligneDataEntete.Add("Fournisseur")
            ligneDataEntete.Add(My.Resources.TxtCode)
            ligneDataEntete.Add("EAN")
            ligneDataEntete.Add("Modèle")
            ligneDataEntete.Add("Observation")
            ligneDataEntete.Add("Couleur")
            ligneDataEntete.Add("Taille")

        Else

            ligneDataEntete.Add(My.Resources.TxtCode)
            ligneDataEntete.Add(My.Resources.ButtonDesignation)
        End If

        If showPV Then
            ligneDataEntete.Add(My.Resources.TxtPV)
        End If

        ligneDataEntete.Add("Qte. Cmd")
        If showEntrepot Then
            ligneDataEntete.Add("Étagères")
        End If
        If showPABrut Then
            ligneDataEntete.Add("P.A Brut")
        End If

        If showPANet Then
            ligneDataEntete.Add(My.Resources.TxtPA)
        End If
        Dim qte As Decimal
        Dim idFourn As String = Nothing

        Using db = New dcBonsDataContext(gDBConfigMgr.cxString)
            Using p As New cProcExec("ListBCLinesObberex")
                p.AddParam("id", Me.IdBon)
                Dim dr As SqlClient.SqlDataReader = p.ExecReader()
                While dr.Read()
                    Dim nomFournisseur As String = dr.GetString(12)
                    ' When the supplier name changes, the previous supplier's table is closed with
                    ' its total and added, and a page break is inserted. The supplier totals then
                    ' restart from zero for the new table.
                    If nomFournisseur <> idFourn Then
                        If idFourn IsNot Nothing Then

                            AddLigneTotalObberex(lignesBonTable, descriptionInCols, showPABrut, showPANet, showPV, showEntrepot, totFournQte, totFournPABrut, totFournPV, totFournPANet, "TOTAL Fournisseur")
                            CType(cp, cPrinter).AddElement(lignesBonTable)
                            CType(cp, cPrinter).NewPage()


                            totFournQte = CType(0, Decimal)

                            totFournPABrut = 0
                            totFournPV = 0
                            totFournPANet = 0
                        End If
                        ' Each supplier table starts with grid lines and the shared header row.
                        lignesBonTable = cp.PrepareTableLignesBonBCIEntrepotObberex(showPABrut, showPANet, showPV, _isDorsatecBLC, showEntrepot, descriptionInCols)
                        cp.AddTableGridLines(lignesBonTable)
                        cp.AddTableLignesBonText(lignesBonTable, ligneDataEntete, CGridPrinter.PrintStyleEnum.Caption)

                        idFourn = nomFournisseur

                    End If
                    Dim idArt As Long = dr.GetInt64(0)
                    ligneData = New List(Of String)
                    If descriptionInCols Then

                        ligneData.Add(nomFournisseur)
                        ligneData.Add(idArt.ToString)
                        ligneData.Add(dr.GetString(1))
                        ligneData.Add(dr.GetString(2))
                        ligneData.Add(dr.GetString(14))
                        ligneData.Add(dr.GetString(5))
                        ligneData.Add(dr.GetString(6))
                    Else

                        ligneData.Add(idArt.ToString)

                        ligneData.Add(dr.GetString(2) + " " + dr.GetString(3) + " " + dr.GetString(4) + " " + dr.GetString(5) + " " + dr.GetString(6) + " " + dr.GetString(7))
                    End If
                    If showPV Then ligneData.Add(dr.GetDecimal(10).ToString("c"))
                    qte = dr.GetDecimal(8)
                    ligneData.Add(gGlobalOptions.QttValue(qte))

                    If showEntrepot Then
                        Dim empl As String = ""
                        db.EntrepotGetEmplacements(idArt, empl)
                        ligneData.Add(empl)
                    End If
                    If showPABrut Then ligneData.Add(dr.GetDecimal(9).ToString("c"))

                    If showPANet Then ligneData.Add(dr.GetDecimal(11).ToString("c"))

                    cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.none)
                    ' Every line adds to both the supplier totals and the grand totals.
                    totFournQte += dr.GetDecimal(8)

                    totFournPABrut += dr.GetDecimal(9) * qte
                    totFournPV += dr.GetDecimal(10) * qte
                    totFournPANet += dr.GetDecimal(11) * qte

                    totQte += dr.GetDecimal(8)

                    totPABrut += dr.GetDecimal(9) * qte
                    totPV += dr.GetDecimal(10) * qte
                    totPANet += dr.GetDecimal(11) * qte
                End While
                dr.Close()
                dr = Nothing
            End Using
        End Using

        ' Closes the last supplier's table; the grand total is added to that same table after two
        ' blank rows.
        AddLigneTotalObberex(lignesBonTable, descriptionInCols, showPABrut, showPANet, showPV, showEntrepot, totFournQte, totFournPABrut, totFournPV, totFournPANet, "TOTAL Fournisseur")


        ligneData.Clear()
        ligneData.Add("")
        cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.none)
        cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.none)
        AddLigneTotalObberex(lignesBonTable, descriptionInCols, showPABrut, showPANet, showPV, showEntrepot, totQte, totPABrut, totPV, totPANet, "TOTAL GENERAL")


        CType(cp, cPrinter).AddElement(lignesBonTable)


        PrintProformatFooter()

        Cursor.Current = Cursors.Default

        If noPrint = False Then

            'faire un objet cPrinter
            If forcePrintPreview Then
                CType(cp, cPrinter).LaunchPrintDoc(printOptions.docTitle, True, nbrPrint)
            Else
                CType(cp, cPrinter).LaunchPrintDoc(printOptions.docTitle, MyPoste.DispPrintPrev, nbrPrint)
            End If
            cp = Nothing
            printingMode = False
        End If


    End Sub

    ''' <summary>
    ''' Adds a blank row, then a total row whose title and empty cell fill the two columns before
    ''' the price and quantity. With descriptionInCols, five blanks put the title at index 5 and the
    ''' price at 7, under the header's PV; otherwise the title sits at 0 and the price at 2.
    ''' </summary>
    Private Sub AddLigneTotalObberex(ByVal lignesBonTable As RenderTable, ByVal descriptionInCols As Boolean, ByVal showPABrut As Boolean, ByVal showPANet As Boolean, ByVal showPV As Boolean, ByVal showEntrepot As Boolean, ByVal totFournQte As Decimal, ByVal totFournPABrut As Double, ByVal totFournPV As Double, ByVal totFournPANet As Double, ByVal titre As String)

        Dim ligneData As New List(Of String)
        ligneData.Clear()
        If descriptionInCols Then
            ligneData.Add("")
            ligneData.Add("")
            ligneData.Add("")
            ligneData.Add("")
            ligneData.Add("")
        End If

        cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.none)


        ligneData.Add(titre)
        ligneData.Add("")

        If showPV Then ligneData.Add(totFournPV.ToString("c"))

        ligneData.Add(gGlobalOptions.QttValue(totFournQte))

        If showEntrepot Then ligneData.Add("")

        If showPABrut Then ligneData.Add(totFournPABrut.ToString("c"))

        If showPANet Then ligneData.Add(totFournPANet.ToString("c"))


        cp.AddTableLignesBonText(lignesBonTable, ligneData, CGridPrinter.PrintStyleEnum.Caption)

    End Sub

    ''' <summary>
    ''' Hook for a footer printed after the article list; empty in the base.
    ''' </summary>
    Protected Overridable Sub PrintProformatFooter()

    End Sub

#End Region

    ''' <summary>
    ''' Uses the destination's e-mail and falls back to an empty string if the destination info
    ''' cannot be read.
    ''' </summary>
    Protected Overrides Function GetEmailDestination() As String
        Try
            Return Me.destInfo.eMail
        Catch ex As Exception
            Return ""
        End Try

    End Function

#Region "Menu caché"

    Protected Overrides Sub HandleCustomMenu1()
#Region "Exporter les fabriquants"
        ' Collects article id to quantity pairs from ExportBC or ExportBL, keyed by id; a repeated
        ' id makes SortedList.Add throw.
        Dim listeObberex As New SortedList
        Dim procString As String = If(Me.TypeBonCommande, "ExportBC", "ExportBL")

        Using p As New cProcExec(procString)
            p.AddParam("idBon", Me.IdBon)
            Dim dr As SqlDataReader = p.ExecReader
            While dr.Read
                listeObberex.Add(dr.GetInt64(0), dr.GetDecimal(1))
            End While
            dr.Close()
        End Using
        Using f As New cFormatInventaire
            f.ExportTable(listeObberex)
        End Using
        listeObberex.Clear()
        listeObberex = Nothing
#End Region
    End Sub

    Protected Overrides Sub HandleCustomMenu2()
        ' Exports the document's articles through the shared utility.
        Utils.ExportArticlesBon(IdBon, Me.typeDeBon)
    End Sub
#End Region


    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click

        ValidateChanges()
    End Sub

    Private Sub btPrintEtiq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrintEtiq.Click
        PrintEtiquette(Me.typeDeBon, Me.IdBon, True)
    End Sub


    Private Sub frmDetailBon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F7 'impression
                ' F7 prints labels and F8 validates, each only when its button is visible and
                ' enabled.
                If Me.btPrintEtiq.Visible AndAlso Me.btPrintEtiq.Enabled Then PrintEtiquette(Me.typeDeBon, Me.IdBon, True)
            Case System.Windows.Forms.Keys.F8
                ' Focus moves to btOK before validating, as a click on the button would, so the
                ' control being edited loses focus first.
                If Me.btOK.Visible AndAlso Me.btOK.Enabled Then Me.ActiveControl = Me.btOK : ValidateChanges()
        End Select
    End Sub

    Private Sub chkShowCoul_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowCoul.CheckedChanged
        ChangeVisualisation()
    End Sub


    Private Sub pbColis_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbColis.MouseClick
        DisplayColis()
    End Sub

    Private Sub cmd_CreateColis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_CreateColis.Click
        ' The last argument tells the package form whether the current depot is the destination;
        ' after a confirmed creation the colis flag and icon are refreshed.
        Using frm As New frmCreateColis(IdBon, typeDeBon, gIdDepot = idDest)
            If frm.ShowDialog = DialogResult.OK Then
                hasColis = cColisMgr.HasColis(Me.IdBon, Me.TypeBonCommande)
                pbColis.Visible = hasColis
            End If
        End Using
    End Sub

    Private Sub cmd_AddCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_AddCode.Click
        AddCode()
    End Sub

    Private Sub cmd_DorsatecLots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_DorsatecLots.Click
        Using frm As New frmDetailDorsatecLot
            frm.ShowDialog(Me.IdBon)
            ' The grid is reloaded only when the lot dialog reports changes.
            If frm.HasChanges Then Me.ProcessStartSearch()
        End Using
    End Sub

    Private Sub DSBon_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSBon.BeforeFill
        ' Limits every DSBon fill to this document's header row; IdBon must be set before Fill.
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSBon, Me.dvBon.TableViewName, "[id] = " & Me.IdBon))
    End Sub

#Region "Sauvegarde du layout des dialogues"
    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()
        ' The show-colours choice is saved and restored per dialog, so the flat or tree view is
        ' kept between openings.
        gDialogOptMgr.SetOption(Me, Me.chkShowCoul)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()
        gDialogOptMgr.GetOption(Me, Me.chkShowCoul, Me.chkShowCoul.Checked)
    End Sub

#End Region

End Class
