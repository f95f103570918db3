' Compares the theoretical stock of one store with the quantities counted at its last prepared
' inventory, and can write the gaps back to stock. A search first reads the preparation date, then
' fills one grid row per article with the theoretical quantity, the counted quantity, the gap and
' the ratio, each also valued at the average purchase price. The grouping combo rearranges and
' sorts the same rows into a supplier and/or category tree with subtotals. The print overrides
' hide columns before output and restore them afterwards. UpdateStock sends every non-zero gap in
' a single transaction, under an inventory log entry.
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slCommun.Utils
Imports Syvoza.slCommun.Search
Imports Syvoza.slTools
Imports Syvoza.slCommun.UserMessages

Public Class frmInventComp
    Inherits Syvoza.slBaseGrid.frmBaseRech

#Region "Column Descriptors"
    ''' <summary>
    ''' Grid column positions; the order matches myColList entry for entry, so idArt..patRatio map
    ''' to 0..19 and lastCol is 20. Grouping can move columns 0..7, so code that runs in tree mode
    ''' looks those columns up by caption; columns 8 and above keep their index.
    ''' </summary>
    Enum colDef
        idArt = 0
        fourn
        cat
        scat
        model
        couleur
        taille
        longueur
        criteres
        pam
        pa
        pv
        qttTheo
        qttInvent
        qttEcart
        qttRatio
        patTheo
        patInvent
        patEcart
        patRatio
        lastCol
    End Enum

    ''' <summary>
    ''' Column captions and value types, indexed by colDef. The stock and purchase-price groups
    ''' reuse the same four captions (theoretical, counted, gap, ratio), so only their index tells
    ''' them apart.
    ''' </summary>
    Private myColList() As cGridColDesc = { _
    New cGridColDesc(My.Resources.Resources.ButtonNumero, GetType(Long)), _
    New cGridColDesc(My.Resources.Resources.ButtonFournisseur, cGridColDesc.gridColType.Str), _
    New cGridColDesc(My.Resources.Resources.ButtonCategorie, cGridColDesc.gridColType.Str), _
    New cGridColDesc(My.Resources.Resources.ButtonSousCategorie, cGridColDesc.gridColType.Str), _
    New cGridColDesc(My.Resources.Resources.TxtModele, cGridColDesc.gridColType.Str), _
    New cGridColDesc(My.Resources.Resources.ButtonCoul, cGridColDesc.gridColType.Str), _
    New cGridColDesc(My.Resources.Resources.ButtonTail, cGridColDesc.gridColType.Str), _
    New cGridColDesc(My.Resources.Resources.ButtonLong, cGridColDesc.gridColType.Str), _
    New cGridColDesc(My.Resources.Resources.ButtonCriteres, cGridColDesc.gridColType.Str, cGridColDesc.specialCol.Critere), _
    New cGridColDesc(My.Resources.Resources.ButtonPAMoyen, cGridColDesc.gridColType.Dbl), _
    New cGridColDesc(My.Resources.Resources.ButtonDernierPA, cGridColDesc.gridColType.Dbl), _
    New cGridColDesc(My.Resources.Resources.ButtonPV, cGridColDesc.gridColType.Dbl), _
    New cGridColDesc(My.Resources.Resources.ButtonTheo, cGridColDesc.gridColType.Long, cGridColDesc.specialCol.Stock), _
    New cGridColDesc(My.Resources.Resources.ButtonInvent, cGridColDesc.gridColType.Long, cGridColDesc.specialCol.Stock), _
    New cGridColDesc(My.Resources.Resources.ButtonEcart, cGridColDesc.gridColType.Long, cGridColDesc.specialCol.Stock), _
    New cGridColDesc(My.Resources.Resources.ButtonRatio, cGridColDesc.gridColType.Pct, cGridColDesc.specialCol.Stock), _
    New cGridColDesc(My.Resources.Resources.ButtonTheo, cGridColDesc.gridColType.Dbl, cGridColDesc.specialCol.Stock), _
    New cGridColDesc(My.Resources.Resources.ButtonInvent, cGridColDesc.gridColType.Dbl, cGridColDesc.specialCol.Stock), _
    New cGridColDesc(My.Resources.Resources.ButtonEcart, cGridColDesc.gridColType.Dbl, cGridColDesc.specialCol.Stock), _
    New cGridColDesc(My.Resources.Resources.ButtonRatio, cGridColDesc.gridColType.Pct, cGridColDesc.specialCol.Stock)}

#End Region

#Region "DataEnumeration"
    ''' <summary>
    ''' Choices for the grouping combo; each ID is a GroupColsEnum value, which
    ''' cbGroupement_SelectedIndexChanged casts back from SelectedValue.
    ''' </summary>
    Private listGroup() As cListItem = New cListItem() {New cListItem(My.Resources.Resources.TxtAucun, GroupColsEnum.none), _
                                                    New cListItem(My.Resources.Resources.TxtFournisseurs, GroupColsEnum.fourn), _
                                                    New cListItem(My.Resources.Resources.TxtFournisseursCategories, GroupColsEnum.fournCat), _
                                                    New cListItem(My.Resources.Resources.TxtCategories, GroupColsEnum.cat), _
                                                    New cListItem(My.Resources.Resources.TxtCategoriesFournisseurs, GroupColsEnum.catFourn)}

    ''' <summary>
    ''' Grouping layouts: none is the flat list; the two-word values group on the first column, then
    ''' on the second.
    ''' </summary>
    Private Enum GroupColsEnum
        none
        fourn
        fournCat
        cat
        catFourn
    End Enum
