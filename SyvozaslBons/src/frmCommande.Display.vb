' Sets up one form for every kind of slip (supplier and client orders, deliveries, returns,
' invoices, retrocessions, stock creations and exits), chosen by typeDeBon. InitDisplay adapts the
' title, labels, button texts and visible fields to that type, then lets the ClientMode and
' RetroMode blocks override part of it. The Load handler picks the sender row, prepares the model
' filter and display modes, creates one slip header row per selected destination in dvBon, and
' hands those rows to ucCTLBon1. FillRetroInfo builds per-destination retrocession data,
' CreateModel opens the model editor under a demo limit, and GetRowExp loads the sending store's
' row for stock slips.
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun.defs
Imports Syvoza.slStVt
Imports Syvoza.slTools.cTools
Imports Syvoza.slCommun
Imports Syvoza.slCommun.Utils
Imports Syvoza.slCommun.SqlUtils
Imports Syvoza.slBase
Imports C1.C1Report
Imports Syvoza.slStock
Imports Syvoza.slEtiq
Imports C1.Data
Imports System.Transactions
Imports Syvoza.slTools


Partial Public Class frmCommande
    Inherits Syvoza.slBase.frmBaseDlg

#Region "Variables"

    ' Référence au type de bon en cours : BC, BL, Retour BL ou Retour Bc.
    ' Référence fournisseur ou client en cours.
    ' Référence aux données à manipuler (PRINCIPALES, SECONDAIRES ET GRILLE RECAPITULATIVE)

