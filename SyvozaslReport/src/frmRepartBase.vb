' Base search form for distribution reports. The report type chosen in cbEtat decides which
' filters are shown: category and subcategory, supplier, or price bounds. PreProcessSearch checks
' that a required filter is set, and GetTextReportHeader builds the report title from the current
' selections. DisplayGraph draws the first result rows with frmGraph, and derived forms can add
' series through GetToolTipData and GetOtherData. ShowDialog must fill the dataset and add the
' blank id-0 rows before the combos are bound. Every filter change disables the action buttons, so
' results can't be graphed or exported until a new search runs.
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports System.Windows.Forms

Public Class frmRepartBase
    Inherits slBaseGrid.frmBaseRech

#Region "Declaration"
    ''' <summary>
    ''' cbEtat.SelectedValue is converted with CInt and compared with these members, so their
    ''' implicit values (fourn = 0 up to critere = 18) must match the ID of each cbEtat entry.
    ''' Inserting a member shifts every later value. Each alias equals its original, so both names
    ''' match the same Case.
    ''' </summary>
    Protected Enum typeEtat
        fourn
        categ
        prixAchat
        prixVente
        sCat
        coul
        taille
        modelFourn
        modelCat
        boutiqueFourn
        boutiqueCat
        vendeur
        heure
        jour
        mois
        commandeFourn
        commandeCat
        boutique
        critere
        ' The names frmRepartStat gives the same states.
        fournisseur = fourn
        categorie = categ
        pAchat = prixAchat
        pVente = prixVente
        sousCategorie = sCat
        couleur = coul
        modeleFourn = modelFourn
        modeleCat = modelCat
    End Enum
    ''' <summary>
    ''' When True, GetTextReportHeader leaves out the period line even if the date range control is
    ''' enabled.
    ''' </summary>
    Protected compareMode As Boolean = False    'C'est une saisie pour comparaison ?
    ''' <summary>
    ''' DisplayGraph plots Min(maxLines, dataRows) points: 40 result rows give 15 points, 6 rows
    ''' give 6.
    ''' </summary>
    Private maxLines As Integer = 15        'The grid must not be completly filled if there are more than maxLines
    ''' <summary>
    ''' Set through SelectMultiCrit when the criteria button is used. While True, the criteria label
    ''' is left out of the report header.
    ''' </summary>
    Protected allCrit As Boolean = True
    ''' <summary>
    ''' Grid column read as the graph ordinate; its DataType decides between the bar and the circle
    ''' chart. It starts at 0, and this class only reads it.
    ''' </summary>
    Protected colGraph As Integer     'Which column should I use in the grid for graph
    ''' <summary>
    ''' Reset to True by each PreProcessSearch call and combined with the enable flag in
    ''' EnableActionButtons.
    ''' </summary>
    Protected enableGraph As Boolean        'If false, disable the graph button