#End Region

    ''' <summary>
    ''' Reference passed to ShowDialog (supplier, category, model or criterion id, depending on
    ''' inventType); -1 until ShowDialog sets it.
    ''' </summary>
    Private id As Integer = -1
    Private idMag As Integer
    Private inventType As TypeInventaire
    ''' <summary>
    ''' Combo index saved by FillGrid and put back by PostProcessSearch, so that a new search keeps
    ''' the user's grouping.
    ''' </summary>
    Private idGroup As Integer
    ''' <summary>
    ''' Inventory preparation date for the selected store; read in PreProcessSearch and used in the
    ''' window title and report header.
    ''' </summary>
    Private dtPrep As Date
    ''' <summary>
    ''' Reset by each FillGrid and set by PostPrintGrid; after a stock update, UpdateStock offers to
    ''' print only when the current result has not been printed.
    ''' </summary>
    Private hasBeenPrinted As Boolean

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        If Not DesignMode Then
            ' The designer's filter control is replaced by a quick or a full product filter,
            ' depending on the workstation setting. The new control is built from the old one and
            ' added back to the same sizer.
            Me.szDialog.Controls.Remove(Me.UcProdFilter1)
            If slBase.defs.MyPoste.LoadSimpleProductFilter Then
                Me.UcProdFilter1 = New slStVt.ucProdFilterQuick(Me.UcProdFilter1)
            Else
                Me.UcProdFilter1 = New slStVt.ucProdFilter(Me.UcProdFilter1)
            End If
            Me.szDialog.Controls.Add(Me.UcProdFilter1)
        End If

        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grow

        'Added menu items
        Me.cmd_ShowCritCol.SmallImage = My.Resources.Resources.Criteres_16
        Me.cmd_ShowCritCol.Text = My.Resources.Resources.ButtonAfficherLesCriteres
        ' Puts the criteria-column toggle at position 8 of the ribbon menu; the button is created
        ' by its field initializer, which runs before this constructor body.
        Me.stBarMenu.Items.Insert(8, cmd_ShowCritCol)

        MyBase.colList = myColList
        MyBase.fgAllowGrouping = True
        ' Two fixed rows: PrepareGrid writes merged band captions into row 0, above the column
        ' captions.
        MyBase.fixedRows = 2
        MyBase.frozenCols = 1

        ' Each ratio column is registered with its gap and counted columns, in the same order as
        ' the per-row formula ratio = gap / counted.
        Me.AddAverageCol(colDef.qttRatio, colDef.qttEcart, colDef.qttInvent)
        Me.AddAverageCol(colDef.patRatio, colDef.patEcart, colDef.patInvent)

    End Sub

#Region "Dialog Flow Control"

    ''' <summary>
    ''' Hides the base ShowDialog so that the store, the inventory type and the reference id are
    ''' stored before the dialog opens; InitializeDialog reads them to preset the filter and the
    ''' store selector.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal idMag As Integer, ByVal typeInvent As TypeInventaire, ByVal idRef As Integer) As System.Windows.Forms.DialogResult
        Me.idMag = idMag
        inventType = typeInvent
        id = idRef
        'Utiliser la méthode de la classe de base pour préciser l'icône
        Me.SetIcon(My.Resources.Resources.Invent_Compare_16)
        'Afficher le Dialogue
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub InitializeDialog()
        'Initialiser le filtre produit en indiquant que les CodesBarres sont possibles (permet d'initialiser les combos du filtre produit)
        MyBase.InitializeDialog()
        UcProdFilter1.Init(True)
        ' A partial inventory limits results to counted articles; the other types lock the product
        ' filter to the referenced supplier, category, model or criterion.
        Select Case inventType
            Case TypeInventaire.partiel
                chkFilterInvent.Checked = True
            Case TypeInventaire.fourn
                UcProdFilter1.ForceIdFourn(id)
            Case TypeInventaire.cat
                UcProdFilter1.ForceIdCat(id)
            Case TypeInventaire.model
                UcProdFilter1.ForceIdMod(id)
            Case TypeInventaire.crit
                UcProdFilter1.ForceIdCrit(id)
        End Select
        cbGroupement.DisplayMember = "Value"
        cbGroupement.ValueMember = "ID"
        cbGroupement.DataSource = listGroup
        ' Selects the store passed to ShowDialog; elemSel.MonoSelectionId supplies it later to the
        ' queries and the stock update.
        slCommun.defs.gMagSelector.MonoSelection = idMag
    End Sub

    Protected Overrides Sub EnableActionButtons(ByVal enabled As Boolean)
        btUpdateStock.Enabled = enabled
        MyBase.EnableActionButtons(enabled)
    End Sub

    Protected Overrides Sub CloseForm()
        'On vide le dictionnaire des critères
        MyBase.CloseForm()
        ' Empties the per-model criteria cache once the form closes.
        hashModCrit.Clear()
    End Sub