#End Region

    ''' <summary>
    ''' The type branch runs first, and the ClientMode and RetroMode blocks run after it, so in
    ''' those modes their button texts and AllowNewModel value replace whatever the branch set.
    ''' Returns True whenever no exception is thrown.
    ''' </summary>
    Private Function InitDisplay() As Boolean
        SetTabVisualStyle(tcCommande)
        ' Each case sets the window title, the date label and the field visibility for its type. A
        ' control a case does not touch keeps its designer state.
        Select Case typeDeBon
            Case TypeBon.BonDecommande
                Me.Text = My.Resources.TitleBonDeCommande
                btAddToRecap.Text = My.Resources.ButtonAjouterALaCommandeF3
                ' destCount is the number of selected destinations: with 3 stores the button reads
                ' as validating several orders, and with 1 it reads as validating one.
                If destCount > 1 Then
                    btValidTout.Text = My.Resources.ButtonValiderLesBCF8
                Else
                    btValidTout.Text = My.Resources.ButtonValiderLeBCF8
                End If
                lblDate.Text = My.Resources.LblDateCommande
                modelFilter.AllowNewModel = True
                ' The number box is offered only when order numbers are not assigned
                ' automatically.
                tbNum.Visible = Not gGlobalOptions.AutoNumBC
                UcModeRetrocession1.Visible = False
            Case TypeBon.BondeLivraisonFournisseur
                Me.Text = My.Resources.TitleBonDeLivraison
                btAddToRecap.Text = My.Resources.ButtonAjouterALaLivraisonF3
                If destCount > 1 Then
                    btValidTout.Text = My.Resources.ButtonValiderLesBLF8
                Else
                    btValidTout.Text = My.Resources.ButtonValiderLeBLF8
                End If
                lblDate.Text = My.Resources.LblDateLivraison
                chkEtiq.Checked = True
                modelFilter.AllowNewModel = True
                lblDateLivr.Visible = False
                dtpDateLivr.Visible = False
                lblDateRegl.Visible = False
                dtpDateRegl.Visible = False
                UcModeRetrocession1.Visible = False
            ' Returns to a supplier cannot create models, and they show no discount, no labels
            ' option, no number and no delivery or settlement dates.
            Case TypeBon.BonDeRetourFourniFournisseur
                Me.Text = My.Resources.TitleBonDeRetour
                btAddToRecap.Text = My.Resources.ButtonAjouterAuBonF3
                btValidTout.Text = My.Resources.ButtonValiderLeBRF8
                lblDate.Text = My.Resources.LblDateReTour
                modelFilter.AllowNewModel = False
                tbRemise.Visible = False
                lblRemise.Visible = False
                chkEtiq.Visible = False
                tbNum.Visible = False
                lblDateLivr.Visible = False
                dtpDateLivr.Visible = False
                lblDateRegl.Visible = False
                dtpDateRegl.Visible = False
                UcModeRetrocession1.Visible = False
            Case TypeBon.BonDeCreationStock
                Me.Text = My.Resources.TitleBonDeCreationDeStock
                btAddToRecap.Text = My.Resources.ButtonAjouterAuBonF3
                btValidTout.Text = My.Resources.ButtonValiderLeBonF8
                lblDate.Text = My.Resources.LblDateCreaTion
                chkEtiq.Checked = True
                modelFilter.AllowNewModel = True
                tbRemise.Visible = False
                lblRemise.Visible = False
                tbNum.Visible = False
                lblDateLivr.Visible = False
                dtpDateLivr.Visible = False
                lblDateRegl.Visible = False
                dtpDateRegl.Visible = False
                UcModeRetrocession1.Visible = False
            Case TypeBon.BonDeSortieDeStock
                lblFourn.Visible = False
                lblFournT.Visible = False
                Me.Text = My.Resources.TitleBonDeSortieDeStock
                btAddToRecap.Text = My.Resources.ButtonAjouterAuBonF3
                btValidTout.Text = My.Resources.ButtonValiderLeBonF8
                lblDate.Text = My.Resources.DateSortie
                modelFilter.AllowNewModel = False
                tbRemise.Visible = False
                lblRemise.Visible = False
                chkEtiq.Visible = False
                tbNum.Visible = False
                lblDateLivr.Visible = False
                dtpDateLivr.Visible = False
                lblDateRegl.Visible = False
                dtpDateRegl.Visible = False
                UcModeRetrocession1.Visible = False
            Case TypeBon.Facture
                Me.Text = My.Resources.TitleFacture
                btAddToRecap.Text = My.Resources.ButtonAjouterALaFactureF3
                btValidTout.Text = My.Resources.ButtonValiderLaFactureF8
                lblDate.Text = My.Resources.LblDateFacture
                chkEtiq.Checked = True
                modelFilter.AllowNewModel = True
                lblDateLivr.Visible = False
                dtpDateLivr.Visible = False
                lblDateRegl.Visible = False
                dtpDateRegl.Visible = False
                UcModeRetrocession1.Visible = False
            ' The internal, retrocession and client cases only relabel the window and fields. They
            ' set no button text here, so ClientMode, RetroMode or the designer decides it.
            Case TypeBon.BonDeCommandeInterne
                Me.Text = My.Resources.TitleBonDeCommandeInterne
                lblDate.Text = My.Resources.LblDateCommande
                lblFourn.Text = My.Resources.TxtExpediteur
                chkEtiq.Visible = False
            Case TypeBon.BonDeRetrocession
                Me.Text = My.Resources.TitleBonDeRetrocession
                lblDate.Text = My.Resources.LblDateRetrocession
                lblFourn.Text = My.Resources.TxtExpediteur
                lblDateLivr.Visible = False
                dtpDateLivr.Visible = False
            Case TypeBon.BonDeCommandeClient
                Me.Text = My.Resources.TitleBonDeCommandeClient
                lblDate.Text = My.Resources.LblDateCommande
                lblFourn.Text = My.Resources.TxtExpediteur
                lblMag.Text = My.Resources.LblClient
                lblMagList.Text = My.Resources.TxtClients
                lblRemise.Text = My.Resources.LblRemiseClient
            Case TypeBon.BonDeLivraisonClient
                Me.Text = My.Resources.TitleBonDeLivraisonClient
                lblDate.Text = My.Resources.LblDateLivraison
                lblFourn.Text = My.Resources.TxtExpediteur
                lblMag.Text = My.Resources.LblClient
                lblMagList.Text = My.Resources.TxtClients
                lblRemise.Text = My.Resources.LblRemiseClient
                lblDateLivr.Visible = False
                dtpDateLivr.Visible = False
            Case TypeBon.BonDeRetourFourniClient
                Me.Text = My.Resources.TitleBonDeRetourClient
                lblDate.Text = My.Resources.LblDateReTour
                lblFourn.Text = My.Resources.TxtDestinataire
                lblMag.Text = My.Resources.LblClient
                lblDateLivr.Visible = False
                dtpDateLivr.Visible = False
            Case TypeBon.FactureClient
                Me.Text = My.Resources.FactureClient
                lblDate.Text = My.Resources.LblDateFacture
                lblFourn.Text = My.Resources.TxtExpediteur
                lblMag.Text = My.Resources.LblClient
                lblMagList.Text = My.Resources.TxtClients
                lblRemise.Text = My.Resources.LblRemiseClient
                btAddToRecap.Text = My.Resources.ButtonAjouterALaFactureF3
                btValidTout.Text = My.Resources.ButtonValiderLaFactureF8
                lblDateLivr.Visible = False
                dtpDateLivr.Visible = False
            ' Any type not listed stops initialization with an exception carrying both the numeric
            ' value and the name of the type.
            Case Else
                Throw New SyvozaException(String.Format(My.Resources.TypeDeBonNonTraité01, CInt(typeDeBon), typeDeBon))
        End Select
        ' Client mode hides the settlement date and moves the discount box and its label into that
        ' freed slot. For example, tbRemise takes dtpDateRegl's Top and Left.
        If ClientMode Then
            UcModeRetrocession1.InitializeControl(DestType.Client)
            btAddToRecap.Text = My.Resources.ButtonAjouterAuBonF3
            If destCount > 1 Then
                btValidTout.Text = My.Resources.ButtonValiderLesBonsF8
            Else
                btValidTout.Text = My.Resources.ButtonValiderLeBonF8
            End If
            modelFilter.AllowNewModel = False
            lblDateRegl.Visible = False
            dtpDateRegl.Visible = False
            tbRemise.Top = dtpDateRegl.Top
            tbRemise.Left = dtpDateRegl.Left
            lblRemise.Top = lblDateRegl.Top
            lblRemise.Left = lblDateRegl.Left
            chkEtiq.Visible = False
            tbNum.Visible = False
            lblNumero.Visible = False
        End If
        ' On a cash register the retrocession selector is hidden. Elsewhere it is set up for
        ' suppliers and preset to Depot when the single selected destination is the depot.
        If RetroMode Then
            If MyPoste.IsCaisse Then
                UcModeRetrocession1.Visible = False
            Else
                UcModeRetrocession1.InitializeControl(DestType.Fourn)
                If destCount = 1 AndAlso gMagSelector.SelectedElemId = gIdDepot Then
                    UcModeRetrocession1.SelectedTypeRetro = TypeRetro.Depot
                End If
            End If
            btAddToRecap.Text = My.Resources.ButtonAjouterAuBonF3
            If destCount > 1 Then
                btValidTout.Text = My.Resources.ButtonValiderLesBonsF8
            Else
                btValidTout.Text = My.Resources.ButtonValiderLeBonF8
            End If
            modelFilter.AllowNewModel = False
            tbRemise.Visible = False
            lblRemise.Visible = False
            tbNum.Visible = False
            lblNumero.Visible = False
            lblDateRegl.Visible = False
            dtpDateRegl.Visible = False
        End If
        ' chkPointe follows CanPointe whatever the slip type.
        chkPointe.Visible = CanPointe
        Return True
    End Function

    Private Sub frmCommande_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skips all data loading while the form is shown in the designer.
        If DesignMode Then Return

        ' The number label mirrors the current visibility of the number box, so the label is
        ' hidden whenever the box is.
        lblNumero.Visible = tbNum.Visible
        ' Chargement des données.
        Dim rowBon As C1DataRow
        Dim j As Integer, dv As C1DataView

        ' Chooses the sender row given to ucCTLBon1: none in client mode, the store row from
        ' GetRowExp with a zero discount for stock slips, and otherwise the supplier found by the
        ' name shown in lblFournT.
        If ClientMode Then
            ucCTLBon1.RowFourn = Nothing
        ElseIf SortieStockMode OrElse typeDeBon = TypeBon.BonDeCreationStock Then
            tbRemise.Value = 0
            ucCTLBon1.RowFourn = GetRowExp()
        Else
            Dim cur = dvFourn.Find(lblFournT.Text)
            If typeDeBon = TypeBon.BonDeCreationStock Then
                tbRemise.Value = 0.0
            Else
                ' The supplier's discount is stored as a percentage and the box takes a fraction,
                ' so a stored 15 becomes 0.15.
                tbRemise.Value = CType(dvFourn(cur)("remise"), Double) / 100
            End If
            ucCTLBon1.RowFourn = dvFourn(cur)
        End If

        '-------------------------------------
        ' Initialisation de l'affichage
        '-------------------------------------
        Cursor = Cursors.WaitCursor

        ' With a single supplier the model list is restricted to the sender id; otherwise the
        ' filter is given -1 instead.
        If SingleFournMode Then
            modelFilter.Initialize(idExp)
        Else
            modelFilter.Initialize(-1)
        End If
        modelFilter.FillModel()
        cbDisplayType.DisplayMember = "Value"
        cbDisplayType.ValueMember = "ID"
        ' Users who cannot view purchase prices get the register display modes and no totals.
        ' Client mode uses the slStVt register list even for those who can.
        If Not CanViewPA() Then
            cbDisplayType.DataSource = displayModesCaisse
            lblTotal.Visible = False
            lblTMontant.Visible = False
        Else
            If ClientMode Then
                cbDisplayType.DataSource = slStVt.defs.displayModesCaisse
            Else
                cbDisplayType.DataSource = displayModes
            End If
        End If


        ' rowsBon collects the header rows created below, one per destination, in the order of the
        ' selector list.
        rowsBon = New ArrayList
        '---------------------------------------
        ' Initialisations spécifiques : Bons et
        ' Grille Récapitulative
        '---------------------------------------

        'Préparation des infos pour initialiser les bons.
        If ClientMode Then
            ' Destinations come from the client selector in client mode and from the store
            ' selector otherwise. The loop below reads the first destCount rows of this list.
            dv = gClientSelector.SelectedElemList
        Else
            dv = gMagSelector.SelectedElemList
        End If
        dvBon.Refresh(True)
        ' For supplier-side types the destination goes in idMag and the sender in idFourn;
        ' internal, client and retrocession types swap them. For example, an order from supplier
        ' 12 to stores 4 and 7 gives rows (4,12) and (7,12), while a client order from store 12 to
        ' clients 4 and 7 gives (12,4) and (12,7).
        For j = 0 To destCount - 1
            rowBon = dvBon.AddNew()
            Select Case typeDeBon
                Case TypeBon.BonDecommande
                    rowBon("idMag") = dv(j)("id")
                    rowBon("idFourn") = idExp
                    ' Orders record only datecom. Every other type records datelivr plus a
                    ' delivery type code.
                    rowBon("datecom") = CDate(dtpDate.Value).ToShortDateString
                Case TypeBon.BonDeCommandeInterne
                    rowBon("idMag") = idExp
                    rowBon("idFourn") = dv(j)("id")
                    rowBon("datecom") = CDate(dtpDate.Value).ToShortDateString
                Case TypeBon.BonDeCommandeClient
                    rowBon("idMag") = idExp
                    rowBon("idFourn") = dv(j)("id")
                    rowBon("datecom") = CDate(dtpDate.Value).ToShortDateString
                Case TypeBon.BondeLivraisonFournisseur
                    rowBon("idMag") = dv(j)("id")
                    rowBon("idFourn") = idExp
                    rowBon("datelivr") = CDate(dtpDate.Value).ToShortDateString
                    rowBon("type") = TypeBonLivraison.FournisseurClient
                    ' Supplier deliveries and returns start with pointe at 0, while invoices,
                    ' client and stock slips start at 1; retrocession sets no pointe.
                    rowBon("pointe") = 0
                Case TypeBon.BonDeRetourFourniFournisseur
                    rowBon("idMag") = dv(j)("id")
                    rowBon("idFourn") = idExp
                    rowBon("datelivr") = CDate(dtpDate.Value).ToShortDateString
                    rowBon("type") = TypeBonLivraison.FournisseurClientReprise
                    rowBon("pointe") = 0
                Case TypeBon.Facture
                    rowBon("idMag") = dv(j)("id")
                    rowBon("idFourn") = idExp
                    rowBon("datelivr") = CDate(dtpDate.Value).ToShortDateString
                    rowBon("type") = TypeBonLivraison.FournisseurClient
                    rowBon("pointe") = 1
                Case TypeBon.BonDeRetrocession
                    rowBon("idMag") = idExp
                    rowBon("idFourn") = dv(j)("id")
                    rowBon("datelivr") = CDate(dtpDate.Value).ToShortDateString
                    rowBon("type") = TypeBonLivraison.Retrocession
                    rowBon("comRetro") = 1
                Case TypeBon.BonDeLivraisonClient, TypeBon.FactureClient
                    rowBon("idMag") = idExp
                    rowBon("idFourn") = dv(j)("id")
                    rowBon("datelivr") = CDate(dtpDate.Value).ToShortDateString
                    rowBon("type") = TypeBonLivraison.ClientDirect
                    rowBon("pointe") = 1
                    rowBon("comRetro") = 1
                Case TypeBon.BonDeRetourFourniClient
                    rowBon("idMag") = idExp
                    rowBon("idFourn") = dv(j)("id")
                    rowBon("datelivr") = CDate(dtpDate.Value).ToShortDateString
                    rowBon("type") = TypeBonLivraison.CommissionaireVersAcheteurFinal
                    rowBon("pointe") = 1
                    rowBon("comRetro") = 1
                Case TypeBon.BonDeCreationStock
                    rowBon("idMag") = dv(j)("id")
                    rowBon("idFourn") = idExp
                    rowBon("datelivr") = CDate(dtpDate.Value).ToShortDateString
                    rowBon("type") = TypeBonLivraison.Stock
                    rowBon("pointe") = 1
                    rowBon("comRetro") = 1
                ' A stock exit has no second party, so both columns hold the sender.
                Case TypeBon.BonDeSortieDeStock
                    rowBon("idMag") = idExp
                    rowBon("idFourn") = idExp
                    rowBon("datelivr") = CDate(dtpDate.Value).ToShortDateString
                    rowBon("type") = TypeBonLivraison.SortieDeStock
                    rowBon("pointe") = 1
                    rowBon("comRetro") = 1
                Case Else
                    Throw New SyvozaException(String.Format(My.Resources.TypeDeBonNonTraité01, CInt(typeDeBon), typeDeBon))
            End Select
            ' The row is committed to dvBon before being kept in rowsBon.
            rowBon.EndEdit()
            rowsBon.Add(rowBon)
        Next j

        ' Affectation du taux de remise
        tbRemise.Value = GetRemiseFromPos(0)

        ' Affichage
        UpdateRecapGrid()
        ' Stock exits and client mode are always limited to the TypeDeBon view. Other slips get
        ' the Normal view only when the user has the FindArt right.
        If SortieStockMode OrElse ClientMode Then
            ucCTLBon1.SetModeBon(typeDeBon, ModeVisualisation.TypeDeBon)
        ElseIf gAccessRights.HasAccess(UserAccess.FindArt) Then
            ucCTLBon1.SetModeBon(typeDeBon, ModeVisualisation.Normal)
        Else
            ucCTLBon1.SetModeBon(typeDeBon, ModeVisualisation.TypeDeBon)
        End If
        ' The control receives the header rows only after all of them are created and committed.
        ucCTLBon1.SetBonsMags(rowsBon)

        ' Initialisation du nouvel article.
        ucCTLBon1.NewArtMgr = newArtMgr

        ' End init display
        EditionMode(False)
        Cursor = Cursors.Default
    End Sub

    Private Sub FillRetroInfo()

        ' The dictionary is rebuilt on each call, so entries from earlier selections do not
        ' remain.
        retroInfoList = New Dictionary(Of Integer, cRetroInfo)
        ' Off a cash register, each selected id gets its own entry built from that id and the
        ' client flag. Dictionary.Add throws if the same id appears twice in the list.
        If Not MyPoste.IsCaisse Then
            Dim i As Integer, dv As C1DataView
            If ClientMode Then
                dv = gClientSelector.SelectedElemList
            Else
                dv = gMagSelector.SelectedElemList
            End If
            For i = 0 To dv.Count - 1
                retroInfoList.Add(CType(dv(i)("id"), Integer), New cRetroInfo(CType(dv(i)("id"), Integer), ClientMode))
            Next i
        Else
            'Magasin depot
            If idExp = gIdDepot Then
                Dim rinf As cRetroInfo
                rinf = New cRetroInfo(gMagSelector.MonoSelection, False)
                retroInfoList.Add(gMagSelector.MonoSelection, rinf)
                modeRetro = rinf.ModeRetro
            Else
                retroInfoList.Add(gMagSelector.MonoSelection, New cRetroInfo(0))
            End If
        End If

    End Sub

    Private Sub CreateModel(ByVal idSCat As Integer, ByVal nomMod As String)
        ' In demo mode the whole MODEL table is counted: 29 models still allow a new one, while 30
        ' or more show the message and open no dialog.
        If IsDemoMode() AndAlso GetIntegerFromBase("SELECT COUNT(*) FROM MODEL") >= 30 Then
            SyvozaMessage.Show(My.Resources.TxtVotreApplicationEstEnModeDemo,
                               My.Resources.TxtVousNePouvezPasCreerPlusDe30Modeles, "DEMO")
            Exit Sub
        End If
        ' The editor is given the sender, the subcategory and the proposed name. Using disposes
        ' the dialog however it closes.
        Using frmNM As New FrmEditModel
            If frmNM.ShowDialog(idExp, idSCat, nomMod) = DialogResult.OK Then
                nomMod = frmNM.ModelName
                ' Only an OK result refreshes the filter, using the id of the model just saved, so
                ' the new model can be picked at once.
                modelFilter.RefreshModel(frmNM.ModelId)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The row (discount, margin and rounding) of the sending store, for the stock exits and
    ''' creations: the sender is then a store, which the suppliers of dvFourn do not hold.
    ''' </summary>
    Private Function GetRowExp() As C1DataRow
        ' Builds a new dataset on every call rather than reusing dvFourn, and the view is filled
        ' with the whole FournMagCom table.
        Dim ds As New C1DataSet
        Dim dv As New C1DataView

        ds.DataLibrary = "slDataLibrary"
        ds.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        ds.DataSetDef = "DSFournCom"
        ' Automatic filling is turned off, so the explicit Fill below is what loads the data,
        ' after the view is bound and sorted.
        ds.FillOnRequest = False
        dv.DataSet = ds
        dv.TableViewName = "FournMagCom"
        ' The sort on id is what lets Find search by idExp.
        dv.Sort = "id"
        ds.Fill()
        Dim pos As Integer = dv.Find(idExp)
        ' When the sending store is not found, Nothing is returned and ucCTLBon1 then gets no
        ' sender row.
        If pos < 0 Then Return Nothing
        Return dv(pos)
    End Function

End Class
