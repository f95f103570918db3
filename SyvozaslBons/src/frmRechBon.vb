Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid
Imports C1.Win.C1FlexGrid

''' <summary>
''' Base of the document search screens (purchase orders, delivery notes, internal orders and
''' internal deliveries). It adds to the search grid the filters on the supplier or store, the
''' observations and the date range, the choice of all stores, a balance panel, the deletion of the
''' checked documents with a log line each, the printing of their detail, and an entry mode in
''' which a document is picked instead of managed.
''' </summary>
Public Class frmRechBon
    Inherits frmBaseRech

    Protected typeBon As TypeBon
    Protected modeBon As ModeBon
    ' In entry mode the user picks a document to carry on with, instead of managing the list.
    Protected modeSaisie As Boolean
    ' -1 means no filter on the store (idMag) or on the supplier or destination store (idDest).
    Protected idMag As Integer = -1
    Protected idDest As Integer = -1
    ' Grid columns that the derived screens tell; -1 when the screen has none.
    Protected colId As Integer = -1
    Protected colNumBon As Integer = -1
    Protected colObs As Integer = -1
    Protected colAtypique As Integer = -1
    Protected colIsFact As Integer = -1
    ' The balance is the total of soldeColPlus less the total of soldeColMoins.
    Protected soldeColPlus As Integer = -1
    Protected soldeColMoins As Integer = -1
    ' Set by the deletion when the stocks of the deleted documents are removed too.
    Protected deleteStock As Boolean

    ''' <summary>
    ''' The store selector that elemSel shows.
    ''' </summary>
    Protected ReadOnly Property gMagSelector() As cMagSel
        Get
            Return slCommun.defs.gMagSelector
        End Get
    End Property

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        elemSel.SingleSelection = True
    End Sub

#Region "Modes"
    Public Overridable Sub SetModeSaisie()
        modeSaisie = True
        btDelete.Visible = False
    End Sub

    ''' <summary>
    ''' Entry mode on the delivery notes of one type; the screens that list a single type keep it.
    ''' </summary>
    Public Overridable Sub SetModeSaisie(ByVal typeBL As TypeBonLivraison)
        SetModeSaisie()
    End Sub
#End Region

#Region "Initialisation"
    ''' <summary>
    ''' The supplier or store list is filled before the derived screens preset it in
    ''' InitializeDialog.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        FillFournMag()
        Return MyBase.ShowDialog()
    End Function

    Private Sub FillFournMag()
        Dim ds As New C1.Data.C1DataSet
        Dim dvFournMag As New C1.Data.C1DataView
        Dim conds As New C1.Data.FilterConditions

        ds.DataLibrary = "slDataLibrary"
        ds.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        ds.DataSetDef = "DSFournSimple"
        ds.FillOnRequest = False
        dvFournMag.DataSet = ds
        dvFournMag.TableViewName = "FournMagSimple"
        dvFournMag.Sort = "raison_sociale"
        ' Orders and deliveries of a supplier list the suppliers, the internal ones the stores.
        If Utils.IsTypeBonFournisseur(typeBon) Then
            conds.Add(New C1.Data.FilterCondition(ds, "FournMagSimple", "type=1 AND id<>0"))
            rbFournMag.Text = My.Resources.LblFournisseur
            rbAllFournMag.Text = My.Resources.TxtTousFournisseurs
        Else
            conds.Add(New C1.Data.FilterCondition(ds, "FournMagSimple", "type=2 AND id<>0"))
            rbFournMag.Text = My.Resources.LblDestinataire
            rbAllFournMag.Text = My.Resources.TxtDestinationTousMagasins
        End If
        ds.Fill(conds, New String() {"FournMagSimple"})

        cbFournMag.DisplayMember = "raison_sociale"
        cbFournMag.ValueMember = "id"
        cbFournMag.DataSource = dvFournMag
        rbAllFournMag.Checked = True
    End Sub

    Protected Overrides Sub InitializeDialog()
        MyBase.InitializeDialog()
        ucDateSel.InitStore()
        UpdateFournMag()
    End Sub

    ''' <summary>
    ''' The status bar menu gets the observation column switch and, but at a till, the printing
    ''' of the documents' detail.
    ''' </summary>
    Protected Overrides Sub PostInitializeDialog()
        MyBase.PostInitializeDialog()
        cmdShowObsCol.Text = My.Resources.AfficherLesObservations
        cmdShowObsCol.SmallImage = My.Resources.Observation_16
        stBarMenu.Items.Add(cmdShowObsCol)
        If Not MyPoste.IsCaisse Then AddCustomMenu(1, My.Resources.TitleImpressionDetailleeDUnBon)
    End Sub

    Protected Overrides Sub LoadDialog()
        MyBase.LoadDialog()
        elemSel.Enabled = Not chkAllMag.Checked
    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        UpdatePAVisibility()
        UpdateObsVisibility()
    End Sub

    ''' <summary>
    ''' Shows the purchase amounts only to the users who may see the purchase prices: the balance
    ''' here, the amount columns in the derived screens.
    ''' </summary>
    Protected Overridable Sub UpdatePAVisibility()
        pnlSolde.Visible = soldeColPlus <> -1 AndAlso Utils.CanViewPA()
    End Sub

    Private Sub UpdateObsVisibility()
        If colObs <> -1 AndAlso colObs < fgResult.Cols.Count Then fgResult.Cols(colObs).Visible = cmdShowObsCol.Pressed
    End Sub

    Protected Overrides Sub EnableActionButtons(ByVal enable As Boolean)
        MyBase.EnableActionButtons(enable)
        btDelete.Enabled = enable
    End Sub
#End Region

#Region "Recherche"
    Protected Overrides Function PreProcessSearch() As Boolean
        ucDateSel.Store()
        If chkAllMag.Checked Then
            idMag = -1
        Else
            idMag = gMagSelector.SelectedElemId
        End If
        Return MyBase.PreProcessSearch()
    End Function

    Protected Overrides Sub PostFillGrid()
        MyBase.PostFillGrid()
        UpdateSolde()
    End Sub

    ''' <summary>
    ''' Balance of the listed documents: for example deliveries of 120 and returns of 20 give 100.
    ''' </summary>
    Private Sub UpdateSolde()
        Dim solde As Decimal = 0D

        If soldeColPlus = -1 Then Exit Sub
        For r As Integer = firstDataRow To lastDataRow
            If r < 0 Then Exit For
            If fgResult(r, soldeColPlus) IsNot Nothing AndAlso fgResult(r, soldeColPlus) IsNot DBNull.Value Then solde += CDec(fgResult(r, soldeColPlus))
            If soldeColMoins <> -1 AndAlso fgResult(r, soldeColMoins) IsNot Nothing AndAlso fgResult(r, soldeColMoins) IsNot DBNull.Value Then solde -= CDec(fgResult(r, soldeColMoins))
        Next
        lblSolde.Text = My.Resources.TxtSolde_Reste & " " & solde.ToString("C")
    End Sub

    Private Sub UpdateFournMag()
        cbFournMag.Enabled = rbFournMag.Checked
        If rbFournMag.Checked AndAlso cbFournMag.SelectedValue IsNot Nothing Then
            idDest = CInt(cbFournMag.SelectedValue)
        Else
            idDest = -1
        End If
    End Sub

    Protected Overrides Sub PrepareHeaders()
        SetDefaultHeaderTable(ucDateSel)
    End Sub
#End Region

#Region "Effacement"
    ''' <summary>
    ''' Deletes the checked documents. Invoiced ones are left out; for delivery notes the user
    ''' chooses whether the stocks and statistics are deleted too, which needs the stock exit right.
    ''' </summary>
    Private Sub DeleteBons()
        Dim nbFact As Integer = 0
        Dim errors As New List(Of String)

        If CountCheckedRows() = 0 Then
            SyvozaMessage.Show(My.Resources.TxtAucunBonNEstSelectionnePourLOperation, My.Resources.TitleSuppressionDeBons)
            Exit Sub
        End If
        If Not (typeBon = TypeBon.Commande OrElse typeBon = TypeBon.BL OrElse Utils.IsTypeBonCommande(typeBon) OrElse typeBon = TypeBon.BLInterne) Then
            SyvozaMessage.Show(String.Format(My.Resources.LeTypeDeBon0NeSupportePasLEffacement, CV.TypeBonText(typeBon)), My.Resources.TitleSuppressionDeBons)
            Exit Sub
        End If

        If colIsFact <> -1 Then
            nbFact = CheckedRows().Count(Function(r) r(colIsFact) IsNot Nothing AndAlso CBool(r(colIsFact)))
            If nbFact > 0 Then
                If SyvozaMessage.Show(String.Format(My.Resources.TxtIlEstImpossibleDeSupprimerLeS0BonSFactureSSelectionne, nbFact), My.Resources.TxtVoulezVousContinuerLOperationSurLesBonsNonFactures, _
                                   My.Resources.TitleSuppressionDeBons, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            End If
        End If

        deleteStock = False
        If Not Utils.IsTypeBonCommande(typeBon) Then
            Select Case SyvozaMessage.Show(My.Resources.TxtVoulezVousSupprimerLesStocksAssociesAuxBonsSelectionnes, My.Resources.TitleSuppressionDeBons, SyvozaMessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Cancel
                    Exit Sub
                Case DialogResult.Yes
                    If Not gAccessRights.HasAccess(UserAccess.BonSortieStock) Then
                        SyvozaMessage.Show(My.Resources.VousNAvezPasLesDroitsDeSortieDeStockPermettantLEffacementDeBons, My.Resources.TitleSuppressionDeBons)
                        Exit Sub
                    End If
                    deleteStock = True
            End Select
        End If

        If SyvozaMessage.Show(My.Resources.TitleConfirmationDEffacement, _
                              If(deleteStock, My.Resources.TxtATTENTIONLesStocksEtLesStatistiquesVontAussiEtreEffaces, My.Resources.TxtNotezBienQueLEffacementNAuraAUCUNImpactSurLesStocks), _
                              My.Resources.TitleEffacementDeBon, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Exit Sub

        tr.TraceFunctionEntry(False)
        For r As Integer = lastDataRow To firstDataRow Step -1
            If fgResult(r, CheckCol()) IsNot Nothing AndAlso CBool(fgResult(r, CheckCol())) Then
                If colIsFact <> -1 AndAlso fgResult(r, colIsFact) IsNot Nothing AndAlso CBool(fgResult(r, colIsFact)) Then Continue For
                Try
                    If deleteStock Then DeleteStockBL(CInt(fgResult(r, colId)))
                    If Utils.IsTypeBonCommande(typeBon) Then
                        SqlUtils.ExecSimpleProc("DeleteBC", "idBon", CInt(fgResult(r, colId)))
                    Else
                        SqlUtils.ExecSimpleProc("DeleteBL", "idBon", CInt(fgResult(r, colId)))
                    End If
                    WriteDeleteLog(r)
                Catch ex As Exception
                    tr.TraceMsg(ex.Message, TraceLevel.Error)
                    errors.Add(CStr(fgResult(r, colNumBon)))
                End Try
            End If
        Next
        tr.TraceFunctionExit()

        If errors.Count > 0 Then
            SyvozaMessage.Show(String.Format(My.Resources.ErrorLEffacementDe0BonSAEchoue12, errors.Count, vbCrLf, String.Join(", ", errors)), My.Resources.TitleErreurDEffacement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ProcessStartSearch()
    End Sub

    ''' <summary>
    ''' Cancels the stock movements and the statistics of a delivery note before it is deleted:
    ''' each line goes from its quantity back to 0 in the source store (negative for a stock exit),
    ''' and in the destination store when an internal note was received (pointe).
    ''' </summary>
    Private Shared Sub DeleteStockBL(ByVal idBL As Integer)
        Using dc As New dcBonsDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Dim bl As EBons.LivraisonRetour = dc.LivraisonRetours.First(Function(b) b.id = idBL)
            Dim typeBL As TypeBonLivraison = CType(CInt(bl.type), TypeBonLivraison)
            Dim entree As Boolean = typeBL = TypeBonLivraison.Livraison OrElse typeBL = TypeBonLivraison.LivraisonDeCommande OrElse _
                                    typeBL = TypeBonLivraison.CreationStock OrElse typeBL = TypeBonLivraison.CreationStockParRef OrElse _
                                    typeBL = TypeBonLivraison.RetourClient
            Dim recu As Boolean = Not entree AndAlso bl.idFourn.HasValue AndAlso bl.pointe.GetValueOrDefault <> 0 AndAlso _
                                  (typeBL = TypeBonLivraison.Retrocession OrElse typeBL = TypeBonLivraison.BLInterne OrElse typeBL = TypeBonLivraison.BLI)
            dc.DeleteStatFromBL(idBL)
            For Each l As EBons.LigneLivr In bl.LigneLivrs.ToList()
                cToolsBon.DoUpdateStockFromLigneBon(dc, idBL, l.idArt, bl.idMag, If(entree, l.quantite, -l.quantite), l.prixAchat, 0, 0)
                If recu Then cToolsBon.DoUpdateStockFromLigneBon(dc, idBL, l.idArt, bl.idFourn.Value, l.quantite, l.prixAchat, 0, 0)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The checkbox column: the first one of the grid.
    ''' </summary>
    Private Function CheckCol() As Integer
        Return 0
    End Function

    Protected Overridable Sub WriteDeleteLog(ByVal row As Integer)
    End Sub
#End Region

#Region "Impression du détail"
    Protected Overridable Function InitDetailForm() As frmDetailBon
        Throw New cTools.SyvozaException(My.Resources.LaFonctionInitDetailFormDoitÊtreImplémentéeDansLesClassesDérivéesDeFrmRechBon)
    End Function

    ''' <summary>
    ''' Prints the detail of each checked document (or of all listed ones when none is checked)
    ''' through its own detail screen. Atypical documents have no lines and are left out.
    ''' </summary>
    Private Sub PrintBons()
        Dim rows As New List(Of Row)

        If Utils.UseFiscalPrinter() Then
            SyvozaMessage.Show(My.Resources.ImpressionDeBonsNonSupportéeSurUneImprimanteFiscale, My.Resources.TitleImpressionDetailleeDUnBon)
            Exit Sub
        End If
        For r As Integer = firstDataRow To lastDataRow
            If r < 0 Then Exit For
            If colAtypique <> -1 AndAlso fgResult(r, colAtypique) IsNot Nothing AndAlso CBool(fgResult(r, colAtypique)) Then Continue For
            If CountCheckedRows() = 0 OrElse (fgResult(r, CheckCol()) IsNot Nothing AndAlso CBool(fgResult(r, CheckCol()))) Then rows.Add(fgResult.Rows(r))
        Next
        If rows.Count = 0 Then
            SyvozaMessage.Show(My.Resources.TxtAucunBonNEstSelectionnePourLOperation, My.Resources.TitleImpressionDetailleeDUnBon)
            Exit Sub
        End If

        For i As Integer = 0 To rows.Count - 1
            SetStatusInfo(String.Format(My.Resources.ImpressionEnCours01, i + 1, rows.Count))
            Using f As frmDetailBon = InitDetailForm()
                f.ShowDialog(CInt(rows(i)(colId)), AutoPrintMode.Printer)
            End Using
        Next
        SetStatusInfo("")
    End Sub

    Protected Overrides Sub HandleCustomMenu1()
        PrintBons()
    End Sub
#End Region

#Region "Options"
    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()
        If chkAllMag.Visible Then slBase.defs.gDialogOptMgr.SetOption(Me, chkAllMag)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()
        If chkAllMag.Visible Then slBase.defs.gDialogOptMgr.GetOption(Me, chkAllMag, False)
    End Sub
#End Region

#Region "Evènements"
    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        DeleteBons()
    End Sub

    Private Sub rbFournMag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFournMag.CheckedChanged, rbAllFournMag.CheckedChanged
        UpdateFournMag()
        OnElemChanged()
    End Sub

    Private Sub cbFournMag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFournMag.SelectedIndexChanged
        UpdateFournMag()
        OnElemChanged()
    End Sub

    Private Sub chkAllMag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllMag.CheckedChanged
        elemSel.Enabled = Not chkAllMag.Checked
        OnElemChanged()
    End Sub

    Private Sub cmdShowObsCol_PressedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowObsCol.PressedChanged
        UpdateObsVisibility()
    End Sub

    Private Sub tbObs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbObs.KeyDown
        ' Enter in the observation box starts the search.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            OnStartSearch()
        End If
    End Sub
#End Region

End Class
