' Shows and edits the lines of one delivery note in a grid, deriving unit purchase and sale prices
' from the stored line totals and recomputing totals whenever a quantity changes. For notes built
' from a customer or supplier order, a check column chooses which lines are kept: unchecking
' zeroes a row's quantity, and saving deletes the unchecked lines and runs the stock, statistics
' and order updates inside one transaction. Zooming, filling and selection share state through
' selState, currentZoomRow, skipRefresh, lineBonChanged and a per-form cache of remaining
' quantities, so ZoomGrid must record check states before the grid is refilled and PostFillGrid
' restores them. A code file can be imported to set delivered quantities, and single articles can
' be added with prices chosen from existing lines or the resale mode. Print and save option
' dialogs choose which price columns are printed, and EndProcessPrintGrid restores the on-screen
' column visibility afterwards.
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slConnect

Public Class frmDetailBaseBL
    Inherits Syvoza.slBons.frmDetailBon
    ''' <summary>
    ''' Entries are matched to colDef by position, so each descriptor must stay at the index of its
    ''' enum member: 21 entries for idMod (0) through isDispatched (20), which is why colDef.lastCol
    ''' is 21. Two entries share the ButtonTotal caption; the first heads the purchase total (PAT)
    ''' and the second the sale total (PVT).
    ''' </summary>
    Private myColList As List(Of Syvoza.slCommun.cGridColDesc) = New List(Of Syvoza.slCommun.cGridColDesc) From { _
        New cGridColDesc("idMod", cGridColDesc.gridColType.enText, 1), _
        New cGridColDesc("isPrinted", cGridColDesc.gridColType.enBoolean, 1), _
        New cGridColDesc(My.Resources.Resources.ButtonSel, cGridColDesc.gridColType.enChecked, 5), _
        New cGridColDesc(My.Resources.Resources.ButtonFournisseur, cGridColDesc.gridColType.enString), _
        New cGridColDesc(My.Resources.Resources.ButtonCateg, cGridColDesc.gridColType.enString), _
        New cGridColDesc(My.Resources.Resources.ButtonSsCateg, cGridColDesc.gridColType.enString), _
        New cGridColDesc(My.Resources.Resources.ButtonModele, cGridColDesc.gridColType.enString), _
        New cGridColDesc("Observation", cGridColDesc.gridColType.enString, 1), _
        New cGridColDesc(My.Resources.Resources.ButtonCouleur, cGridColDesc.gridColType.enString), _
        New cGridColDesc(My.Resources.Resources.ButtonQte, cGridColDesc.gridColType.enDecimal, 2), _
        New cGridColDesc(My.Resources.Resources.ButtonQteCom, cGridColDesc.gridColType.enDecimal, 3), _
        New cGridColDesc(My.Resources.Resources.ButtonQteInit, cGridColDesc.gridColType.enDecimal, 1), _
        New cGridColDesc(My.Resources.Resources.ButtonExp, cGridColDesc.gridColType.enMoney, 1), _
        New cGridColDesc(My.Resources.Resources.ButtonBrut, cGridColDesc.gridColType.enMoney), _
        New cGridColDesc(My.Resources.Resources.ButtonNet, cGridColDesc.gridColType.enMoneyPrecis), _
        New cGridColDesc(My.Resources.Resources.ButtonTotal, cGridColDesc.gridColType.enMoney, 2), _
        New cGridColDesc(My.Resources.Resources.ButtonMoyen, cGridColDesc.gridColType.enMoney), _
        New cGridColDesc(My.Resources.Resources.ButtonTotal, cGridColDesc.gridColType.enMoney, 2), _
        New cGridColDesc("idCoul", cGridColDesc.gridColType.enText, 1), _
        New cGridColDesc("Colis", cGridColDesc.gridColType.enCTLBonConsult, 1), _
        New cGridColDesc("Dispatch", cGridColDesc.gridColType.enCheckBox, 1)}
    ''' <summary>
    ''' Column indexes into fgResult; every grid access in this form goes through these values, so
    ''' inserting a column means changing both this enum and myColList at the same position.
    ''' </summary>
    Protected Enum colDef
        idMod = 0
        isPrinted
        sel
        fourn
        cat
        scat
        model
        observation
        couleur
        qte
        qteRest
        qteInit
        PAExp
        PABrut
        PANet
        PAT
        PVM
        PVT
        idCoul
        btColisToto
        isDispatched
        lastCol
    End Enum
    ''' <summary>
    ''' Print options cached between the print and save dialogs; they are cleared after a cancelled
    ''' dialog and after each print unless AutoPrint is set, so outside AutoPrint the user is asked
    ''' every time.
    ''' </summary>
    Protected printOpt As PrintBLOpt
    ''' <summary>
    ''' Per-article working pair used only by ImportBLFile: qtt starts as the quantity on the note
    ''' and is replaced by the delivered quantity from the file, while stock is the quantity held in
    ''' the source store.
    ''' </summary>
    Private Class BLCheck
        Public qtt As Decimal
        Public stock As Decimal
    End Class
    ''' <summary>
    ''' Grid index of the row last zoomed; 0 means no zoom is pending, which is why PostFillGrid
    ''' tests it with &gt; 0 and resets it to 0 once the states are restored.
    ''' </summary>
    Protected currentZoomRow As Integer
    ''' <summary>
    ''' Check state of every data row keyed by its row index, captured by ZoomGrid before a zoom and
    ''' replayed by PostFillGrid, so it is only meaningful while the row order stays the same.
    ''' </summary>
    Protected selState As Hashtable = New Hashtable
    ''' <summary>
    ''' It is also raised around the bulk check loops in CheckAllRows and PostFillGrid, which then
    ''' call RefreshSelection once when the loop is done.
    ''' </summary>
    Protected skipRefresh As Boolean  ' Permet d'éviter l'indésirable RefreshSelection(cellule sélectionnée après un zoom)
    ''' <summary>
    ''' Order date used only as the date text in the log lines WriteLog writes for notes created
    ''' from an order.
    ''' </summary>
    Private _dateCom As String = ""
    ''' <summary>
    ''' When set, every row is checked with its full quantity, the check column is hidden, zooming
    ''' is ignored and the stock check in PostProcessSearch is skipped.
    ''' </summary>
    Public Property BLCColis As Boolean = False
    ''' <summary>
    ''' When set, remaining quantities are read from the GetBCQteRest procedure on first fill,
    ''' PostProcessSearch reports lines that could not be filled, and ImportBLFile caps delivered
    ''' quantities to the stock.
    ''' </summary>
    Protected CheckStocks As Boolean = False
    ''' <summary>
    ''' Chooses the initial state of an order-based note: all rows checked with their quantities, or
    ''' all unchecked with quantity 0 and the original quantity kept in qteRest.
    ''' </summary>
    Protected selectAllOnInit As Boolean
    ''' <summary>
    ''' Trace object from CBaseTrace.GetTracePtr shared by the tracing calls in the closing, saving,
    ''' logging and selection methods.
    ''' </summary>
    Private tr As slTools.CBaseTrace = slTools.CBaseTrace.GetTracePtr()

    Public Property DateCom() As String
        Get
            Return _dateCom
        End Get
        Set(ByVal value As String)
            _dateCom = value
        End Set
    End Property

    ''' <summary>
    ''' Maps the colDef indexes onto the base-form column settings; fixedRows is 2 because row 0
    ''' carries the merged group captions written in PrepareGrid above the column captions.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        fixedRows = 2
        fgAllowEdit = True
        totalLabelCol = colDef.model
        AddAverageCol(colDef.PVM, colDef.PVT, colDef.qte)
        modelCol = colDef.idMod
        ColList = myColList
        firstSortCol = colDef.fourn
        lastSortCol = colDef.couleur
        colIsPrinted = colDef.isPrinted
        colNomModel = colDef.model
        colObs = colDef.observation
        colNomCoul = colDef.couleur
        colIdCoul = colDef.idCoul
        colPABrut = colDef.PABrut
        colStartSort = colDef.fourn
        colQte = colDef.qte
        colPVM = colDef.PVM
        colFourn = colDef.fourn
    End Sub

    ''' <summary>
    ''' Turns the form into a viewer: grid editing, number and observation fields are disabled, and
    ''' the OK and add-code buttons are hidden, so no save path is reachable from the form's
    ''' buttons.
    ''' </summary>
    Public Sub SetReadOnlyMode()
        ReadOnlyMode = True
        fgAllowEdit = False
        tbObs.Enabled = False
        tbNum.Enabled = False
        btOK.Visible = False
        cmd_AddCode.Visible = False
    End Sub
    ''' <summary>
    ''' Entry mode in which grid editing and both print buttons are off and the close button is
    ''' relabelled as a cancel action.
    ''' </summary>
    Public Sub SetSaisieCBMode()
        modeSaisieCB = True
        fgAllowEdit = False
        tbObs.Enabled = False
        tbNum.Enabled = False
        btPrintEtiq.Visible = False
        btPrint.Visible = False
        cmd_AddCode.Visible = False
        btClose.Text = My.Resources.Resources.TxtAnnuler
    End Sub
    ''' <summary>
    ''' Registers the custom menu entries; the import entry uses id 3 and is only added for notes
    ''' built from an order, matching HandleCustomMenu3, which runs ImportBLFile.
    ''' </summary>
    Protected Overrides Sub PostInitializeDialog()
        MyBase.PostInitializeDialog()
        ' Ajout options menus customs
        AddCustomMenu(1, My.Resources.Resources.TxtExporterEnPHL, Nothing)
        AddCustomMenu(2, "Exporter la liste des articles", Nothing)

        If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
            AddCustomMenu(3, "Importer un fichier PHL", Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Chooses the access right needed to open the note from its type; an order-based delivery
    ''' depends on the form's mode, and any type not listed raises an exception with its numeric
    ''' value.
    ''' </summary>
    Protected Overrides Function GetRequiredAccess(ByVal row As C1.Data.C1DataRow) As slBase.UserAccess

        Select Case CType(row("type"), TypeBonLivraison)
            Case TypeBonLivraison.enBL, TypeBonLivraison.enLRF, TypeBonLivraison.enLF
                ' Livraison Location Facture
                Return slBase.UserAccess.enLocation
            Case TypeBonLivraison.enLD
                ' Livraison definitive
                Return slBase.UserAccess.enLivrDef
            Case TypeBonLivraison.enLR, TypeBonLivraison.enBE, TypeBonLivraison.enFR, TypeBonLivraison.enLocationEnCours
                ' Entrees
                Return slBase.UserAccess.enAchat
            Case TypeBonLivraison.enLDC
                ' Livraison definitive commande client
                Select Case modeDeBon
                    Case ModeBon.enPrincipal
                        Return slBase.UserAccess.enAchat
                    Case ModeBon.enClient
                        Return slBase.UserAccess.enLocation
                    Case ModeBon.enByDepot
                        Return slBase.UserAccess.enLocation
                End Select
            Case Else
                Throw New cTools.SyvozaException(String.Format(My.Resources.TxtFormatTypeDeBonNonTraite0, CType(row("type"), Integer)))
        End Select
    End Function
    ''' <summary>
    ''' The observation text is taken from the first row of dvBon before the base class refreshes
    ''' the other bound controls.
    ''' </summary>
    Protected Overrides Sub RefreshPrintModeBoundControls()
        tbObs.Value = dvBon(0)("obs")
        MyBase.RefreshPrintModeBoundControls()
    End Sub

    ''' <summary>
    ''' For order-based notes the date picker replaces the date label, is preset to the current
    ''' time, and sorting and the add-code button are turned off; for other notes the print and
    ''' label checkboxes and the picker are hidden instead.
    ''' </summary>
    Protected Overrides Sub InitializeDialog()
        If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
            ' L'impression du bon de livraison ne s'effectue pas directement. Elle doit souvent modifier un bon existant.
            btPrint.Visible = False
            btPrintEtiq.Visible = False
            lblDate.Visible = False
            dtpDate.Value = Now
            fgAllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            cmd_AddCode.Visible = False
        Else
            chkPrint.Visible = False
            chkEtiq.Visible = False
            dtpDate.Visible = False
        End If
        ' Always shows the stored delivery date first; for order-based notes dtpDate_ValueChanged
        ' later replaces it with the picked date.
        lblDate.Value = dvBon(0)("dateLivr")
        Me.Text = String.Format(My.Resources.Resources.TxtFormatDetailBonDe0, typeBonText)
        MyBase.InitializeDialog()
    End Sub
    ''' <summary>
    ''' Runs after the base preparation so its visibility changes win; row 0 gets merged bold
    ''' captions over the description and sale-price column groups.
    ''' </summary>
    Protected Overrides Sub PrepareGrid()
        Dim row As C1.Win.C1FlexGrid.Row
        Dim aRange As C1.Win.C1FlexGrid.CellRange

        MyBase.PrepareGrid()
        ' Libellés de la première ligne de l'entête
        row = fgResult.Rows(0)
        row.AllowMerging = True
        row.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        row.Style.Font = New Font(row.Style.Font, FontStyle.Bold)
        ' The range runs from the column after sel (fourn) to couleur, so the description caption
        ' spans supplier, categories, model, observation and colour.
        aRange = fgResult.GetCellRange(0, colDef.sel + 1, 0, colDef.couleur)
        aRange.Data = My.Resources.Resources.ButtonDesignation
        aRange = fgResult.GetCellRange(0, colDef.PVM, 0, colDef.PVT)
        aRange.Data = My.Resources.Resources.ButtonPrixVente

        If BLCColis Then
            fgResult.Cols(colDef.sel).Visible = False
        End If
        ' The remaining-quantity column is only relevant for order-based notes and is left hidden
        ' in parcel mode.
        If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) AndAlso Not BLCColis Then
            fgResult.Cols(colDef.qteRest).Visible = True
        End If

        fgResult.Cols(colDef.fourn).Visible = slCommun.Utils.CanShowFourn()
        ' The observation column appears only when gDBConfigMgr.IsToto is set.
        fgResult.Cols(colDef.observation).Visible = slConnect.defs.gDBConfigMgr.IsToto

        fgResult.AutoSizeCols()

    End Sub
    ''' <summary>
    ''' Reloads the note's lines (the BeforeFill handler restricts them to IdBon) and adds one grid
    ''' row per line, converting stored totals into unit prices; returns the number of lines loaded.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer
        Dim r As Integer
        Dim aRow As C1.Data.C1DataRow
        Dim newRow As C1.Win.C1FlexGrid.Row
        Dim qtt As Decimal


        BeginDatabaseSearch()
        DSDetailBL.Clear()
        DSDetailBL.Fill(dvDetailBL.TableViewName)
        EndDatabaseSearch()

        ' totalPAExp sums the shipper purchase totals of all lines and is the base for the gain
        ' and margin shown by ComputeTotal.
        totalPAExp = 0
        Dim paexp As Double = 0
        For r = 0 To dvDetailBL.Count - 1
            ' The loop body only runs when there is at least one line, so the progress fraction
            ' never divides by zero.
            StepProgressBar(r / dvDetailBL.Count)
            aRow = dvDetailBL.Item(r)
            qtt = CDec(aRow("quantite"))
            ' A missing shipper purchase total counts as 0 both for the unit price and for
            ' totalPAExp.
            If aRow("totalPrixAchatExpediteur") IsNot DBNull.Value Then
                paexp = CDbl(aRow("totalPrixAchatExpediteur"))
            Else
                paexp = 0
            End If

            newRow = fgResult.Rows.Add

            newRow(colDef.idMod) = aRow("idMod")
            newRow(colDef.fourn) = aRow("nomFourn")
            newRow(colDef.cat) = aRow("cat")
            newRow(colDef.scat) = aRow("scat")
            newRow(colDef.model) = aRow("mod")
            newRow(colDef.couleur) = aRow("nomCoul")
            newRow(colDef.observation) = aRow("observations")
            newRow(colDef.idCoul) = aRow("idCoul")
            newRow(colDef.PVT) = aRow("totalVente")
            newRow(colDef.isPrinted) = False

            ' For quantity 4, purchase total 100, discounted total 90 and sale total 200 the row
            ' gets PABrut 25, PAT 90, PANet 22.5 (through CV.CMoneyPrecis) and PVM 50; a zero
            ' quantity sets the unit prices to 0 and leaves PAT empty.
            newRow(colDef.qte) = qtt
            If qtt <> 0 Then
                newRow(colDef.PABrut) = CDbl(aRow("totalPrixAchat")) / Convert.ToDouble(qtt)
                newRow(colDef.PAT) = CDbl(aRow("totalPrixAchatRemise"))
                ' PANet is computed from the PAT value just written to the row, so PAT must be set
                ' first.
                newRow(colDef.PANet) = CV.CMoneyPrecis(CDbl(newRow(colDef.PAT)) / CDbl(newRow(colDef.qte)))
                newRow(colDef.PAExp) = paexp / Convert.ToDouble(qtt)
                newRow(colDef.PVM) = CDbl(newRow(colDef.PVT)) / Convert.ToDouble(qtt)
            Else
                newRow(colDef.PABrut) = 0
                newRow(colDef.PAExp) = 0
                newRow(colDef.PVM) = 0
                newRow(colDef.PANet) = 0
            End If
            totalPAExp += paexp
        Next r
        Return dvDetailBL.Count

    End Function
    ''' <summary>
    ''' Recomputes both line totals from the current quantity and unit prices; for quantity 3, PANet
    ''' 22.5 and PVM 50 the row gets PAT 67.5 and PVT 150, and a quantity of 0 zeroes both totals.
    ''' </summary>
    Protected Overrides Sub SetTotalCol(ByVal r As Integer)
        Dim row As C1.Win.C1FlexGrid.Row = fgResult.Rows(r)
        row(colDef.PAT) = CDbl(row(colDef.qte)) * CDbl(row(colDef.PANet))
        row(colDef.PVT) = CDbl(row(colDef.qte)) * CDbl(row(colDef.PVM))
    End Sub
    ''' <summary>
    ''' When shipper prices exist, gain is the total discounted purchase minus totalPAExp and margin
    ''' is their ratio: totals 120 and 100 give gain 20 and margin 1.2; otherwise the four gain and
    ''' margin labels are hidden.
    ''' </summary>
    Protected Overrides Sub ComputeTotal()
        MyBase.ComputeTotal()

        If HasPAExp Then
            colPAExp = colDef.PAExp
            lblGainGlobal.Value = CDbl(fgResult(totalRow, colDef.PAT)) - totalPAExp
            lblMargeGlobale.Value = CV.CMoney(CDbl(fgResult(totalRow, colDef.PAT)) / totalPAExp)
        Else
            lblGainGlobal.Visible = False
            lblMargeGlobale.Visible = False
            lblTGainGlobal.Visible = False
            lblTMargeGlobale.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Completes each fill with the selection and quantity columns; the first fill also records
    ''' initialTotal and initialQtt, the baseline WriteLog subtracts for non-order notes.
    ''' </summary>
    Protected Overrides Sub PostFillGrid()
        Dim r As Integer

        If Not lineBonChanged Then
            initialTotal = CDbl(fgResult(totalRow, colDef.PAT))
            initialQtt = CType(fgResult(totalRow, colDef.qte), Integer)
            fgResult.Cols(colDef.PAExp).Visible = HasPAExp AndAlso chkAffichageDesPrixDachatExpediteur.Checked
        End If

        ' Parcel mode: every row is checked and keeps its full quantity as both initial and
        ' remaining quantity.
        If BLCColis Then
            For r = firstDataRow To lastDataRow
                fgResult.SetCellCheck(r, colDef.sel, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
                fgResult(r, colDef.qteInit) = fgResult(r, colDef.qte)
                fgResult(r, colDef.qteRest) = fgResult(r, colDef.qte)
            Next r
        ElseIf slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
            ' Valeur par défaut pour toutes les lignes
            Static restHT As Hashtable = New Hashtable

            ' Key built from model and colour ids; model 12 with colour 3 gives "12_3".
            Const cKey As String = "{0}_{1}"
            Dim row As Integer

            ' A refill after the note changed: restore the saved check states, gray the zoomed row
            ' and, in tree mode, its child rows up to the next node row, and take remaining
            ' quantities from the cache rather than recomputing them.
            If lineBonChanged Then
                chkShowCoul.Enabled = False
                skipRefresh = True
                If isTreeMode Then
                    MyBase.ChangeVisualisation()
                    For row = currentZoomRow + 1 To lastDataRow
                        If fgResult.Rows(row).IsNode Then
                            Exit For
                        Else
                            selState(row) = C1.Win.C1FlexGrid.CheckEnum.TSGrayed
                        End If
                    Next row
                End If
                ' Grayed rows are skipped by CheckAllRows and ignored by ValidateEdit, so the
                ' zoomed row can no longer be toggled.
                If currentZoomRow > 0 Then
                    selState(currentZoomRow) = C1.Win.C1FlexGrid.CheckEnum.TSGrayed
                End If
                For row = firstDataRow To lastDataRow
                    fgResult.SetCellCheck(row, colDef.sel, CType(selState(row), C1.Win.C1FlexGrid.CheckEnum))
                    fgResult(row, colDef.qteInit) = fgResult(row, colDef.qte)
                    fgResult(row, colDef.qteRest) = restHT(String.Format(cKey, fgResult(row, colDef.idMod), fgResult(row, colDef.idCoul)))
                Next row
                ' Selection refresh is held back while states are replayed and then done once over
                ' all rows before the totals are recomputed.
                skipRefresh = False
                RefreshSelection()
                ComputeTotal(False)
                currentZoomRow = 0
            Else
                ' First fill of an order-based note: set the initial check state and remaining
                ' quantity of every row and store the remaining quantity in the cache.
                Dim cpe As cProcExec = Nothing
                If selectAllOnInit Then
                    If CheckStocks Then

                        ' One procedure object is built with placeholder ids and an output
                        ' quantity, then reused for each row by changing idMod and idCoul before
                        ' each call.
                        cpe = New cProcExec("GetBCQteRest")
                        cpe.AddParam("idBL", CInt(IdBon))
                        cpe.AddParam("idMod", 0)
                        cpe.AddParam("idCoul", 0)
                        cpe.AddParam("qte", 0D, System.Data.ParameterDirection.Output)
                    End If
                    For row = firstDataRow To lastDataRow
                        fgResult.SetCellCheck(row, colDef.sel, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
                        fgResult(row, colDef.qteInit) = fgResult(row, colDef.qte)
                        If CheckStocks Then
                            cpe.ChangeParamValue("idMod", fgResult(row, colDef.idMod))
                            cpe.ChangeParamValue("idCoul", fgResult(row, colDef.idCoul))
                            cpe.Exec()
                            fgResult(row, colDef.qteRest) = cpe.DecParamValue("qte")
                        Else
                            fgResult(row, colDef.qteRest) = fgResult(row, colDef.qte)
                        End If
                        restHT(String.Format(cKey, fgResult(row, colDef.idMod), fgResult(row, colDef.idCoul))) = fgResult(row, colDef.qteRest)
                    Next row
                    ' The procedure object only exists when stocks are checked, so it is disposed
                    ' only in that case.
                    If CheckStocks Then
                        cpe.Dispose()
                    End If
                Else
                    ' Unchecked start: the ordered quantity is moved into qteRest and the cache,
                    ' qte becomes 0 and the line totals follow, so nothing is delivered until the
                    ' user checks rows.
                    For row = firstDataRow To lastDataRow
                        fgResult.SetCellCheck(row, colDef.sel, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
                        fgResult(row, colDef.qteInit) = fgResult(row, colDef.qte)
                        fgResult(row, colDef.qteRest) = fgResult(row, colDef.qte)
                        restHT(String.Format(cKey, fgResult(row, colDef.idMod), fgResult(row, colDef.idCoul))) = fgResult(row, colDef.qte)
                        fgResult(row, colDef.qte) = 0
                        SetTotalCol(row)
                    Next row
                End If
                ComputeTotal(False)
            End If
        End If
        MyBase.PostFillGrid()
    End Sub
    ''' <summary>
    ''' On the first load of an order-based note with stock checking, a zero total quantity cancels
    ''' the note (deleting it through CancelDataChanges) and returns False; otherwise the shortfall
    ''' is reported, e.g. remaining 10 and delivered 7 gives 3 articles not added.
    ''' </summary>
    Protected Overrides Function PostProcessSearch() As Boolean

        If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) AndAlso CheckStocks AndAlso Not lineBonChanged AndAlso Not BLCColis Then
            If CInt(fgResult(totalRow, colDef.qte)) = 0 Then
                slTools.SyvozaMessage.Show(My.Resources.Resources.TxtLeBonNAPasPuEtreCreeAucunArticleDuBonDeCommandeNeDispose, My.Resources.Resources.TitleBonDeLivraisonDeCommande)
                CancelDataChanges()
                DialogResult = Windows.Forms.DialogResult.Cancel
                Return False
            Else
                Dim d As Decimal = CDec(fgResult(totalRow, colDef.qteRest)) - CDec(fgResult(totalRow, colDef.qte))
                If d <> 0 Then
                    slTools.SyvozaMessage.Show(d & My.Resources.Resources.TxtArticleSNOntPuEtreAjoutesAuBonDeLivraisonFauteDeStocks, My.Resources.Resources.TitleBonDeLivraisonDeCommande)
                End If
            End If
        End If

        Return MyBase.PostProcessSearch()
    End Function
    ''' <summary>
    ''' After the base class changes the view, model-level rows of an order-based note are checked
    ''' and their current quantity becomes the one restored by CheckLine.
    ''' </summary>
    Protected Overrides Sub ChangeVisualisation()
        Dim row As Integer
        MyBase.ChangeVisualisation()

        If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) AndAlso Not chkShowCoul.Checked Then
            For row = firstDataRow To lastDataRow
                If fgResult.Rows(row).IsNode Then
                    fgResult.SetCellCheck(row, colDef.sel, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
                    fgResult(row, colDef.qteInit) = fgResult(row, colDef.qte)
                End If
            Next row
        End If

    End Sub
    ''' <summary>
    ''' Toggles the whole check column from the first row that is checked or unchecked: if it is
    ''' checked every row is unchecked, otherwise every row is checked; grayed rows keep their
    ''' state, and with no data rows nothing happens.
    ''' </summary>
    Protected Overrides Sub CheckAllRows()
        Dim row As Integer
        Dim newVal As C1.Win.C1FlexGrid.CheckEnum

        ' For rows grayed, checked, unchecked the first checked row decides, so the second and
        ' third rows become unchecked and the grayed row stays as it is.
        If Not Me.dataRows = 0 Then
            newVal = C1.Win.C1FlexGrid.CheckEnum.None
            For row = firstDataRow To lastDataRow
                Select Case fgResult.GetCellCheck(row, colDef.sel)
                    Case C1.Win.C1FlexGrid.CheckEnum.TSChecked
                        newVal = C1.Win.C1FlexGrid.CheckEnum.TSUnchecked
                        Exit For
                    Case C1.Win.C1FlexGrid.CheckEnum.TSUnchecked
                        newVal = C1.Win.C1FlexGrid.CheckEnum.TSChecked
                        Exit For
                End Select
            Next row
            If newVal <> C1.Win.C1FlexGrid.CheckEnum.None Then
                ' Checks are set with refresh suppressed, then RefreshSelection applies the
                ' quantities of all rows in one pass.
                skipRefresh = True
                For row = firstDataRow To lastDataRow
                    If fgResult.GetCellCheck(row, colDef.sel) <> C1.Win.C1FlexGrid.CheckEnum.TSGrayed Then
                        fgResult.SetCellCheck(row, colDef.sel, newVal)
                    End If
                Next row
                skipRefresh = False
                RefreshSelection()
            End If
            ComputeTotal(False)
            fgResult.AutoSizeCols()
        End If
    End Sub
    ''' <summary>
    ''' Zooming is ignored in parcel mode; for order-based notes every row's check state is saved
    ''' first so PostFillGrid can replay it later.
    ''' </summary>
    Protected Overrides Sub ZoomGrid(ByVal gridRow As C1.Win.C1FlexGrid.Row)
        Dim row As Integer

        If Not BLCColis Then
            If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
                ' Sauvegarde des sélections en vue du zoom
                selState.Clear()
                For row = firstDataRow To lastDataRow
                    selState.Add(row, fgResult.GetCellCheck(row, colDef.sel))
                Next row
            End If
            ' The zoomed row index is stored before the base zoom so PostFillGrid can gray that
            ' row later.
            currentZoomRow = gridRow.Index
            MyBase.ZoomGrid(gridRow)
        End If
    End Sub

    ''' <summary>
    ''' Reads a code file and rewrites the quantities of the note's lines from it, after checking
    ''' the codes, the ordered quantities and, when enabled, the stock; it refuses to run once the
    ''' note has been changed.
    ''' </summary>
    Private Sub ImportBLFile()
        If lineBonChanged Then
            slTools.SyvozaMessage.Show(My.Resources.Resources.IlEstImpossibleDeChargerUnFichierDeCodesLorsqueLeBonADéjàÉtéModifié, My.Resources.Resources.TitleAttention)
            Return
        End If

        Dim BLCFile As String

        ' Sélection du fichier d'import
        Using ofd As New OpenFileDialog
            With ofd
                .CheckFileExists = True
                .InitialDirectory = Application.StartupPath
                .Title = My.Resources.Resources.SélectionDuFichierDeCodes
                .Filter = My.Resources.Resources.FichierDImportCsvCsv & "|" & My.Resources.Resources.TousLesFichiers
                If .ShowDialog = DialogResult.OK Then
                    BLCFile = .FileName
                Else
                    Exit Sub
                End If
            End With
        End Using

        ' vdict holds code to quantity as read, vdict2 article id to quantity after code
        ' resolution, and dictRest the note's articles with their quantities and source stock.
        Dim vdict As Dictionary(Of String, Decimal)
        Dim vdict2 As Dictionary(Of Long, Decimal)
        Dim dictRest As Dictionary(Of Long, BLCheck)

        vdict = New Dictionary(Of String, Decimal)
        vdict2 = New Dictionary(Of Long, Decimal)
        dictRest = New Dictionary(Of Long, BLCheck)

        Dim msgs As frmExtendedMessage
        msgs = New frmExtendedMessage
        Dim i As Long
        Dim code As String

        Try
            Using conv As slTools.cFileConverter = New slTools.cFileConverter
                With conv
                    .allowEmptyItems = False
                    .inputIsFixedFormat = False
                    .addToValueIfExists = True
                    .inputFile = BLCFile
                    .itemList.Add("code", New slTools.cItemDesc(ItemTypes.slText))
                    .itemList.Add("qtt", New slTools.cItemDesc(ItemTypes.slDecimal))
                    .ProcessOutput(vdict, New String() {"code", "qtt"})
                End With
            End Using

            ' Codes shorter than 12 characters are taken as article ids; longer ones are looked up
            ' as EAN codes, and an EAN with no matching article adds an error line instead of
            ' stopping the loop.
            Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
                For Each kvp As KeyValuePair(Of String, Decimal) In vdict
                    code = kvp.Key
                    ' Code EAN ou identifiant
                    If code.Length < 12 Then
                        vdict2.Add(CLng(code), kvp.Value)
                    Else
                        Try
                            i = (From a In dc.Articles Where (a.codeB_EAN = code)).First().id
                            vdict2.Add(i, kvp.Value)
                        Catch ex As Exception
                            msgs.AddLineFormat(My.Resources.Resources.CodeEAN0Invalide, code)
                        End Try
                    End If
                Next
            End Using
            ' Any unresolved code shows all collected errors and aborts before the note is
            ' touched.
            If msgs.HasMessage() Then
                msgs.Title = My.Resources.Resources.Erreur
                msgs.Description = My.Resources.Resources.LeFichierDEntréeContientDesErreurs
                msgs.ShowDialog()
                Exit Sub
            End If

            ' The join with StockMags keeps only the note's articles that have a stock row in the
            ' source store, so file codes for other articles end up among the unknown references
            ' below.
            Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
                Dim ri = (From li In dc.LigneLivrs Join s In dc.StockMags On li.idArt Equals s.idArt _
                    Where li.idLivr = IdBon And s.idMag = idSource _
                    Select li.idArt, li.quantite, qteSto = s.quantite).ToList
                For Each res In ri
                    dictRest.Add(res.idArt, New BLCheck() With {.qtt = res.quantite, .stock = res.qteSto})
                Next res
            End Using

            Dim alist(dictRest.Keys.Count - 1) As Long
            Dim BLCODE As List(Of EBons.LigneLivr)

            dictRest.Keys.CopyTo(alist, 0)

            ' Each note article takes the file quantity, or 0 when absent; resolved ids are
            ' removed from vdict2 so only references not on the note remain afterwards.
            For Each i In alist
                If vdict2.ContainsKey(i) Then
                    ' Receiving more than is still ordered is only a warning the user can accept
                    ' or cancel below.
                    If vdict2(i) > dictRest(i).qtt Then
                        msgs.AddLineFormat(My.Resources.Resources.Code0ResteEnCommande1Reçu2, i, dictRest(i).qtt, vdict2(i))
                    End If
                    dictRest(i).qtt = vdict2(i)
                    vdict2.Remove(i)
                Else
                    dictRest(i).qtt = 0
                End If
            Next i

            ' Any reference left in vdict2 is not on the note; they are listed comma-separated and
            ' the import stops.
            If vdict2.Count Then
                Dim s As slTools.cStringSeparator = New slTools.cStringSeparator(", ")
                For Each i In vdict2.Keys
                    s.AddElement(i)
                Next i
                slTools.SyvozaMessage.Show(String.Format(My.Resources.Resources.LeFichierDeCodeContient0RéférencesDeProduitsQuiNeSontPasDansLeBonDeCommande, vdict2.Count), s.Build, "Erreur")
                Exit Sub
            End If

            If msgs.HasMessage() Then
                msgs.AllowCancel = True
                msgs.Title = My.Resources.Resources.TitleAttention
                msgs.Description = My.Resources.Resources.PourLesCodesSuivantsLaQuantitéLivréeEstSupérieureÀLaQuantitéCommandée & vbCrLf & My.Resources.Resources.CliquezSurOKPourContinuerLImportationCliquezSurAnnulerPourArrêter
                If msgs.ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                End If
                msgs.ClearMessage()
            End If

            ' Check du stock
            If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) AndAlso CheckStocks Then
                Dim newQte As Decimal
                For Each i In dictRest.Keys
                    With dictRest(i)
                        If .qtt <> 0 AndAlso .qtt > .stock Then
                            msgs.AddLineFormat(My.Resources.Resources.Code0QuantitéLivrée1QuantitéEnStock2, i, .qtt, .stock)
                            newQte += (.qtt - Math.Max(0D, .stock))
                            .qtt = System.Math.Max(0D, .stock)
                        End If
                    End With
                Next i
                If msgs.HasMessage() Then
                    msgs.Description = newQte & My.Resources.Resources.TxtArticleSNOntPuEtreAjoutesAuBonDeLivraisonFauteDeStocks
                    If msgs.ShowDialog() = DialogResult.Cancel Then
                        Exit Sub
                    End If
                    msgs.ClearMessage()
                End If
            End If

            ' Creation du BL
            Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
                ' Every key of dictRest came from this note's lines, so First finds a line for
                ' each article; all quantities are written in one SubmitChanges.
                BLCODE = (From li In dc.LigneLivrs Where li.idLivr = IdBon Select li).ToList
                For Each i In dictRest.Keys
                    BLCODE.First(Function(l) l.idArt = i).quantite = dictRest(i).qtt
                Next i
                dc.SubmitChanges()
            End Using
        Catch ex As Exception
            Throw New cTools.SyvozaException(My.Resources.Resources.ErreurDImportationDeBL, ex)
        Finally
            dictRest.Clear()
            vdict2.Clear()
            msgs.Dispose()
        End Try

        ' After a successful import the grid is reloaded as a changed note and every row is
        ' grayed, so the selection can no longer alter the imported quantities.
        currentZoomRow = 0
        lineBonChanged = True
        ProcessStartSearch()
        For r As Integer = firstDataRow To lastDataRow
            fgResult.SetCellCheck(r, colDef.sel, C1.Win.C1FlexGrid.CheckEnum.TSGrayed)
        Next r
    End Sub
    Protected Overrides Sub HandleCustomMenu3()
        ImportBLFile()
    End Sub

    ''' <summary>
    ''' Adds one article by code to the note; the code must not already be on the note, must have
    ''' stock in the source store and, in principal mode, belong to the note's supplier.
    ''' </summary>
    Protected Overrides Sub AddCode()
        Dim l As Long
        Dim newCode As String = ""
        Dim mdl As Article
        Dim sm As Invent.StockMag
        Dim pa As Double
        Dim paexp As Double
        Dim pv As Double
        Dim addStock As Boolean
        Dim line As EBons.LigneLivr

        If Utils.GetCode(l, newCode) Then
            Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
                line = (From li In dc.LigneLivrs Where (li.idLivr = Me.IdBon And li.idArt = l) Select li).FirstOrDefault
                If line IsNot Nothing Then
                    slTools.SyvozaMessage.Show(My.Resources.Resources.CeCodeExisteDéjàDansLeBon, My.Resources.Resources.AjoutDeCode)
                    Exit Sub
                End If

                ' Without a stock row for the article in the source store the method returns
                ' silently.
                Dim q = (From a In dc.Articles Join s In dc.StockMags On a.id Equals s.idArt _
                    Where s.idMag = Me.idSource And a.id = l _
                    Select a, s).FirstOrDefault
                If q Is Nothing Then
                    Exit Sub
                End If
                mdl = q.a
                sm = q.s
                If Me.modeDeBon = ModeBon.enPrincipal AndAlso mdl.Model.idFourn <> Me.idDest Then
                    slTools.SyvozaMessage.Show(My.Resources.Resources.CeCodeNeCorrespondPasAuFournisseurDeCeBon, My.Resources.Resources.AjoutDeCode)
                    Exit Sub
                End If
                ' A line already on the note for the same model and colour supplies the purchase,
                ' shipper and sale prices, keeping prices consistent within a model and colour.
                line = (From l2 In dc.LigneLivrs Join a2 In dc.Articles On l2.idArt Equals a2.id _
                    Where _
                        l2.idLivr = Me.IdBon _
                        And a2.idMod = mdl.idMod _
                        And a2.idCoul = mdl.idCoul _
                    Select l2).FirstOrDefault
                If line IsNot Nothing Then
                    pa = CDbl(line.prixAchat)
                    If line.prixAchatExpediteur IsNot Nothing Then
                        paexp = CDbl(line.prixAchatExpediteur)
                    End If
                    pv = CDbl(line.prixVente)
                Else
                    ' Otherwise principal mode uses the last purchase price for both purchase
                    ' prices, and other modes derive the purchase price from the destination's
                    ' resale settings, with the sale price taken from the stock row.
                    If modeDeBon = ModeBon.enPrincipal Then
                        pa = CDbl(mdl.dernierPA)
                        paexp = CDbl(mdl.dernierPA)
                    Else
                        Dim ri As cRetroInfo = New cRetroInfo(Me.idDest, False)
                        Select Case ri.ModeRetro
                            Case slBase.TypeRetro.enMargeMag
                                ' Store margin mode multiplies the average purchase price by the
                                ' margin shown on the form: average 10 with margin 1.2 gives 12.
                                pa = CDbl(sm.prixAchatMoy) * CDbl(lblMargeGlobale.Value)
                            Case slBase.TypeRetro.enPAMoyen
                                pa = CDbl(sm.prixAchatMoy)
                            Case slBase.TypeRetro.enNone
                                pa = CDbl(sm.prixAchatMoy)
                            Case slBase.TypeRetro.enPR1le
                                pa = slCommun.defs.gPrixReventeMgr.ComputePR(l, CDbl(mdl.dernierPA), CDbl(sm.prixVente), 1)
                            Case slBase.TypeRetro.enPR2le
                                pa = slCommun.defs.gPrixReventeMgr.ComputePR(l, CDbl(mdl.dernierPA), CDbl(sm.prixVente), 2)
                            Case slBase.TypeRetro.enPR3le
                                pa = slCommun.defs.gPrixReventeMgr.ComputePR(l, CDbl(mdl.dernierPA), CDbl(sm.prixVente), 3)
                            Case slBase.TypeRetro.enPR4le
                                pa = slCommun.defs.gPrixReventeMgr.ComputePR(l, CDbl(mdl.dernierPA), CDbl(sm.prixVente), 4)
                            Case slBase.TypeRetro.enPR5le
                                pa = slCommun.defs.gPrixReventeMgr.ComputePR(l, CDbl(mdl.dernierPA), CDbl(sm.prixVente), 5)
                            Case Else
                                Throw New cTools.SyvozaException(My.Resources.Resources.TypeDeRétrocessionInconnu & CInt(ri.ModeRetro))
                        End Select
                        paexp = CDbl(sm.prixAchatMoy)
                    End If
                    pv = CDbl(sm.prixVente)
                End If

            End Using

            ' Appel de la boite de dialogue
            Using nc As New frmAddCode
            ' The dialog lets the user change the prices and quantity; the stock quantity is
            ' negated for stock-out notes and EV notes, so 2 units there move -2.
            If nc.ShowDialog(CStr(l), pa, pv, True) = Windows.Forms.DialogResult.OK Then
                pa = nc.PA
                pv = nc.PV
                Dim newQtt, vQtt As Decimal
                newQtt = nc.Qtt
                If SortieStockMode OrElse Me.typeDeBon = TypeBon.enEV Then
                    vQtt = -newQtt
                Else
                    vQtt = newQtt
                End If
                addStock = nc.UpdateStockStat

                Try
                    ' The line, the stock and statistics updates and the logging share one
                    ' transaction scope, so nothing is kept unless Complete is reached.
                    Using scope As New System.Transactions.TransactionScope
                        Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
                            dc.AddLigneLivr(IdBon, mdl.id, newQtt, pa, pv, paexp, Nothing, Nothing)
                            ' Statistics for the whole note are deleted and rebuilt because they
                            ' cannot be applied twice; the source stock moves by vQtt, and a
                            ' pointed transfer also moves the destination stock by the positive
                            ' quantity.
                            If addStock Then
                                ' Suppression des stats associées au bon de livraison : on ne peut
                                ' mettre à jour 2 fois le bon sans le supprimer
                                dc.DeleteStatFromBL(IdBon)
                                ' Suppression des stocks associés au bon de livraison.
                                cToolsBon.DoUpdateStockFromLigneBon(dc, IdBon, mdl.id, Me.idSource, 0, 0, vQtt, pa)

                                If typeDeBon = TypeBon.enTR AndAlso IsPointe Then
                                    cToolsBon.DoUpdateStockFromLigneBon(dc, IdBon, mdl.id, Me.idDest, 0, 0, newQtt, pa)
                                End If

                                ' Ajout des nouvelles stats associées au bon de livraison
                                If Not ClientMode Then
                                    dc.AddStatAFromBL(IdBon, SortieStockMode, IsPointe And typeDeBon = TypeBon.enTR)
                                End If
                                If ClientMode Then
                                    dc.AddStatVFromBL(IdBon, SortieStockMode)
                                End If

                                If typeDeBon = TypeBon.enTR AndAlso Utils.CanUsePR AndAlso idSource = defs.gIdDepot Then
                                    dc.AddStatVFromBL(IdBon, SortieStockMode)
                                End If
                            End If
                            stocksUpdated = addStock
                            statsUpdated = addStock
                            ' The log value is the quantity times the purchase price (-2 at 15
                            ' gives -30); a pointed transfer also logs the opposite amount on the
                            ' destination.
                            slCommun.Utils.LogOperation(idSource, String.Format(My.Resources.Resources.TxtFormatModificationDuBonDe0N12Du3DdMMYy, typeBonText, tbNum.Text, "vers " & lblDest.Text, lblDate.Value), CDbl(vQtt) * pa, vQtt, slBase.TypeOperation.enModificationBon, IdBon, stocksUpdated, statsUpdated)
                            If IsPointe AndAlso typeDeBon = TypeBon.enTR Then
                                slCommun.Utils.LogOperation(idDest, String.Format(My.Resources.Resources.TxtFormatModificationDuBonDe0N12Du3DdMMYy, typeBonText, tbNum.Text, "depuis " & lblSource.Text, lblDate.Value), CDbl(-vQtt) * pa, -vQtt, slBase.TypeOperation.enModificationBon, IdBon, stocksUpdated, statsUpdated)
                            End If
                        End Using
                        scope.Complete()
                    End Using

                    ' Mise à jour de l'affichage
                    ProcessStartSearch()
                    ' The baseline is reset after the refresh because this addition was already
                    ' logged, so WriteLog only reports later changes.
                    initialTotal = CDbl(fgResult(totalRow, colDef.PAT))
                    initialQtt = CInt(fgResult(totalRow, colDef.qte))
                    ' Flag de re-création de ligne
                    lineBonChanged = True
                    If cBaseEntrepotMgr.IsInUse Then
                        defs.gEntrepotMgr.ProcessEntrepotUpdate()
                    End If

                Catch ex As Exception
                    Throw New cTools.SyvozaException(My.Resources.Resources.ErreurDAjoutDeCode, ex)
                End Try
            End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Order-based notes always close: without OK the note created for this dialog is deleted and
    ''' the result is Cancel; other notes defer to the base class.
    ''' </summary>
    Protected Overrides Function AllowClosingForm() As Boolean
        With Me.tr
            .TraceFunctionEntry()
            If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
                .TraceMsg("LivraisonDeCommande", TraceLevel.Verbose)
                If Not OKPressed Then
                    CancelDataChanges()
                    DialogResult = Windows.Forms.DialogResult.Cancel
                    .TraceFunctionExit("Annulation; Return = True")
                    Return True
                Else
                    .TraceFunctionExit("Déjà sauvé; Return = True")
                    Return True
                End If
            Else
                .TraceFunctionExit("MyBase.Allow")
                Return MyBase.AllowClosingForm
            End If
        End With
    End Function
    ''' <summary>
    ''' Order-based notes are saved by deleting unchecked lines and running the order, stock and
    ''' statistics updates in one transaction, then printing labels or the note if requested; other
    ''' notes use the base save.
    ''' </summary>
    Protected Overrides Function SaveDataChanges() As Boolean
        Dim r As Integer
        Dim hasCheck As Boolean = False
        Dim num As String

        With tr
            .TraceFunctionEntry()
            If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
                .TraceMsg("LivraisonDeCommande", TraceLevel.Verbose)

                Try
                    ' Un test pour savoir si un article a été coché et/ou dispatché
                    For r = firstDataRow To lastDataRow
                        If chkShowCoul.Checked OrElse fgResult.Rows(r).IsNode Then
                            If (fgResult.GetCellCheck(r, colDef.sel) <> C1.Win.C1FlexGrid.CheckEnum.TSUnchecked) Then
                                hasCheck = True
                                .TraceVar("hasCheck", True, TraceLevel.Verbose)
                                Exit For
                            End If
                        End If
                    Next r

                    ' Si aucun article sélectionné on dispatché :
                    If Not hasCheck OrElse CInt(fgResult.Item(totalRow, colDef.qte)) = 0 Then
                        If slTools.SyvozaMessage.Show(My.Resources.Resources.TxtToutesLesQuantitesSontA0LeBonDeLivraisonNePeutEtreCree, _
                            My.Resources.Resources.TitleAnnulationDeLaSaisie, _
                            SyvozaMessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question) = DialogResult.Yes Then
                            CancelDataChanges()
                            .TraceFunctionExit("Qtt = 0; Return True")
                            Return True
                        Else
                            .TraceFunctionExit("Qtt = 0; Return False")
                            Return False
                        End If
                    End If

                    If slTools.SyvozaMessage.Show(My.Resources.Resources.TxtConfirmezVousLaCreationDuBonDeLivraison, My.Resources.Resources.TitleSauvegardeDuBon, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        .TraceFunctionExit("Non confirmé; Return False")
                        Return False
                    End If

                    ' From here every step runs inside the gTxMgr transaction; any exception rolls
                    ' it back and is rethrown wrapped.
                    slConnect.defs.gTxMgr.StartTransaction()
                    Using cpe As cProcExec = New cProcExec("DeleteLignesBL")
                        cpe.AddParam("idBL", IdBon)
                        cpe.AddParam("idMod", 0)
                        cpe.AddParam("idCoul", 0)

                        ' Each unchecked row deletes its lines by model, and by colour too when
                        ' colours are displayed; otherwise idCoul stays at 0 as first set.
                        For r = firstDataRow To lastDataRow
                            If chkShowCoul.Checked OrElse fgResult.Rows(r).IsNode Then
                                fgResult.GetCellCheck(r, colDef.sel)
                                If (fgResult.GetCellCheck(r, colDef.sel) = C1.Win.C1FlexGrid.CheckEnum.TSUnchecked) Then
                                    cpe.ChangeParamValue("idMod", fgResult(r, colDef.idMod))

                                    If chkShowCoul.Checked Then
                                        cpe.ChangeParamValue("idCoul", fgResult(r, colDef.idCoul))
                                    End If

                                    .TraceMsg("DeleteLignesBL", TraceLevel.Verbose)
                                    cpe.Exec()
                                End If
                            End If
                        Next r
                    End Using
                    ' CleanBL and UpdateLignesBCFromBL run after the deletions so they only see
                    ' the kept lines.
                    slCommun.SqlUtils.ExecSimpleProc("CleanBL", "idBon", IdBon)
                    .TraceMsg("UpdateLignesBCFromBL", TraceLevel.Verbose)
                    slCommun.SqlUtils.ExecSimpleProc("UpdateLignesBCFromBL", "idBL", IdBon)

                    UpdatePAPV()
                    .TraceMsg("Sauvegarde bon", TraceLevel.Verbose)
                    dvBon(0)("dateLivr") = CDate(dtpDate.Value).ToShortDateString
                    ' Récupération du nouveau numéro de BL
                    num = Me.GetNumBon()
                    If num.Length Then
                        tbNum.Value = num
                    End If

                    dvBon(0)("numero") = tbNum.Value
                    dvBon(0)("pointe") = IsPointe
                    MyBase.SaveDataChanges()

                    .TraceMsg("AddStockFromBL.", TraceLevel.Verbose)
                    UpdateStocks()

                    .TraceMsg("AddStatAFromBL", TraceLevel.Verbose)
                    UpdateStats()

                    .TraceMsg("Commit", TraceLevel.Verbose)
                    slConnect.defs.gTxMgr.CommitTransaction()
                Catch ex As Exception
                    .TraceMsg("Exception (rollback)" & cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
                    slConnect.defs.gTxMgr.RollbackTransaction()
                    Throw New cTools.SyvozaException(My.Resources.Resources.ErrorErreurDeMiseAJourDuBonDeLivraison, ex)
                End Try
                ' The label checkbox is hidden for other notes, so labels are printed here only
                ' for order-based notes, as BC in principal mode and as TR by depot; any other
                ' mode throws after the commit, leaving the note saved.
                If Me.chkEtiq.Checked AndAlso Me.chkEtiq.Visible Then
                    If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
                        Select Case modeDeBon
                            Case ModeBon.enPrincipal
                                slCommun.Utils.PrintEtiquette(TypeBon.enBC, IdBon, False)
                            Case ModeBon.enByDepot
                                slCommun.Utils.PrintEtiquette(TypeBon.enTR, IdBon, False)
                            Case Else
                                Throw New cTools.SyvozaException(String.Format(My.Resources.TxtFormatTypeDeBonNonTraite0, modeDeBon))
                        End Select

                    Else
                        slCommun.Utils.PrintEtiquette(typeDeBon, IdBon, False)
                    End If
                End If

                If chkPrint.Checked Then
                    .TraceMsg("PrintBon", TraceLevel.Verbose)
                    ProcessPrintGrid()
                End If

                If cBaseEntrepotMgr.IsInUse Then
                    defs.gEntrepotMgr.ProcessEntrepotUpdate()
                End If

                .TraceFunctionExit("True")
                Return True
            Else
                .TraceFunctionExit("Autre bon: MyBase.SaveDataChanges")
                Return MyBase.SaveDataChanges
            End If
        End With  ' tr
    End Function

    ''' <summary>
    ''' Hooks run inside the save transaction; the defaults change no prices, return no number and
    ''' only mark stocks and statistics as updated.
    ''' </summary>
    Protected Overridable Sub UpdatePAPV()
    End Sub
    Protected Overridable Function GetNumBon() As String

        Return ""
    End Function

    Protected Overridable Sub UpdateStocks()
        stocksUpdated = True
    End Sub
    Protected Overridable Sub UpdateStats()
        statsUpdated = True
    End Sub

    ''' <summary>
    ''' Only order-based notes are deleted on cancel, through a stored procedure; other notes keep
    ''' their data.
    ''' </summary>
    Protected Overrides Sub CancelDataChanges()
        If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
            ' Procedure stockee externe à la classe
            slCommun.SqlUtils.ExecSimpleProc("DeleteBL", "idBon", IdBon)
        End If
    End Sub

    ''' <summary>
    ''' Order-based notes log their full totals as a creation; other notes log the change since the
    ''' last baseline, e.g. a total moving from 200 to 260 logs +60 at the source and -60 at a
    ''' pointed destination, then becomes the new baseline.
    ''' </summary>
    Protected Overrides Sub WriteLog()
        tr.TraceFunctionEntry()

        If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
            tr.TraceMsg("Log BL de BC", TraceLevel.Verbose)
            slCommun.Utils.LogOperation(idSource, String.Format(My.Resources.Resources.TxtFormatCreationDuBonDe0N12Du3, typeBonText, tbNum.Text, lblDest.Text, DateCom), CDbl(fgResult(totalRow, colDef.PAT)), CDec(fgResult(totalRow, colDef.qte)), slBase.TypeOperation.enModificationBon, IdBon, True, True)
            If IsPointe Then
                slCommun.Utils.LogOperation(idDest, String.Format("Pointage du bon de {0} N° {1} ({2}) du {3}", typeBonText, tbNum.Text, lblSource.Text, DateCom), CDbl(fgResult(totalRow, colDef.PAT)), CDec(fgResult(totalRow, colDef.qte)), slBase.TypeOperation.enModificationBon, IdBon, True, True)
            End If
        Else
            slCommun.Utils.LogOperation(idSource, String.Format(My.Resources.Resources.TxtFormatModificationDuBonDe0N12Du3DdMMYy, typeBonText, tbNum.Text, "vers " & lblDest.Text, lblDate.Value), CDbl(fgResult(totalRow, colDef.PAT)) - initialTotal, CDec(fgResult(totalRow, colDef.qte)) - initialQtt, slBase.TypeOperation.enModificationBon, IdBon, stocksUpdated, statsUpdated)
            If IsPointe Then
                slCommun.Utils.LogOperation(idDest, String.Format(My.Resources.Resources.TxtFormatModificationDuBonDe0N12Du3DdMMYy, typeBonText, tbNum.Text, "depuis " & lblSource.Text, lblDate.Value), -(CDbl(fgResult(totalRow, colDef.PAT)) - initialTotal), -(CDec(fgResult(totalRow, colDef.qte)) - initialQtt), slBase.TypeOperation.enModificationBon, IdBon, stocksUpdated, statsUpdated)
            End If
            Me.initialTotal = CDbl(fgResult(totalRow, colDef.PAT))
            Me.initialQtt = CInt(fgResult(totalRow, colDef.qte))
        End If
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Only the check column is handled here: the state is toggled directly, quantities and totals
    ''' are refreshed, and False is returned; grayed rows are left unchanged.
    ''' </summary>
    Protected Overrides Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As C1.Win.C1FlexGrid.CheckEnum) As Boolean
        If Not c = colDef.sel Then
            Return True
        End If
        Select Case fgResult.GetCellCheck(r, c)
            Case C1.Win.C1FlexGrid.CheckEnum.TSChecked
                fgResult.SetCellCheck(r, c, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
                ' Unchecking a row disables the colour switch, so the view cannot change after a
                ' partial selection.
                chkShowCoul.Enabled = False
                RefreshSelection(r)
                ComputeTotal(False)
            Case C1.Win.C1FlexGrid.CheckEnum.TSUnchecked
                fgResult.SetCellCheck(r, c, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
                RefreshSelection(r)
                ComputeTotal(False)
            Case C1.Win.C1FlexGrid.CheckEnum.TSGrayed

        End Select
        fgResult.FinishEditing()
        fgResult.AutoSizeCols()
        Return False
    End Function
    ''' <summary>
    ''' -1 means refresh every data row instead of a single one.
    ''' </summary>
    Private Sub RefreshSelection()
        RefreshSelection(-1)
    End Sub
    ''' <summary>
    ''' Applies check states to quantities: an unchecked row goes to 0, a checked one gets back its
    ''' qteInit; nothing is done while skipRefresh is set.
    ''' </summary>
    Private Sub RefreshSelection(ByVal r As Integer)
        Dim row As Integer
        If Not skipRefresh Then
            tr.TraceFunctionEntry()
            tr.TraceVar("r", r, TraceLevel.Verbose)
            If Not r = -1 Then
                If fgResult.GetCellCheck(r, colDef.sel) = C1.Win.C1FlexGrid.CheckEnum.TSUnchecked Then
                    tr.TraceMsg("décochage 1 ligne", TraceLevel.Verbose)
                    UncheckLine(r)
                Else
                    tr.TraceMsg("cochage 1 ligne", TraceLevel.Verbose)
                    CheckLine(r)
                End If
            Else
                tr.TraceMsg("rafraîchissement après zoom", TraceLevel.Verbose)
                For row = firstDataRow To lastDataRow
                    Select Case fgResult.GetCellCheck(row, colDef.sel)
                        Case C1.Win.C1FlexGrid.CheckEnum.TSChecked
                            CheckLine(row)
                        Case C1.Win.C1FlexGrid.CheckEnum.TSUnchecked
                            UncheckLine(row)
                    End Select
                Next row
            End If
            tr.TraceFunctionExit()
        End If
    End Sub
    ''' <summary>
    ''' qteInit is left untouched so CheckLine can restore the quantity; in tree mode the child rows
    ''' up to the next node row are unchecked too.
    ''' </summary>
    Private Sub UncheckLine(ByVal r As Integer)
        Dim row As Integer

        fgResult(r, colDef.qte) = 0
        SetTotalCol(r)
        If isTreeMode Then
            For row = r + 1 To lastDataRow
                If fgResult.Rows(row).IsNode Then
                    Exit For
                Else
                    fgResult.SetCellCheck(row, colDef.sel, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
                    fgResult(row, colDef.qte) = 0

                    SetTotalCol(row)
                End If
            Next row
        End If

    End Sub
    ''' <summary>
    ''' Restores the quantity saved in qteInit and the line totals; in tree mode the same is done
    ''' for the child rows up to the next node row.
    ''' </summary>
    Private Sub CheckLine(ByVal r As Integer)
        Dim row As Integer

        fgResult(r, colDef.qte) = fgResult(r, colDef.qteInit)
        SetTotalCol(r)
        If isTreeMode Then
            For row = r + 1 To lastDataRow
                If fgResult.Rows(row).IsNode Then
                    Exit For
                Else
                    fgResult.SetCellCheck(row, colDef.sel, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
                    fgResult(row, colDef.qte) = fgResult(row, colDef.qteInit)
                    SetTotalCol(row)
                End If
            Next row
        End If
    End Sub

    ''' <summary>
    ''' Asks for print options unless AutoPrint already has cached ones; returns True to print the
    ''' grid, or False after printing the article list directly or on cancel, which also clears the
    ''' cache.
    ''' </summary>
    Protected Overrides Function DisplayPrintOptionDialog() As Boolean
        If printOpt Is Nothing OrElse Not AutoPrint Then
            If printOpt Is Nothing Then
                printOpt = New PrintBLOpt
                If AutoPrint Or slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
                    printOpt.printPAM = slCommun.Utils.CanViewPA()
                    printOpt.printPVM = True
                End If
                ' Client mode prints the purchase price but neither gross purchase nor sale
                ' prices; other modes offer the gross column only when shipper prices exist.
                If modeDeBon = ModeBon.enClient Then
                    printOpt.showPABrut = False
                    printOpt.printPABrut = False
                    printOpt.printPAM = True
                    printOpt.printPVM = False
                Else
                    printOpt.showPABrut = HasPAExp
                    printOpt.printPAM = slCommun.Utils.CanViewPA()
                    printOpt.printPABrut = False
                    printOpt.printPVM = True
                End If
            End If
            Using dlg As New frmPrintBLOptions
                If dlg.ShowDialog(printOpt, typeDeBon) = DialogResult.OK Then
                    If printOpt.printListArt Then
                        PrintListArt(printOpt.printPABrut, printOpt.printPAM, printOpt.printPVM, False, False, printOpt.nbr, False)
                        Return False
                    End If
                    printingDetail = printOpt.printDetail
                    printOptions.orientation = printOpt.printOrientation
                    NbrPrint = printOpt.nbr
                    Return True
                End If
                PrintCanceled = True
                printOpt = Nothing
                Return False
            End Using
        ElseIf printOpt.printListArt Then
            PrintListArt(printOpt.printPABrut, printOpt.printPAM, printOpt.printPVM, False, False, printOpt.nbr, False)
            Return False
        Else
            printingDetail = printOpt.printDetail
            printOptions.orientation = printOpt.printOrientation
            Return True
        End If
    End Function
    ''' <summary>
    ''' Same option handling as the print dialog, but returns enDone after printing the article
    ''' list, enContinue to go on, and enCancel on cancel.
    ''' </summary>
    Protected Overrides Function DisplaySaveOptionDialog() As SaveOptionResult
        If printOpt Is Nothing OrElse Not AutoPrint Then
            If printOpt Is Nothing Then
                printOpt = New PrintBLOpt
                If AutoPrint Or slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
                    printOpt.printPAM = slCommun.Utils.CanViewPA()
                    printOpt.printPVM = True
                End If
                If modeDeBon = ModeBon.enClient Then
                    printOpt.showPABrut = False
                    printOpt.printPABrut = False
                    printOpt.printPAM = True
                    printOpt.printPVM = False
                Else
                    printOpt.showPABrut = HasPAExp
                    printOpt.printPAM = slCommun.Utils.CanViewPA()
                    printOpt.printPABrut = False
                    printOpt.printPVM = True
                End If
            End If
            Using dlg As New frmSaveBLOptions
                If dlg.ShowDialog(printOpt) = DialogResult.OK Then
                    If printOpt.printListArt Then
                        PrintListArt(printOpt.printPABrut, printOpt.printPAM, printOpt.printPVM, True, False, 1, False)
                        Return SaveOptionResult.enDone
                    End If
                    printingDetail = printOpt.printDetail
                    printOptions.orientation = printOpt.printOrientation
                    NbrPrint = printOpt.nbr
                    Return SaveOptionResult.enContinue
                End If
                PrintCanceled = True
                printOpt = Nothing
                Return SaveOptionResult.enCancel
            End Using
        ElseIf printOpt.printListArt Then
            PrintListArt(printOpt.printPABrut, printOpt.printPAM, printOpt.printPVM, True, False, 1, False)
            Return SaveOptionResult.enDone
        Else
            printingDetail = printOpt.printDetail
            printOptions.orientation = printOpt.printOrientation
            Return SaveOptionResult.enContinue
        End If
    End Function
    ''' <summary>
    ''' With number 42 the header reads the TxtBonDe text, the type and "N° 42", followed by the
    ''' destination name in principal mode or the source name in depot mode.
    ''' </summary>
    Protected Overrides Function GetTextReportHeader() As String
        Dim header As String
        If tbNum.Text Is Nothing OrElse tbNum.Text.Length = 0 Then
            header = My.Resources.Resources.TxtBonDe & typeBonText
        Else
            header = String.Format("{0}{1} N° {2}", My.Resources.Resources.TxtBonDe, typeBonText, tbNum.Text)
        End If
        Select Case modeDeBon
            Case ModeBon.enPrincipal
                Return String.Format("{0} ({1})", header, destInfo.nom)
            Case ModeBon.enByDepot
                Return String.Format("{0} ({1})", header, sourceInfo.nom)
            Case Else
                Return header
        End Select
    End Function
    ''' <summary>
    ''' The date cell is left empty in client mode, and a non-empty observation fills row 2 across
    ''' every header column.
    ''' </summary>
    Protected Overrides Sub PrepareHeaders()
        headerTable = cp.PrepareHeaderTable()
        If modeDeBon <> ModeBon.enClient Then
            If slBase.Utils.IsBonLivraisonDeCommande(typeDeBon) Then
                headerTable.Cells(0, 0).Text = My.Resources.Resources.TxtDate & CDate(dtpDate.Value).ToShortDateString
            Else
                headerTable.Cells(0, 0).Text = My.Resources.Resources.TxtDate & CStr(lblDate.Value)
            End If
        End If
        If tbObs.Text.Length <> 0 Then
            headerTable.Cells(2, 0).SpanCols = headerTable.Cols.Count
            headerTable.Cells(2, 0).Text = My.Resources.Resources.TxtObservations & tbObs.Text
        End If
    End Sub
    ''' <summary>
    ''' The shipper price is printed only with gross prices and while its display checkbox is
    ''' checked.
    ''' </summary>
    Protected Overrides Sub PrepareGridForPrint()
        MyBase.PrepareGridForPrint()
        If printOpt IsNot Nothing Then
            With fgResult
                .Cols(colDef.PAExp).Visible = printOpt.printPABrut AndAlso chkAffichageDesPrixDachatExpediteur.Checked
                .Cols(colDef.PABrut).Visible = printOpt.printPABrut
                .Cols(colDef.PANet).Visible = printOpt.printPAM
                .Cols(colDef.PAT).Visible = printOpt.printPAM
                .Cols(colDef.PVM).Visible = printOpt.printPVM
                .Cols(colDef.PVT).Visible = printOpt.printPVM
            End With
        End If
    End Sub
    ''' <summary>
    ''' Restores the on-screen visibility of the price columns after printing and drops the cached
    ''' options unless AutoPrint is set.
    ''' </summary>
    Protected Overrides Sub EndProcessPrintGrid()
        With fgResult
            .Cols(colDef.PAExp).Visible = HasPAExp AndAlso chkAffichageDesPrixDachatExpediteur.Checked
            .Cols(colDef.PABrut).Visible = slCommun.Utils.CanViewPAMCaisse()
            .Cols(colDef.PANet).Visible = .Cols(colDef.PABrut).Visible
            .Cols(colDef.PAT).Visible = .Cols(colDef.PABrut).Visible
            .Cols(colDef.PVM).Visible = Not (modeDeBon = ModeBon.enClient)
            .Cols(colDef.PVT).Visible = Not (modeDeBon = ModeBon.enClient)
        End With
        If Not AutoPrint Then
            printOpt = Nothing
        End If
        MyBase.EndProcessPrintGrid()
    End Sub
    Protected Overrides Function IncludeLogoInHeader() As Boolean
        Return slBase.Utils.IsBonClient(typeDeBon)
    End Function
    Protected Overrides Sub InitPrintDetails()
        cp.NewLine(2)
    End Sub

    ''' <summary>
    ''' Prints the model header for the current print row, hiding the supplier for client notes or
    ''' when the post asks for it, then flags all following rows of the same model as printed.
    ''' </summary>
    Private Sub ctlBon_PrintingCTLHeader(ByVal sender As Object, ByVal e As Syvoza.slStVt.PrintCTLHeaderEventArgs) Handles ctlBon.PrintingCTLHeader
        Dim row As Integer

        Me.ctlBon.PrintModeleHeader(CInt(fgResult(Me.currentPrintRow, colDef.idMod)), slBase.Utils.IsBonClient(typeDeBon) Or slBase.defs.MyPoste.HideFournOnPrint)
        For row = currentPrintRow To Me.lastDataRow
            If CInt(fgResult(row, 0)) = CInt(fgResult(currentPrintRow, 0)) Then
                fgResult(row, colDef.isPrinted) = True
            End If
        Next row
    End Sub
    Private Sub dtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged
        lblDate.Value = dtpDate.Value
    End Sub
    ''' <summary>
    ''' Toggles the shipper price column directly, even when the note has no shipper prices.
    ''' </summary>
    Private Sub chkAffichageDesPrixDachatExpediteur_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAffichageDesPrixDachatExpediteur.CheckedChanged
        fgResult.Cols(colDef.PAExp).Visible = chkAffichageDesPrixDachatExpediteur.Checked
    End Sub
    ''' <summary>
    ''' The print and label checkbox states are stored per dialog and read back by
    ''' LoadDialogOptions.
    ''' </summary>
    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()
        slBase.defs.gDialogOptMgr.SetOption(Me, chkPrint)
        slBase.defs.gDialogOptMgr.SetOption(Me, chkEtiq)
    End Sub
    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()
        slBase.defs.gDialogOptMgr.GetOption(Me, chkPrint, Me.chkPrint.Checked)
        slBase.defs.gDialogOptMgr.GetOption(Me, chkEtiq, Me.chkEtiq.Checked)
    End Sub
    Private Sub DSDetailBL_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSDetailBL.BeforeFill
        ' Restricts the detail view to this note; IdBon 42 gives the filter "[id] = 42".
        e.Filter.Add(New C1.Data.FilterCondition(DSDetailBL, dvDetailBL.TableViewName, "[id] = " & CStr(IdBon)))
    End Sub
End Class