#End Region

    Public Sub New()
        InitializeComponent()
        rankCol = 0
        ' Items bound to cbEtat expose Value as the shown text and ID as the typeEtat number used
        ' by every Select Case in this class.
        cbEtat.DisplayMember = "Value"
        cbEtat.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Shadows the base ShowDialog so the lookup data is loaded and bound before the form opens.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        ' Fill raises DSRepart_BeforeFill, which drops id-0 rows, so the blank rows added next are
        ' the only id-0 entries and act as "no filter".
        Me.DSRepart.Fill()

        Dim dr As C1.Data.C1DataRow
        dr = Me.dvCat.AddNew()
        dr.Item("id") = 0
        dr.Item("nom") = " "
        ' idTva is set to 1 for the blank category row, and type = 1 on the blank supplier row
        ' matches the type=1 fill filter.
        dr.Item("idTva") = 1
        dr.EndEdit()
        Me.cbCategorie.DataSource = dvCat
        Me.cbCategorie.DisplayMember = "nom"
        Me.cbCategorie.ValueMember = "id"

        dr = Me.dvFourn.AddNew()
        dr.Item("id") = 0
        dr.Item("raison_sociale") = " "
        dr.Item("type") = 1
        dr.EndEdit()
        Me.cbFourn.DataSource = dvFourn
        Me.cbFourn.DisplayMember = "raison_sociale"
        Me.cbFourn.ValueMember = "id"

        ' No result exists yet, so the graph stays off until a search re-enables the action
        ' buttons.
        Me.btGraph.Enabled = False
        ' Stays disabled until RefreshSCat runs for a non-zero category.
        cbScat.Enabled = False
        Return MyBase.ShowDialog()
    End Function

    'Refresh the list of under categories according to the selected category
    Private Sub RefreshSCat()
        ' A value of 0 is the blank row added in ShowDialog, meaning no category is selected.
        If CInt(cbCategorie.SelectedValue) = 0 Then
            cbScat.DataSource = Nothing
            cbScat.Items.Clear()
            cbScat.Enabled = False
        Else
            ' The UNION adds an id-0 row with an empty name, which sorts first by nom and gives
            ' "no subcategory". The category id is inserted only after CInt, so just an integer
            ' goes into the SQL text.
            SqlUtils.FillComboBox(cbScat, "SELECT id, nom FROM SousCategorie WHERE (idCat = " & CInt(cbCategorie.SelectedValue) & ") UNION SELECT 0 , '' ORDER BY nom ")
            cbScat.Enabled = True
        End If
    End Sub

    'Surcharge pour gérer le bouton graphique
    Protected Overrides Sub EnableActionButtons(ByVal enable As Boolean)
        ' Both conditions are needed. For example, after a supplier search where suppliers can't
        ' be shown, enableGraph is False and the graph stays disabled even when enable is True.
        btGraph.Enabled = If(enable AndAlso enableGraph, True, False)
        MyBase.EnableActionButtons(enable)
    End Sub

    ''' <summary>
    ''' Each state sets the visibility of every filter control, and the store selector is enabled
    ''' only on a central post or is forced off for store states. Action buttons are disabled at the
    ''' end because the old results no longer match the new state.
    ''' </summary>
    Protected Overridable Sub SelectedStateChange()
        ' Restored on every change because the critere case disables and hides them.
        btChangeCrit.Enabled = True
        lblCrit.Visible = True
        Select Case CInt(cbEtat.SelectedValue)
            ' States filtered by category, with the subcategory combo also offered.
            Case typeEtat.fourn, typeEtat.coul, typeEtat.taille, typeEtat.modelCat, typeEtat.commandeFourn
                btBornes.Visible = False
                cbFourn.Visible = False
                cbCategorie.Visible = True
                cbScat.Visible = True
                lblSCat.Visible = True
                lblFiltrage.Visible = True
                lblFiltrage.Text = My.Resources.Resources.LblCategorie
                elemSel.Enabled = MyPoste.IsCentral
                cbCategorie.Select()
            ' Only the category filter is offered here, with no subcategory combo.
            Case typeEtat.sCat
                btBornes.Visible = False
                cbFourn.Visible = False
                cbCategorie.Visible = True
                cbScat.Visible = False
                lblSCat.Visible = False
                lblFiltrage.Visible = True
                lblFiltrage.Text = My.Resources.Resources.LblCategorie
                elemSel.Enabled = MyPoste.IsCentral
                cbCategorie.Select()
            ' Supplier filter, shown only when slCommun.Utils.CanShowFourn allows it.
            Case typeEtat.categ, typeEtat.modelFourn, typeEtat.commandeCat
                btBornes.Visible = False
                cbFourn.Visible = slCommun.Utils.CanShowFourn
                cbCategorie.Visible = False
                cbScat.Visible = False
                lblSCat.Visible = False
                lblFiltrage.Visible = slCommun.Utils.CanShowFourn
                lblFiltrage.Text = My.Resources.Resources.LblFournisseur
                elemSel.Enabled = MyPoste.IsCentral
                cbFourn.Select()
            ' Price distributions take no combo filter; the bounds button opens frmRepartBornes
            ' instead.
            Case typeEtat.prixAchat, typeEtat.prixVente
                btBornes.Visible = True
                cbFourn.Visible = False
                cbCategorie.Visible = False
                cbScat.Visible = False
                lblSCat.Visible = False
                lblFiltrage.Visible = False
                elemSel.Enabled = MyPoste.IsCentral
            Case typeEtat.boutique
                btBornes.Visible = False
                cbFourn.Visible = False
                cbCategorie.Visible = False
                cbScat.Visible = False
                lblSCat.Visible = False
                lblFiltrage.Visible = False
                elemSel.Enabled = False
            Case typeEtat.boutiqueFourn
                btBornes.Visible = False
                cbFourn.Visible = slCommun.Utils.CanShowFourn
                cbCategorie.Visible = False
                cbScat.Visible = False
                lblSCat.Visible = False
                lblFiltrage.Visible = slCommun.Utils.CanShowFourn
                lblFiltrage.Text = My.Resources.Resources.LblFournisseur
                elemSel.Enabled = False
                cbFourn.Select()
            Case typeEtat.boutiqueCat
                btBornes.Visible = False
                cbFourn.Visible = False
                cbCategorie.Visible = True
                cbScat.Visible = True
                lblSCat.Visible = True
                lblFiltrage.Visible = True
                lblFiltrage.Text = My.Resources.Resources.LblCategorie
                elemSel.Enabled = False
                cbCategorie.Select()
            Case typeEtat.vendeur, typeEtat.heure, typeEtat.jour, typeEtat.mois
                btBornes.Visible = False
                cbFourn.Visible = False
                cbCategorie.Visible = False
                cbScat.Visible = False
                lblSCat.Visible = False
                lblFiltrage.Visible = False
                elemSel.Enabled = MyPoste.IsCentral
            ' Hiding lblCrit here also keeps the criteria line out of GetTextReportHeader, which
            ' checks lblCrit.Visible.
            Case typeEtat.critere
                btBornes.Visible = False
                cbFourn.Visible = False
                cbCategorie.Visible = False
                cbScat.Visible = False
                lblSCat.Visible = False
                lblFiltrage.Visible = False
                btChangeCrit.Enabled = False
                lblCrit.Visible = False
                elemSel.Enabled = MyPoste.IsCentral
        End Select
        EnableActionButtons(False)
    End Sub

    Protected Overrides Function PreProcessSearch() As Boolean 'Overrides sub from frmBaseRech
        ' Stores the state label, cut at "/" by cTools.SubstringBefore, in grid cell (1,1) so
        ' reports still show the text.
        fgResult(1, 1) = cTools.SubstringBefore(cbEtat.Text, "/")    'Sauvegarde pour avoir toujours le texte dans les rapports
        fgResult.Cols(1).Visible = True
        ' Reset each search; only the fourn case can turn it off.
        Me.enableGraph = True

        ' States with an empty Case need no check. sCat, coul, taille and boutiqueCat require a
        ' category, and boutiqueFourn requires a supplier. Each check returns False after an error
        ' message; any other path returns True.
        Select Case CInt(cbEtat.SelectedValue)
            Case typeEtat.fourn
                fgResult.Cols(1).Visible = slCommun.Utils.CanShowFourn
                Me.enableGraph = slCommun.Utils.CanShowFourn
            Case typeEtat.categ
            Case typeEtat.prixAchat
            Case typeEtat.prixVente
            Case typeEtat.commandeFourn
            Case typeEtat.critere
            Case typeEtat.heure
            Case typeEtat.jour
            Case typeEtat.modelFourn
            Case typeEtat.modelCat
            Case typeEtat.mois
            Case typeEtat.boutique
            Case typeEtat.vendeur
                'Categories
            Case typeEtat.sCat, typeEtat.coul, typeEtat.taille, typeEtat.boutiqueCat
                If CInt(cbCategorie.SelectedValue) = 0 Then
                    SyvozaMessage.Show(My.Resources.Resources.ErrorVousDevezSelectionnerUneCategorie, My.Resources.Resources.TitleRepartition, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                'Fournisseurs
            Case typeEtat.boutiqueFourn
                If CInt(cbFourn.SelectedValue) = 0 Then
                    SyvozaMessage.Show(My.Resources.Resources.ErrorVousDevezSelectionnerUnFournisseur, My.Resources.Resources.TitleRepartition, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
        End Select
        Return True
    End Function

    'Draw a graph with data contained in the result grid
    Protected Overridable Sub DisplayGraph()   'DRAW THE GRAPH
        ' Copies the label column (1) and the colGraph column of the first nbLines data rows into
        ' arrays. It then configures a frmGraph, lets the overridable hooks add hidden tooltip
        ' data or a second series, and shows it modally.
        Dim r As C1.Win.C1FlexGrid.Row
        Dim label1 As String = ""
        Dim label2 As String = ""
        ' With no data rows, nbLines is 0 and each array is declared with upper bound -1, which
        ' makes it empty, so the loop does not run.
        Dim nbLines As Integer = Math.Min(maxLines, Me.dataRows)
        Dim abs(nbLines - 1) As String
        Dim ordo(nbLines - 1) As Double
        Dim y1p(nbLines - 1) As String
        Dim y2p(nbLines - 1) As String
        Dim serieName(nbLines - 1) As String
        Dim serieValue(nbLines - 1) As Double
        Dim i As Integer
        Dim legend As String()  'Legend when several abs are used

        'Fill array with grid data
        For i = 0 To nbLines - 1
            ' Data rows start at firstDataRow, so row i of the arrays is grid row i +
            ' firstDataRow.
            r = fgResult.Rows(i + Me.firstDataRow)
            abs(i) = r.Item(1)
            ordo(i) = r.Item(colGraph)
        Next

        Dim frm As New frmGraph
        Try
            If fgResult.Cols(colGraph).DataType Is GetType(Integer) Then
                'Il y a certains integer qui sont en realité des double (moyennes)
                frm.SetData(abs, ordo, "g", 0) 'Graph bar
                frm.SetAxesText(cTools.SubstringBefore(cbEtat.Text, "/"), My.Resources.Resources.TxtQuantites)
            Else
                frm.SetData(abs, ordo, "c", 0) 'Graph objects (circles)
                frm.SetAxesText(cTools.SubstringBefore(cbEtat.Text, "/"), My.Resources.Resources.TxtMontants)
            End If

            'Is there more data to show ?
            If GetToolTipData(label1, y1p, label2, y2p, nbLines) Then
                frm.AddHiddenData(label1, y1p, label2, y2p)
            End If

            'Is there other data to show ?
            legend = New String(1) {}
            If GetOtherData(serieName, serieValue, nbLines, legend) Then
                ' The extra series goes in at index 1, after the main series set with index 0.
                frm.SetData(serieName, serieValue, 1)
                frm.SetLegendText(legend)
                frm.ShowLegend()
            End If

            frm.RotateAxisX()
            ' Uses the same header text as the reports, so the graph title follows the current
            ' filters.
            frm.SetTitle(GetTextReportHeader)
            frm.SetGrid(Me.fgResult)
            frm.ShowDialog()
        Finally
            ' The Finally block disposes the graph form even if one of the frmGraph calls throws.
            If frm IsNot Nothing Then
                frm.Dispose()
            End If
        End Try
    End Sub

    'All which has to do an other data to the graph, tooltip or other y should overload this function. Return true, if you want other x and y to be added to the graph.
    Protected Overridable Function GetToolTipData(ByRef label1 As String, ByRef y1p As String(), ByRef label2 As String, ByRef y2p As String(), ByVal max As Integer) As Boolean
        ' Overrides receive arrays sized to max, the number of plotted points, so they should fill
        ' at most max entries.
        Return False
    End Function

    'All which has to do an other data to the graph should overload this function. Return true, if you want other x and y to be added to the graph.
    Protected Overridable Function GetOtherData(ByRef xp2 As String(), ByRef yp2 As Double(), ByVal max As Integer, ByVal legend As String()) As Boolean
        ' xp2 and yp2 arrive sized to max and legend with two slots; returning True makes
        ' DisplayGraph add them as series 1 with a shown legend.
        Return False
    End Function

    Protected Overrides Function GetTextReportHeader() As String
        ' Lines are appended in a fixed order: start text, state and period, period unless
        ' compareMode, store selector title, criteria subset, category with subcategory, supplier,
        ' end text.
        Dim txt As String
        txt = GetStartTitle()
        txt &= Me.cbEtat.Text & "."
        If Me.ucDRPeriode.Enabled AndAlso Me.compareMode = False Then
            txt &= vbNewLine & String.Format(My.Resources.Resources.TxtFormatDu0Au1, Me.ucDRPeriode.StartDateStr, Me.ucDRPeriode.EndDateStr)
        End If
        If Me.elemSel.Visible Then
            txt &= vbNewLine & Syvoza.slCommun.defs.gMagSelector.Title
        End If
        If Not Me.allCrit AndAlso Me.lblCrit.Visible Then txt &= vbNewLine & Me.lblCrit.Text

        ' When cbScat was cleared, its SelectedValue is Nothing and CInt gives 0, so no
        ' subcategory line is added.
        If Me.cbCategorie.Visible And CInt(Me.cbCategorie.SelectedValue) <> 0 Then
            txt &= vbNewLine & String.Format(My.Resources.Resources.TxtCategorie0, Me.cbCategorie.Text)
            If CInt(Me.cbScat.SelectedValue) <> 0 Then
                txt &= vbNewLine & String.Format(My.Resources.Resources.TxtSousCategorie0, Me.cbScat.Text)
            End If
        End If

        If Me.cbFourn.Visible And CInt(Me.cbFourn.SelectedValue) <> 0 Then
            txt &= vbNewLine & String.Format(My.Resources.Resources.TxtFournisseur0, Me.cbFourn.Text)
        End If
        txt &= GetEndTitle()
        Return txt
    End Function

    ''' <summary>
    ''' Empty here. Derived forms override this and GetEndTitle to wrap the header.
    ''' </summary>
    Protected Overridable Function GetStartTitle() As String
        Return ""
    End Function

    Protected Overridable Function GetEndTitle() As String
        Return ""
    End Function

    ''' <summary>
    ''' Opens frmMultiCritList. A Count of -1 means all criteria, 1 means a single criterion, and
    ''' any other value, including 0, means a subset. Cancel returns False and leaves the ByRef
    ''' arguments unchanged.
    ''' </summary>
    Public Function SelectMultiCrit(ByRef multiCrit As Boolean, ByRef allCrit As Boolean, Optional ByRef title As String = Nothing) As Boolean
        Using frm As New frmMultiCritList
            If frm.ShowDialog = DialogResult.Cancel Then
                Return False
            End If
            Select Case frm.Count
                Case -1
                    multiCrit = True
                    allCrit = True
                Case 1
                    multiCrit = False
                    allCrit = False
                Case Else
                    multiCrit = True
                    allCrit = False
            End Select
            title = frm.GetCritTitle
        End Using
        Return True
    End Function

#Region "Events"
    Private Sub cbEtat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEtat.SelectedIndexChanged
        SelectedStateChange()
    End Sub

    Private Sub btChangeCrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChangeCrit.Click
        Dim multiCrit As Boolean
        Dim title As String = Nothing
        ' The field allCrit is passed ByRef, so a confirmed choice updates it directly for
        ' GetTextReportHeader.
        If SelectMultiCrit(multiCrit, allCrit, title) Then
            lblCrit.Text = title
            tTip.SetToolTip(lblCrit, title)
            EnableActionButtons(False)
        End If
    End Sub

    Private Sub cbFourn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFourn.SelectedIndexChanged
        EnableActionButtons(False)
    End Sub

    Private Sub cbCategorie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCategorie.SelectedIndexChanged
        ' Skips the subcategory query while the form is not shown, such as when ShowDialog binds
        ' the category data source.
        If Me.Visible Then
            EnableActionButtons(False)
            RefreshSCat()
        End If
    End Sub

    Private Sub ucDRPeriode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucDRPeriode.ValueChanged
        EnableActionButtons(False)
    End Sub

    Private Sub btGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGraph.Click
        DisplayGraph()
    End Sub

    Private Sub frmCAEvolution_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F6 follows the graph button's state, so it does nothing before a valid search.
        If e.KeyCode = Keys.F6 AndAlso btGraph.Enabled AndAlso btGraph.Visible Then DisplayGraph()
    End Sub

    Private Sub btBornes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBornes.Click
        Using frm As New frmRepartBornes
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub DSRepart_BeforeFill(ByVal sender As System.Object, ByVal e As C1.Data.FillEventArgs) Handles DSRepart.BeforeFill
        ' Keeps only suppliers of type 1 and drops id-0 rows from both lookup tables, leaving the
        ' blank rows added in ShowDialog as the sole id-0 entries.
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSRepart, dvFourn.TableViewName, "type=" & 1))
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSRepart, dvFourn.TableViewName, "id<>0"))
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSRepart, dvCat.TableViewName, "id<>0"))
    End Sub
#End Region

End Class
