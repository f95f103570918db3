' Searches stock and shows it in a grid with one row per article, per model and colour, or per
' model, with price columns that can be shown, edited and recalculated in bulk. A search picks one
' of nine data views from the cumul mode and the quantity filter. The dataset's BeforeFill handler
' turns the filter controls into conditions, and FillGrid copies each data row into the grid while
' deriving unit prices and margins. The grouping, visualisation and cumul combos then rearrange,
' sort or hide columns without reloading. Single edits go through ValidateEdit, StoreValueChange
' and DisplayValueChange, while bulk price changes run on pool threads that read the shared fields
' frmPrix, frmPVR and numPR and write back through stored procedures.
Imports Syvoza.slConnect
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slStVt
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Threading
Imports System.Text.RegularExpressions


''' <summary>
''' Relies on the base search form for the grid, the selection checkbox in column 0, the total row,
''' tree mode and the firstDataRow..lastDataRow range. Every row loop below walks that range and
''' skips tree node rows, which grouping adds on top of the data rows.
''' </summary>
Public Class frmArticleRecherche

    Inherits Syvoza.slBaseGrid.frmBaseRech

#Region "Declaration des variables"
    ''' <summary>
    ''' Grid column indices. The order must match myColList entry for entry, because the values
    ''' index both colList and the fgResult columns. Each resale price column is followed directly
    ''' by its margin column, so code reaches a margin as price column + 1 and the n-th resale price
    ''' as pr1 + (n - 1) * 2. For example, resale price 3 is 22 + 2 * 2 = 26 and its margin is 27.
    ''' </summary>
    Private Enum colDef
        sel = 0
        idArt
        ean
        fourn
        cat
        scat
        model
        couleur
        taille
        longueur
        criteres
        qtt
        pam
        pa
        pat
        pvm         'Prix de vente
        pvt         'Prix de vente total
        margePV     'Marge par rapport au prix de vente
        pvsm         'Prix de vente soldé
        pvst
        margePVS   'Marge par rapport au prix de vente soldé
        remise
        pr1         'Prix de revente (1..5)
        mr1
        pr2         'Prix de revente (1..5)
        mr2
        pr3         'Prix de revente (1..5)
        mr3
        pr4         'Prix de revente (1..5)
        mr4
        pr5         'Prix de revente (1..5)
        mr5
        idMod
        idCoul
        ''' <summary>
        ''' Equals the number of entries in myColList (34).
        ''' </summary>
        lastCol
    End Enum
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr

    ''' <summary>
    ''' Entries are listed in listFilterQtt in this order and bound by ID, so CurrentQttFilter casts
    ''' the combo value straight back. Deleted and CanDelete switch FillGrid to the hidden or
    ''' hideable views and turn btModifPrix into a hide or show button.
    ''' </summary>
    Friend Enum FiltreQttEnum
        All = 0
        Zero
        Positif
        Negatif
        LessThan
        MoreThan
        Soldes
        Deleted
        CanDelete
    End Enum
    'Type de visualisation
    Private Enum VisuPrixEnum
        ''' <summary>
        ''' Each value selects a set of visible price columns in ChangeVisualisation. PR is offered
        ''' only through listVisuPrixPR.
        ''' </summary>
        All = 0
        None
        PA
        PV
        PR
        PVPVS
        PAPV
    End Enum
    'Type de cumul
    Private Enum CumulEnum
        ''' <summary>
        ''' model gives one row per model, couleur one row per model and colour, and none one row
        ''' per article. The choice decides the data view, which key (idArt, or idMod with or
        ''' without idCoul) is sent to every stored procedure, and which identity columns are
        ''' filled.
        ''' </summary>
        model
        couleur
        none
    End Enum
    'Type de groupement
    Private Enum GroupColsEnum
        ''' <summary>
        ''' Used both as a combo value and, through cbGroupement.SelectedIndex, as an index. none is
        ''' first in both group lists, so index 0 means no grouping whichever list is bound.
        ''' </summary>
        none
        fourn
        fournCat
        cat
        catFourn
    End Enum
    ''' <summary>
    ''' Assigned at the start of each FillGrid and read by DSStockArt_BeforeFill to name the table
    ''' view that the filter conditions apply to, so it must be set before DSStockArt.Fill runs.
    ''' </summary>
    Private currentDV As C1.Data.C1DataView 'dataview actuellement utilisée --> mode normal, deleted ou candelete

    ''' <summary>
    ''' Declared WithEvents so that each control created in PrintDetails raises PrintingCTLHeader
    ''' into this form. A new control is assigned for every printed row.
    ''' </summary>
    Private WithEvents ucStock As ucCTLStock

    ''' <summary>
    ''' Set in PrintDetails just before DSZoomStock.Fill, so that DSZoomStock_BeforeFill limits the
    ''' zoom data to this model. idCoulPrint is -1 when no colour condition should be added.
    ''' </summary>
    Private idModPrint As Integer 'id du modèle en cours d'impression
    Private idCoulPrint As Integer
    ''' <summary>
    ''' Kept for the life of the form and passed to frmPrintStockOpt, so the dialog receives the
    ''' choices of the previous print run.
    ''' </summary>
    Private printOpt As New PrintStockOpt
    ''' <summary>
    ''' True once FillPRCols has computed the resale columns for the current rows. FillGrid clears
    ''' it, so the PR view recomputes after each search.
    ''' </summary>
    Private PRFilled As Boolean

    ''' <summary>
    ''' Grouping index saved by FillGrid, which always fills the grid flat. PostProcessSearch
    ''' restores it to rebuild the tree.
    ''' </summary>
    Private idGroup As Integer
    ''' <summary>
    ''' Set by SetVisualisationVisibility. It gates the average purchase price, its total and both
    ''' margin columns.
    ''' </summary>
    Private canViewPAM As Boolean = False
    Private canChangePV As Boolean = False

    ''' <summary>
    ''' Criteria text keyed by model id, filled lazily in FillGrid so that GetModCrit runs once per
    ''' model even when many rows share it. Cleared in CloseForm.
    ''' </summary>
    Private hashModCrit As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Toggle that the constructor inserts into the status bar menu. Its state is saved with the
    ''' dialog options and drives the visibility of the criteria column.
    ''' </summary>
    Private WithEvents cmd_ShowCritCol As New C1.Win.C1Ribbon.RibbonToggleButton

    'Définition des colonnes de la grille
    Private myColList As cGridColDesc() = { _
     New cGridColDesc(My.Resources.ButtonSel, cGridColDesc.gridColType.sel, 4), _
     New cGridColDesc(My.Resources.ButtonNumero, GetType(Long)), _
     New cGridColDesc(My.Resources.ButtonEAN, cGridColDesc.gridColType.text, 1), _
     New cGridColDesc(My.Resources.ButtonFournisseur, cGridColDesc.gridColType.text), _
     New cGridColDesc(My.Resources.ButtonCategorie, cGridColDesc.gridColType.text), _
     New cGridColDesc(My.Resources.ButtonSousCategorie, cGridColDesc.gridColType.text), _
     New cGridColDesc(My.Resources.TxtModele, cGridColDesc.gridColType.text), _
     New cGridColDesc(My.Resources.ButtonCoul, cGridColDesc.gridColType.text), _
     New cGridColDesc(My.Resources.ButtonTail, cGridColDesc.gridColType.text), _
     New cGridColDesc(My.Resources.ButtonLong, cGridColDesc.gridColType.text), _
     New cGridColDesc(My.Resources.ButtonCriteres, cGridColDesc.gridColType.text, 1), _
     New cGridColDesc(My.Resources.ButtonQte, cGridColDesc.gridColType.whole, 2), _
     New cGridColDesc(My.Resources.ButtonPAMoyen, cGridColDesc.gridColType.money, 4), _
     New cGridColDesc(My.Resources.ButtonDernierPA, cGridColDesc.gridColType.money), _
     New cGridColDesc("Total P.A.M.", cGridColDesc.gridColType.money, 2), _
     New cGridColDesc(My.Resources.ButtonPV, cGridColDesc.gridColType.money, 4), _
     New cGridColDesc(My.Resources.ButtonTotal, cGridColDesc.gridColType.money, 2), _
     New cGridColDesc(My.Resources.ButtonMarge, cGridColDesc.gridColType.percent), _
     New cGridColDesc(My.Resources.ButtonPVS, cGridColDesc.gridColType.money, 4), _
     New cGridColDesc(My.Resources.ButtonTotal, cGridColDesc.gridColType.money, 2), _
     New cGridColDesc(My.Resources.ButtonMarge, cGridColDesc.gridColType.percent), _
     New cGridColDesc(My.Resources.ButtonRemise, cGridColDesc.gridColType.decimal), _
     New cGridColDesc(My.Resources.ButtonPR_PrixDeRevente & 1, cGridColDesc.gridColType.money, 4), _
     New cGridColDesc(My.Resources.ButtonMarge & 1, cGridColDesc.gridColType.percent), _
     New cGridColDesc(My.Resources.ButtonPR_PrixDeRevente & 2, cGridColDesc.gridColType.money, 4), _
     New cGridColDesc(My.Resources.ButtonMarge & 2, cGridColDesc.gridColType.percent), _
     New cGridColDesc(My.Resources.ButtonPR_PrixDeRevente & 3, cGridColDesc.gridColType.money, 4), _
     New cGridColDesc(My.Resources.ButtonMarge & 3, cGridColDesc.gridColType.percent), _
     New cGridColDesc(My.Resources.ButtonPR_PrixDeRevente & 4, cGridColDesc.gridColType.money, 4), _
     New cGridColDesc(My.Resources.ButtonMarge & 4, cGridColDesc.gridColType.percent), _
     New cGridColDesc(My.Resources.ButtonPR_PrixDeRevente & 5, cGridColDesc.gridColType.money, 4), _
     New cGridColDesc(My.Resources.ButtonMarge & 5, cGridColDesc.gridColType.percent), _
     New cGridColDesc("idMod", cGridColDesc.gridColType.whole, 1), _
     New cGridColDesc("idCoul", cGridColDesc.gridColType.whole, 1)}

    ''' <summary>
    ''' Same as listVisuPrix plus the resale price view. InitializeDialog binds this list only when
    ''' resale prices are enabled and the post is central.
    ''' </summary>
    Private listVisuPrixPR() As cListItem = { _
      New cListItem(My.Resources.TxtTousLesPrix, VisuPrixEnum.All), _
      New cListItem(My.Resources.TxtAucunPrix, VisuPrixEnum.None), _
      New cListItem(My.Resources.TxtPrixDAchat, VisuPrixEnum.PA), _
      New cListItem("Prix d'achat et de vente", VisuPrixEnum.PAPV), _
      New cListItem(My.Resources.TxtPrixDeVente, VisuPrixEnum.PV), _
      New cListItem(My.Resources.TxtPrixDeVenteSolde, VisuPrixEnum.PVPVS), _
      New cListItem(My.Resources.TxtPrixDeRevente, VisuPrixEnum.PR)}

    Private listVisuPrix() As cListItem = { _
      New cListItem(My.Resources.TxtTousLesPrix, VisuPrixEnum.All), _
      New cListItem(My.Resources.TxtAucunPrix, VisuPrixEnum.None), _
      New cListItem(My.Resources.TxtPrixDAchat, VisuPrixEnum.PA), _
      New cListItem("Prix d'achat et de vente", VisuPrixEnum.PAPV), _
      New cListItem(My.Resources.TxtPrixDeVente, VisuPrixEnum.PV), _
      New cListItem(My.Resources.TxtPrixDeVenteSolde, VisuPrixEnum.PVPVS)}

    ''' <summary>
    ''' The order matches the GroupColsEnum values. listGroupHideFourn keeps only none and cat for
    ''' users who may not see suppliers, so in that list SelectedIndex 1 carries the value cat (3).
    ''' </summary>
    Private listGroup() As cListItem = { _
        New cListItem(My.Resources.TxtAucun, GroupColsEnum.none), _
        New cListItem(My.Resources.TxtFournisseurs, GroupColsEnum.fourn), _
        New cListItem(My.Resources.TxtFournisseursCategories, GroupColsEnum.fournCat), _
        New cListItem(My.Resources.TxtCategories, GroupColsEnum.cat), _
        New cListItem(My.Resources.TxtCategoriesFournisseurs, GroupColsEnum.catFourn)}

    Private listGroupHideFourn() As cListItem = { _
       New cListItem(My.Resources.TxtAucun, GroupColsEnum.none), _
       New cListItem(My.Resources.TxtCategories, GroupColsEnum.cat)}

    ''' <summary>
    ''' Entries follow FiltreQttEnum order, 0 to 8, and are bound by ID, so the selected value casts
    ''' straight back to the enum.
    ''' </summary>
    Friend listFilterQtt() As cListItem = {
        New cListItem(My.Resources.TxtToutesReferences, FiltreQttEnum.All), _
        New cListItem(My.Resources.TxtUniquementQte0, FiltreQttEnum.Zero), _
        New cListItem(My.Resources.TxtQtePositives, FiltreQttEnum.Positif), _
        New cListItem(My.Resources.TxtQteNegatives, FiltreQttEnum.Negatif), _
        New cListItem(My.Resources.TxtQteInfOrEqual, FiltreQttEnum.LessThan), _
        New cListItem(My.Resources.QteMoreOrEqual, FiltreQttEnum.MoreThan), _
        New cListItem(My.Resources.TxtRefSoldees, FiltreQttEnum.Soldes), _
        New cListItem(My.Resources.TxtRefMasquees, FiltreQttEnum.Deleted), _
        New cListItem(My.Resources.TxtRefMasquables, FiltreQttEnum.CanDelete)}

    Private listCumul() As cListItem = { _
      New cListItem(My.Resources.TxtModele, CumulEnum.model), _
      New cListItem(My.Resources.TxtCouleur, CumulEnum.couleur), _
      New cListItem(My.Resources.TxtAucun, CumulEnum.none)}

    ''' <summary>
    ''' Condition text and parameter values returned by frmStockFilter. They are added to the search
    ''' only in article mode (no cumul), and an empty condition adds nothing.
    ''' </summary>
    Private extFilter As String = ""
    Private extFilterValues As Object() = {}

    Private numPR As Integer = 0 'n° du prix de revente en cours de modification
    ''' <summary>
    ''' Held in a field rather than a local because the pool thread workers ProcessPVThread and
    ''' ProcessPAMThread read its settings. It is created before the work is queued and disposed
    ''' only after the progress window has closed.
    ''' </summary>
    Private frmPrix As frmModifPrix
    ''' <summary>
    ''' Field for the same reason as frmPrix: ProcessPVRThread reads its mode, value, rounding and
    ''' selection flag from the pool thread.
    ''' </summary>
    Private frmPVR As frmPVRevente

    ''' <summary>
    ''' Read from the combo on every access, so it reflects the current selection, including values
    ''' forced by SetVisualisationVisibility.
    ''' </summary>
    Private ReadOnly Property CurrentVisu() As VisuPrixEnum
        Get
            Return CType(cbVisualisation.SelectedValue, VisuPrixEnum)
        End Get
    End Property

    Private ReadOnly Property CurrentCumul() As CumulEnum
        Get
            Return CType(cbCumul.SelectedValue, CumulEnum)
        End Get
    End Property

    Private ReadOnly Property CurrentQttFilter() As FiltreQttEnum
        Get
            Return CType(cbFilterQtt.SelectedValue, FiltreQttEnum)
        End Get
    End Property

#End Region

#Region "Traitement d'initialisation"

    ''' <summary>
    ''' The order of steps matters here. The product filter control is swapped before anything uses
    ''' it, colList is assigned before the base can build the grid from it, and the average columns
    ''' are registered by colDef positions that depend on that list.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' At run time the designer-placed filter is removed and replaced with the quick or full
        ' variant chosen by the post. The new control is built from the old instance and then
        ' added back to the sizer.
        If Not DesignMode Then
            'Enlève le contrôle et le rajoute à partir du poste car le constructeur du contrôle n'a pas encore été lancé
            szDialog.Controls.Remove(UcProdFilter1)
            If MyPoste.LoadSimpleProductFilter Then
                UcProdFilter1 = New ucProdFilterQuick(UcProdFilter1)
            Else
                UcProdFilter1 = New ucProdFilter(UcProdFilter1)
            End If

            'Ajoute le contrôle en respectant la zorder
            szDialog.Controls.Add(UcProdFilter1)
        End If

        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        tr.TraceTimer = True

        'La liste des colonnes doit être affecté sinon la base ne sera pas initialisée
        colList = myColList

        ' Each call passes an average column, a total column and a divisor column. This is the
        ' same relation FillGrid uses for pam = PA total / qtt. The margin entries use totals on
        ' both sides, for example margePV from pvt over pat.
        AddAverageCol(colDef.pam, colDef.pat, colDef.qtt)
        AddAverageCol(colDef.pvm, colDef.pvt, colDef.qtt)
        AddAverageCol(colDef.margePV, colDef.pvt, colDef.pat)
        AddAverageCol(colDef.pvsm, colDef.pvst, colDef.qtt)
        AddAverageCol(colDef.margePVS, colDef.pvst, colDef.pat)

        'Ajoute une commande pour afficher/masquer les critères affichés
        cmd_ShowCritCol.SmallImage = My.Resources.Criteres_16
        cmd_ShowCritCol.Text = My.Resources.ButtonAfficherLesCriteres
        stBarMenu.Items.Insert(8, cmd_ShowCritCol)

        fgAllowEdit = True
        fgAllowGrouping = True

        ' Row 0 of the two fixed rows carries the merged group captions that PrepareGrid writes.
        fixedRows = 2
        ' The selection and article number columns stay in place while scrolling.
        ' ChangeGroupingOrder changes this to 1 in tree mode and back to 2 in flat mode.
        frozenCols = 2
        modelCol = colDef.idMod
        supportPrintingDetail = True
    End Sub

    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        ' The icon is set before the base dialog opens.
        SetIcon(My.Resources.StockDetail_16)

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Binds each combo to its list, showing Value and using ID as the selected value. The lists
    ''' chosen depend on rights and post type, so CurrentVisu and the grouping values are valid only
    ''' after this runs.
    ''' </summary>
    Protected Overrides Sub InitializeDialog()
        'Affiche les combobox
        tr.TraceFunctionEntry(False)
        MyBase.InitializeDialog()

        tr.TraceTime("avant ucProdFilter.Init")
        UcProdFilter1.Init(False)
        tr.TraceTime("après ucProdFilter.Init")

        'Affichage de la recherche par Quantité
        cbFilterQtt.DisplayMember = "Value"
        cbFilterQtt.ValueMember = "ID"
        cbFilterQtt.DataSource = listFilterQtt

        cbVisualisation.DisplayMember = "Value"
        cbVisualisation.ValueMember = "ID"

        ' Resale prices are offered only when they are enabled globally and the post is central.
        ' Elsewhere the PR view is absent from the combo.
        If (slCommun.defs.gGlobalOptions.CanUsePR And MyPoste.IsCentral) Then
            cbVisualisation.DataSource = listVisuPrixPR
        Else
            cbVisualisation.DataSource = listVisuPrix
        End If

        'Affichage des Groupements
        cbGroupement.DisplayMember = "Value"
        cbGroupement.ValueMember = "ID"

        ' Users who may not see suppliers get a grouping list without the supplier modes.
        If slCommun.Utils.CanShowFourn Then
            cbGroupement.DataSource = listGroup
        Else
            cbGroupement.DataSource = listGroupHideFourn
        End If

        'Affichage des Cumuls
        cbCumul.DisplayMember = "Value"
        cbCumul.ValueMember = "ID"
        cbCumul.DataSource = listCumul
        ' cbCumul's change handler returns early while initializingForm is set, so the
        ' cumul-dependent controls are set here directly.
        ChangeCumul()

        ' A till post is locked to its own shop with single selection. SetVisualisationVisibility
        ' relies on this when it compares MonoSelectionId with the post's shop.
        If MyPoste.IsCaisse Then
            gMagSelector.MonoSelection = MyPoste.IdMag
            elemSel.SingleSelection = True
            elemSel.InitSelectionMode()
        End If

        ' Applies the initial checkbox state to the two barcode boxes.
        IntervalleSelection()
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Every filter control change calls this with False, so label printing, price and resale
    ''' actions are disabled as soon as the filters differ from those of the displayed rows.
    ''' </summary>
    Protected Overrides Sub EnableActionButtons(ByVal enabled As Boolean)
        'Affiche les boutons d'action
        btPrintEtiq.Enabled = enabled
        btModifPrix.Enabled = enabled
        btRevente.Enabled = enabled
        MyBase.EnableActionButtons(enabled)
    End Sub

    ''' <summary>
    ''' Column visibility for PAM and the margins is applied after SetVisualisationVisibility,
    ''' because canViewPAM is recomputed there.
    ''' </summary>
    Protected Overrides Sub LoadDialog()
        'Affichage des combo visualisation
        SetVisualisationVisibility()
        fgResult.Cols(colDef.pam).Visible = canViewPAM
        fgResult.Cols(colDef.pat).Visible = canViewPAM
        fgResult.Cols(colDef.margePV).Visible = canViewPAM
        fgResult.Cols(colDef.margePVS).Visible = canViewPAM

        btRevente.Visible = CanChangeRevente()

        MyBase.LoadDialog()
    End Sub

    ''' <summary>
    ''' The two barcode bounds can be typed only while the interval box is checked. ChangeCumul also
    ''' disables the box itself outside article mode.
    ''' </summary>
    Private Sub IntervalleSelection()
        'Gestion de l'intervalle de code barre
        tbFirstCB.Enabled = chkIntervalle.Checked
        tbLastCB.Enabled = chkIntervalle.Checked
    End Sub

    ''' <summary>
    ''' Resale editing needs the right to see purchase prices, resale prices enabled and a central
    ''' post. PostProcessSearch uses the same test when it restores the button.
    ''' </summary>
    Private Function CanChangeRevente() As Boolean
        Return ((slCommun.Utils.CanViewPA() AndAlso slCommun.defs.gGlobalOptions.CanUsePR) And MyPoste.IsCentral)
    End Function

    Protected Overrides Sub CloseForm()
        MyBase.CloseForm()
        ' Cached criteria text is dropped so the next opening reads it again.
        hashModCrit.Clear()
    End Sub

    ''' <summary>
    ''' Editability is set in colList before the base builds the grid columns from it, then the
    ''' built columns are adjusted and the group captions are written into row 0.
    ''' </summary>
    Protected Overrides Sub PrepareGrid()
        'Modification des permissions d'accès à la colonne en fonction du poste
        'Si l'utilisateur a plusieurs magasins en consultation, il ne peut pas modifier les prix

        If slCommun.defs.gGlobalOptions.CanUsePR And MyPoste.IsCentral Then
            ' A resale price computed by formula cannot be typed by hand. Only the free ones are
            ' editable.
            colList(colDef.pr1).allowEdit = Not slCommun.defs.gPrixReventeMgr.IsComputed(1)
            colList(colDef.pr2).allowEdit = Not slCommun.defs.gPrixReventeMgr.IsComputed(2)
            colList(colDef.pr3).allowEdit = Not slCommun.defs.gPrixReventeMgr.IsComputed(3)
            colList(colDef.pr4).allowEdit = Not slCommun.defs.gPrixReventeMgr.IsComputed(4)
            colList(colDef.pr5).allowEdit = Not slCommun.defs.gPrixReventeMgr.IsComputed(5)
        End If

        'Sur le central les prix sont modifiables
        colList(colDef.pam).AllowEdit = MyPoste.IsCentral 'Par défaut l'utilisateur ne peut pas modifier le PAM

        colList(colDef.pvm).AllowEdit = MyPoste.IsCentral OrElse slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.AdminModifPV) 'Sur le central les prix sont modifiables + option 
        colList(colDef.pvsm).AllowEdit = MyPoste.IsCentral OrElse slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.AdminModifPV) 'Sur le central les prix sont modifiables + option 

        colList(colDef.fourn).Visible = slCommun.Utils.CanShowFourn()

        MyBase.PrepareGrid()

        ' The criteria column follows the toggle. It is set after the base call because that call
        ' rebuilds the columns.
        fgResult.Cols(colDef.criteres).Visible = cmd_ShowCritCol.Pressed

        'Modifie la hauteur de la 1ère Ligne
        Dim r As Row = fgResult.Rows(0)
        r.AllowMerging = True
        r.TextAlign = TextAlignEnum.CenterCenter
        r.Style.Font = New System.Drawing.Font(r.Style.Font, System.Drawing.FontStyle.Bold)

        Dim cr As C1.Win.C1FlexGrid.CellRange

        ' Each range spans one price group on row 0. With merging allowed on the row, the group
        ' shows as one caption, for example pam through pat under the purchase price caption.
        cr = fgResult.GetCellRange(0, colDef.pam, 0, colDef.pat)
        cr.Data = My.Resources.TxtPrixDAchat
        cr = fgResult.GetCellRange(0, colDef.pvm, 0, colDef.margePV)
        cr.Data = My.Resources.TxtPrixDeVente
        cr = fgResult.GetCellRange(0, colDef.pvsm, 0, colDef.remise)
        cr.Data = My.Resources.TxtPrixDeVenteSolde
        cr = fgResult.GetCellRange(0, colDef.pr1, 0, colDef.mr5)
        cr.Data = My.Resources.TxtPrixDeRevente
        'Masque toutes les colonnes de PR
        Dim col As Integer
        ' The resale columns start hidden. Only ChangeVisualisation with the PR view reveals them.
        For col = colDef.pr1 To colDef.mr5
            fgResult.Cols(col).Visible = False
        Next

        cr = fgResult.GetCellRange(0, colDef.fourn, 0, colDef.criteres)
        cr.Data = My.Resources.TxtDesignation

        'Affiche la colonne de PA si possible
        fgResult.Cols(colDef.pa).Visible = slCommun.Utils.CanViewPA


        ' Column widths are fitted once all visibility changes are done.
        fgResult.AutoSizeCols()
    End Sub

    'Changement des visualisations
    Private Sub ChangeVisualisation()

        'Visualisation de tous les prix
        Select Case CurrentVisu

            ' The last purchase price shows only for article rows (no cumul) and only when the
            ' user may see purchase prices. The PAM, its total and the margins follow canViewPAM.
            Case VisuPrixEnum.All
                fgResult.Cols(colDef.pa).Visible = (CurrentCumul = CumulEnum.none) And slCommun.Utils.CanViewPA()
                fgResult.Cols(colDef.pat).Visible = canViewPAM
                fgResult.Cols(colDef.pam).Visible = canViewPAM

                fgResult.Cols(colDef.pvm).Visible = True
                fgResult.Cols(colDef.pvt).Visible = True

                fgResult.Cols(colDef.pvsm).Visible = True
                fgResult.Cols(colDef.pvst).Visible = True
                fgResult.Cols(colDef.remise).Visible = True

                fgResult.Cols(colDef.margePV).Visible = canViewPAM
                fgResult.Cols(colDef.margePVS).Visible = canViewPAM

            ' Hides every price column. The resale columns are hidden by the loop after the
            ' Select.
            Case VisuPrixEnum.None
                fgResult.Cols(colDef.pa).Visible = False
                fgResult.Cols(colDef.pat).Visible = False
                fgResult.Cols(colDef.pam).Visible = False

                fgResult.Cols(colDef.pvm).Visible = False
                fgResult.Cols(colDef.pvt).Visible = False

                fgResult.Cols(colDef.pvsm).Visible = False
                fgResult.Cols(colDef.pvst).Visible = False
                fgResult.Cols(colDef.remise).Visible = False

                fgResult.Cols(colDef.margePV).Visible = False
                fgResult.Cols(colDef.margePVS).Visible = False

            ' Purchase view: purchase columns plus the sale margin, since that margin is a ratio
            ' of sale price to PAM.
            Case VisuPrixEnum.PA
                fgResult.Cols(colDef.pa).Visible = (CurrentCumul = CumulEnum.none) And slCommun.Utils.CanViewPA()
                fgResult.Cols(colDef.pat).Visible = canViewPAM
                fgResult.Cols(colDef.pam).Visible = canViewPAM

                fgResult.Cols(colDef.pvm).Visible = False
                fgResult.Cols(colDef.pvt).Visible = False

                fgResult.Cols(colDef.pvsm).Visible = False
                fgResult.Cols(colDef.pvst).Visible = False
                fgResult.Cols(colDef.remise).Visible = False

                fgResult.Cols(colDef.margePV).Visible = canViewPAM
                fgResult.Cols(colDef.margePVS).Visible = False

            Case VisuPrixEnum.PAPV
                fgResult.Cols(colDef.pa).Visible = (CurrentCumul = CumulEnum.none) And slCommun.Utils.CanViewPA()
                fgResult.Cols(colDef.pat).Visible = canViewPAM
                fgResult.Cols(colDef.pam).Visible = canViewPAM

                fgResult.Cols(colDef.pvm).Visible = True
                fgResult.Cols(colDef.pvt).Visible = True

                fgResult.Cols(colDef.pvsm).Visible = False
                fgResult.Cols(colDef.pvst).Visible = False
                fgResult.Cols(colDef.remise).Visible = False

                fgResult.Cols(colDef.margePV).Visible = canViewPAM
                fgResult.Cols(colDef.margePVS).Visible = False

            Case VisuPrixEnum.PV
                fgResult.Cols(colDef.pa).Visible = False
                fgResult.Cols(colDef.pat).Visible = False
                fgResult.Cols(colDef.pam).Visible = False

                fgResult.Cols(colDef.pvm).Visible = True
                fgResult.Cols(colDef.pvt).Visible = True

                fgResult.Cols(colDef.pvsm).Visible = False
                fgResult.Cols(colDef.pvst).Visible = False
                fgResult.Cols(colDef.remise).Visible = False

                fgResult.Cols(colDef.margePV).Visible = False
                fgResult.Cols(colDef.margePVS).Visible = False

            Case VisuPrixEnum.PVPVS
                fgResult.Cols(colDef.pa).Visible = False
                fgResult.Cols(colDef.pat).Visible = False
                fgResult.Cols(colDef.pam).Visible = False

                fgResult.Cols(colDef.pvm).Visible = True
                fgResult.Cols(colDef.pvt).Visible = True

                fgResult.Cols(colDef.pvsm).Visible = True
                fgResult.Cols(colDef.pvst).Visible = True
                fgResult.Cols(colDef.remise).Visible = True

                fgResult.Cols(colDef.margePV).Visible = False
                fgResult.Cols(colDef.margePVS).Visible = False

            ' The resale view keeps the unit sale price and the last purchase price as references
            ' next to the five resale prices. Their margins need the right to see purchase prices.
            Case VisuPrixEnum.PR
                fgResult.Cols(colDef.pa).Visible = slCommun.Utils.CanViewPA()
                fgResult.Cols(colDef.pat).Visible = False
                fgResult.Cols(colDef.pam).Visible = False

                fgResult.Cols(colDef.pvm).Visible = True
                fgResult.Cols(colDef.pvt).Visible = False

                fgResult.Cols(colDef.pvsm).Visible = False
                fgResult.Cols(colDef.pvst).Visible = False
                fgResult.Cols(colDef.remise).Visible = False

                fgResult.Cols(colDef.margePV).Visible = False
                fgResult.Cols(colDef.margePVS).Visible = False

                fgResult.Cols(colDef.pr1).Visible = True
                fgResult.Cols(colDef.pr2).Visible = True
                fgResult.Cols(colDef.pr3).Visible = True
                fgResult.Cols(colDef.pr4).Visible = True
                fgResult.Cols(colDef.pr5).Visible = True
                fgResult.Cols(colDef.mr1).Visible = slCommun.Utils.CanViewPA()
                fgResult.Cols(colDef.mr2).Visible = slCommun.Utils.CanViewPA()
                fgResult.Cols(colDef.mr3).Visible = slCommun.Utils.CanViewPA()
                fgResult.Cols(colDef.mr4).Visible = slCommun.Utils.CanViewPA()
                fgResult.Cols(colDef.mr5).Visible = slCommun.Utils.CanViewPA()

                ' Resale prices are computed on demand, at most once per search. FillGrid clears
                ' PRFilled and FillPRCols sets it, so switching views back and forth does not
                ' recompute.
                If Not PRFilled Then
                    If dataRows Then FillPRCols()
                End If
        End Select

        ' Any other view hides all ten resale and margin columns, which also covers switching away
        ' from PR.
        If CurrentVisu <> VisuPrixEnum.PR Then
            Dim col As Integer
            For col = colDef.pr1 To colDef.mr5
                fgResult.Cols(col).Visible = False
            Next
        End If

        ' Moves the cursor to the first data cell after the frozen columns and gives the grid
        ' focus.
        If dataRows Then
            fgResult.Select(firstDataRow, fgResult.Cols.Frozen)
            fgResult.Select()
        End If

    End Sub

    'Changement du groupement
    Private Sub ChangeGroupingOrder(ByVal groupMode As GroupColsEnum)
        ' Rearranges columns and sorts rows for the grouping mode, then rebuilds the totals.
        ' Repaint suspension, the wait cursor and the final selection are skipped while
        ' printingMode or searchingMode is set.
        With fgResult
            If Not printingMode And Not searchingMode Then
                Cursor.Current = Cursors.WaitCursor
                .BeginUpdate()
            End If

            ' Existing total rows are cleared before columns move and rows are sorted again.
            ClearTotalRows()

            ' Restores the flat layout: supplier before category, article number at 1, EAN at 2
            ' and two frozen columns.
            If groupMode = GroupColsEnum.none Then
                'Fournisseur > Categorie
                If .Cols(My.Resources.ButtonFournisseur).Index > .Cols(My.Resources.ButtonCategorie).Index Then
                    .Cols(My.Resources.ButtonFournisseur).Move(.Cols(My.Resources.ButtonCategorie).Index)
                End If

                .Cols(My.Resources.ButtonNumero).Move(1)
                .Cols(My.Resources.ButtonEAN).Move(2)

                .Cols.Frozen = 2
                frozenCols = 2

                isTreeMode = False

                If dataRows Then ComputeTotal()

                ' The sort range starts at column 3 (supplier) and ends at 7 (colour) or 6
                ' (model), so rows order by supplier, category, subcategory, model and then colour
                ' when cumulated by colour. Without cumul, rows sort by article number alone.
                Select Case CurrentCumul
                    Case CumulEnum.couleur
                        Dim cr As CellRange = fgResult.GetCellRange(firstDataRow, 3, lastDataRow, 7)
                        .Sort(SortFlags.Ascending, cr)
                    Case CumulEnum.model
                        Dim cr As CellRange = fgResult.GetCellRange(firstDataRow, 3, lastDataRow, 6)
                        .Sort(SortFlags.Ascending, cr)
                    Case CumulEnum.none
                        .Sort(SortFlags.Ascending, 1)
                End Select
            Else
                'Fournisseur > Categorie
                If Not isTreeMode Then
                    .Cols(My.Resources.ButtonNumero).Move(9)
                    .Cols(My.Resources.ButtonEAN).Move(9)

                    .Cols.Frozen = 1
                    frozenCols = 1
                End If

                ' The leading group column is moved in front of the other one and rows are sorted
                ' on it. For example, fournCat puts supplier first so the tree nests categories
                ' under suppliers.
                If groupMode = GroupColsEnum.fourn Or groupMode = GroupColsEnum.fournCat Then
                    If .Cols(My.Resources.ButtonFournisseur).Index > .Cols(My.Resources.ButtonCategorie).Index Then
                        .Cols(My.Resources.ButtonFournisseur).Move(.Cols(My.Resources.ButtonCategorie).Index)
                    End If
                    .Sort(SortFlags.Ascending, .Cols(My.Resources.ButtonFournisseur).Index)
                Else
                    If .Cols(My.Resources.ButtonCategorie).Index > .Cols(My.Resources.ButtonFournisseur).Index Then
                        .Cols(My.Resources.ButtonCategorie).Move(.Cols(My.Resources.ButtonFournisseur).Index)
                    End If
                    .Sort(SortFlags.Ascending, .Cols(My.Resources.ButtonCategorie).Index)
                End If

                ' A second sort runs from the first unfrozen column to colour (7), model (6) or
                ' column 9, ordering rows inside each group.
                Select Case CurrentCumul
                    Case CumulEnum.couleur
                        Dim cr As CellRange = fgResult.GetCellRange(firstDataRow, frozenCols, lastDataRow, 7)
                        .Sort(SortFlags.Ascending, cr)
                    Case CumulEnum.model
                        Dim cr As CellRange = fgResult.GetCellRange(firstDataRow, frozenCols, lastDataRow, 6)
                        .Sort(SortFlags.Ascending, cr)
                    Case CumulEnum.none
                        Dim cr As CellRange = fgResult.GetCellRange(firstDataRow, frozenCols, lastDataRow, 9)
                        .Sort(SortFlags.Ascending, cr)
                End Select

                'Calcul les totaux de la ligne
                If dataRows Then
                    ComputeTotal()

                    .Tree.Column = frozenCols
                    RefreshTotal("{0}", frozenCols)

                    If groupMode = GroupColsEnum.catFourn Or groupMode = GroupColsEnum.fournCat Then
                        RefreshTotal("{0}", frozenCols + 1)
                    End If
                End If

                isTreeMode = True
            End If

            .AutoSizeCols()
            .AutoSizeRows()

            ' The repaint is resumed and totals are redisplayed only when this call suspended
            ' them.
            If Not printingMode And Not searchingMode Then
                .EndUpdate()

                If dataRows Then
                    DisplayTotalCorrectly()
                End If

                .Tree.Show(frozenCols + 1)
                .Tree.Show(frozenCols)

                fgResult.Select(firstDataRow, fgResult.Cols.Frozen)
                fgResult.Select()

                Cursor.Current = Cursors.Default
            End If
        End With
    End Sub

    ''' <summary>
    ''' The barcode interval, the extended filter panel and the export menu apply only to article
    ''' rows, so they are enabled only with no cumul. The export reads the idArt column, which cumul
    ''' modes leave empty.
    ''' </summary>
    Private Sub ChangeCumul()
        If CurrentCumul = CumulEnum.none Then
            chkIntervalle.Enabled = True
            pnlExtFilter.Visible = True
            AddCustomMenu(1, My.Resources.ButtonExporterEnPHL)
        Else
            chkIntervalle.Enabled = False
            pnlExtFilter.Visible = False
            HideCustomMenu(1)
        End If
    End Sub

    ''' <summary>
    ''' Only LessThan and MoreThan need the threshold box. The include-zero box is hidden for the
    ''' modes whose BeforeFill conditions ignore it: MoreThan, Zero, Deleted and CanDelete.
    ''' </summary>
    Private Sub ChangeQttFilter()
        Select Case CurrentQttFilter
            Case FiltreQttEnum.LessThan
                tbQttValue.Visible = True
                tbQttValue.Select()
                chkDisplayStockZero.Visible = True
            Case FiltreQttEnum.MoreThan
                tbQttValue.Visible = True
                tbQttValue.Select()
                chkDisplayStockZero.Visible = False
            Case FiltreQttEnum.Zero
                tbQttValue.Visible = False
                chkDisplayStockZero.Visible = False
            ' The hidden and hideable lists work only across all shops. Otherwise the user is
            ' warned and the combo is reset to All, which runs this method again through the
            ' change handler.
            Case FiltreQttEnum.Deleted, FiltreQttEnum.CanDelete
                If Not gMagSelector.AllElemSelected Then
                    SyvozaMessage.Show(My.Resources.ErrorCetteOptionNEstDisponibleQueLorsqueTousLesMagasinsSont, My.Resources.TitleMasquageDeReferences)
                    cbFilterQtt.SelectedValue = FiltreQttEnum.All
                Else
                    chkDisplayStockZero.Visible = False
                End If
            Case Else
                tbQttValue.Visible = False
                chkDisplayStockZero.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs before rows are added. Article number, EAN, size and length exist only per article, and
    ''' colour is hidden when rows are whole models. In cumul modes the last purchase price shows
    ''' only in the PR view.
    ''' </summary>
    Private Sub ChangeVisuOnFill()
        If CurrentCumul = CumulEnum.none Then
            fgResult.Cols(colDef.longueur).Visible = slCommun.defs.gGlobalOptions.UseLongueur
            fgResult.Cols(colDef.taille).Visible = True
            fgResult.Cols(colDef.idArt).Visible = True
            fgResult.Cols(colDef.ean).Visible = MyPoste.ShowEAN
            fgResult.Cols(colDef.pa).Visible = (slCommun.Utils.CanViewPA AndAlso (CurrentVisu = VisuPrixEnum.All OrElse CurrentVisu = VisuPrixEnum.PA OrElse CurrentVisu = VisuPrixEnum.PR OrElse CurrentVisu = VisuPrixEnum.PAPV))
        Else
            fgResult.Cols(colDef.longueur).Visible = False
            fgResult.Cols(colDef.taille).Visible = False
            fgResult.Cols(colDef.idArt).Visible = False
            fgResult.Cols(colDef.ean).Visible = False
            fgResult.Cols(colDef.pa).Visible = (slCommun.Utils.CanViewPA AndAlso (CurrentVisu = VisuPrixEnum.PR))
        End If

        If CurrentCumul = CumulEnum.model Then
            fgResult.Cols(colDef.couleur).Visible = False
        Else
            fgResult.Cols(colDef.couleur).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The average purchase price is visible on central posts, or when the single selected shop is
    ''' the post's own shop and the user has the right. Price changes off central need that same
    ''' shop match plus the admin right. Without PAM rights the view is forced to sale and sold
    ''' prices and the combo is hidden.
    ''' </summary>
    Protected Sub SetVisualisationVisibility()
        'Vérifie si l'utilisateur a accès à la moyenne des prix
        canViewPAM = slCommun.Utils.CanViewPAMCaisse AndAlso (MyPoste.IsCentral OrElse elemSel.MonoSelectionId = MyPoste.IdMag)
        canChangePV = MyPoste.IsCentral OrElse (elemSel.MonoSelectionId = MyPoste.IdMag AndAlso slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.AdminModifPV))

        If canViewPAM Then
            cbVisualisation.SelectedValue = CInt(VisuPrixEnum.All)
            lblVisu.Visible = True
            cbVisualisation.Visible = True
        Else
            cbVisualisation.SelectedValue = CInt(VisuPrixEnum.PVPVS)
            lblVisu.Visible = False
            cbVisualisation.Visible = False
        End If

        btModifPrix.Visible = canChangePV
        fgResult.Cols(colDef.pvm).AllowEditing = canChangePV
        fgResult.Cols(colDef.pvsm).AllowEditing = canChangePV
    End Sub

#End Region

#Region "Recherche"

    Protected Overrides Function PreProcessSearch() As Boolean
        'Sauvegarde le magasin car il est modifié pendant la recherche
        If MyPoste.IsCaisse Then elemSel.StoreMonoSelection()

        Return MyBase.PreProcessSearch()
    End Function

    ''' <summary>
    ''' Loads the view selected by cumul and quantity filter, then copies its rows into the grid.
    ''' Returns the number of rows, or 0 when nothing matched. Grouping is forced to none during the
    ''' fill and restored by PostProcessSearch.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer

        tr.TraceFunctionEntry(False)

        Dim i As Integer
        Dim myQttDef As Integer
        Dim idMod As Integer

        ' The index, not the value, is saved. Both group lists start with none, so index 0 means
        ' flat whichever list is bound.
        idGroup = cbGroupement.SelectedIndex
        cbGroupement.SelectedIndex = GroupColsEnum.none 'Démarre en consultation à plat

        ' There are nine views: for each cumul, the hideable, hidden or normal view depending on
        ' the quantity filter. The other quantity filters are added as conditions in
        ' DSStockArt_BeforeFill.
        Select Case CurrentCumul
            Case CumulEnum.couleur
                Select Case CurrentQttFilter
                    Case FiltreQttEnum.CanDelete
                        currentDV = dvArtCoulEffacables
                    Case FiltreQttEnum.Deleted
                        currentDV = dvArtCoulEffaces
                    Case Else
                        currentDV = dvArtCoul
                End Select
            Case CumulEnum.model
                Select Case CurrentQttFilter
                    Case FiltreQttEnum.CanDelete
                        currentDV = dvRechModEffacables
                    Case FiltreQttEnum.Deleted
                        currentDV = dvRechModEffaces
                    Case Else
                        currentDV = dvRechStock
                End Select
            Case CumulEnum.none
                Select Case CurrentQttFilter
                    Case FiltreQttEnum.CanDelete
                        currentDV = dvArtEffacables
                    Case FiltreQttEnum.Deleted
                        currentDV = dvArtEffaces
                    Case Else
                        currentDV = dvArt
                End Select
        End Select

        BeginDatabaseSearch()

        tr.TraceTime("Debut recherche")

        Dim DWResult As Row

        ' Only the chosen view's table is filled, after Clear empties the previous result.
        ' BeforeFill adds the filters during this call, using currentDV.
        Dim tableList(0) As String
        tableList(0) = currentDV.TableViewName

        DSStockArt.Clear()
        DSStockArt.Fill(tableList)

        tr.TraceTime("Fin recherche.")

        EndDatabaseSearch()

        If currentDV.Count = 0 Then
            tr.TraceFunctionExit("0")
            Return 0
        End If

        Dim drRech As C1.Data.C1DataRow

        ChangeVisuOnFill()

        ' StepProgressBar receives the fraction done, for example 0.25 at row 25 of 100.
        For i = 0 To currentDV.Count - 1
            StepProgressBar(i / currentDV.Count)
            drRech = currentDV.Item(i)

            DWResult = fgResult.Rows.Add
            myQttDef = drRech("qtt")

            With DWResult
                .Item(colDef.sel) = False
                .Item(colDef.fourn) = drRech("fourn")
                .Item(colDef.model) = drRech("nomMod")
                .Item(colDef.cat) = drRech("cat")
                .Item(colDef.scat) = drRech("SCat")

                'Affiche dans la colonne quantité
                .Item(colDef.qtt) = myQttDef

                .Item(colDef.pat) = drRech("PA")
                .Item(colDef.pvt) = drRech("PV")
                .Item(colDef.pvst) = drRech("PVS")

                .Item(colDef.pa) = drRech("dernierPA")

                ' Unit prices are totals divided by quantity when stock is non-zero, for example
                ' PA 120 over qtt 10 gives pam 12. At zero stock the view's precomputed averages
                ' PAM, PVM and PVSM are used instead.
                If CInt(drRech("qtt")) <> 0 Then
                    .Item(colDef.pam) = CV.CMoney(CDbl(drRech("PA")) / myQttDef)
                    .Item(colDef.pvm) = CV.CMoney(CDbl(drRech("PV")) / myQttDef)
                    .Item(colDef.pvsm) = CV.CMoney(CDbl(drRech("PVS")) / myQttDef)
                Else
                    .Item(colDef.pam) = CV.CMoney(drRech("PAM"))
                    .Item(colDef.pvm) = CV.CMoney(drRech("PVM"))
                    .Item(colDef.pvsm) = CV.CMoney(drRech("PVSM"))
                End If

                'Calcule la marge
                ComputeMargeRemise(DWResult)

                idMod = drRech("idMod")

                ' Only the identity columns that exist for the cumul are filled. Model rows carry
                ' idMod only, so later code that reads idCoul or idArt checks the cumul first.
                Select Case CurrentCumul
                    Case CumulEnum.couleur
                        .Item(colDef.couleur) = drRech("couleur")
                        .Item(colDef.idMod) = idMod
                        .Item(colDef.idCoul) = drRech("idCoul")
                    Case CumulEnum.model
                        .Item(colDef.idMod) = idMod
                    Case CumulEnum.none
                        .Item(colDef.couleur) = drRech("couleur")
                        .Item(colDef.idArt) = drRech("id")
                        .Item(colDef.ean) = drRech("codeB_EAN")
                        .Item(colDef.taille) = drRech("taille")
                        .Item(colDef.longueur) = drRech("longueur")
                        .Item(colDef.idMod) = idMod
                        .Item(colDef.idCoul) = drRech("idCoul")
                End Select

                'Affiche les critères uniquement si visibles
                If fgResult.Cols(colDef.criteres).Visible Then
                    If Not hashModCrit.ContainsKey(idMod) Then
                        hashModCrit(idMod) = slCommun.Utils.GetModCrit(drRech("idMod"))
                    End If
                    .Item(colDef.criteres) = hashModCrit.Item(idMod)
                End If

            End With
        Next
        ' New rows have no resale prices yet, so the PR view must compute them again.
        PRFilled = False
        tr.TraceFunctionExit(currentDV.Count)

        Return currentDV.Count
    End Function

    ''' <summary>
    ''' In the PR view, the resale columns are filled right after loading instead of waiting for a
    ''' view change.
    ''' </summary>
    Protected Overrides Sub PostFillGrid()
        'Is-ce qu'on dois réafficher les colonnes??
        If CurrentVisu = VisuPrixEnum.PR AndAlso dataRows <> 0 Then FillPRCols()
    End Sub

    ''' <summary>
    ''' When the saved index differs from none, setting it raises cbGroupement's change handler,
    ''' which rebuilds the tree over the new rows.
    ''' </summary>
    Protected Overrides Function PostProcessSearch() As Boolean

        'Réaffiche en mode tree mode
        cbGroupement.SelectedIndex = idGroup

        'Click sur bt masquer articles
        Select Case CurrentQttFilter
            ' In hide and show modes the price button becomes a hide or show action (see
            ' btModifPrix_Click), and label printing and resale are hidden.
            Case FiltreQttEnum.CanDelete
                btPrintEtiq.Visible = False
                btModifPrix.Text = My.Resources.ButtonMasquer
                tTip.SetToolTip(btModifPrix, My.Resources.TxtMasqueLesReferencesSelectionnees)
                btRevente.Visible = False
            Case FiltreQttEnum.Deleted
                btPrintEtiq.Visible = False
                btModifPrix.Text = My.Resources.ButtonMontrer
                tTip.SetToolTip(btModifPrix, My.Resources.TxtRefaitApparaitreLesReferencesSelectionnees)
                btRevente.Visible = False
            Case Else
                btPrintEtiq.Visible = True
                btModifPrix.Text = My.Resources.ButtonModifPrix
                tTip.SetToolTip(btModifPrix, My.Resources.TxtModificationDesPrixDeVenteEtDesPrixDeVenteSolde)
                btRevente.Visible = CanChangeRevente()
        End Select

        Return True
    End Function

    ''' <summary>
    ''' After the base totals, the discount in the total row is recomputed from the total sale and
    ''' total sold prices. For example, pvt 300 and pvst 240 give 1 - 240 / 300 = 0.2, and zero in
    ''' either gives 0.
    ''' </summary>
    Protected Overrides Sub ComputeTotal(ByVal clearGrid As Boolean)
        MyBase.ComputeTotal(clearGrid)

        Dim fresult As Row = fgResult.Rows(totalRow)

        'marge une fois les totaux faits
        If CDbl(fresult.Item(colDef.pvt)) = 0 Or CDbl(fresult.Item(colDef.pvst)) = 0 Then
            fresult(colDef.remise) = 0
        Else
            fresult(colDef.remise) = 1 - CDbl(fresult.Item(colDef.pvst)) / CDbl(fresult(colDef.pvt))
        End If

        ' When the last purchase price is visible, its total cell holds the quantity-weighted sum,
        ' for example 10 * 12 + 5 * 8 = 160.
        If fgResult.Cols(colDef.pa).Visible Then
            Dim pa As Double = 0
            Dim i As Integer
            For i = firstDataRow To lastDataRow
                pa += CInt(fgResult(i, colDef.qtt)) * CDbl(fgResult(i, colDef.pa))
            Next
            fresult(colDef.pa) = pa 'idealement il faudrait faire la moyenne dans la fonction ComputeAverage
        End If
    End Sub

    ''' <summary>
    ''' Hides references (visible 0) in the hideable list or shows them again (visible 1) in the
    ''' hidden list. When HasSelection(0) is true only checked rows are processed; otherwise the
    ''' user confirms acting on every row.
    ''' </summary>
    Private Sub HideShowRef()
        Dim wantAll As Boolean = HasSelection(0)
        Dim hideOperation As Integer
        Dim operationLabel As String

        If CurrentQttFilter = FiltreQttEnum.CanDelete Then
            hideOperation = 0
            operationLabel = My.Resources.TxtMasquer
        Else
            hideOperation = 1
            operationLabel = My.Resources.TxtMontrer
        End If

        If Not wantAll Then
            If SyvozaMessage.Show(String.Format(My.Resources.TxtFormatVoulezVous0ToutesLesReferences, operationLabel), My.Resources.TitleMasquageDeReferences, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        Else
            If SyvozaMessage.Show(String.Format(My.Resources.TxtFormatVoulezVous0Les1ReferencesSelectionnees, operationLabel, CountSelection(0)), My.Resources.TitleMasquageDeReferences, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        End If

        Cursor.Current = Cursors.WaitCursor

        Select Case CurrentCumul
            Case CumulEnum.model
                'S'il faut masquer et que doubleUseEANFourn = True, il faut changer le codeB des articles masqués
                If (hideOperation = 0) And slCommun.defs.gGlobalOptions.UseEANFourn Then
                    Using pe As New cProcExec("ChangeArticleVisibility")
                        pe.AddParam("idArt", 0L)
                        pe.AddParam("visible", 0)
                        pe.AddParam("codeEAN", "", 15, ParameterDirection.Input)


                        Using sc As New SqlConnection(slConnect.defs.gDBConfigMgr.cxString)
                            'récupérer ean13 de tous les articles
                            sc.Open()
                            For i As Integer = firstDataRow To lastDataRow
                                If Not wantAll OrElse (wantAll And CBool(fgResult(i, 0))) Then
                                    ' Lists the ids of the model's visible articles. Each id is
                                    ' passed to ChangeArticleVisibility with its own built code.
                                    Using cmd As New SqlCommand(String.Format("SELECT id FROM Article WHERE idMod={0} AND visible = 1", CInt(fgResult(i, colDef.idMod))), sc)
                                        Dim dr As SqlDataReader = cmd.ExecuteReader

                                        While dr.Read
                                            pe.ChangeParamValue("idArt", dr.GetInt64(0))
                                            pe.ChangeParamValue("codeEAN", slCommun.Utils.BuildEAN(dr.GetInt64(0)))
                                            pe.Exec()
                                        End While
                                        dr.Close()
                                    End Using
                                End If
                            Next
                            sc.Close()
                            Exit Select
                        End Using
                    End Using
                End If

                'on modifie mnt la visibilité de l'article
                Using pe As New cProcExec("ChangeModelVisibility")
                    pe.AddParam("idMod", 0)
                    pe.AddParam("visible", hideOperation)
                    For i As Integer = firstDataRow To lastDataRow
                        If Not wantAll OrElse (wantAll And CBool(fgResult(i, 0))) Then
                            pe.ChangeParamValue("idMod", CInt(fgResult(i, colDef.idMod)))
                            pe.Exec()
                        End If
                    Next
                End Using

            Case CumulEnum.couleur
                'S'il faut masquer et que doubleUseEANFourn = True, il faut changer le codeB des articles masqués
                If (hideOperation = 0) And slCommun.defs.gGlobalOptions.UseEANFourn Then
                    Using pe As New cProcExec("ChangeArticleVisibility")
                        pe.AddParam("idArt", 0L)
                        pe.AddParam("visible", 0)
                        pe.AddParam("codeEAN", "", 15, ParameterDirection.Input)


                        Using sc As New SqlConnection(slConnect.defs.gDBConfigMgr.cxString)
                            'récupérer ean13 de tous les articles
                            sc.Open()
                            For i As Integer = firstDataRow To lastDataRow
                                If Not wantAll OrElse (wantAll And CBool(fgResult(i, 0))) Then
                                    Using cmd As New SqlCommand(String.Format("SELECT id FROM Article WHERE idMod={0} AND idCoul={1} AND visible = 1", CInt(fgResult(i, colDef.idMod)), CInt(fgResult(i, colDef.idCoul))), sc)
                                        Dim dr As SqlDataReader = cmd.ExecuteReader

                                        While dr.Read
                                            pe.ChangeParamValue("idArt", dr.GetInt64(0))
                                            pe.ChangeParamValue("codeEAN", slCommun.Utils.BuildEAN(dr.GetInt64(0)))
                                            pe.Exec()
                                        End While
                                        dr.Close()
                                    End Using
                                End If
                            Next
                            sc.Close()
                            Exit Select
                        End Using
                    End Using
                End If

                'on modifie mnt la visibilité de l'article
                Using pe As New cProcExec("ChangeCouleurVisibility")
                    pe.AddParam("idMod", 0)
                    pe.AddParam("idCoul", 0)
                    pe.AddParam("visible", hideOperation)
                    For i As Integer = firstDataRow To lastDataRow
                        If Not wantAll OrElse (wantAll And CBool(fgResult(i, 0))) Then
                            pe.ChangeParamValue("idMod", CInt(fgResult(i, colDef.idMod)))
                            pe.ChangeParamValue("idCoul", CInt(fgResult(i, colDef.idCoul)))
                            pe.Exec()
                        End If
                    Next
                End Using
            ' Article rows call the per-article procedure directly with the requested visibility.
            Case CumulEnum.none
                'on modifie mnt la visibilité de l'article
                Using pe As New cProcExec("ChangeArticleVisibility")
                    pe.AddParam("idArt", 0L)
                    pe.AddParam("visible", hideOperation)
                    pe.AddParam("codeEAN", "", 15, ParameterDirection.Input)

                    For i As Integer = firstDataRow To lastDataRow
                        If Not wantAll OrElse (wantAll And CBool(fgResult(i, 0))) Then
                            ' The code parameter is set only when hiding with supplier EAN.
                            ' Otherwise it keeps the value given at AddParam.
                            If (hideOperation = 0) And slCommun.defs.gGlobalOptions.UseEANFourn Then pe.ChangeParamValue("codeEAN", slCommun.Utils.BuildEAN(CLng(fgResult(i, colDef.idArt))))
                            pe.ChangeParamValue("idArt", CLng(fgResult(i, colDef.idArt)))
                            pe.Exec()
                        End If
                    Next
                End Using
        End Select


        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Passes the label text and the values array to GetFilter, which returns the condition text.
    ''' The label text becomes the tooltip and is later printed by PrepareHeaders. Buttons are
    ''' disabled because the filters changed.
    ''' </summary>
    Private Sub SelectExtendedFilter()
        Using sf As New frmStockFilter
            If sf.ShowDialog() = DialogResult.OK Then
                extFilter = sf.GetFilter(lblExtFilter.Text, extFilterValues)
                tTip.SetToolTip(lblExtFilter, lblExtFilter.Text)

                EnableActionButtons(False)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Queues labels through PrintModEtiq for checked rows, or for every row after confirmation,
    ''' skipping group rows. The cnt output of each call is summed to report how many labels were
    ''' added.
    ''' </summary>
    Private Sub PrintEtiquette()
        Dim count As Integer

        Dim wantAll As Boolean = HasSelection(0)

        If Not wantAll Then
            If SyvozaMessage.Show(My.Resources.TxtVoulezVousImprimerToutesLesEtiquettes, My.Resources.TitleImpressionEtiquettes, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        End If

        Cursor.Current = Cursors.WaitCursor

        count = 0
        Dim i As Integer
        Dim pr As New cProcExec("PrintModEtiq")
        ' Key parameters depend on the cumul: article id, model and colour, or model alone. The
        ' same keys are set again per row below.
        Select Case CurrentCumul
            Case CumulEnum.none
                pr.AddParam("idArt", 0L)
            Case CumulEnum.couleur
                pr.AddParam("idCoul", 0)
                pr.AddParam("idMod", 0)
            Case CumulEnum.model
                pr.AddParam("idMod", 0)
        End Select
        pr.AddParam("cnt", 0, ParameterDirection.Output)

        For i = firstDataRow To lastDataRow
            If Not wantAll OrElse (wantAll And CBool(fgResult(i, 0))) Then
                If Not fgResult.Rows(i).IsNode Then
                    Select Case CurrentCumul
                        Case CumulEnum.none
                            pr.ChangeParamValue("idArt", CLng(fgResult(i, My.Resources.ButtonNumero)))
                        Case CumulEnum.couleur
                            pr.ChangeParamValue("idMod", CInt(fgResult(i, "idMod")))
                            pr.ChangeParamValue("idCoul", CInt(fgResult(i, "idCoul")))
                        Case CumulEnum.model
                            pr.ChangeParamValue("idMod", CInt(fgResult(i, "idMod")))
                    End Select

                    pr.Exec()
                    count += pr.IntParamValue("cnt")
                End If
            End If
        Next
        Cursor.Current = Cursors.Default

        SyvozaMessage.Show(String.Format(My.Resources.TxtFormatEtiquettesOntEteAjouteesALaListeDesEtiquettesAImprimer, count), My.Resources.TitleImpressionEtiquettes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Asterisk)

        pr.Dispose()
        pr = Nothing
    End Sub

    ''' <summary>
    ''' Model rows pass only idMod. Colour and article rows pass idMod and idCoul, with -1,
    ''' selected-shop status and 0 as the other arguments.
    ''' </summary>
    Protected Overrides Sub ZoomGrid(ByVal gridRow As Row)
        Using fsc As New frmStockConsult
            Select Case CurrentCumul
                Case CumulEnum.couleur
                    fsc.SetModelData(CInt(gridRow(colDef.idMod)), -1, CInt(gridRow(colDef.idCoul)), ArtStatus.UseSelectedMagasin, 0)
                Case CumulEnum.model
                    fsc.SetModelData(CInt(gridRow(colDef.idMod)))
                Case CumulEnum.none
                    fsc.SetModelData(CInt(gridRow(colDef.idMod)), -1, CInt(gridRow(colDef.idCoul)), ArtStatus.UseSelectedMagasin, 0)
            End Select

            If fsc.ShowDialog(gMagSelector.AllElemSelected) = DialogResult.OK Then
                'Lance une recherche car les quantités ont changé
                ProcessStartSearch()
            End If
        End Using
    End Sub

    Protected Overrides Function DisplayPrintOptionDialog() As Boolean
        'on affiche la sélection d'option d'impression uniquement si on imprime le détail
        If CurrentCumul = CumulEnum.none Then Return True

        ' expandModel turns on printingDetail so that PrintDetails prints each model's stock
        ' table. PostPrintGrid resets it after the run.
        Using posDialog As New frmPrintStockOpt
            If posDialog.ShowDialog(printOpt) = DialogResult.OK Then
                If printOpt.expandModel Then
                    printingDetail = True

                    printOptions.docTitle = My.Resources.TitleImpressionDesStocksDetaillee
                    printOptions.orientation = printOpt.printOrientation
                Else
                    printOptions.docTitle = My.Resources.TitleImpressionDesStocks
                    printOptions.orientation = printOpt.printOrientation
                End If
                Return True
            Else
                Return False
            End If
        End Using

    End Function

    Protected Overrides Function GetTextReportHeader() As String
        Return String.Format(My.Resources.TxtFormatDetailDesStocksAu0, Now.Date.ToShortDateString)
    End Function

    ''' <summary>
    ''' Builds the print header: the product filter, then the extended filter in article mode, then
    ''' one italic line with the quantity filter, the barcode bounds and the cumul.
    ''' </summary>
    Protected Overrides Sub PrepareHeaders()
        SetDefaultHeaderTable(Nothing)

        'Si un filtre produit est utilisé ajoute les éléments à la liste des filtres.
        If UcProdFilter1.HasFilter Then
            'Affiche les headers de produit
            filterTable = UcProdFilter1.GetFilterHeader(cp)
        Else
            filterTable = cp.PrepareHeaderTable
        End If

        'Ajoute le filtre élargi
        If CurrentCumul = CumulEnum.none AndAlso lblExtFilter.Text.Length Then
            ' A new last row spanning all columns carries the extended filter, with its line
            ' breaks turned into commas.
            filterTable.Cells(filterTable.Rows.Count, 0).SpanCols = filterTable.Cols.Count

            filterTable.Cells(filterTable.Rows.Count, 0).Text = Regex.Replace(lblExtFilter.Text, vbNewLine, ", ")
        End If

        Dim subFilter As String, filter As String
        filter = ""
        subFilter = ""

        ' The zero clause is added only when the include-zero box is visible, which matches the
        ' modes that use it in BeforeFill.
        If chkDisplayStockZero.Visible Then
            If chkDisplayStockZero.Checked Then
                subFilter = My.Resources.TxtOuNulles
            Else
                subFilter = My.Resources.TxtEtNonNulles
            End If
        End If

        Select Case CurrentQttFilter
            Case FiltreQttEnum.All
                If chkDisplayStockZero.Checked Then
                    filter = My.Resources.TxtToutesQuantites
                Else
                    filter = My.Resources.TxtQuantitesNonNulles
                End If
            Case FiltreQttEnum.Zero
                filter = My.Resources.TxtQuantitesNulles
            Case FiltreQttEnum.MoreThan
                filter = String.Format(My.Resources.TxtFormatQuantitesMoreThan01, tbQttValue.Text, subFilter)
            Case FiltreQttEnum.LessThan
                filter = String.Format(My.Resources.TxtFormatQuantitesLessThan01, tbQttValue.Text, subFilter)
            Case Else
                filter = cbFilterQtt.Text & subFilter & ". "
        End Select

        If chkIntervalle.Checked Then
            ' A zero bound is left out both here and in DSStockArt_BeforeFill, because CLng of 0
            ' converts to False.
            If CLng(tbFirstCB.Value) Then filter &= String.Format(My.Resources.TxtFormatCodeBarreApres0, CLng(tbFirstCB.Value))
            If CLng(tbLastCB.Value) Then filter &= String.Format(My.Resources.TxtFormatCodeBarreAvant0, CLng(tbLastCB.Value))
        End If

        Select Case CurrentCumul
            Case CumulEnum.couleur
                filter &= My.Resources.TxtCumulALaCouleur
            Case CumulEnum.model
                filter &= My.Resources.TxtCumulAuModele
        End Select

        cp.AddTableText(filterTable, filterTable.Rows.Count, 0, filter, cGridPrinter.PrintStyleEnum.ItalicStyle, True)
    End Sub

    Protected Overrides Sub PostPrintGrid()
        If printingDetail Then
            'Imprime le total
            MyBase.PostPrintGrid()
            'Remet le mode à PrintDetail
            If Not printAgain Then printingDetail = False
        End If
    End Sub

    ''' <summary>
    ''' Runs with an IProgressCallback. For each row that is not a group row, it sets idModPrint and
    ''' idCoulPrint, refills DSZoomStock (whose BeforeFill reads them) and prints a new stock
    ''' control. An abort returns early and Finally still ends the progress.
    ''' </summary>
    Protected Overrides Sub PrintDetails(ByVal status As Object)
        Dim i As Integer
        Dim progress As IProgressCallback = DirectCast(status, IProgressCallback)

        printOptions.singleCTL = False
        printOptions.expandCTL = printOpt.expandMag

        Try
            progress.Begin(firstDataRow, lastDataRow)

            cp.NewLine(2)

            'Parcour chaque ligne
            For i = firstDataRow To lastDataRow
                'Gestion du Abort
                If progress.IsAborting Then Return

                Select Case CurrentCumul
                    Case CumulEnum.couleur
                        progress.SetText(String.Format(My.Resources.TxtFormatImpressionModele0Couleur1, CStr(fgResult(i, colDef.model)), CStr(fgResult(i, colDef.couleur))))
                    Case CumulEnum.model
                        progress.SetText(String.Format(My.Resources.TxtFormatImpressionModele0, CStr(fgResult(i, colDef.model))))
                End Select
                progress.StepTo(i)
                Thread.Sleep(0)

                'Teste si la ligne est fournisseur ou si c'est une ligne client
                If Not fgResult.Rows(i).IsNode Then
                    idModPrint = fgResult(i, colDef.idMod)
                    ' Only colour rows filter by colour. Model and article rows print the whole
                    ' model.
                    If CurrentCumul = CumulEnum.couleur Then idCoulPrint = fgResult(i, colDef.idCoul) Else idCoulPrint = -1

                    'Copie de l'article
                    DSZoomStock.Clear()
                    DSZoomStock.Fill()

                    ucStock = New ucCTLStock
                    ucStock.SetPrintMode(printOptions)
                    ucStock.SetData(dvZoomStock, idModPrint, True)
                    ucStock.ChangeDisplayMode(slStVt.CTLDisplayMode.Stock, False)
                    Dim tmp As Boolean
                    ucStock.RefreshControlModel(tmp)
                    ucStock.PrintControl(cp)
                End If
            Next
        Catch ex As ThreadAbortException

        Catch ex As ThreadInterruptedException

        Finally
            If Not (progress Is Nothing) Then
                progress.End()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Prints the header of the model currently being printed, taken from idModPrint.
    ''' </summary>
    Private Sub ucStock_PrintingCTLHeader(ByVal sender As Object, ByVal e As slStVt.PrintCTLHeaderEventArgs) Handles ucStock.PrintingCTLHeader
        ucStock.PrintModeleHeader(idModPrint)
    End Sub

#End Region

#Region "Gestion des évènements"
    Private Sub fgResult_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgResult.StartEdit
        ' In tree mode, group rows cannot be edited.
        If isTreeMode Then
            If fgResult.Rows(e.Row).IsNode Then e.Cancel = True
        End If
    End Sub
    Private Sub fgResult_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgResult.AfterEdit
        ' Column 0 is the selection checkbox and is not saved. Other edits are stored and their
        ' derived cells refreshed.
        If e.Col <> 0 Then ProcessValueChange(fgResult.Rows(fgResult.Row), fgResult.Col)
    End Sub
    ''' <summary>
    ''' Any filter change disables the actions until a new search is run.
    ''' </summary>
    Private Sub UcProdFilter1_FilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UcProdFilter1.FilterChanged
        EnableActionButtons(False)
    End Sub

    Private Sub UcProdFilter1_FindArt(ByVal sender As Object, ByVal e As System.EventArgs) Handles UcProdFilter1.FindArt
        ProcessStartSearch()
    End Sub
    Private Sub cbFilterQtt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFilterQtt.SelectedIndexChanged
        ChangeQttFilter()
        EnableActionButtons(False)
    End Sub

    Private Sub cbVisualisation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVisualisation.SelectedIndexChanged
        ' Skipped during form initialisation; InitializeDialog and LoadDialog set the view
        ' explicitly.
        If initializingForm Then Exit Sub
        ChangeVisualisation()
    End Sub

    Private Sub cbGroupement_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGroupement.SelectedIndexChanged
        If initializingForm Then Exit Sub
        ' The selected value is passed as the grouping mode. Both lists bind the enum values as
        ' IDs.
        ChangeGroupingOrder(cbGroupement.SelectedValue)
    End Sub

    ''' <summary>
    ''' Changing the cumul changes the view and row keys, so the actions are disabled until the next
    ''' search.
    ''' </summary>
    Private Sub cbCumul_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCumul.SelectedIndexChanged
        If initializingForm Then Exit Sub
        ChangeCumul()
        EnableActionButtons(False)
    End Sub

    Private Sub chkIntervalle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIntervalle.CheckedChanged
        IntervalleSelection()
        EnableActionButtons(False)
    End Sub

    Private Sub tbFirstCB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbFirstCB.TextChanged
        EnableActionButtons(False)
    End Sub

    Private Sub tbLastCB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLastCB.TextChanged
        EnableActionButtons(False)
    End Sub

    ''' <summary>
    ''' F7 prints labels only when that button is enabled and visible. F2 opens the extended filter
    ''' when its button is visible.
    ''' </summary>
    Private Sub frmArticleRecherche_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'Traite les raccourcis
        Select Case e.KeyCode
            Case Keys.F7
                If btPrintEtiq.Enabled AndAlso btPrintEtiq.Visible Then PrintEtiquette()
            Case Keys.F2
                If btExtFilter.Visible Then SelectExtendedFilter()
        End Select
    End Sub

    Private Sub btExtFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExtFilter.Click
        SelectExtendedFilter()
    End Sub

    Private Sub btPrintEtiq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrintEtiq.Click
        PrintEtiquette()
    End Sub

    ''' <summary>
    ''' The same button hides or shows references in the Deleted and CanDelete modes, and changes
    ''' prices otherwise, matching the caption set in PostProcessSearch.
    ''' </summary>
    Private Sub btModifPrix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btModifPrix.Click
        Select Case CurrentQttFilter
            Case FiltreQttEnum.Deleted, FiltreQttEnum.CanDelete
                HideShowRef()
            Case Else
                ProcessPrix()
        End Select
    End Sub
    Private Sub btRevente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRevente.Click
        ProcessRevente()
    End Sub

    ''' <summary>
    ''' Exports article ids and quantities through ExportToPHL. It passes 0 when some rows are
    ''' checked and -1 otherwise. The menu exists only with no cumul, when idArt is filled.
    ''' </summary>
    Protected Overrides Sub HandleCustomMenu1()
        If dataRows > 0 Then
            If HasSelection(0) Then
                slCommun.Utils.ExportToPHL(fgResult, firstDataRow, lastDataRow, colDef.idArt, colDef.qtt, Nothing, 0, False, False)
            Else
                slCommun.Utils.ExportToPHL(fgResult, firstDataRow, lastDataRow, colDef.idArt, colDef.qtt, Nothing, -1, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only changes visibility. The criteria text is loaded by FillGrid.
    ''' </summary>
    Private Sub cmd_ShowCritCol_PressedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_ShowCritCol.PressedChanged
        fgResult.Cols(colDef.criteres).Visible = cmd_ShowCritCol.Pressed
    End Sub

#End Region

    ''' <summary>
    ''' On a till post, a shop change recomputes the PAM and price rights for the newly selected
    ''' shop.
    ''' </summary>
    Protected Overloads Overrides Sub OnElemChanged()
        MyBase.OnElemChanged()

        'Gère les visualisations accessibles pour chaque élément sélectionnés
        If Not initializingForm AndAlso MyPoste.IsCaisse Then SetVisualisationVisibility()
    End Sub

#Region "Gestion des dataview"
    ''' <summary>
    ''' Adds the product filter, then the quantity conditions. chkDisplayStockZero decides whether
    ''' zero stock is included: Negatif gives qtt &lt;= 0 when checked and qtt &lt; 0 otherwise, and
    ''' LessThan 5 unchecked gives qtt &lt;= 5 and qtt &lt;&gt; 0.
    ''' </summary>
    Private Sub DSStockArt_BeforeFill(ByVal sender As System.Object, ByVal e As C1.Data.FillEventArgs) Handles DSStockArt.BeforeFill
        Dim tmpFilter As String = UcProdFilter1.Filter

        If tmpFilter.Length Then e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, tmpFilter))

        Select Case CurrentQttFilter
            Case FiltreQttEnum.All
                If Not chkDisplayStockZero.Checked Then e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt <> 0"))
            Case FiltreQttEnum.Zero
                e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt = 0"))
            Case FiltreQttEnum.Negatif
                If chkDisplayStockZero.Checked Then
                    e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt <= 0"))
                Else
                    e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt < 0"))
                End If
            Case FiltreQttEnum.Positif
                If chkDisplayStockZero.Checked Then
                    e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt >= 0"))
                Else
                    e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt > 0"))
                End If
            Case FiltreQttEnum.LessThan
                e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt <= " & tbQttValue.Text))
                If Not chkDisplayStockZero.Checked Then e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt <> 0"))
            Case FiltreQttEnum.MoreThan
                e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt >= " & tbQttValue.Text))
            ' Sold references are those whose sold price differs from their sale price.
            Case FiltreQttEnum.Soldes
                e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "PVS <> PV"))
                If Not chkDisplayStockZero.Checked Then e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "qtt <> 0"))
        End Select

        ' The barcode interval and the extended filter apply only in article mode, and the
        ' interval bounds compare article ids.
        If CurrentCumul = CumulEnum.none Then
            If chkIntervalle.Checked Then
                If CLng(tbFirstCB.Value) Then e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "id >= " & CLng(tbFirstCB.Value)))
                If CLng(tbLastCB.Value) Then e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, "id <= " & CLng(tbLastCB.Value)))
            End If

            If extFilter.Length Then
                e.Filter.Add(New C1.Data.FilterCondition(DSStockArt, currentDV.TableViewName, extFilter, extFilterValues))
            End If
        End If
    End Sub

    ''' <summary>
    ''' With all shops selected, the shops linked to this post in magView are used; otherwise the
    ''' shops in filterMag for the current user. Then the model, and the colour unless idCoulPrint
    ''' is -1.
    ''' </summary>
    Private Sub DSZoomStock_BeforeFill(ByVal sender As System.Object, ByVal e As C1.Data.FillEventArgs) Handles DSZoomStock.BeforeFill
        If gMagSelector.AllElemSelected Then
            e.Filter.Add(New C1.Data.FilterCondition(DSZoomStock, dvZoomStock.TableViewName, "idMag in (select idMag from magView where idPoste=" & MyPoste.PosteId & ")"))
        Else
            e.Filter.Add(New C1.Data.FilterCondition(DSZoomStock, dvZoomStock.TableViewName, "idMag in (select id from filterMag where uid=" & slConnect.defs.gDBConfigMgr.userId & ")"))
        End If
        e.Filter.Add(New C1.Data.FilterCondition(DSZoomStock, dvZoomStock.TableViewName, "idMod=" & idModPrint))
        If idCoulPrint <> -1 Then
            e.Filter.Add(New C1.Data.FilterCondition(DSZoomStock, dvZoomStock.TableViewName, "idCoul=" & idCoulPrint))
        End If
    End Sub


#End Region

#Region "Gestion des options utilisateurs"

    ''' <summary>
    ''' The criteria toggle is stored as Boolean text, and it is read back with False as the default
    ''' when absent.
    ''' </summary>
    Protected Overrides Sub SaveDialogOptions()
        slBase.defs.gDialogOptMgr.SetOption(Me, chkDisplayStockZero)
        slBase.defs.gDialogOptMgr.SetOption(Me, "ShowCritCol", cmd_ShowCritCol.Pressed.ToString)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        slBase.defs.gDialogOptMgr.GetOption(Me, chkDisplayStockZero, False)
        cmd_ShowCritCol.Pressed = CBool(slBase.defs.gDialogOptMgr.GetOption(Me, "ShowCritCol", False.ToString))
    End Sub

#End Region

#Region "Gestion de la modif des prix"
    ''' <summary>
    ''' Asks for confirmation only for PAM, PV and PVS edits; other columns pass. An unchanged value
    ''' ends editing and returns False so nothing is saved. The message names the scope, which for
    ''' cumul rows covers every article of the colour or model.
    ''' </summary>
    Protected Overrides Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As CheckEnum) As Boolean
        Dim msg As String

        Select Case c
            Case colDef.pam
                msg = My.Resources.TxtConfirmezVousLeChangementDePrixDAchatMoyen
            Case colDef.pvm
                msg = My.Resources.TxtConfirmezVousLeChangementDePrixDeVenteMoyen
            Case colDef.pvsm
                msg = My.Resources.TxtConfirmezVousLeChangementDePrixDeVenteSolde
            Case Else
                Return True
        End Select

        'Si il n'y a pas de différence on ne valide pas
        If CDbl(fgResult(r, c)) = CDbl(fgResult.Editor.Text) Then
            fgResult.FinishEditing(True)

            Return False
        End If


        Select Case CurrentCumul
            Case CumulEnum.none
                msg &= String.Format(My.Resources.TxtFormatPourLArticleN0, CStr(fgResult(r, colDef.idArt)))
            Case CumulEnum.couleur
                msg &= String.Format(My.Resources.TxtFormatPourTOUSLesArticlesDeCouleur0DuModele1, CStr(fgResult(r, colDef.couleur)), CStr(fgResult(r, colDef.model)))
            Case CumulEnum.model
                msg &= String.Format(My.Resources.TxtFormatPourTOUSLesArticlesDuModele0, CStr(fgResult(r, colDef.model)))
        End Select

        ' The editor text is kept across the modal message box and written back before returning
        ' True, so the typed value is the one committed.
        Dim lastValue As String = fgResult.Editor.Text

        If SyvozaMessage.Show(msg, My.Resources.TitleModificationDesPrix, SyvozaMessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            fgResult.Editor.Text = lastValue

            Return True 'Traite l'enregistrement du nouveau prix
        Else
            fgResult.FinishEditing(True) 'cancel edition
            Return False
        End If
    End Function

    ''' <summary>
    ''' Saves first, then updates the derived cells, so the grid shows what was stored.
    ''' </summary>
    Private Sub ProcessValueChange(ByVal gridRow As Row, ByVal col As Integer)
        StoreValueChange(gridRow, col)
        DisplayValueChange(gridRow, col)
    End Sub

    ''' <summary>
    ''' Maps the edited column to its stored procedure. Resale columns share UpdatePVR and set numPR
    ''' to 1 to 5. Any other column returns without a database call.
    ''' </summary>
    Private Sub StoreValueChange(ByVal gridRow As Row, ByVal col As Integer)
        Dim spName As String

        numPR = 0
        Select Case col
            Case colDef.pam
                spName = "UpdateStockPA"
            Case colDef.pvm
                spName = "UpdateStockPV"
            Case colDef.pvsm
                spName = "UpdateStockPVS"
            Case colDef.pr1
                spName = "UpdatePVR"
                numPR = 1
            Case colDef.pr2
                spName = "UpdatePVR"
                numPR = 2
            Case colDef.pr3
                spName = "UpdatePVR"
                numPR = 3
            Case colDef.pr4
                spName = "UpdatePVR"
                numPR = 4
            Case colDef.pr5
                spName = "UpdatePVR"
                numPR = 5
            Case Else
                'col non éditable
                Exit Sub
        End Select

        Using pa As New cProcExec(spName)
            Select Case CurrentCumul
                Case CumulEnum.none
                    pa.AddParam("idArt", CLng(gridRow(colDef.idArt)))
                Case CumulEnum.couleur
                    pa.AddParam("idCoul", CInt(gridRow(colDef.idCoul)))
                    pa.AddParam("idMod", CInt(gridRow(colDef.idMod)))
                Case CumulEnum.model
                    pa.AddParam("idMod", CInt(gridRow(colDef.idMod)))
            End Select

            ' numPR stays 0 for PAM, PV and PVS, so no numPR parameter is added for them.
            If numPR Then pa.AddParam("numPR", numPR)

            pa.AddParam("value", CDbl(gridRow(col)))

            pa.Exec()
        End Using
    End Sub

    ''' <summary>
    ''' Updates the total as quantity times unit price, for example pvm 15 with qtt 4 gives pvt 60.
    ''' PV and PVS edits check the row again, then margins and totals are recomputed. A resale edit
    ''' sets the margin in the next column as the resale price over the last purchase price.
    ''' </summary>
    Private Sub DisplayValueChange(ByVal gridRow As Row, ByVal col As Integer)
        Select Case col
            Case colDef.pam
                gridRow.Item(colDef.pat) = CInt(gridRow.Item(colDef.qtt)) * CDbl(gridRow.Item(col))
                ComputeMargeRemise(gridRow)
                ComputeTotal()
            Case colDef.pvm
                gridRow.Item(colDef.pvt) = CInt(gridRow.Item(colDef.qtt)) * CDbl(gridRow.Item(col))
                gridRow.Item(colDef.sel) = True 'Remet le flag a 1
                ComputeMargeRemise(gridRow)
                ComputeTotal()
            Case colDef.pvsm
                gridRow.Item(colDef.pvst) = CInt(gridRow.Item(colDef.qtt)) * CDbl(gridRow.Item(col))
                gridRow.Item(colDef.sel) = True 'Remet le flag a 1
                ComputeMargeRemise(gridRow)
                ComputeTotal()
            Case colDef.pr1, colDef.pr2, colDef.pr3, colDef.pr4, colDef.pr5 'Affectation de la marge au PR correspondant
                If CDbl(gridRow(colDef.pa)) = 0 Then
                    gridRow(col + 1) = 0
                Else
                    gridRow(col + 1) = CDbl(gridRow(col)) / CDbl(gridRow(colDef.pa))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Margins are ratios to the PAM, for example pvm 30 over pam 12 gives 2.5. The discount is 1 -
    ''' pvsm / pvm, for example 24 and 30 give 0.2. A zero divisor gives 0 instead of dividing.
    ''' </summary>
    Private Shared Sub ComputeMargeRemise(ByVal gridRow As Row)
        'calcul des marges
        'si PAM = 0, marge = 0
        If CDbl(gridRow(colDef.pam)) = 0 Then
            gridRow(colDef.margePV) = 0
            gridRow(colDef.margePVS) = 0
        Else
            gridRow(colDef.margePV) = CDbl(gridRow(colDef.pvm)) / CDbl(gridRow(colDef.pam))
            gridRow(colDef.margePVS) = CDbl(gridRow(colDef.pvsm)) / CDbl(gridRow(colDef.pam))
        End If

        If CDbl(gridRow(colDef.pvm)) = 0 Or CDbl(gridRow(colDef.pvsm)) = 0 Then
            gridRow(colDef.remise) = 0
        Else
            gridRow(colDef.remise) = 1 - CDbl(gridRow(colDef.pvsm)) / CDbl(gridRow(colDef.pvm))
        End If
    End Sub

    ''' <summary>
    ''' Needs at least one checked row. The chosen recalculation runs on a pool thread while the
    ''' modal progress window is shown, and frmPrix is disposed only after that window has closed.
    ''' </summary>
    Private Sub ProcessPrix()
        If Not HasSelection(0) Then
            SyvozaMessage.Show("Vous devez sélectionner au moins une ligne !", "Double cliquez sur le titre de la colonne de sélection pour sélectionner toutes les lignes.", My.Resources.TitleModificationDesPrix)
        Else
            Try
                'Affiche la fenêtre de saisie du prix
                frmPrix = New frmModifPrix
                If frmPrix.ShowDialog(HasSelection(0), dataRows) = DialogResult.OK Then
                    Using pd As New ProgressWindow()
                        pd.DisplayIcon(ProgressWindow.progressIcon.Prix)
                        Select Case frmPrix.PriceToChange
                            Case PriceToChange.PrixVente
                                pd.Text = My.Resources.TxtCalculDesPrixDeVente
                                'Démarre le thread qui calcule et affiche les nouveaux prix
                                ThreadPool.QueueUserWorkItem(AddressOf ProcessPVThread, pd)
                            Case PriceToChange.PrixVenteSolde
                                pd.Text = My.Resources.TxtCalculDesPrixDeVenteSoldes
                                ThreadPool.QueueUserWorkItem(AddressOf ProcessPVThread, pd)
                            Case PriceToChange.PrixAchatMoyen
                                pd.Text = My.Resources.TxtCalculDesPrixDAchatMoyens
                                ThreadPool.QueueUserWorkItem(AddressOf ProcessPAMThread, pd)
                        End Select
                        pd.ShowDialog()
                    End Using
                End If

                frmPrix.Dispose()
                frmPrix = Nothing
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Either writes a fixed or zero price per row through UpdateStockPV or UpdateStockPVS, or
    ''' reads each article and shop price through GetPA or GetPV, applies mkValue and rounding, and
    ''' writes each result through SetPV or SetPVS. The grid rows are updated as it goes.
    ''' </summary>
    Private Sub ProcessPVThread(ByVal status As Object)
        Dim progress As IProgressCallback = DirectCast(status, IProgressCallback)
        Dim mkValue As Double
        Dim i As Integer
        Dim gridrow As Row
        Dim colorCount As Integer
        Dim price As Double
        Dim totalPrice As Double
        Dim newPrice As Double

        Dim pa As cProcExec = Nothing, pw As cProcExec = Nothing, pstock As cProcExec = Nothing

        Dim dr As SqlDataReader = Nothing

        'Définition des colonnes concernées
        Dim localtotalCol, fieldName As Integer
        ' Selects the unit and total columns for sale or sold price. The integers are column
        ' indices, not field names.
        If frmPrix.PriceToChange = PriceToChange.PrixVente Then
            localtotalCol = colDef.pvt
            fieldName = colDef.pvm
        Else
            localtotalCol = colDef.pvst
            fieldName = colDef.pvsm
        End If

        If frmPrix.FixedPrice OrElse frmPrix.RAZ Then
            'Charge les procédures stockées UpdateStockPV ou UpdateStockPVS
            If frmPrix.PriceToChange = PriceToChange.PrixVente Then
                pstock = New cProcExec("UpdateStockPV")
            Else
                pstock = New cProcExec("UpdateStockPVS")
            End If

            Select Case CurrentCumul
                Case CumulEnum.none
                    pstock.AddParam("idArt", 0L)
                Case CumulEnum.couleur
                    pstock.AddParam("idCoul", 0)
                    pstock.AddParam("idMod", 0)
                Case CumulEnum.model
                    pstock.AddParam("idMod", 0)
            End Select

            pstock.AddParam("value", 0D)
        Else
            'Calcul le mt du PV par rapport à l'entrée de l'utilisateur
            'si c'est le PAM, il faut aller chercher les PA
            If frmPrix.MargePA Then
                pa = New cProcExec("GetPA")
                mkValue = frmPrix.Value
            Else
                'Si c'est le PV, il faut aller chercher les PV dans la table Article
                pa = New cProcExec("GetPV")

                If frmPrix.PriceToChange = PriceToChange.PrixVenteSolde Then
                    mkValue = (1 - frmPrix.Value)
                Else
                    mkValue = frmPrix.Value
                End If
            End If

            Select Case CurrentCumul
                Case CumulEnum.none
                    pa.AddParam("idArt", 0L)
                Case CumulEnum.couleur
                    pa.AddParam("idCoul", 0)
                    pa.AddParam("idMod", 0)
                Case CumulEnum.model
                    pa.AddParam("idMod", 0)
            End Select

            If frmPrix.PriceToChange = PriceToChange.PrixVente Then
                pw = New cProcExec("SetPV", True)
            Else
                pw = New cProcExec("SetPVS", True)
            End If
            pw.AddParam("idArt", 0L)
            pw.AddParam("idMag", 0)
            pw.AddParam("prix", 0D)
        End If

        fgResult.BeginUpdate()

        Try
            progress.Begin(firstDataRow, lastDataRow)

            For i = firstDataRow To lastDataRow 'parse le result
                If progress.IsAborting Then Return
                progress.StepTo(i)
                Thread.Sleep(0)

                ' ApplyToSelection limits the work to checked rows. Group rows are always skipped.
                If (Not frmPrix.ApplyToSelection OrElse (frmPrix.ApplyToSelection And CBool(fgResult(i, 0)))) Then
                    If Not fgResult.Rows(i).IsNode Then
                        gridrow = fgResult.Rows(i)

                        progress.SetText(String.Format(My.Resources.TxtFormatCalculModele0, CStr(gridrow(colDef.model))))

                        If frmPrix.FixedPrice OrElse frmPrix.RAZ Then
                            If frmPrix.RAZ Then
                                gridrow(fieldName) = 0
                                gridrow(localtotalCol) = 0
                            ElseIf frmPrix.FixedPrice Then
                                gridrow(fieldName) = frmPrix.Value
                                gridrow(localtotalCol) = CDbl(gridrow(fieldName)) * CInt(gridrow(colDef.qtt))
                            End If

                            Select Case CurrentCumul
                                Case CumulEnum.none
                                    pstock.ChangeParamValue("idArt", gridrow(colDef.idArt))
                                Case CumulEnum.couleur
                                    pstock.ChangeParamValue("idCoul", gridrow(colDef.idCoul))
                                    pstock.ChangeParamValue("idMod", gridrow(colDef.idMod))
                                Case CumulEnum.model
                                    pstock.ChangeParamValue("idMod", gridrow(colDef.idMod))
                            End Select
                            pstock.ChangeParamValue("value", gridrow(fieldName))
                            pstock.Exec()
                        Else
                            'Ajout du prix
                            totalPrice = 0
                            price = 0
                            colorCount = 0

                            'Récupération des PA
                            Select Case CurrentCumul
                                Case CumulEnum.none
                                    pa.ChangeParamValue("idArt", gridrow(colDef.idArt))
                                Case CumulEnum.couleur
                                    pa.ChangeParamValue("idCoul", gridrow(colDef.idCoul))
                                    pa.ChangeParamValue("idMod", gridrow(colDef.idMod))
                                Case CumulEnum.model
                                    pa.ChangeParamValue("idMod", gridrow(colDef.idMod))
                            End Select

                            ' Reader columns are 0 article id, 1 shop id, 2 source price and 3
                            ' quantity. Each new price is written per article and shop.
                            dr = pa.ExecReader
                            While dr.Read
                                If progress.IsAborting Then Return
                                Thread.Sleep(0)
                                'insertion PV ==> pw
                                newPrice = frmPrix.ComputeArrondi(Convert.ToDouble(dr.GetDecimal(2)) * mkValue)
                                pw.ChangeParamValue("idArt", dr.GetInt64(0))
                                pw.ChangeParamValue("idMag", dr.GetInt32(1))
                                pw.ChangeParamValue("prix", newPrice)
                                pw.Exec()
                                ' For example, prices 10 for quantity 3 and 12 for quantity 1 give
                                ' a total of 42 and an average of 42 / 4 = 10.5. At zero stock the
                                ' plain mean of the written prices, (10 + 12) / 2 = 11, is used.
                                totalPrice += newPrice * dr.GetInt32(3)

                                price += newPrice
                                colorCount += 1
                            End While
                            dr.Close()

                            'Met à jour le PV total
                            gridrow(localtotalCol) = totalPrice
                            'Met à jour le PV moyen
                            If CInt(gridrow(colDef.qtt)) = 0 Then
                                gridrow(fieldName) = price / colorCount
                            Else
                                gridrow(fieldName) = totalPrice / CInt(gridrow(colDef.qtt))
                            End If
                        End If

                        ComputeMargeRemise(gridrow)
                    End If
                End If
            Next i
        Catch ex As ThreadAbortException

        Catch ex As ThreadInterruptedException

        Catch ex As Exception
            If Not (frmPrix Is Nothing) Then
                SyvozaMessage.Show(My.Resources.ErrorErreurInattendueLorsDeLaModificationDesPrix, cTools.GetFullExceptionText(ex), My.Resources.TitleModificationDesPrix, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        Finally
            If progress.IsAborting Then
                SyvozaMessage.Show(My.Resources.ErrorLOperationAEteInterrompueSeuleUnePartieDesArticlesA, My.Resources.TitleModificationDesPrix, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If Not (dr Is Nothing) AndAlso Not dr.IsClosed Then
                dr.Close()
            End If

            ' pa and pw are created together in the non-fixed branch, so pw is disposed alongside
            ' pa.
            If Not (pa Is Nothing) Then
                pa.Dispose()
                pa = Nothing
                pw.Dispose()
                pw = Nothing
            End If

            If Not (pstock Is Nothing) Then
                pstock.Dispose()
                pstock = Nothing
            End If

            ' Totals and widths are refreshed even after an abort or error, so the grid matches
            ' the rows already changed.
            ComputeTotal()
            fgResult.AutoSizeCols()
            fgResult.EndUpdate()

            If Not (progress Is Nothing) Then progress.End()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the PAM from a reference column: PAMRef 0 uses the last purchase price, 6 the current
    ''' PAM times PercentPAM, and 1 to 5 the matching resale price at pr1 + (PAMRef - 1) * 2, for
    ''' example 3 gives column 26. The grid is updated the same way, and UpdateStockResetPAM
    ''' receives paRef, plus percent for 6.
    ''' </summary>
    Private Sub ProcessPAMThread(ByVal status As Object)
        Dim progress As IProgressCallback = DirectCast(status, IProgressCallback)
        Dim i As Integer
        Dim fresult As Row
        Dim logText As String
        Dim mkValue As Integer
        ' Création des procédures stockées
        Dim dr As SqlDataReader = Nothing
        Dim pstock As New cProcExec("UpdateStockResetPAM")

        Dim c As Integer = 0

        Select Case CurrentCumul
            Case CumulEnum.none
                pstock.AddParam("idArt", 0L)
            Case CumulEnum.couleur
                pstock.AddParam("idCoul", 0)
                pstock.AddParam("idMod", 0)
            Case CumulEnum.model
                pstock.AddParam("idMod", 0)
        End Select

        pstock.AddParam("paRef", frmPrix.PAMRef)

        Dim col As Integer

        Select Case frmPrix.PAMRef
            Case 0
                col = colDef.pa
            Case 6
                col = colDef.pam
                pstock.AddParam("percent", frmPrix.PercentPAM)
            Case Else
                col = colDef.pr1 + (frmPrix.PAMRef - 1) * 2
        End Select


        fgResult.BeginUpdate()
        Try
            progress.Begin(firstDataRow, lastDataRow)

            For i = firstDataRow To lastDataRow 'parse le result
                If progress.IsAborting Then Return
                progress.StepTo(i)
                Thread.Sleep(0)

                If (Not frmPrix.ApplyToSelection OrElse (frmPrix.ApplyToSelection And CBool(fgResult(i, 0)))) Then
                    If Not fgResult.Rows(i).IsNode Then
                        fresult = fgResult.Rows(i)
                        progress.SetText("Calcul modèle: " & CStr(fresult(colDef.model)))

                        If col = colDef.pam Then
                            fresult(colDef.pam) = CDbl(fresult(col)) * frmPrix.PercentPAM
                        Else
                            fresult(colDef.pam) = fresult(col)
                        End If

                        ' In the PAM case, col is the pam column, which already holds the scaled
                        ' value, so the total uses the new PAM.
                        fresult(colDef.pat) = CDbl(fresult(col)) * CInt(fresult(colDef.qtt))

                        Select Case CurrentCumul
                            Case CumulEnum.none
                                pstock.ChangeParamValue("idArt", fresult(colDef.idArt))
                            Case CumulEnum.couleur
                                pstock.ChangeParamValue("idCoul", fresult(colDef.idCoul))
                                pstock.ChangeParamValue("idMod", fresult(colDef.idMod))
                            Case CumulEnum.model
                                pstock.ChangeParamValue("idMod", fresult(colDef.idMod))
                        End Select

                        pstock.Exec()
                        c += 1

                        ComputeMargeRemise(fresult)
                    End If
                End If
            Next i
        Catch ex As ThreadAbortException

        Catch ex As ThreadInterruptedException

        Catch ex As Exception
            If Not (frmPrix Is Nothing) Then
                SyvozaMessage.Show(My.Resources.ErrorErreurInattendueLorsDeLaModificationDesPrix, cTools.GetFullExceptionText(ex), My.Resources.TitleModificationDesPrix, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        Finally
            If progress.IsAborting Then
                SyvozaMessage.Show(My.Resources.ErrorLOperationAEteInterrompueSeuleUnePartieDesArticlesA, My.Resources.TitleModificationDesPrix, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If Not (dr Is Nothing) AndAlso Not dr.IsClosed Then
                dr.Close()
            End If

            pstock.Dispose()
            pstock = Nothing

            ' La stored procedure dans la BDD se charge aussi du calcul des ++
            Dim s As String
            ' c counts the rows updated. When it is non-zero, one log entry is written per
            ' selected shop, with mkValue reused to hold the shop id.
            If c Then
                logText = ""
                Select Case frmPrix.PAMRef
                    Case 0
                        s = My.Resources.TxtPrixDAchat
                    Case 6
                        s = My.Resources.TxtPrixDAchatMoyen
                    Case Else
                        s = String.Format(My.Resources.TxtFormatPrixDeRevente0, frmPrix.PAMRef)
                End Select

                Select Case CurrentCumul
                    Case CumulEnum.none
                        logText = My.Resources.TxtArticles
                    Case CumulEnum.couleur
                        logText = My.Resources.TxtCouleursDansDesModeles
                    Case CumulEnum.model
                        logText = My.Resources.TxtModeles
                End Select

                logText = String.Format(My.Resources.TxtFormatRemplacementDesPAMParLes0_typePrix_Pour1_nombre_2_artMod, s, c, logText)

                'Log des opérations par magasin
                For i = 1 To gMagSelector.SelectedElemList().Count
                    mkValue = gMagSelector.SelectedElemList().Item(i - 1).Item("id")
                    slCommun.Utils.LogOperation(mkValue, logText, 0, 0, TypeOperation.RecalPA, 0, False, False)
                Next i
            End If

            ComputeTotal()
            fgResult.AutoSizeCols()
            fgResult.EndUpdate()

            If Not (progress Is Nothing) Then progress.End()
        End Try
    End Sub

#End Region

#Region "Gestion du prix de revente"

    ''' <summary>
    ''' Only resale prices without a formula dependency can be set. With one candidate it is chosen
    ''' directly; with several the user picks one, and cancelling leaves numPR at 0 and stops.
    ''' ProcessPVRThread then reads numPR.
    ''' </summary>
    Private Sub ProcessRevente()

        If Not HasSelection(0) Then
            SyvozaMessage.Show("Vous devez sélectionner au moins une ligne !", "Double cliquez sur le titre de la colonne de sélection pour sélectionner toutes les lignes.", My.Resources.TitleModificationDesPrix)
            Exit Sub
        End If

        'Recherche les prix de revente sans champ de formule

        Dim myList As New ArrayList
        Dim i As Integer

        numPR = 0

        For i = 1 To 5
            If slCommun.defs.gPrixReventeMgr.FormuleRevente(i).Dependency = 0 Then
                myList.Add(New cListItem(String.Format(My.Resources.TxtFormatPrixDeRevente0, i), i))
            End If
        Next

        If myList.Count = 0 Then
            SyvozaMessage.Show(My.Resources.ErrorOperationImpossible, My.Resources.ErrorLes5PrixDeReventeUtilisentUneFormuleIlsNePeuventDonc, My.Resources.TitleModificationDesPrix, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Stop)
            myList.Clear()
            myList = Nothing

            Exit Sub
        End If

        If myList.Count = 1 Then
            numPR = DirectCast(myList(0), cListItem).ID
        Else
            'Le nombre de prix modifiable est superieur à 1
            'On demande donc à l'utilisateur quel PR il veut modifier
            Using fl As New Syvoza.slTools.frmList()
                If fl.ShowDialog(My.Resources.TitleSelectionDuPrixDeReventeADefinir, myList, "Value", "ID") = DialogResult.OK Then
                    numPR = CType(fl.ResultValue, Integer)
                End If
            End Using

            If numPR = 0 Then Exit Sub
        End If

        ' frmPVR stays alive until the progress window closes, because the worker thread reads its
        ' settings.
        frmPVR = New frmPVRevente
        If frmPVR.ShowDialog(numPR, HasSelection(0)) = DialogResult.OK Then
            'Démarre le processus de modification des PR 
            Dim pd As New ProgressWindow
            pd.Text = My.Resources.TxtCalculDesPrixDeRevente
            pd.DisplayIcon(ProgressWindow.progressIcon.Prix)

            ThreadPool.QueueUserWorkItem(AddressOf ProcessPVRThread, pd)

            pd.ShowDialog()
            pd.Dispose()
            pd = Nothing
        End If
        frmPVR.Dispose()
        frmPVR = Nothing
    End Sub

    ''' <summary>
    ''' PA mode uses (1 + value) times the last purchase price, for example 0.5 and 20 give 30
    ''' before rounding. PV mode uses (1 - value) times the unit sale price, and fixed mode uses the
    ''' value itself. Each price is stored with UpdatePVR and written to the resale column together
    ''' with its margin.
    ''' </summary>
    Private Sub ProcessPVRThread(ByVal status As Object)
        Dim progress As IProgressCallback = DirectCast(status, IProgressCallback)

        Dim i As Integer
        Dim fresult As Row
        Dim newPrice As Double

        Dim prcol As Integer

        ' For example, numPR 2 gives column 22 + 2 = 24; its margin is the next column.
        prcol = colDef.pr1 + (numPR - 1) * 2

        Dim pr As New cProcExec("UpdatePVR")

        Select Case CurrentCumul
            Case CumulEnum.none
                pr.AddParam("idArt", 0L)
            Case CumulEnum.couleur
                pr.AddParam("idCoul", 0)
                pr.AddParam("idMod", 0)
            Case CumulEnum.model
                pr.AddParam("idMod", 0)
        End Select

        pr.AddParam("numPR", numPR)
        pr.AddParam("value", 0D)

        fgResult.BeginUpdate()

        Try
            progress.Begin(firstDataRow, lastDataRow)

            For i = firstDataRow To lastDataRow 'parse le result
                If progress.IsAborting Then Return
                progress.StepTo(i)
                Thread.Sleep(0)

                If (Not frmPVR.ApplyToSelection OrElse (frmPVR.ApplyToSelection And CBool(fgResult(i, 0)))) Then
                    If Not fgResult.Rows(i).IsNode Then
                        fresult = fgResult.Rows(i)

                        progress.SetText(String.Format(My.Resources.TxtFormatCalculModele0, CStr(fresult(colDef.model))))

                        Select Case CurrentCumul
                            Case CumulEnum.none
                                pr.ChangeParamValue("idArt", fresult(colDef.idArt))
                            Case CumulEnum.couleur
                                pr.ChangeParamValue("idCoul", fresult(colDef.idCoul))
                                pr.ChangeParamValue("idMod", fresult(colDef.idMod))
                            Case CumulEnum.model
                                pr.ChangeParamValue("idMod", fresult(colDef.idMod))
                        End Select

                        'selon le cas (PA, PV ou Fixe) on calcul le prixde revente
                        'puis on l'update dans la BDD
                        If frmPVR.PA Then
                            newPrice = frmPVR.ComputeArrondi((1 + frmPVR.Value) * CDbl(fresult.Item(colDef.pa)))
                        ElseIf frmPVR.PV Then
                            newPrice = frmPVR.ComputeArrondi((1 - frmPVR.Value) * CDbl(fresult.Item(colDef.pvm)))
                        ElseIf frmPVR.FixedPrice Then
                            newPrice = CDbl(frmPVR.Value)
                        End If

                        pr.ChangeParamValue("value", newPrice)
                        pr.Exec()

                        fresult(prcol) = newPrice
                        If CDbl(fresult(colDef.pa)) = 0 Then
                            fresult(prcol + 1) = 0
                        Else
                            fresult(prcol + 1) = newPrice / CDbl(fresult(colDef.pa))
                        End If
                    End If
                End If
            Next i
        Catch ex As ThreadAbortException

        Catch ex As ThreadInterruptedException

        Catch ex As Exception
            If Not (frmPVR Is Nothing) Then
                SyvozaMessage.Show(My.Resources.ErrorErreurInattendueLorsDeLaModificationDesPrix, cTools.GetFullExceptionText(ex), My.Resources.TitleModificationDesPrix, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        Finally
            If Not (pr Is Nothing) Then
                pr.Dispose()
                pr = Nothing
            End If

            fgResult.AutoSizeCols()
            fgResult.EndUpdate()

            If Not (progress Is Nothing) Then progress.End()
        End Try
    End Sub
    'Met a jour les PR dans la grille
    Private Sub FillPRCols()
        'celle là, il vaut mieux la coder en vb.net directement
        'Sauf si l'on doit calculer le PR d'un article y a 36 voies
        Dim i, j As Integer
        ' Six slots filled by ComputePR. Slots 1 to 5 hold resale prices 1 to 5, and slot 0 is not
        ' copied to the grid.
        Dim prTab() As Double = {0, 0, 0, 0, 0, 0}

        Cursor.Current = Cursors.WaitCursor

        For i = firstDataRow To lastDataRow
            If Not fgResult.Rows(i).IsNode Then
                ' ComputePR takes the article id for article rows, and the model with colour or
                ' with 0 for cumul rows, plus the last purchase and unit sale prices.
                Select Case CurrentCumul
                    Case CumulEnum.none
                        slCommun.defs.gPrixReventeMgr.ComputePR(CLng(fgResult(i, colDef.idArt)), CDbl(fgResult(i, colDef.pa)), CDbl(fgResult(i, colDef.pvm)), prTab)
                    Case CumulEnum.couleur
                        slCommun.defs.gPrixReventeMgr.ComputePR(CInt(fgResult(i, colDef.idMod)), CInt(fgResult(i, colDef.idCoul)), CDbl(fgResult(i, colDef.pa)), CDbl(fgResult(i, colDef.pvm)), prTab)
                    Case CumulEnum.model
                        slCommun.defs.gPrixReventeMgr.ComputePR(CInt(fgResult(i, colDef.idMod)), 0, CDbl(fgResult(i, colDef.pa)), CDbl(fgResult(i, colDef.pvm)), prTab)
                End Select

                'remplissage du fgResult
                For j = 0 To 4
                    ' For example, j = 2 writes prTab(3) into column 26 (resale price 3) and its
                    ' margin into 27. A zero purchase price gives a margin of 0.
                    fgResult(i, colDef.pr1 + j * 2) = prTab(j + 1)
                    'calcul de la marge
                    If CDbl(fgResult(i, colDef.pa)) = 0 Then
                        fgResult(i, colDef.mr1 + j * 2) = 0
                    Else
                        fgResult(i, colDef.mr1 + j * 2) = CDbl(fgResult(i, colDef.pr1 + j * 2)) / CDbl(fgResult(i, colDef.pa))
                    End If
                Next j
            End If

        Next i

        Cursor.Current = Cursors.Default
        fgResult.AutoSizeCols()
        ' Marks the resale columns as computed for the current rows, so ChangeVisualisation does
        ' not recompute them.
        PRFilled = True
    End Sub

#End Region


End Class