#End Region


#Region "Array Display Management"
    Protected Overrides Sub PrepareGrid()

        MyBase.PrepareGrid()

        'Show/Hide columns according to options/accessrights
        fgResult.Cols(colDef.longueur).Visible = slCommun.defs.gGlobalOptions.UseLongueur
        ' The criteria column follows the toggle, and all purchase-price columns (average, last,
        ' and the four valued totals) appear only to users allowed to see purchase prices.
        fgResult.Cols(colDef.criteres).Visible = cmd_ShowCritCol.Pressed
        fgResult.Cols(colDef.pam).Visible = CanViewPA()
        fgResult.Cols(colDef.pa).Visible = CanViewPA()
        fgResult.Cols(colDef.patTheo).Visible = CanViewPA()
        fgResult.Cols(colDef.patInvent).Visible = CanViewPA()
        fgResult.Cols(colDef.patEcart).Visible = CanViewPA()
        fgResult.Cols(colDef.patRatio).Visible = CanViewPA()

        With fgResult.Rows(0)
            .AllowMerging = True
            .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Style.Font = New System.Drawing.Font(.Style.Font, Drawing.FontStyle.Bold)
        End With

        Dim r As C1.Win.C1FlexGrid.CellRange
        ' Band captions in row 0: purchase price over columns 16-19, stock over 12-15, designation
        ' over 1-8; the AllowMerging setting above lets each band show as a single cell.
        r = Me.fgResult.GetCellRange(0, colDef.patTheo, 0, colDef.patRatio)
        r.Data = My.Resources.Resources.TxtPrixDAchat
        r = Me.fgResult.GetCellRange(0, colDef.qttTheo, 0, colDef.qttRatio)
        r.Data = My.Resources.Resources.ButtonStock
        r = Me.fgResult.GetCellRange(0, colDef.fourn, 0, colDef.criteres)
        r.Data = My.Resources.Resources.TxtDesignation
        fgResult.AutoSizeCols()
    End Sub

    Protected Overrides Function PreProcessSearch() As Boolean

        'Recupérer la date de prepration de l'inventaire
        Using cmd As New cProcExec("InventGetDate")
            ' The stored procedure returns the preparation date through an output parameter. When
            ' no inventory was prepared, the date stays at the Date default (what Nothing compares
            ' equal to), and the search is stopped.
            cmd.AddParam("idMag", elemSel.MonoSelectionId)
            cmd.AddParam("datePrep", Nothing, ParameterDirection.Output)
            cmd.Exec()
            dtPrep = cmd.DateParamValue("datePrep")
            If dtPrep = Nothing Then
                SyvozaMessage.Show(My.Resources.Resources.ErrorLInventaireNAPasEtePreparePourCeMagasin, My.Resources.Resources.TitleEditionDInventaire, , MessageBoxIcon.Error)
                Return False
            End If
        End Using

        'Preparer le titre de la fenetre
        Me.Text = String.Format(My.Resources.Resources.TxtFormatResultatDInventaireAu0, dtPrep.ToShortDateString)

        'Charger les options graphiques de l'écran
        If Not Me.Visible Then LoadDialogOptions()

        Return True

    End Function

    Protected Overrides Function FillGrid() As Integer

        'Enregistrer le groupe
        idGroup = cbGroupement.SelectedIndex
        cbGroupement.SelectedIndex = 0

        'Indiquer le type de recherche
        BeginDatabaseSearch()

        'Faire la recherche
        DSInventComp.Fill()
        ' An empty result ends the database search and returns 0 without adding rows.
        If dvInventRechArt.Count = 0 Then
            EndDatabaseSearch()
            Return 0
        End If

        EndDatabaseSearch()

        Dim i As Int32

        For i = 0 To dvInventRechArt.Count - 1

            ' Progress is passed as a fraction: row 50 of 200 reports 0.25.
            StepProgressBar(i / dvInventRechArt.Count)
            Dim rw As C1.Data.C1DataRow = dvInventRechArt(i)
            Dim newRw As C1.Win.C1FlexGrid.Row = fgResult.Rows.Add
            With newRw
                .Item(colDef.idArt) = rw("idArt")
                .Item(colDef.fourn) = rw("fourn")
                .Item(colDef.model) = rw("nomMod")
                .Item(colDef.cat) = rw("cat")
                .Item(colDef.scat) = rw("SCat")
                .Item(colDef.couleur) = rw("couleur")
                .Item(colDef.taille) = rw("taille")
                .Item(colDef.longueur) = rw("longueur")

                'Afficher le PAM et le dernier PA
                Dim dbl As Double
                ' The average purchase price is kept in a Double so that the valued columns below
                ' can multiply by it.
                dbl = rw("prixAchatMoy")
                .Item(colDef.pam) = dbl
                .Item(colDef.pa) = rw("dernierPA")
                .Item(colDef.pv) = rw("prixVente")

                'Calculer les Ecarts
                Dim ecart As Integer
                Dim theo As Integer
                Dim invent As Integer
                invent = rw("stoInv")
                theo = rw("stotheo")
                ' The gap is theoretical minus counted, so a positive gap means less was counted
                ' than the stock records.
                ecart = theo - invent

                'Afficher l'information
                .Item(colDef.qttTheo) = theo
                .Item(colDef.qttInvent) = invent
                .Item(colDef.qttEcart) = ecart
                ' Example: theoretical 10, counted 8 gives gap 2 and ratio 2/8 = 0.25. IIf
                ' evaluates both branches, but / on integers yields a Double, so a count of 0
                ' raises no error and 0 is chosen.
                .Item(colDef.qttRatio) = IIf(invent = 0, 0, ecart / invent)
                ' With an average price of 5.0, the example row is valued at 50 theoretical, 40
                ' counted and a 10 gap.
                .Item(colDef.patTheo) = theo * dbl
                .Item(colDef.patInvent) = invent * dbl
                .Item(colDef.patEcart) = ecart * dbl
                ' The price is the same on both sides of the division, so the valued ratio equals
                ' the quantity ratio (10/40 = 2/8).
                .Item(colDef.patRatio) = .Item(colDef.qttRatio)

                'Changer la couleur si on a un écart
                If ecart <> 0 Then
                    ' Colours the whole row, columns 0 through 19 (patRatio): red when counted is
                    ' below theoretical, green when it is above.
                    Dim cell As C1.Win.C1FlexGrid.CellRange = Me.fgResult.GetCellRange(newRw.Index, 0, newRw.Index, 19)
                    Dim style As C1.Win.C1FlexGrid.CellStyle = cell.StyleNew
                    If ecart > 0 Then
                        cell.StyleDisplay.ForeColor = Color.Red
                    Else
                        cell.StyleDisplay.ForeColor = Color.Green
                    End If
                End If

                'Afficher les critères si nécessaire
                If fgResult.Cols(colDef.criteres).Visible Then
                    Dim idMod As Integer
                    idMod = rw("idMod")
                    If Not hashModCrit.ContainsKey(idMod) Then
                        hashModCrit(idMod) = GetModCrit(rw("idMod"))
                    End If
                    newRw.Item(colDef.criteres) = hashModCrit(idMod)
                End If
            End With
        Next

        hasBeenPrinted = False
        Return dvInventRechArt.Count

    End Function

    Protected Overrides Function PostProcessSearch() As Boolean
        ' Setting the saved index raises SelectedIndexChanged, unless it is already 0, and
        ' regroups the newly filled rows.
        cbGroupement.SelectedIndex = idGroup
        Return True
    End Function

    ''' <summary>
    ''' Rearranges the grid for a grouping mode. Flat mode puts the article number back in column 0,
    ''' frozen, and sorts by it. Grouped modes move the number to column 7, unfreeze, bring the
    ''' grouping column in front, sort by it and then by the designation columns, and add subtotal
    ''' nodes. Redraw and cursor handling are skipped during printing or searching, because those
    ''' callers manage the grid themselves.
    ''' </summary>
    Private Sub ChangeGroupingOrder(ByVal groupMode As GroupColsEnum)

        Dim myGrid As C1.Win.C1FlexGrid.C1FlexGrid = fgResult
        Dim i As Int32

        'Show the hourglass
        If Not printingMode And Not searchingMode Then
            Cursor.Current = Cursors.WaitCursor
            myGrid.BeginUpdate()
        End If

        'Clear totals line(s) (if any) and grouping
        ClearTotalRows()
        If groupMode = GroupColsEnum.none Then

            'Move Fourn and cat in the right order in the flexgrid
            If myGrid.Cols(My.Resources.Resources.ButtonFournisseur).Index > myGrid.Cols(My.Resources.Resources.ButtonCategorie).Index Then
                ' Restores the supplier column before the category column; grouping by category
                ' may have swapped them.
                myGrid.Cols(My.Resources.Resources.ButtonFournisseur).Move(myGrid.Cols(My.Resources.Resources.ButtonCategorie).Index)
            End If

            'Move the idArt column in the first column
            myGrid.Cols(My.Resources.Resources.ButtonNumero).Move(0)
            myGrid.Cols.Frozen = 1
            frozenCols = 1

            'Remove the tree mode
            isTreeMode = False

            'Remove additional total rows
            If dataRows <> 0 Then ComputeTotal()

            'Sort the grid
            myGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, 0)
        Else
            'Si on était en mode normal, on bouge la reference et les colonnes de totaux
            If Not isTreeMode Then
                ' Only when leaving flat mode: idArt moves from column 0 to 7, which shifts the
                ' designation columns left so the grouping column becomes column 0.
                myGrid.Cols(My.Resources.Resources.ButtonNumero).Move(7)
                myGrid.Cols.Frozen = 0
                frozenCols = 0
            End If

            'Sort the grid depending on grouping mode and the position of the articles in the columns
            If groupMode = GroupColsEnum.fourn Or groupMode = GroupColsEnum.fournCat Then
                ' The level-one grouping column is moved in front of the other one, so that the
                ' tree column (frozenCols) is the first grouping level.
                If myGrid.Cols(My.Resources.Resources.ButtonFournisseur).Index > myGrid.Cols(My.Resources.Resources.ButtonCategorie).Index Then
                    myGrid.Cols(My.Resources.Resources.ButtonFournisseur).Move(myGrid.Cols(My.Resources.Resources.ButtonCategorie).Index)
                End If
                'Sort the grid to group those together
                myGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, myGrid.Cols(My.Resources.Resources.ButtonFournisseur).Index)
            Else
                If myGrid.Cols(My.Resources.Resources.ButtonCategorie).Index > myGrid.Cols(My.Resources.Resources.ButtonFournisseur).Index Then
                    myGrid.Cols(My.Resources.Resources.ButtonCategorie).Move(myGrid.Cols(My.Resources.Resources.ButtonFournisseur).Index)
                End If
                'Sort the grid to group those together
                myGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, myGrid.Cols(My.Resources.Resources.ButtonCategorie).Index)
            End If


            'Sort the grid in the second group
            Dim rgToSort As C1.Win.C1FlexGrid.CellRange = Me.fgResult.GetCellRange(firstDataRow, frozenCols, lastDataRow, 7)
            myGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, rgToSort)

            'Add tootals lines
            If Me.dataRows <> 0 Then

                ComputeTotal()

                'Merge Grouping Columns in one
                myGrid.Tree.Column = Me.frozenCols
                ' Subtotal nodes are built on the first grouping column, and on the next one as
                ' well for the two-level modes.
                RefreshTotal("{0}", Me.frozenCols)
                If groupMode = GroupColsEnum.catFourn Or groupMode = GroupColsEnum.fournCat Then
                    RefreshTotal("{0}", frozenCols + 1)
                End If

                'Compute ratios for total nodes
                For i = firstDataRow To fgResult.Rows.Count - 1
                    If myGrid.Rows(i).IsNode Then
                        Me.fgResult(i, colDef.qttRatio) = CDbl(IIf(CInt(Me.fgResult(i, colDef.qttInvent)) = 0, 0, CInt(Me.fgResult(i, colDef.qttEcart)) / CInt(Me.fgResult(i, colDef.qttInvent))))
                        Me.fgResult(i, colDef.patRatio) = CDbl(IIf(CDbl(Me.fgResult(i, colDef.patInvent)) = 0, 0, CDbl(Me.fgResult(i, colDef.patEcart)) / CDbl(Me.fgResult(i, colDef.patInvent))))
                    End If
                Next i
            End If
            ' Set after the first grouped layout; later grouped switches then skip the column move
            ' and unfreeze above.
            isTreeMode = True
        End If

        'Fit Columns of the flex column
        myGrid.AutoSizeCols()
        myGrid.AutoSizeRows()

        'Enlever l'Hourglass
        If Not printingMode And Not searchingMode Then
            myGrid.EndUpdate()
            If Me.dataRows <> 0 Then DisplayTotalCorrectly()
            ' Single-level modes call Show twice, on the deeper level and then on the group level;
            ' two-level modes show only the deeper level.
            If groupMode = GroupColsEnum.cat Or groupMode = GroupColsEnum.fourn Then
                myGrid.Tree.Show(Me.frozenCols + 1)
                myGrid.Tree.Show(Me.frozenCols)
            Else
                myGrid.Tree.Show(Me.frozenCols + 1)
            End If
            fgResult.Select(firstDataRow, 0)
            fgResult.Select()
            Cursor.Current = Cursors.Default
        End If
    End Sub

#Region "Update Stock"

    ''' <summary>
    ''' Writes the displayed gaps to stock. Access rights are checked first and can be raised, then
    ''' the user confirms a summary. A log entry and one stock adjustment per non-zero article row
    ''' are then written in one transaction.
    ''' </summary>
    Private Sub UpdateStock()
        'Si on n'a pas le droit en écriture on propose de demander le niveau admin
        If Not slBase.defs.gAccessRights.HasAccess(UserAccess.Inventaire) Then
            ' The base form uses this flag to restore the previous access level when the window
            ' closes.
            RevertToOldLevel = True 'Indiquer que l'on devra remettre le niveau d'accès anterieur à la fermeture de la fenetre
            slBase.defs.gAccessRights.ChangeLevel()
            'Si on a toujours pas le droit en écriture c'est qu'il a refusé de changer le niveau d'accès
            If Not slBase.defs.gAccessRights.HasAccess(UserAccess.Inventaire) Then
                SyvozaMessage.Show(My.Resources.Resources.ErrorDroitsDAccesInsuffisants, My.Resources.Resources.ErrorDemandezALAdministrateurSyvozaLeDroitDAccesALaSortie, My.Resources.Resources.TitleErreurDAcces, , MessageBoxIcon.Error)
                Return
            End If
        End If

        Dim ecart As Int32
        Dim filter As String = UcProdFilter1.ShortTextResult
        Dim i As Integer
        Dim logId As Integer
        Dim msg As String = My.Resources.Resources.TxtATTENTION + vbCrLf
        Dim nbRef As Integer = 0
        Dim stockAjuste As Integer = 0

        'Demander confirmation avant de faire le traitement
        'On compte le nb de lignes correspondant à des écarts de stock par rapport à l'inventaire
        For i = firstDataRow To fgResult.Rows.Count - 1
            ' In tree mode, node rows hold subtotals; skipping them counts and updates only
            ' article rows.
            If isTreeMode AndAlso fgResult.Rows(i).IsNode Then Continue For
            If CInt(fgResult(i, colDef.qttEcart)) <> 0 Then
                nbRef = nbRef + 1
            End If
        Next i

        'Si on a aucune ligne en écart on ne fait rien
        If nbRef = 0 Then
            SyvozaMessage.Show(My.Resources.Resources.TxtAucuneDesReferencesDeLaListeNeContientDEcartEntreLInventaire, My.Resources.Resources.TxtLaMiseAJourNEstPasNecessaire, My.Resources.Resources.TitleMiseAJourDuStockApresInventaire, , MessageBoxIcon.Information)
            Return
        End If


        'On affiche le nb de lignes en écart ainsi que l'écart total de stock et la liste des articles concernés
        If filter.Length = 0 Then
            If chkFilterInvent.Checked Then
                msg = msg + My.Resources.Resources.TxtVousAllezMettreAJourUniquementLesProduitsDeLInventaire
            Else
                msg = msg + My.Resources.Resources.TxtVousAllezMettreAJourTOUTLeStock
            End If
        Else
            msg = msg + My.Resources.Resources.TxtVousAllezMettreAJourLesArticlesDuStockCorrespondant + vbCrLf + vbCrLf + filter
        End If
        ' The total gap comes from the grid's total row, so it covers exactly the rows on display.
        msg = msg & vbCrLf & String.Format(My.Resources.Resources.TxtFormatCeQuiCorrespondA0ReferenceSPourUnEcartTotalDe1Article, nbRef, Me.fgResult(totalRow, colDef.qttEcart))

        ' The update goes ahead on any answer other than Cancel.
        If Not SyvozaMessage.Show(msg, My.Resources.Resources.TitleMiseAJourDuStockApresInventaire, SyvozaMessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then

            'Créer le Nom de l'inventaire
            If filter.Length = 0 AndAlso chkFilterInvent.Checked = False Then
                filter = My.Resources.Resources.TxtStockComplet
            End If
            If chkFilterInvent.Checked Then
                filter = My.Resources.Resources.TxtInventairePartiel + filter
            End If

            Try

                ' The log entry, every stock row and the operation log are written before
                ' CommitTransaction. An exception rolls them back and is rethrown wrapped.
                slConnect.defs.gTxMgr.StartTransaction()

                Using cmdAddLog As New cProcExec("InventLogCreate")
                    cmdAddLog.AddParam("idMag", elemSel.MonoSelectionId)
                    cmdAddLog.AddParam("dateOp", Now)
                    cmdAddLog.AddParam("desc", filter, 50, ParameterDirection.Input)
                    cmdAddLog.AddParam("id", 0, ParameterDirection.Output)
                    cmdAddLog.Exec()
                    ' The new log id ties every stock adjustment and the operation log entry to
                    ' this inventory.
                    logId = cmdAddLog.IntParamValue("id")
                End Using

                'Mémoriser l'inventaire dans les logs de stock
                Using cmdAddStock As New cProcExec("InventUpdateStock")
                    cmdAddStock.AddParam("idMag", elemSel.MonoSelectionId)
                    cmdAddStock.AddParam("idArt", CLng(0))
                    cmdAddStock.AddParam("ecart", 0)
                    cmdAddStock.AddParam("idLog", logId)


                    For i = firstDataRow To fgResult.Rows.Count - 1
                        If isTreeMode AndAlso fgResult.Rows(i).IsNode Then Continue For
                        ecart = fgResult.Item(i, colDef.qttEcart)
                        If ecart <> 0 Then
                            ' The article number is looked up by column caption, because in tree
                            ' mode it sits in column 7, not at colDef.idArt.
                            cmdAddStock.ChangeParamValue("idArt", CLng(fgResult.Item(i, My.Resources.Resources.ButtonNumero)))
                            cmdAddStock.ChangeParamValue("ecart", ecart)
                            cmdAddStock.Exec()
                            stockAjuste = stockAjuste + CInt(ecart)
                        End If
                    Next i
                End Using

                ' Records the operation for the store with the reference count, the total gap from
                ' the total row and the log id, inside the same transaction.
                LogOperation(elemSel.MonoSelectionId, String.Format(My.Resources.Resources.TxtFormatInventaire01References, filter, nbRef), 0, CInt(fgResult(totalRow, colDef.qttEcart)), TypeOperation.stInventaire, logId, True, False)

                slConnect.defs.gTxMgr.CommitTransaction()
                ' The update button is disabled after commit, so the same gaps cannot be sent a
                ' second time from this result.
                btUpdateStock.Enabled = False

                If Not hasBeenPrinted Then
                    If SyvozaMessage.Show(My.Resources.Resources.TxtLeStockAEteMisAJourAvecSuccesMaisLeResultatDeLaComparaison, My.Resources.Resources.TxtVoulezVousLImprimerMaintenant, My.Resources.Resources.TitleMiseAJourDuStockApresInventaire, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then ProcessPrintGrid()
                Else
                    SyvozaMessage.Show(My.Resources.Resources.TxtLeStockAEteMisAJourAvecSucces, My.Resources.Resources.TitleMiseAJourDuStockApresInventaire, , MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                ' Any failure in the log, the adjustments or the operation entry rolls back the
                ' whole update and is rethrown wrapped in a SyvozaException.
                slConnect.defs.gTxMgr.RollbackTransaction()
                Throw New cTools.SyvozaException(My.Resources.Resources.ErrorErreurDeMiseAJourDuStock, ex)
            End Try
        End If

    End Sub
#End Region

#End Region

#Region "Print Management"
    Protected Overrides Function GetTextReportHeader() As String
        ' Report title: fixed text, then the preparation date and the selected store name.
        Return My.Resources.Resources.TxtAnalyseInventaireDeStockAu & dtPrep.ToShortDateString & " " & elemSel.MonoSelectionName
    End Function

    Protected Overrides Sub PrepareHeaders()

        'Récupérer les critères pour l'affichage (soit avec descriptif si assez de place, sinon en condensé sur une ligne)
        If UcProdFilter1.HasFilter Then
            filterTable = UcProdFilter1.GetFilterHeader(cp)
        Else
            filterTable = cp.PrepareHeaderTable
        End If

        'Ajouter un critère pour les écarts et les inventoriés/non inventoriés
        Dim filter As String = ""
        If chkFilterEcart.Checked Then
            filter = My.Resources.Resources.TxtArticlesAvecUnEcart
        End If
        If chkFilterInvent.Checked Then
            filter = filter & My.Resources.Resources.TxtUniquementLesArticlesInventories
        End If
        cp.AddTableText(filterTable, filterTable.Rows.Count, 0, filter, cGridPrinter.PrintStyleEnum.Bold, True)

        'Si le tableau n'est pas groupe, alors on affiche les totaux dans le bandeau des critéres
        If Not isTreeMode Then
            Dim totalRowObj As C1.Win.C1FlexGrid.Row = fgResult.Rows(totalRow)
            Dim tableTotaux As C1.C1Preview.RenderTable
            tableTotaux = cp.PrepareTableCols("", 5)
            cp.AddTableColText(tableTotaux, cGridPrinter.PrintStyleEnum.Bold, "", "", "", "", "")
            cp.AddTableColText(tableTotaux, cGridPrinter.PrintStyleEnum.Bold, "Totaux", "Théorique", "Inventaire", "Différence", "Ratio")
            cp.AddTableColText(tableTotaux, cGridPrinter.PrintStyleEnum.Small, "Prix Achat:", fgResult.GetDataDisplay(totalRow, colDef.patTheo), fgResult.GetDataDisplay(totalRow, colDef.patInvent), fgResult.GetDataDisplay(totalRow, colDef.patEcart), fgResult.GetDataDisplay(totalRow, colDef.patRatio))
            cp.AddTableColText(tableTotaux, cGridPrinter.PrintStyleEnum.Small, "Quantité:", totalRowObj(colDef.qttTheo).ToString, totalRowObj(colDef.qttInvent).ToString, totalRowObj(colDef.qttEcart).ToString, fgResult.GetDataDisplay(totalRow, colDef.qttRatio))
            cp.AddTableObject(filterTable, tableTotaux)
        End If
    End Sub

    Protected Overrides Sub PrepareGridForPrint()

        ' Grouped printing keeps tree lines without expand symbols and hides the detail columns.
        ' After the column moves, columns 0 and 1 hold the two grouping columns and column 2 the
        ' subcategory, which category mode keeps. The unused grouping column is then hidden by
        ' caption.
        If Me.isTreeMode Then
            'Force to display every title in the first column
            fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.Lines

            'Only print the grouped column
            'Moreoever, display the totals row header inthe correct column!!
            Select Case CInt(cbGroupement.SelectedValue)
                Case GroupColsEnum.fournCat, GroupColsEnum.catFourn
                    fgResult.Tree.Show(frozenCols + 1)
                    For i As Integer = 2 To 11
                        fgResult.Cols(i).Visible = False
                    Next i
                Case GroupColsEnum.cat
                    fgResult.Tree.Show(frozenCols + 1)
                    fgResult.Tree.Show(frozenCols)
                    For i As Integer = 3 To 11
                        fgResult.Cols(i).Visible = False
                    Next i
                Case GroupColsEnum.fourn
                    fgResult.Tree.Show(frozenCols + 1)
                    fgResult.Tree.Show(frozenCols)
                    For i As Integer = 2 To 11
                        fgResult.Cols(i).Visible = False
                    Next i
            End Select

            If CInt(cbGroupement.SelectedValue) = GroupColsEnum.cat Then
                fgResult.Cols(My.Resources.Resources.ButtonFournisseur).Visible = False
            End If
            If CInt(cbGroupement.SelectedValue) = GroupColsEnum.fourn Then
                fgResult.Cols(My.Resources.Resources.ButtonCategorie).Visible = False
            End If
        Else
            ' Flat printing drops the last price, the sale price, the quantity ratio and the
            ' valued columns; the base print then runs on the reduced grid.
            fgResult.Cols(colDef.pa).Visible = False
            fgResult.Cols(colDef.pv).Visible = False
            fgResult.Cols(colDef.qttRatio).Visible = False
            fgResult.Cols(colDef.patTheo).Visible = False
            fgResult.Cols(colDef.patInvent).Visible = False
            fgResult.Cols(colDef.patEcart).Visible = False
            fgResult.Cols(colDef.patRatio).Visible = False
        End If

        MyBase.PrepareGridForPrint()
    End Sub

    Protected Overrides Sub PostPrintGrid()
        ' Undoes PrepareGridForPrint: columns 1-11 are shown again, then the criteria and price
        ' columns are reset to the toggle and the access right, and the full tree style comes
        ' back.
        If Me.isTreeMode Then
            For i As Integer = 1 To 11
                fgResult.Cols(i).Visible = True
            Next i
            fgResult.Cols(colDef.criteres).Visible = cmd_ShowCritCol.Pressed
            fgResult.Cols(colDef.pam).Visible = CanViewPA()
            fgResult.Cols(colDef.pa).Visible = CanViewPA()
            fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.Lines Or C1.Win.C1FlexGrid.TreeStyleFlags.Symbols Or C1.Win.C1FlexGrid.TreeStyleFlags.ButtonBar Or C1.Win.C1FlexGrid.TreeStyleFlags.Leaf
        Else
            fgResult.Cols(colDef.pa).Visible = CanViewPA()
            fgResult.Cols(colDef.pv).Visible = True
            fgResult.Cols(colDef.qttRatio).Visible = True
            fgResult.Cols(colDef.patTheo).Visible = CanViewPA()
            fgResult.Cols(colDef.patInvent).Visible = CanViewPA()
            fgResult.Cols(colDef.patEcart).Visible = CanViewPA()
            fgResult.Cols(colDef.patRatio).Visible = CanViewPA()
        End If
        ' Lets UpdateStock know this result has been printed.
        hasBeenPrinted = True
    End Sub

#End Region

#Region "Control Events"
    Private Sub chkFilterEcart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilterEcart.CheckedChanged
        ' Changing a filter disables the stock-update and base action buttons, so an update cannot
        ' run on rows found with a different filter.
        EnableActionButtons(False)
    End Sub

    Private Sub chkFilterInvent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilterInvent.CheckedChanged
        EnableActionButtons(False)
    End Sub

    Private Sub UcProdFilter1_FilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UcProdFilter1.FilterChanged
        EnableActionButtons(False)
    End Sub

    Private Sub cbGroupement_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGroupement.SelectedIndexChanged
        'Changer le tri selon le type souhaité
        If initializingForm Then Return
        ChangeGroupingOrder(CType(CInt(cbGroupement.SelectedValue), GroupColsEnum))
    End Sub

    Private Sub btUpdateStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdateStock.Click
        UpdateStock()
    End Sub

    Private Sub cmd_ShowCritCol_PressedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_ShowCritCol.PressedChanged
        'Show / Hide Criteria Column
        fgResult.Cols(colDef.criteres).Visible = cmd_ShowCritCol.Pressed
    End Sub

    ''' <summary>
    ''' Builds the query filter before the dataset fills: the product filter text when there is one,
    ''' always the selected store, and optionally non-zero gaps (stoTheo - stoInv) and counted
    ''' articles only.
    ''' </summary>
    Private Sub DSInventComp_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSInventComp.BeforeFill
        Dim filter As String = UcProdFilter1.Filter
        If filter.Length <> 0 Then
            e.Filter.Add(New C1.Data.FilterCondition(DSInventComp, dvInventRechArt.TableViewName, filter))
        End If

        'Ajouter un critére sur le magasin
        e.Filter.Add(New C1.Data.FilterCondition(DSInventComp, dvInventRechArt.TableViewName, "idMag = " & elemSel.MonoSelectionId))

        'Ecart <> 0
        If chkFilterEcart.Checked Then
            e.Filter.Add(New C1.Data.FilterCondition(DSInventComp, dvInventRechArt.TableViewName, "(stoTheo - stoInv) <> 0"))
        End If
        'Seulement ceux inventoriés
        If chkFilterInvent.Checked Then
            e.Filter.Add(New C1.Data.FilterCondition(DSInventComp, dvInventRechArt.TableViewName, "stoInv <> 0"))
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Criteria text per model id, filled lazily by FillGrid and cleared by CloseForm.
    ''' </summary>
    Private hashModCrit As New Generic.Dictionary(Of Integer, String)
#Region "User Options Save and Load"
    Protected Overrides Sub SaveDialogOptions()
        ' The toggle state is stored as the text of a Boolean ("True"/"False"), which
        ' LoadDialogOptions parses back with CBool, defaulting to "False".
        slBase.defs.gDialogOptMgr.SetOption(Me, "ShowCritCol", cmd_ShowCritCol.Pressed.ToString)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        cmd_ShowCritCol.Pressed = CBool(slBase.defs.gDialogOptMgr.GetOption(Me, "ShowCritCol", "False"))
    End Sub

#End Region

    Private WithEvents cmd_ShowCritCol As New C1.Win.C1Ribbon.RibbonToggleButton
End Class
