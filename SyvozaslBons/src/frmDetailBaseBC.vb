#Region "Imports directives"

Imports C1.Data
Imports C1.C1Preview

Imports System.Linq
Imports System.Data.Linq
Imports System.Data.SqlClient
Imports System.Transactions
Imports System.Collections.Generic

Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slBase.Utils
Imports Syvoza.slStVt
Imports Syvoza.slBaseGrid
Imports Syvoza.slBaseGrid.defs
Imports Syvoza.slConnect
Imports Syvoza.slConnect.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slCommun.Utils
Imports Syvoza.slCommun.cGridColDesc
Imports Syvoza.slCommun.CGridPrinter
Imports Syvoza.slEtiq
Imports Syvoza.slEtiq.ETypes
Imports Syvoza.slBons.EBons
Imports Syvoza.slBons.defs
Imports Syvoza.slBons.My.Resources
Imports Syvoza.slCommun.cGlobalAddUpdate
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports Syvoza.slStock
Imports Syvoza.slStock.defs

#End Region


''' <summary>
''' Shows the detail lines of one order slip in a grid with ordered, received and remaining
''' quantities, average purchase and resale prices, and totals. It also lets the user add a line
''' from a barcode, change the slip-wide discount, and print or export the slip. The data source is
''' DSDetailBC, filtered on IdBon in its BeforeFill handler. FillGrid derives the per-row values,
''' and ComputeTotal and PostFillGrid derive the totals; PostFillGrid records the first totals as
''' initialTotal and initialQtt, which WriteLog and DoChangeRemise use to log differences. AddCode
''' and DoChangeRemise write to the database and then call ProcessStartSearch to reload the grid.
''' PrintOpt is filled by the option dialogs, read by the print overrides, and cleared in
''' EndProcessPrintGrid unless AutoPrint is set.
''' </summary>
Public Class frmDetailBaseBC
    Inherits frmDetailBon

    ''' <summary>
    ''' Grid column indices. Each value must be the position of the matching descriptor in
    ''' myColList; lastCol (19) equals the number of descriptors.
    ''' </summary>
    Protected Enum colDef
        '(idMod, isPrinted, Fourn, Cat, sCat, Model, Qte, Pa, Pv, pt, lastCol)
        idMod = 0
        isPrinted = 1
        fourn = 2
        cat = 3
        scat = 4
        model = 5
        observation = 6
        couleur = 7
        PAExp = 8
        PABrut = 9
        PANet = 10
        qteCom = 11
        totCom = 12
        ''' <summary>
        ''' Not read from the database: FillGrid computes it as qteCom minus qteRest.
        ''' </summary>
        qteRec = 13
        totRec = 14
        qteRest = 15
        totRest = 16
        pvm = 17
        idCoul = 18
        ''' <summary>
        ''' One past the last real column, so it equals the column count.
        ''' </summary>
        lastCol = 19
    End Enum

    ''' <summary>
    ''' One descriptor per colDef value, in the same order. The three ButtonQte/ButtonTotal pairs
    ''' are the ordered, received and remaining groups. idMod and idCoul are hidden and hold only
    ''' identifiers.
    ''' </summary>
    Private myColList As List(Of cGridColDesc) = _
    New List(Of cGridColDesc) From { _
        New cGridColDesc("idMod", cGridColDesc.gridColType.kColHidden, 1), _
        New cGridColDesc("isPrinted", cGridColDesc.gridColType.kBoolean, 1), _
        New cGridColDesc(ButtonFournisseur, cGridColDesc.gridColType.kText), _
        New cGridColDesc(ButtonCateg, cGridColDesc.gridColType.kText), _
        New cGridColDesc(ButtonSsCateg, cGridColDesc.gridColType.kText), _
        New cGridColDesc(ButtonModele, cGridColDesc.gridColType.kText), _
        New cGridColDesc("Observation", cGridColDesc.gridColType.kText, 1), _
        New cGridColDesc(ButtonCouleur, cGridColDesc.gridColType.kText), _
        New cGridColDesc(ButtonExp, cGridColDesc.gridColType.kPrice, 1), _
        New cGridColDesc(ButtonBrut, cGridColDesc.gridColType.kPrice), _
        New cGridColDesc(ButtonNet, cGridColDesc.gridColType.kPrice), _
        New cGridColDesc(ButtonQte, cGridColDesc.gridColType.kQuantity, 2), _
        New cGridColDesc(ButtonTotal, cGridColDesc.gridColType.kPrice, 2), _
        New cGridColDesc(ButtonQte, cGridColDesc.gridColType.kQuantity, 2), _
        New cGridColDesc(ButtonTotal, cGridColDesc.gridColType.kPrice, 2), _
        New cGridColDesc(ButtonQte, cGridColDesc.gridColType.kQuantity, 2), _
        New cGridColDesc(ButtonTotal, cGridColDesc.gridColType.kPrice, 2), _
        New cGridColDesc(ButtonPVM, cGridColDesc.gridColType.kPrice), _
        New cGridColDesc("idCoul", cGridColDesc.gridColType.kColHidden, 1)}
    ''' <summary>
    ''' Nothing means no print options have been chosen yet, which makes the print and save paths
    ''' show their dialog.
    ''' </summary>
    Private _PrintOpt As PrintBCOpt

    Protected changing As Boolean

    Public Property PrintOpt() As PrintBCOpt
        Get
            Return _PrintOpt
        End Get
        Set(ByVal value As PrintBCOpt)
            _PrintOpt = value
        End Set
    End Property

    ''' <summary>
    ''' Sets up the base-class layout for this column set. ColList and the col* indexes must agree
    ''' with colDef, because the base class addresses columns only through them.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None

        ' Sets the number of header rows. PrepareGrid uses row 0 as the merged group-label row
        ' above the column captions.
        fixedRows = 2
        fgAllowEdit = True

        ' Columns 2 through 7 are colDef.fourn through colDef.couleur, the designation block that
        ' is sortable.
        firstSortCol = 2
        lastSortCol = 7
        ' Column 5 is colDef.model, so the totals label appears under the model name.
        totalLabelCol = 5
        modelCol = 0

        ColList = myColList

        ' Maps the generic column slots used by the base class onto this layout. colStartSort and
        ' colFourn both point at the supplier column.
        colIsPrinted = colDef.isPrinted
        colNomModel = colDef.model
        colObs = colDef.observation
        colNomCoul = colDef.couleur
        colIdCoul = colDef.idCoul
        colPABrut = colDef.PABrut
        colStartSort = colDef.fourn
        colQte = colDef.qteCom
        colFourn = colDef.fourn

    End Sub

    ''' <summary>
    ''' Switches to barcode-entry mode: editing, the header fields, the label and print buttons, and
    ''' the add-code command are all turned off. The close button becomes Cancel.
    ''' </summary>
    Public Sub SetSaisieCBMode()

        modeSaisieCB = True
        fgAllowEdit = False
        tbObs.Enabled = False
        tbNum.Enabled = False
        btPrintEtiq.Visible = False
        btPrint.Visible = False
        tbRemise.Enabled = False
        cmd_AddCode.Visible = False
        btClose.Text = TxtAnnuler

    End Sub

    ''' <summary>
    ''' Sets the order-slip icon and then hands off to the base dialog with the same slip id and
    ''' print mode.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idBon As Integer, ByVal printMode As AutoPrintMode) As System.Windows.Forms.DialogResult

        SetIcon(My.Resources.BC_Rech_16)

        Return MyBase.ShowDialog(idBon, printMode)

    End Function

    ''' <summary>
    ''' Adds two extra menu entries after the base set-up. The numbers 1 and 2 identify which entry
    ''' was chosen.
    ''' </summary>
    Protected Overrides Sub PostInitializeDialog()
        MyBase.PostInitializeDialog()

        AddCustomMenu(1, TxtExporterEnPHL, Nothing)
        AddCustomMenu(2, "Exporter la liste des articles", Nothing)

    End Sub

    ''' <summary>
    ''' Copies observation, discount and delivery date from the first row of dvBon into their
    ''' controls before the base refresh runs.
    ''' </summary>
    Protected Overrides Sub RefreshPrintModeBoundControls()

        tbObs.Value = dvBon(0)("obs")
        tbRemise.Value = dvBon(0)("remise")
        dtpLivraison.Value = dvBon(0)("dateLiv")

        MyBase.RefreshPrintModeBoundControls()

    End Sub
    ''' <summary>
    ''' Derives coefRemiseMarge from the stored discount before the base initialisation runs.
    ''' Example: remise 10 with no comRetro gives 1 - 0.10 = 0.9; with comRetro 1.2 it gives 0.9 *
    ''' 1.2 = 1.08.
    ''' </summary>
    Protected Overrides Sub InitializeDialog()

        lblDate.Value = dvBon(0)("dateCom")
        tbRemise.Value = dvBon(0)("remise")

        If dvBon(0)("comRetro") Is DBNull.Value Then
            coefRemiseMarge = 1 - CDbl(dvBon(0)("remise")) / 100
        Else
            coefRemiseMarge = (1 - CDbl(dvBon(0)("remise")) / 100) * CDbl(dvBon(0)("comRetro"))
        End If

        MyBase.InitializeDialog()

    End Sub

    ''' <summary>
    ''' Builds the header row and sets column visibility. Row 0 receives merged group labels over
    ''' column ranges. Which price and quantity columns show depends on the slip type, the user's
    ''' right to see average purchase prices, and AutoPrint.
    ''' </summary>
    Protected Overrides Sub PrepareGrid()
        Dim oRange As C1.Win.C1FlexGrid.CellRange

        MyBase.PrepareGrid()

        'Trois lignes fixes, la ligne 0 contient les templates des labels de totaux, et ligne 1 et 2 les entetes de colonnes
        With fgResult.Rows(0)
            .AllowMerging = True
            .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Style.Font = New Font(.Style.Font, FontStyle.Bold)
        End With

        ' The merged range covers supplier through colour, the same span as the sortable
        ' designation columns.
        oRange = fgResult.GetCellRange(0, colDef.fourn, 0, colDef.couleur)
        oRange.Data = ButtonDesignation

        ' For client slips the price group starts at PABrut, so the sender purchase price column
        ' is left out of the group label.
        If IsBonClient(typeDeBon) Then
            oRange = fgResult.GetCellRange(0, colDef.PABrut, 0, colDef.PANet)
            oRange.Data = "Prix revente"
        Else
            oRange = fgResult.GetCellRange(0, colDef.PAExp, 0, colDef.PANet)
            oRange.Data = ButtonPrixAchatMoy
        End If

        ' With the right, every column stays visible and only the group labels change. Without it,
        ' all price and total columns are hidden and only quantities remain.
        If CanViewPAMCaisse() Then
            'Les entêtes de groupes si l'utilsiateur a le droit de voir les PAMS
            If AutoPrint Then
                'commande seulement
                fgResult.Cols(colDef.totRec).Visible = False
                fgResult.Cols(colDef.totRest).Visible = False
                fgResult.Cols(colDef.qteRec).Visible = False
                fgResult.Cols(colDef.qteRest).Visible = False
            Else
                'Commande
                oRange = fgResult.GetCellRange(0, colDef.qteCom, 0, colDef.totCom)
                oRange.Data = ButtonCommande

                'Livré
                oRange = fgResult.GetCellRange(0, colDef.qteRec, 0, colDef.totRec)
                oRange.Data = ButtonLivre

                'Restant
                oRange = fgResult.GetCellRange(0, colDef.qteRest, 0, colDef.totRest)
                oRange.Data = ButtonRestant
            End If

        Else
            'L'utilisateur n'a pas le droit de voir les PAMs on cache les colonnes
            'les réponses en quantités
            fgResult.Cols(colDef.PAExp).Visible = False
            fgResult.Cols(colDef.PABrut).Visible = False
            fgResult.Cols(colDef.PANet).Visible = False
            fgResult.Cols(colDef.totCom).Visible = False
            fgResult.Cols(colDef.totRec).Visible = False
            fgResult.Cols(colDef.totRest).Visible = False

            'Les en têtes de colonnes
            'Le PAM
            If AutoPrint Then
                'Bon de commande on change le nom de la colonne commande en quantité et cache les autres
                fgResult.Cols(colDef.qteCom).Caption = ButtonQuantite
                fgResult.Cols(colDef.qteRec).Visible = False
                fgResult.Cols(colDef.qteRest).Visible = False
            Else
                'on re met sur commande
                fgResult.Cols(colDef.qteCom).Caption = ButtonCommande
                fgResult.Cols(colDef.qteRec).Caption = ButtonLivre
                fgResult.Cols(colDef.qteRest).Caption = ButtonRestant
            End If
        End If


        ' The supplier column follows CanShowFourn, and the observation column shows only when
        ' gDBConfigMgr.IsToto is true.
        fgResult.Cols(colDef.fourn).Visible = CanShowFourn()
        fgResult.Cols(colDef.observation).Visible = gDBConfigMgr.IsToto

        ' Called last so column widths fit the final captions and group labels.
        fgResult.AutoSizeCols()

    End Sub
    ''' <summary>
    ''' Reloads this slip's lines and adds one grid row per line, returning the line count. Received
    ''' values are derived: qteRec = qttcom - qttrest and totRec = TotCom - TotRest. Unit prices are
    ''' totals divided by the ordered quantity. Example: qttcom 4, qttrest 1, TotCom 100 gives
    ''' qteRec 3, and PANet 25 if TotRest is 25, totRec is 75. Each line's sender purchase total is
    ''' also added to totalPAExp, which ComputeTotal uses.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer
        Dim dr As C1DataRow
        Dim row As C1.Win.C1FlexGrid.Row
        Dim i As Integer
        Dim qteCom As Decimal
        Dim PAExp As Double

        ' Only the database fill is inside the search bracket; the row-building loop runs after
        ' it.
        BeginDatabaseSearch()

        ' Clear removes the rows of the previous load so that a reload does not stack old and new
        ' lines. The Fill is limited to IdBon by DSDetailBC_BeforeFill.
        Me.DSDetailBC.Clear()
        Me.DSDetailBC.Fill()

        EndDatabaseSearch()

        For i = 0 To dvDetailBC.Count - 1

            ' Reports a fraction from 0 up to (n-1)/n as rows are processed.
            StepProgressBar(i / dvDetailBC.Count)

            dr = dvDetailBC.Item(i)
            row = fgResult.Rows.Add()
            qteCom = dr("qttcom")
            ' A missing sender purchase total counts as 0, both in the row and in totalPAExp.
            If dr("totalPrixAchatExpediteur") IsNot DBNull.Value Then
                PAExp = dr("totalPrixAchatExpediteur")
            Else
                PAExp = 0
            End If

            row(colDef.idMod) = dr("idMod")
            row(colDef.fourn) = dr("nomFourn")
            row(colDef.cat) = dr("cat")
            row(colDef.scat) = dr("scat")
            row(colDef.model) = dr("mod")
            row(colDef.couleur) = dr("nomCoul")
            row(colDef.observation) = dr("observations")
            row(colDef.idCoul) = dr("idCoul")

            'On remplit combien ont été commandé et combien sont reçus
            row(colDef.qteCom) = qteCom
            ' qteRest keeps the raw remaining quantity from the database; qteRec is derived from
            ' it on the next line.
            row(colDef.qteRest) = dr("qttrest") 'On garde cette valeur pour le check of
            row(colDef.qteRec) = Decimal.Subtract(qteCom, dr("qttrest"))
            row(colDef.totCom) = dr("TotCom")
            row(colDef.totRest) = dr("TotRest")
            row(colDef.totRec) = CDbl(row(colDef.totCom)) - CDbl(row(colDef.totRest))
            ' A line with an ordered quantity of 0 has its unit prices set to 0 rather than
            ' dividing by zero.
            If qteCom <> 0 Then 'On affiche pas les prix venant d'une vente
                'Le PAM express
                row(colDef.PAExp) = slCommun.CV.CMoney(PAExp / qteCom)
                'Le PAM brut
                row(colDef.PABrut) = slCommun.CV.CMoney(CDbl(dr("totalPrixAchat")) / qteCom)
                'Le PAM net
                row(colDef.PANet) = slCommun.CV.CMoney(CDbl(row(colDef.totCom)) / qteCom)
                'Le PVM net
                row(colDef.pvm) = slCommun.CV.CMoney(CDbl(dr("pvtcom")) / qteCom)
            Else
                'Le PAM express
                row(colDef.PAExp) = 0
                'Le PAM brut
                row(colDef.PABrut) = 0
                'Le PVM net
                row(colDef.pvm) = 0
            End If

            ' Every row starts unprinted; ctlBon_PrintingCTLHeader marks the rows of a model as
            ' printed when its header is output.
            row(colDef.isPrinted) = False

            'ecriture totaux
            totalPAExp += PAExp

        Next

        Return dvDetailBC.Count

    End Function

    ''' <summary>
    ''' After the base totals, computes global gain and margin from the ordered total and
    ''' totalPAExp. Example: ordered total 1200 and totalPAExp 1000 give a gain of 200 and a margin
    ''' of 1.2. lblMargeGlobale is also read by AddCode under the UseCoefMargePA policy. Without
    ''' sender prices, the four gain and margin labels are hidden instead.
    ''' </summary>
    Protected Overrides Sub ComputeTotal()
        Dim mGainglobal As Double

        MyBase.ComputeTotal()

        If HasPAExp Then
            ' Hands the sender purchase price column index to the base class, but only when the
            ' slip has such prices.
            colPAExp = colDef.PAExp
            mGainglobal = CDbl(fgResult(totalRow, colDef.totCom)) - totalPAExp
            Me.lblGainGlobal.Value = mGainglobal
            Me.lblMargeGlobale.Value = slCommun.CV.CMoney(CDbl(fgResult(totalRow, colDef.totCom)) / totalPAExp)
        Else
            lblGainGlobal.Visible = False
            lblMargeGlobale.Visible = False
            lblTGainGlobal.Visible = False
            lblTMargeGlobale.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Runs after each grid load. The baseline totals are taken only while the form is still
    ''' hidden, which is the first load, so later reloads are measured against the slip as it was
    ''' opened.
    ''' </summary>
    Protected Overrides Sub PostFillGrid()

        'En cas de création initialisation des totaux
        If Not Me.Visible Then
            initialTotal = fgResult(totalRow, colDef.totCom)
            ' CInt rounds the ordered quantity total to a whole number for the baseline.
            initialQtt = CInt(fgResult(totalRow, colDef.qteCom))

            'affiche ou cache la colonne Pa expéditeur
            fgResult.Cols(colDef.PAExp).Visible = HasPAExp AndAlso chkAffichageDesPrixDachatExpediteur.Checked
        End If

        MyBase.PostFillGrid()

    End Sub

    ''' <summary>
    ''' Adds one line from a scanned or typed code. The steps are: read the article id, refuse it if
    ''' it is already on the slip, load the article with its stock row in the source shop, propose
    ''' prices, let the user confirm price and quantity, insert the line in a transaction, then
    ''' reload and log. Every early exit leaves the database unchanged.
    ''' </summary>
    Protected Overrides Sub AddCode()

        'Ajout d'une ligne de commande
        Dim mdj As Long
        Dim code As String
        Dim mmod As Article
        Dim lastmod As Invent.StockMag
        Dim pbrut, PAExp, pvente As Double
        Dim q As Decimal
        Dim l As LigneCom
        Dim res As Boolean

        q = 0

        'récupération du code
        mdj = 0
        code = ""

        ' When GetCode returns True, mdj is used as the article id for every lookup below.
        res = GetCode(mdj, code)

        If res = True Then  '(le traitement de la touche entrée est fait dans GetCode)

            'initialisation
            pbrut = 0
            PAExp = 0
            pvente = 0

            'test si le code barre a deja été saisi dans le bon
            Using mydc As New dcBonsDataContext(gDBConfigMgr.cxString)
                l = (From lc In mydc.LigneComs
                    Where lc.idCom = IdBon And lc.idArt = mdj Select lc).FirstOrDefault
            End Using

            If Not l Is Nothing Then
                '.. oui
                'On avertit l'utilisateur que ce code est déjà dans le bon
                SyvozaMessage.Show(CeCodeExisteDéjàDansLeBon, AjoutDeCode)
                Exit Sub
            End If

            'On a pas encore saisie de code a barre
            'récupération du modèle correspondant
            Using mydc As New dcBonsDataContext(gDBConfigMgr.cxString)

                ' The article is joined to its stock row in the source shop. The article gives the
                ' model, supplier and last purchase price; the stock row gives the average
                ' purchase price and the sale price.
                Dim k = (From a In mydc.Articles _
                         Join s In mydc.StockMags On a.id Equals s.idArt _
                         Where s.idMag = idSource And a.id = mdj).FirstOrDefault
                ' An article with no stock row in the source shop is dropped without a message.
                If k Is Nothing Then
                    Exit Sub
                End If

                mmod = k.a
                lastmod = k.s

                ' For incoming slips, the article's model must belong to the slip's destination
                ' supplier.
                If modeDeBon = ModeBon.Entree Then
                    If mmod.Model.idFourn <> Me.idDest Then
                        'le code n'a pas un bon fournisseur
                        SyvozaMessage.Show(CeCodeNeCorrespondPasAuFournisseurDeCeBon, AjoutDeCode)
                        Exit Sub
                    End If
                End If

                'récupération derniere transaction ==> pour avoir le dernier PA/PV associé à un objet identique (même Mod/coul) à celui entré
                l = (From vl In mydc.LigneComs Join a In mydc.Articles On vl.idArt Equals a.id _
                     Where vl.idCom = IdBon And a.idMod = mmod.idMod And a.idCoul = mmod.idCoul _
                     Select vl).FirstOrDefault
            End Using

            ' A sibling line supplies its purchase, sender and sale prices. Otherwise prices come
            ' from the article and the stock row.
            If Not l Is Nothing Then
                'l'objet avait été ajouté précédemment dans le bon
                'on récupère les derniers PAM/PVM qui ont transité pour cet objet
                pbrut = l.prixAchat
                If l.prixAchatExpediteur.HasValue Then
                    PAExp = l.prixAchatExpediteur.Value
                End If
                pvente = l.prixVente
            Else

                ' An incoming slip uses the last purchase price as both the gross and the sender
                ' purchase price.
                If modeDeBon = ModeBon.Entree Then
                    'PAM brut PAM express ==> on récupère le dernier PA entré pour cet objet
                    pbrut = mmod.dernierPA
                    PAExp = mmod.dernierPA

                Else
                    'on applique la politique de retrocession
                    Dim mri As New cRetroInfo(Me.idDest, False)

                    ' UsePAM and CoefPA both take the average purchase price. UseCoefMargePA
                    ' multiplies it by the current global margin label. CoefPV1 to CoefPV5 pass
                    ' level 1 to 5 to ComputePR. Any other mode raises an exception carrying its
                    ' numeric value.
                    Select Case mri.ModeRetro
                        Case TypeRetro.UseCoefMargePA
                            pbrut = lastmod.prixAchatMoy * CDbl(lblMargeGlobale.Value)

                        Case TypeRetro.UsePAM
                            pbrut = lastmod.prixAchatMoy

                        Case TypeRetro.CoefPA
                            pbrut = lastmod.prixAchatMoy

                        Case TypeRetro.CoefPV1
                            pbrut = gPrixReventeMgr.ComputePR(mdj, mmod.dernierPA, lastmod.prixVente, 1)

                        Case TypeRetro.CoefPV2
                            pbrut = gPrixReventeMgr.ComputePR(mdj, mmod.dernierPA, lastmod.prixVente, 2)

                        Case TypeRetro.CoefPV3
                            pbrut = gPrixReventeMgr.ComputePR(mdj, mmod.dernierPA, lastmod.prixVente, 3)

                        Case TypeRetro.CoefPV4
                            pbrut = gPrixReventeMgr.ComputePR(mdj, mmod.dernierPA, lastmod.prixVente, 4)

                        Case TypeRetro.CoefPV5
                            pbrut = gPrixReventeMgr.ComputePR(mdj, mmod.dernierPA, lastmod.prixVente, 5)
                        Case Else
                            Throw New SyvozaException(My.Resources.TypeDeRétrocessionInconnu & CInt(mri.ModeRetro))

                    End Select
                    ' In this branch the sender purchase price is always the stock row's average
                    ' purchase price, whatever the retrocession mode.
                    PAExp = lastmod.prixAchatMoy

                End If
                ' With no sibling line, the sale price always comes from the stock row, for
                ' incoming and other slips alike.
                pvente = lastmod.prixVente

            End If

            Using dlgAddCode As New frmAddCode

            ' The dialog receives only the purchase and sale prices. PAExp is not shown and is
            ' written exactly as derived above. Cancelling exits before anything is written.
            If dlgAddCode.ShowDialog(CStr(mdj), pbrut, pvente, False) <> Windows.Forms.DialogResult.OK Then Exit Sub

            pbrut = dlgAddCode.PA
            pvente = dlgAddCode.PV
            q = dlgAddCode.Qtt
            End Using

            'inserer le total dans la base
            Try
                ' The insert commits only when Complete is reached. An exception before that
                ' leaves the scope uncompleted, so the insert is rolled back.
                Using tscope As New TransactionScope
                    Using mydc As New dcBonsDataContext(gDBConfigMgr.cxString)

                        'insert dans ligneCom
                        mydc.AddLigneCom(IdBon, mmod.id, q, pbrut, pvente, PAExp)

                    End Using
                    tscope.Complete()
                End Using

                'redessine la grille
                Me.ProcessStartSearch()
                ' Set after the reload so that callers see the slip as modified.
                lineBonChanged = True

                'insert dans la log
                Me.WriteLog()

            Catch ex As Exception
                ' Any failure, including one raised while reloading or logging after the commit,
                ' is wrapped in a single error.
                Throw New SyvozaException(My.Resources.ErreurDAjoutDeCode, ex)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Applies a new slip-wide discount through DoChangeRemise, then rebuilds coefRemiseMarge from
    ''' the value now in tbRemise. It uses the same formula as InitializeDialog.
    ''' </summary>
    Protected Overridable Sub ChangeRemise()

        'Changement du bon au complet de la remise
        'Met à jour seulement ligneCom.remisemax

        'Gestion de la montée en colonne de la remise
        DoChangeRemise()

        ' The coefficient is rebuilt only when coefChanged is set; DoChangeRemise sets it when the
        ' discount actually changes.
        If coefChanged Then
            'on met à jour le nouveau coefRemiseMarge
            If dvBon(0)("comRetro") Is DBNull.Value Then
                coefRemiseMarge = 1 - CDbl(tbRemise.Value) / 100
            Else
                coefRemiseMarge = (1 - CDbl(tbRemise.Value) / 100) * CDbl(dvBon(0)("comRetro"))
            End If
        End If


    End Sub
    ''' <summary>
    ''' Asks for a new discount and, only if it differs, stores it through UpdateBCRemise, reloads
    ''' the grid and logs the change in value. The database update runs outside any transaction and
    ''' before the reload.
    ''' </summary>
    Protected Sub DoChangeRemise()
        Dim mRemise As Double
        Dim mCoef As Double

        ' tbRemise holds a percentage, while EnterPercent works on a fraction. Example: 12.5
        ' becomes 0.125 here and is multiplied back to 12.5 after the dialog.
        mRemise = CDbl(tbRemise.Value) / 100
        mCoef = coefRemiseMarge

        If EnterPercent(My.Resources.TxtEntrezLaNouvelleRemise, mRemise) Then
            mRemise *= 100

            'Change la remise
            If mRemise <> CDbl(tbRemise.Value) Then
                Me.tbRemise.Value = mRemise
                Me.coefChanged = True

                Try

                    SqlUtils.ExecSimpleProc("UpdateBCRemise", "idBC", IdBon, "remise", mRemise)

                    ' Read before the reload. initialTotal is not reset by reloads while the form
                    ' is visible, so the logged amount is new total minus baseline.
                    Dim oldTotal As Double = initialTotal
                    Dim logmsg As String

                    Me.ProcessStartSearch()
                    logmsg = String.Format(TxtFormatModificationDuBonDe0N12Du3DdMMYy, typeBonText, tbNum.Text, lblDest.Value, lblDate.Value)
                    ' The quantity difference is logged as 0 because only the discount changed.
                    LogOperation(Me.idSource, logmsg, CDbl(fgResult(totalRow, colDef.totCom)) - oldTotal, 0, TypeOperation.Standard, IdBon, False, False)

                Catch ex As Exception
                    Throw New SyvozaException(My.Resources.ErrorErreurDeMiseAJourDuBonDeCommande, ex)

                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Logs the change since the slip was opened. Example: baseline total 500 and quantity 10, now
    ''' 650 and 13, logs +150 in value and +3 in quantity.
    ''' </summary>
    Protected Overrides Sub WriteLog()

        Dim logmsg As String

        logmsg = String.Format(TxtFormatModificationDuBonDe0N12Du3DdMMYy, typeBonText, tbNum.Text, lblDest.Value, lblDate.Value)
        LogOperation(idSource, logmsg, CDbl(fgResult(totalRow, colDef.totCom)) - initialTotal, CDec(fgResult(totalRow, colDef.qteCom)) - initialQtt, TypeOperation.Standard, IdBon, False, False)

    End Sub

    ''' <summary>
    ''' Returns True when the grid detail should be printed, and False when the article list was
    ''' printed instead or the user cancelled. The options dialog appears when no options exist yet
    ''' or when not in AutoPrint. In AutoPrint with existing options, those options are reused
    ''' without asking.
    ''' </summary>
    Protected Overrides Function DisplayPrintOptionDialog() As Boolean

        If PrintOpt Is Nothing OrElse Not Me.AutoPrint Then

            If PrintOpt Is Nothing Then
                PrintOpt = New PrintBCOpt
            End If

            'L'utilisateur n'a pas changer les options d'impression, réaffichage du dialogue d'impression
            Using dlgPrintOptions As New frmPrintBCOptions
                Dim res As DialogResult

                If AutoPrint Then
                    ' In AutoPrint the quantity-mode choice is hidden. InitPrintDetails and the
                    ' header handler also skip quantity-mode output in that case.
                    dlgPrintOptions.HideModeSelector = True
                End If

                res = dlgPrintOptions.ShowDialog(PrintOpt, Me.typeDeBon)

                If res = Windows.Forms.DialogResult.OK Then
                    'Si on imprime, la liste des-articles on ferme
                    printOptions.orientation = PrintOpt.printOrientation
                    If PrintOpt.printListArt Then
                        ' When the warehouse module is in use and the source is the depot, both
                        ' warehouse-related flags of PrintListArt are switched on.
                        If cBaseEntrepotMgr.IsInUse And Me.idSource = gIdDepot Then
                            PrintListArt(False, PrintOpt.printPAM, PrintOpt.printPVM, False, True, 1, True)
                        Else
                            PrintListArt(False, PrintOpt.printPAM, PrintOpt.printPVM, False, False, 1, False)
                        End If
                        Return False
                    Else
                        printingDetail = PrintOpt.printDetail
                        nbrPrint = PrintOpt.nbr
                        Return True
                    End If

                Else
                    ' Cancelling clears PrintOpt, so the next attempt shows the dialog again.
                    PrintCanceled = True
                    PrintOpt = Nothing
                    Return False

                End If

            End Using

        Else
            If PrintOpt.printListArt Then
                PrintListArt(False, PrintOpt.printPAM, PrintOpt.printPVM, False, False, 1, False)
                Return False
            Else
                printingDetail = PrintOpt.printDetail
                printOptions.orientation = PrintOpt.printOrientation
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Same decision flow as DisplayPrintOptionDialog, for saving rather than printing. It returns
    ''' which output was produced, or kCancel. The article-list calls pass True as the fourth
    ''' argument, where the print path passes False.
    ''' </summary>
    Protected Overrides Function DisplaySaveOptionDialog() As frmBaseGrid.SaveOptionResult

        If PrintOpt Is Nothing OrElse Not Me.AutoPrint Then

            If PrintOpt Is Nothing Then
                PrintOpt = New PrintBCOpt
            End If

            'L'utilisateur n'a pas changer les options d'impression, réaffichage du dialogue d'impression
            Using dlgPrintOptions As New frmSaveBCOptions
                Dim res As DialogResult

                res = dlgPrintOptions.ShowDialog(PrintOpt)

                If res = Windows.Forms.DialogResult.OK Then
                    'Si on imprime, la liste des-articles on ferme
                    If PrintOpt.printListArt Then
                        If cBaseEntrepotMgr.IsInUse And Me.idSource = gIdDepot Then
                            PrintListArt(False, PrintOpt.printPAM, PrintOpt.printPVM, True, True, 1, True)
                        Else
                            PrintListArt(False, PrintOpt.printPAM, PrintOpt.printPVM, True, False, 1, False)
                        End If
                        Return frmBaseGrid.SaveOptionResult.kListArtPrinted
                    Else
                        printOptions.orientation = PrintOpt.printOrientation
                        printingDetail = PrintOpt.printDetail
                        nbrPrint = PrintOpt.nbr
                        Return frmBaseGrid.SaveOptionResult.kPrintDetail
                    End If

                Else
                    PrintCanceled = True
                    PrintOpt = Nothing
                    Return frmBaseGrid.SaveOptionResult.kCancel

                End If

            End Using

        Else
            If PrintOpt.printListArt Then

                ' When reusing options with a warehouse request, the IsToto configuration uses a
                ' dedicated warehouse list; otherwise printEntrepot and printDescriptionCols go to
                ' PrintListArt.
                If gDBConfigMgr.IsToto And PrintOpt.printEntrepot Then
                    PrintListArtBCIEntrepotObberex(False, PrintOpt.printPAM, PrintOpt.printPVM, True, True, 1, PrintOpt.printDescriptionCols)
                Else
                    PrintListArt(False, PrintOpt.printPAM, PrintOpt.printPVM, True, PrintOpt.printEntrepot, 1, PrintOpt.printDescriptionCols)
                End If

                Return frmBaseGrid.SaveOptionResult.kListArtPrinted
            Else
                printingDetail = PrintOpt.printDetail
                printOptions.orientation = PrintOpt.printOrientation
                Return frmBaseGrid.SaveOptionResult.kPrintDetail
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the print header. Row 0 holds the order and delivery dates. Row 1 holds the discount
    ''' only when it is not zero. Row 2 holds the observations, spanning every column, only when
    ''' some text was entered.
    ''' </summary>
    Protected Overrides Sub PrepareHeaders()

        headerTable = cp.PrepareHeaderTable
        headerTable.Cells(0, 0).Text = TxtDateCommande & CStr(lblDate.Value)
        headerTable.Cells(0, 1).Text = DateRéception & CStr(dtpLivraison.Value)
        If CDbl(tbRemise.Value) <> 0 Then
            headerTable.Cells(1, 0).Text = String.Format(My.Resources.TxtFormatRemise0, CStr(tbRemise.Value))
        End If
        If CStr(tbObs.Value).Length <> 0 Then
            headerTable.Cells(2, 0).SpanCols = headerTable.Cols.Count
            headerTable.Cells(2, 0).Text = TxtObservations & tbObs.Text
        End If

    End Sub

    ''' <summary>
    ''' Chooses the report title: proforma invoice or slip type, with the number added when tbNum
    ''' has text. PrintOpt must be set before this runs.
    ''' </summary>
    Protected Overrides Function GetTextReportHeader() As String

        If PrintOpt.proFormat Then
            If tbNum.Text Is Nothing OrElse tbNum.Text.Length = 0 Then
                Return "Facture proforma"
            Else
                Return "Facture proforma N° " & tbNum.Text
            End If
        Else
            If tbNum.Text Is Nothing OrElse tbNum.Text.Length = 0 Then
                Return TxtBonDe & typeBonText
            Else
                Return TxtBonDe & typeBonText & " N° " & tbNum.Text
            End If
        End If

    End Function

    ''' <summary>
    ''' Narrows the grid to what the chosen options request. The price columns follow printPAM, and
    ''' the sender purchase price also needs the checkbox. Received and remaining columns are
    ''' dropped for proforma or AutoPrint, and pvm follows printPVM. EndProcessPrintGrid restores
    ''' the screen layout.
    ''' </summary>
    Protected Overrides Sub PrepareGridForPrint()
        Dim g = fgResult

        MyBase.PrepareGridForPrint()

        If Not PrintOpt Is Nothing Then
            With g
                .Cols(colDef.PAExp).Visible = PrintOpt.printPAM AndAlso chkAffichageDesPrixDachatExpediteur.Checked
                .Cols(colDef.PABrut).Visible = PrintOpt.printPAM
                .Cols(colDef.PANet).Visible = PrintOpt.printPAM
                .Cols(colDef.totCom).Visible = PrintOpt.printPAM
                .Cols(colDef.totRec).Visible = PrintOpt.printPAM AndAlso Not PrintOpt.proFormat AndAlso Not Me.AutoPrint
                .Cols(colDef.totRest).Visible = PrintOpt.printPAM AndAlso Not PrintOpt.proFormat AndAlso Not Me.AutoPrint
                .Cols(colDef.qteRec).Visible = Not PrintOpt.proFormat AndAlso Not Me.AutoPrint
                .Cols(colDef.qteRest).Visible = Not PrintOpt.proFormat AndAlso Not Me.AutoPrint
                .Cols(colDef.pvm).Visible = PrintOpt.printPVM
            End With
        End If

    End Sub
    ''' <summary>
    ''' The proforma footer is added before the base post-print step runs.
    ''' </summary>
    Protected Overrides Sub PostPrintGrid()


        PrintProformatFooter()
        MyBase.PostPrintGrid()

    End Sub

    ''' <summary>
    ''' For proforma printing only, adds a VAT summary under the grid. The TTC regime uses 5 columns
    ''' with a discount and 4 without; otherwise 2 columns, HT and discounted HT. Rows come from
    ''' PrepareFactProforma: rate in percent, HT, discounted HT, VAT.
    ''' </summary>
    Protected Overrides Sub PrintProformatFooter()
        Dim totalHT As Double
        Dim totalHTRemise As Double
        Dim totalTVA As Double
        Dim avoirRemise As Boolean
        Dim reader As SqlDataReader
        Dim c As RenderTable
        Dim nbRow As Integer

        If Not PrintOpt Is Nothing AndAlso PrintOpt.proFormat Then
            cp.NewLine(3)
            ' The extra discounted HT column appears only when the slip carries a non-zero
            ' discount.
            avoirRemise = Not CDbl(tbRemise.Value) = 0
            Using dc As New dcBonsDataContext(gDBConfigMgr.cxString)

                If destInfo.typeTVA = TypeTVA.TTC Then
                    If avoirRemise Then
                        c = cp.PrepareTableCols("", 5)

                        c.Cells(0, 0).SpanCols = 5
                        c.Cells(0, 0).Text = destInfo.mentionFacture

                        c.Cells(1, 0).Text = " "

                        cp.AddTableColText(c, CGridPrinter.PrintStyleEnum.kFooter, "Taux TVA", "Total HT", "Total HT remisé", "Montant TVA", "Total TTC")
                    Else
                        c = cp.PrepareTableCols("", 4)

                        c.Cells(0, 0).SpanCols = 4
                        c.Cells(0, 0).Text = destInfo.mentionFacture

                        c.Cells(1, 0).Text = " "

                        cp.AddTableColText(c, CGridPrinter.PrintStyleEnum.kFooter, "Taux TVA", "Total HT", "Montant TVA", "Total TTC")
                    End If

                Else
                    c = cp.PrepareTableCols("", 2)

                    c.Cells(0, 0).SpanCols = 2
                    c.Cells(0, 0).Text = destInfo.mentionFacture

                    c.Cells(1, 0).Text = " "

                    cp.AddTableColText(c, CGridPrinter.PrintStyleEnum.kFooter, "Total HT", "Total HT remisé")

                End If


                Using p As New cProcExec("PrepareFactProforma")
                    p.AddParam("idBC", IdBon)
                    reader = p.ExecReader
                    Do While reader.Read
                        nbRow = nbRow + 1
                        If destInfo.typeTVA = TypeTVA.TTC Then
                            If avoirRemise Then
                                ' The rate is stored in percent, so 20 becomes 0.20 and formats as
                                ' 20 % with "p". TTC is discounted HT plus VAT, even when the
                                ' discounted column is not shown.
                                cp.AddTableColText(c, (reader.GetDecimal(0) / 100D).ToString("p"), reader.GetDecimal(1).ToString("c"), reader.GetDecimal(2).ToString("c"), reader.GetDecimal(3).ToString("c"), (reader.GetDecimal(2) + reader.GetDecimal(3)).ToString("c"))
                            Else
                                cp.AddTableColText(c, (reader.GetDecimal(0) / 100D).ToString("p"), reader.GetDecimal(1).ToString("c"), reader.GetDecimal(3).ToString("c"), (reader.GetDecimal(2) + reader.GetDecimal(3)).ToString("c"))
                            End If
                        Else
                            cp.AddTableColText(c, reader.GetDecimal(1).ToString("c"), reader.GetDecimal(2).ToString("c"))
                        End If
                        totalHT += reader.GetDecimal(1)
                        totalHTRemise += reader.GetDecimal(2)
                        totalTVA += reader.GetDecimal(3)
                    Loop
                    reader.Close()
                    reader = Nothing

                    ' A single rate row already equals the total, so the Total row is added for 0
                    ' or for 2 or more rows; with 0 rows it shows zeros.
                    If nbRow <> 1 Then
                        If destInfo.typeTVA = TypeTVA.TTC Then
                            If avoirRemise Then
                                cp.AddTableColText(c, CGridPrinter.PrintStyleEnum.kFooter, "Total", totalHT.ToString("c"), totalHTRemise.ToString("c"), totalTVA.ToString("c"), (totalTVA + totalHTRemise).ToString("c"))
                            Else
                                cp.AddTableColText(c, CGridPrinter.PrintStyleEnum.kFooter, "Total", totalHT.ToString("c"), totalTVA.ToString("c"), (totalTVA + totalHTRemise).ToString("c"))
                            End If
                        Else
                            cp.AddTableColText(c, CGridPrinter.PrintStyleEnum.kFooter, "Total", totalHT.ToString("c"), totalHTRemise.ToString("c"))
                        End If
                    End If
                End Using
            End Using
            cp.AddElementToBottom(c)
            ' The source details are added to the footer for every mode except incoming slips.
            If modeDeBon <> ModeBon.Entree Then
                sourceInfo.AddInfoToFooter(cp)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Restores the screen column visibility after printing. Price columns follow the user's right,
    ''' the sender price follows HasPAExp and the checkbox, and quantities and pvm are shown again.
    ''' </summary>
    Protected Overrides Sub EndProcessPrintGrid()
        MyBase.EndProcessPrintGrid()
        With fgResult
            .Cols(colDef.PAExp).Visible = HasPAExp AndAlso chkAffichageDesPrixDachatExpediteur.Checked
            .Cols(colDef.PABrut).Visible = CanViewPAMCaisse()
            .Cols(colDef.PANet).Visible = CanViewPAMCaisse()
            .Cols(colDef.totCom).Visible = CanViewPAMCaisse()
            .Cols(colDef.totRec).Visible = CanViewPAMCaisse()
            .Cols(colDef.totRest).Visible = CanViewPAMCaisse()
            .Cols(colDef.qteRec).Visible = True
            .Cols(colDef.qteRest).Visible = True
            .Cols(colDef.pvm).Visible = True

        End With
        ' In AutoPrint, PrintOpt is kept so later prints reuse it. Otherwise it is cleared, so the
        ' next print asks again.
        If Not Me.AutoPrint Then
            PrintOpt = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Only client slips carry the logo in the header.
    ''' </summary>
    Protected Overrides Function IncludeLogoInHeader() As Boolean
        Return IsBonClient(typeDeBon)
    End Function

    ''' <summary>
    ''' Outside AutoPrint, states which quantity the printout shows, according to
    ''' PrintOpt.printMode. Other mode values add no text.
    ''' </summary>
    Protected Overrides Sub InitPrintDetails()

        cp.NewLine()

        If Not Me.AutoPrint Then
            Select Case PrintOpt.printMode
                Case CTLDisplayMode.kcCTL_displayModeCommande
                    cp.AddText(TxtAffichageDesQuantitesCommandees)
                Case CTLDisplayMode.kcCTL_displayModeLivree
                    cp.AddText(TxtAffichageDesQuantitesLivrees)
                Case CTLDisplayMode.kcCTL_displayModeReste
                    cp.AddText(TxtAffichageDesQuantitesRestantes)
            End Select
        End If


    End Sub
    ''' <summary>
    ''' Passes the chosen quantity mode to the control. PrintOpt must be set when this runs.
    ''' </summary>
    Protected Overrides Sub ChangeDisplayMode(ByVal ctlbon As ucCTLBonConsult)

        'Controle de la quantité a afficher
        ctlbon.ChangeDisplayMode(PrintOpt.printMode, False)

    End Sub

    ''' <summary>
    ''' Runs when a model block is printed. It prints the model header and marks every row of the
    ''' same idMod, from currentPrintRow to lastDataRow, as printed. Outside AutoPrint it also
    ''' totals their quantities into a small table.
    ''' </summary>
    Private Sub ctlBon_PrintingCTLHeader(ByVal sender As Object, _
                                     ByVal e As Syvoza.slStVt.PrintCTLHeaderEventArgs) _
                                     Handles ctlBon.PrintingCTLHeader

        Dim i As Integer
        Dim mQteCom, mQteRec, mQteRest As Decimal

        'Entête
        ctlBon.PrintModeleHeader(fgResult(currentPrintRow, colDef.idMod), IsBonClient(typeDeBon) OrElse slBase.defs.MyPoste.HideFournOnPrint)

        If Not AutoPrint Then
            mQteCom = 0
            mQteRec = 0
            mQteRest = 0

            Dim t As RenderTable = cp.PrepareHeaderTable(False)

            With t
                'On recupere les totaux spécifiques
                For i = currentPrintRow To lastDataRow

                    ' Column 0 is colDef.idMod, so this selects the rows of the model being
                    ' printed.
                    If CInt(fgResult(i, 0)) = CInt(fgResult(currentPrintRow, 0)) Then
                        ' AndAlso binds tighter than OrElse. In tree mode only node rows are
                        ' summed; otherwise every matching row is. Example: two matching rows
                        ' ordering 2 and 3 give an ordered total of 5.
                        If isTreeMode AndAlso fgResult.Rows(i).IsNode OrElse Not isTreeMode Then
                            mQteCom += CDec(fgResult(i, colDef.qteCom))
                            mQteRec += CDec(fgResult(i, colDef.qteRec))
                            mQteRest += CDec(fgResult(i, colDef.qteRest))
                        End If

                        fgResult(i, colDef.isPrinted) = True
                    End If

                Next

                'Le total des quantités commandées
                .Cells(0, 0).Text = TxtQteCommandee & CStr(mQteCom)
                'Le total des quantités reçues
                .Cells(0, 1).Text = TxtQteLivree & CStr(mQteRec)
                'Le total des quantités restantes
                .Cells(0, 2).Text = TxtQteRestante & CStr(mQteRest)
                .Style.Spacing.Bottom = "1mm"
            End With

            ' The quantity table is attached to the model information table that the header call
            ' prepared.
            cp.AddTableObject(ctlBon.modelInfoTable, t)
        Else
            For i = currentPrintRow To lastDataRow

                If CInt(fgResult(i, 0)) = CInt(fgResult(currentPrintRow, 0)) Then
                    fgResult(i, colDef.isPrinted) = True
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Enter moves the focus from number to discount, and from discount to observations. Handled
    ''' stops any further processing of that Enter.
    ''' </summary>
    Private Sub frmDetailBC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = vbCr Then
            If Me.ActiveControl Is tbNum Then
                'Focus sur le control tbRemise
                Me.ActiveControl = tbRemise
                e.Handled = True
            ElseIf Me.ActiveControl Is tbRemise Then
                'Focus sur le control tbObservation
                Me.ActiveControl = tbObs
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles only the screen column. PrepareGridForPrint and EndProcessPrintGrid read the same
    ''' checkbox when they set this column.
    ''' </summary>
    Private Sub chkAffichageDesPrixDachatExpediteur_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAffichageDesPrixDachatExpediteur.CheckedChanged
        'affiche ou cache la colonne Pa expéditeur
        fgResult.Cols(colDef.PAExp).Visible = chkAffichageDesPrixDachatExpediteur.Checked
    End Sub

    ''' <summary>
    ''' Goes through the overridable ChangeRemise, so a derived form can change what the button
    ''' does.
    ''' </summary>
    Private Sub btChangeRemise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChangeRemise.Click
        ChangeRemise()
    End Sub

    ''' <summary>
    ''' Limits each fill of DSDetailBC to the lines whose idCom is the current slip id. FillGrid
    ''' relies on this filter.
    ''' </summary>
    Private Sub DSDetailBC_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSDetailBC.BeforeFill
        e.Filter.Add(New FilterCondition(Me.DSDetailBC, dvDetailBC.TableViewName, "[idCom] = " & IdBon))
    End Sub

End Class
