' A user control for picking a model: the user narrows a model list by supplier, category,
' subcategory and criterion, then picks a model and a range. It then raises events to start
' entering a line or to create a model. The data comes from DSModBonFilter, filled from the
' database or, on a distant workstation, read from an encrypted XML file. Each selection change
' rebuilds DataView row filters along one chain: supplier goes to ChangeFourn then FillModel,
' category to FillSCat then FillModel, subcategory or criterion to FillModel, and model to
' FillGamme. The shared initializing flag mutes these handlers while the code sets combos itself,
' and Initialize must run before the control is used.
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slCommun

Public Class ucModelFilter2
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shared path, used both to read the cached filter data on a distant workstation and to write
    ''' it in SaveXML.
    ''' </summary>
    Public Shared prodBonFilterFileName As String = Application.StartupPath + "\Data\DBProdBonFilter.xml"
    Dim tr As CBaseTrace = CBaseTrace.GetTracePtr

    Public Event StartEnterModel As EventHandler(Of StartEnterModelEventArgs)
    Public Event CreateModel As EventHandler(Of CreateModelEventArgs)
    Public Event ModelChanged As EventHandler

    ''' <summary>
    ''' Stays True until Initialize finishes. Every combo handler does nothing while it is True, so
    ''' code that sets SelectedValue or RowFilter does not start the FillSCat/FillModel/FillGamme
    ''' chain halfway through.
    ''' </summary>
    Private initializing As Boolean = True

    Private _simpleModelSelection As Boolean = False
    ''' <summary>
    ''' Setting True hides the range, colour and start controls and blocks model creation. It also
    ''' puts the supplier panel back, because IdDefaultFourn becomes -1. Setting False only stores
    ''' the flag and leaves the hidden controls hidden.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Syvoza")> _
    <System.ComponentModel.Description("Sélection simple de modèle")> _
    Public Overridable Property SimpleModelSelection() As Boolean
        Get
            Return _simpleModelSelection
        End Get
        Set(ByVal Value As Boolean)
            _simpleModelSelection = Value
            If _simpleModelSelection Then
                AllowNewModel = False
                IdDefaultFourn = -1
                lblGamme.Visible = False
                cbGamme.Visible = False
                chkSelectCoul.Visible = False
                btStartLine.Visible = False
                ' The model panel takes over the width freed by the hidden start button.
                panMod.Width += btStartLine.Width
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Syvoza")> _
    <System.ComponentModel.Description("Titre")> _
    Public Overridable Property Title() As String
        Get
            Return gbSelect.Text
        End Get
        Set(ByVal Value As String)
            gbSelect.Text = Value
        End Set
    End Property

    Private _allowNewModel As Boolean
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property AllowNewModel() As Boolean
        Get
            Return _allowNewModel
        End Get
        Set(ByVal Value As Boolean)
            ' Both creation rights are required; if either is missing, the stored value is False
            ' whatever the caller passed.
            If Not slBase.defs.gAccessRights.HasAccess(UserAccess.uaCreationModelesBon) OrElse _
                    Not slBase.defs.gAccessRights.HasAccess(UserAccess.uaCreationCategorie) Then
                Value = False
            End If
            _allowNewModel = Value
            ' LimitToList False lets the user type a name that is not in the list; btNewModel then
            ' hands that text to CreateMod.
            If _allowNewModel Then
                btNewModel.Visible = True
                cbMod.LimitToList = False
            Else
                btNewModel.Visible = False
                cbMod.LimitToList = True
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property CurrentModelDesc() As String
        Get
            ' Returns the first line of the text built by FillGamme (supplier, model, category,
            ' subcategory), without the criteria that follow the CRLF.
            Return cTools.SubstringBefore(Me.lblSelection.Text, vbCrLf)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property CurrentModel() As Integer
        Get
            Return cbMod.SelectedValue
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property IsMonoArt() As Boolean
        Get
            ' Relies on idCurrentCat, which FillGamme sets from the selected model row and resets
            ' to -1 when no model is selected.
            Return defs.gCategMonoArtMgr.IsCatMonoArt(idCurrentCat)
        End Get
    End Property

    ''' <summary>
    ''' -1 means the user picks the supplier in cbFourn; any other value fixes the supplier and
    ''' hides the supplier panel.
    ''' </summary>
    Private _idDefaultFourn As Integer = -1
    Private Property IdDefaultFourn() As Integer
        Get
            Return _idDefaultFourn
        End Get
        Set(ByVal Value As Integer)
            _idDefaultFourn = Value
            ' The panels sit side by side. When the supplier panel is hidden, the filter panel
            ' moves into its place and the model panel stretches to 15 pixels short of
            ' btStartLine.
            If _idDefaultFourn = -1 Then
                Me.panFourn.Visible = True
                Me.panFourn.Enabled = True
                Me.panFilter.Left = Me.panFourn.Left + Me.panFourn.Width
                Me.panMod.Left = Me.panFilter.Left + Me.panFilter.Width
            Else
                Me.panFourn.Visible = False
                Me.panFourn.Enabled = False
                Me.panFilter.Left = Me.panFourn.Left
                Me.panMod.Left = Me.panFilter.Left + Me.panFilter.Width
                Me.panMod.Width = Me.btStartLine.Left - Me.panMod.Left - 15
            End If
        End Set
    End Property

    Private ReadOnly Property ShowFourn() As Boolean
        Get
            Return IdDefaultFourn = -1
        End Get
    End Property

    ''' <summary>
    ''' Category of the model FillGamme last displayed, -1 when none.
    ''' </summary>
    Private idCurrentCat As Integer = -1

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    'cette fonction est en "public" uniquement pour permettre aux scripts de test d'appeler la sauvegarde des données depuis "ModelDBMgr"
    Public Sub SaveXML()
        ' Switches IdDefaultFourn to -1 for the fill, so DSModBonFilter_BeforeFill adds no
        ' supplier restriction and the file holds every supplier's visible data. The supplier
        ' value and the flag are put back afterwards.
        Dim idF As Integer
        Dim wasInitializing As Boolean = initializing

        tr.TraceFunctionEntry(False)

        idF = Me.IdDefaultFourn
        ' Keeps combo handlers from reacting to the data reload.
        initializing = True
        tr.TraceTime("Debut remplissage modèles")
        Me.IdDefaultFourn = -1
        DSModBonFilter.Fill()
        tr.TraceTime("Fin remplissage, Debut sauvegarde")
        Utils.WriteCryptedXML(Me.DSModBonFilter, prodBonFilterFileName)
        tr.TraceTime("Fin Sauvegarde")
        Me.IdDefaultFourn = idF
        initializing = wasInitializing
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' idF is -1 for free supplier choice, or the fixed supplier id. The control is reset to edit
    ''' mode with lblSelection hidden, so ReadOnlyMode must be called after this.
    ''' </summary>
    Public Sub Initialize(ByVal idF As Integer)
        Dim idFourn As Integer
        Dim newRow As C1.Data.C1DataRow

        initializing = True
        Me.IdDefaultFourn = idF
        idFourn = idF
        lblSelection.Visible = False
        C1Sizer1.Visible = True
        ' A distant workstation loads the cached XML, or creates it through SaveXML when missing.
        ' Because the file holds all suppliers, the views are filtered here to a fixed supplier,
        ' and model creation is turned off.
        If slBase.defs.MyPoste.IsDistant Then
            If System.IO.File.Exists(prodBonFilterFileName) Then
                Utils.ReadCryptedXML(DSModBonFilter, prodBonFilterFileName)
            Else
                Me.SaveXML()
            End If
            If Not ShowFourn Then
                dvModCrit.RowFilter = "idFourn=" + CStr(IdDefaultFourn)
                dvGam.RowFilter = "idFourn=" + CStr(IdDefaultFourn)
                dvCat.RowFilter = "idFourn=" + CStr(IdDefaultFourn)
                dvSCat.RowFilter = "idFourn=" + CStr(IdDefaultFourn)
                dvCrit.RowFilter = "idFourn=" + CStr(IdDefaultFourn)
            End If
            AllowNewModel = False
        Else
            ' On other workstations, BeforeFill already restricts the loaded rows to the fixed
            ' supplier when there is one.
            DSModBonFilter.Fill()
        End If

        If ShowFourn Then
            DSFourn.Fill()
            Me.cbFourn.DisplayMember = "raison_sociale"
            Me.cbFourn.ValueMember = "id"
            Me.cbFourn.DataSource = Me.dvFourn
            Me.cbFourn.RefreshCols()
            ' Selecting the first supplier gives idFourn a real id to stamp on the blank rows
            ' below, before the selection is cleared at the end.
            Me.cbFourn.SelectedIndex = 0
            idFourn = CInt(cbFourn.SelectedValue)
        End If


        ' Blank entries (id 0, name " ") are added to category, subcategory and criterion.
        ' FillModel reads a value of 0 as "no restriction", and ChangeFourn and FillSCat find
        ' these rows again with Find(" ").
        newRow = Me.dvCat.AddNew
        newRow("idCat") = 0
        newRow("nomCat") = " "
        newRow("idFourn") = idFourn
        newRow("visible") = 1
        newRow.EndEdit()

        newRow = Me.dvSCat.AddNew
        newRow("idSCat") = 0
        newRow("nomSCat") = " "
        newRow("idFourn") = idFourn
        newRow("visible") = 1
        newRow("idCat") = 0
        newRow.EndEdit()

        newRow = Me.dvCrit.AddNew
        newRow("idCrit") = 0
        newRow("nomCrit") = " "
        newRow("idFourn") = idFourn
        newRow("visible") = 1
        newRow.EndEdit()

        ' Filters are applied after the blank rows exist, with the same idFourn, so those rows
        ' stay visible.
        If ShowFourn Then
            dvModCrit.RowFilter = "idFourn=" + CStr(idFourn)
            dvGam.RowFilter = "idFourn=" + CStr(idFourn)
            dvCat.RowFilter = "idFourn=" + CStr(idFourn)
            dvSCat.RowFilter = "idFourn=" + CStr(idFourn)
            dvCrit.RowFilter = "idFourn=" + CStr(idFourn)
        End If

        cbCat.DisplayMember = "nomCat"
        cbCat.ValueMember = "idCat"
        cbCat.DataSource = dvCat

        cbSCat.DisplayMember = "nomSCat"
        cbSCat.ValueMember = "idSCat"
        cbSCat.DataSource = dvSCat
        ' The subcategory starts blank and disabled; FillSCat enables it once a category is
        ' chosen.
        cbSCat.SelectedValue = 0
        cbSCat.Enabled = False

        cbMod.DisplayMember = "nom"
        cbMod.ValueMember = "id"
        cbMod.DataSource = dvModCrit
        cbMod.ExtendRightColumn = True
        Dim i As Integer
        ' Only the "nom" column is shown in the model drop-down.
        For i = 0 To cbMod.Columns.Count - 1
            If Not cbMod.Columns(i).DataField = "nom" Then
                cbMod.Splits(0).DisplayColumns(i).Visible = False
            End If
        Next

        cbGamme.DisplayMember = "nomGam"
        cbGamme.ValueMember = "idGam"
        cbGamme.DataSource = dvGam

        cbCrit.DisplayMember = "nomCrit"
        cbCrit.ValueMember = "idCrit"
        cbCrit.DataSource = dvCrit

        ' The flag is cleared first, so clearing the supplier selection goes through
        ' cbFourn_SelectedValueChanged like a user change.
        initializing = False
        If ShowFourn Then
            cbFourn.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Saves the filter choices, reloads everything through Initialize, then restores them.
    ''' Restoring fires the normal handlers: setting cbCat runs FillSCat and FillModel, which select
    ''' the first model. idMod is therefore set last so it is not overwritten.
    ''' </summary>
    Public Sub RefreshModel(ByVal idMod As Integer)
        Dim idCat As Integer
        Dim idSCat As Integer
        Dim idCrit As Integer

        idCat = cbCat.SelectedValue
        idSCat = cbSCat.SelectedValue
        idCrit = cbCrit.SelectedValue

        Me.Initialize(Me.IdDefaultFourn)

        cbCat.SelectedValue = idCat
        cbSCat.SelectedValue = idSCat
        cbCrit.SelectedValue = idCrit
        cbMod.SelectedValue = idMod

        ' Matches what FillSCat does: a subcategory can only be picked under a real category.
        If idCat <> 0 Then
            cbSCat.Enabled = True
        End If

        Me.FillGamme()
    End Sub

    Public Sub FocusModel()
        If cbFourn.Visible Then
            Me.cbFourn.Select()
        Else
            Me.cbMod.Select()
        End If
    End Sub

    ''' <summary>
    ''' A supplier value of 0 is not a real supplier, since DSFourn_BeforeFill excludes id 0. In
    ''' that case the category and criterion filters are reset and locked, and new models are
    ''' blocked.
    ''' </summary>
    Private Sub ChangeFourn()
        Dim idFourn As Integer
        Dim idx As Integer
        Dim newRow As C1.Data.C1DataRow

        idFourn = Me.cbFourn.SelectedValue
        initializing = True
        If idFourn = 0 Then
            btNewModel.Enabled = False
            cbCat.Enabled = False
            cbCrit.Enabled = False
            cbCat.SelectedIndex = 0
            cbCrit.SelectedIndex = 0
        Else
            btNewModel.Enabled = True
            ' The blank rows are re-stamped with the new supplier before the filters change;
            ' otherwise the idFourn filter would hide them and the combos would lose their 0
            ' entry.
            idx = Me.dvCat.Find(" ")
            newRow = Me.dvCat(idx)
            newRow("idFourn") = idFourn
            newRow.EndEdit()
            idx = Me.dvSCat.Find(" ")
            newRow = Me.dvSCat(idx)
            newRow("idFourn") = idFourn
            newRow.EndEdit()
            idx = Me.dvCrit.Find(" ")
            newRow = Me.dvCrit(idx)
            newRow("idFourn") = idFourn
            newRow.EndEdit()
            ' dvModCrit is not filtered here; cbFourn_SelectedValueChanged calls FillModel right
            ' after, and FillModel builds that filter.
            dvGam.RowFilter = "idFourn=" + CStr(idFourn)
            dvCat.RowFilter = "idFourn=" + CStr(idFourn)
            dvSCat.RowFilter = "idFourn=" + CStr(idFourn)
            dvCrit.RowFilter = "idFourn=" + CStr(idFourn)
            cbCat.Enabled = True
            cbCrit.Enabled = True
            cbCat.SelectedValue = 0
            cbCrit.SelectedValue = 0
        End If
        initializing = False
    End Sub

    ''' <summary>
    ''' Builds the model filter from the current choices, selects the first match and refreshes the
    ''' ranges. Example: supplier 5, category 3, subcategory 0, criterion 7 gives "idFourn=5 and
    ''' idCat=3 and" plus a search for ";7;" inside crit, so criterion ids match whole between
    ''' semicolons. A non-zero subcategory replaces the category condition.
    ''' </summary>
    Public Sub FillModel()
        Dim idFourn As Integer
        Dim filter As String

        If ShowFourn Then
            idFourn = cbFourn.SelectedValue
        Else
            idFourn = IdDefaultFourn
        End If
        ' With no supplier, the filter is cleared and models from every supplier are listed.
        If idFourn = 0 Then
            initializing = True
            dvModCrit.RowFilter = ""
            initializing = False
            cbMod.SelectedIndex = 0
            ' Resyncs the text to the row at the view position, so cbMod_TextChanged sees a listed
            ' name and does not clear the description.
            cbMod.Text = dvModCrit(dvModCrit.Position)("nom")
            btStartLine.Enabled = True
        Else
            filter = "idFourn=" + CStr(idFourn)
            If CInt(cbSCat.SelectedValue) <> 0 Then
                filter += " and idSCat=" + CStr(CInt(cbSCat.SelectedValue))
            ElseIf CInt(cbCat.SelectedValue) <> 0 Then
                filter += " and idCat=" + CStr(CInt(cbCat.SelectedValue))
            End If
            ' The flag hides from the cbMod handlers the moment when the list refreshes under the
            ' new filter.
            initializing = True
            If CInt(cbCrit.SelectedValue) <> 0 Then
                filter += " and " + cTools.PrepareDataviewLikeSearch("crit", cTools.SearchMode.smContains, ";" + CStr(CInt(cbCrit.SelectedValue)) + ";")
            End If
            dvModCrit.RowFilter = filter
            initializing = False
            ' No match leaves nothing to start a line with.
            If dvModCrit.Count = 0 Then
                btStartLine.Enabled = False
            Else
                cbMod.SelectedIndex = 0
                cbMod.Text = dvModCrit(dvModCrit.Position)("nom")
                btStartLine.Enabled = True
            End If
            ' Called directly because the selected model's value may be unchanged, in which case
            ' cbMod_SelectedValueChanged would not fire.
            FillGamme()
        End If
    End Sub

    ''' <summary>
    ''' Filters ranges to the selected model and writes its descriptions, taking the model row at
    ''' dvModCrit's current position. lblSelection holds one line of supplier (when shown), model,
    ''' category and subcategory, then the criteria text on the next line. CurrentModelDesc reads
    ''' only that first line.
    ''' </summary>
    Private Sub FillGamme()
        Dim row As C1.Data.C1DataRow
        Dim modCrit As String

        dvGam.RowFilter = "idMod=" + CStr(CInt(cbMod.SelectedValue))
        ' Model ids of 0 or less, including an empty selection converted to 0, clear every
        ' description and block starting a line.
        If CInt(cbMod.SelectedValue) <= 0 Then
            lblModDesc.Text = ""
            lblSelection.Text = ""
            idCurrentCat = -1
            btStartLine.Enabled = False
        Else
            'Affichage de la description du modèle sélectionné
            modCrit = Utils.GetModCrit(cbMod.SelectedValue)
            row = dvModCrit(dvModCrit.Position)
            If ShowFourn Then
                lblSelection.Text = [String].Format("{0} {1} {2} {3} {4} {5}", _
                    row("nomFourn"), Me.cbMod.Text, row("nomCat"), row("nomSCat"), vbCrLf, modCrit)
            Else
                lblSelection.Text = [String].Format("{0} {1} {2} {3} {4}", _
                Me.cbMod.Text, row("nomCat"), row("nomSCat"), vbCrLf, modCrit)
            End If
            lblComment.Text = CStr(row("observations"))
            ToolTip1.SetToolTip(lblComment, CStr(row("observations")))
            ' When the supplier can be chosen but none is, models from all suppliers are listed,
            ' so the supplier name is added to the description. Both format strings take the CRLF
            ' as {0}, then category, subcategory and criteria.
            If ShowFourn AndAlso CInt(cbFourn.SelectedValue) = 0 Then
                lblModDesc.Text = [String].Format(My.Resources.Resources.LblFourn40Cat10SCat20Crit3, _
                    vbCrLf, row("nomCat"), row("nomSCat"), modCrit, row("nomFourn"), row("observations"))
            Else
                lblModDesc.Text = [String].Format(My.Resources.Resources.LblCat10SCat20Crit3, _
                    vbCrLf, row("nomCat"), row("nomSCat"), modCrit, row("observations"))
            End If
            ToolTip1.SetToolTip(lblModDesc, CStr(row("observations")))

            ' Read by IsMonoArt.
            idCurrentCat = row("idCat")
            btStartLine.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on category change: repositions the blank subcategory row under the new category,
    ''' filters subcategories, then refreshes the models.
    ''' </summary>
    Private Sub FillSCat()
        Dim idSCat As Integer
        Dim idCat As Integer
        Dim filter As String
        Dim idx As Integer
        Dim idFourn As Integer
        Dim newRow As C1.Data.C1DataRow

        initializing = True
        If ShowFourn Then
            idFourn = Me.cbFourn.SelectedValue
        Else
            idFourn = IdDefaultFourn
        End If
        filter = "idFourn=" + CStr(idFourn)
        idCat = cbCat.SelectedValue
        ' A blank category resets and locks the subcategory; the subcategory filter is left as it
        ' was.
        If idCat = 0 Then
            cbSCat.SelectedValue = 0
            cbSCat.Enabled = False
        Else
            ' The filter is cleared first so Find(" ") can reach the blank row even if the
            ' previous idCat filter hid it.
            dvSCat.RowFilter = ""
            idx = Me.dvSCat.Find(" ")
            newRow = Me.dvSCat(idx)
            newRow("idCat") = idCat
            newRow.EndEdit()
            filter += " and idCat=" + CStr(idCat)
            dvSCat.RowFilter = filter
            cbSCat.SelectedValue = 0
            cbSCat.Enabled = True
        End If
        initializing = False
        Me.FillModel()
    End Sub

    Private Sub StartLineBon()
        'Démarre le processus d'entrée d'un modèle avec gestion/filtrage/selection des couleurs & de la gamme
        'Les modes différent selon le contexte :
        '- avec sélection du fournisseur : cas ou on a à choisir le modèle tout en respectant une logique fournisseur imposée par le modèle
        '   (cas des articles produits, pour lesquels le fourn correspond au fabricant)
        '- avec sélection du fournisseur désactivée : cas ou la sélection du fournisseur est indépendante de la sélection du modèle
        '   (cas des articles revendus, pour lesquels le fournisseur est choisi d'apres les informations de stock ou les conditions commerciales)
        If ShowFourn Then
            ' Handlers receive the supplier, model and range ids and the colour-selection flag.
            RaiseEvent StartEnterModel(Me, New StartEnterModelEventArgs(cbFourn.SelectedValue, cbMod.SelectedValue, cbGamme.SelectedValue, chkSelectCoul.Checked))
        Else
            RaiseEvent StartEnterModel(Me, New StartEnterModelEventArgs(IdDefaultFourn, cbMod.SelectedValue, cbGamme.SelectedValue, chkSelectCoul.Checked))
        End If
    End Sub

    Public Sub ReadOnlyMode(ByVal isROMode As Boolean)
        'Permet de passer le module en mode lecture seule. Dans ce cas c'est le label lblSelect comportant le descriptif du modele qui est affiché obligatoirement
        If isROMode Then
            ' Initialize switches back to edit mode, so this must be called after it.
            lblSelection.Visible = True
            C1Sizer1.Visible = False
        Else
            lblSelection.Visible = False
            C1Sizer1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' When the typed text differs from the current row's name, or no row is current, the text is
    ''' sent as the new model name. Typing an existing name sends "" instead, so the handler can
    ''' tell that no new name was given.
    ''' </summary>
    Private Sub CreateMod(ByVal idCat As Integer, ByVal idSCat As Integer, ByVal nomMod As String)
        If dvModCrit.Position < 0 OrElse nomMod <> CStr(dvModCrit(dvModCrit.Position)("nom")) Then
            RaiseEvent CreateModel(Me, New CreateModelEventArgs(idCat, idSCat, nomMod))
        Else
            RaiseEvent CreateModel(Me, New CreateModelEventArgs(idCat, idSCat, ""))
        End If
    End Sub

    ''' <summary>
    ''' With initializing False, setting cbFourn runs ChangeFourn and FillModel, which select the
    ''' first model; idMod is set afterwards so it wins.
    ''' </summary>
    Public Sub SelectModel(ByVal idFourn As Integer, ByVal idMod As Integer, ByVal idGam As Integer)
        If ShowFourn Then
            cbFourn.SelectedValue = idFourn
        End If
        cbMod.SelectedValue = idMod
        cbGamme.SelectedValue = idGam
    End Sub

    Private Sub btStartLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btStartLine.Click
        StartLineBon()
    End Sub

    Private Sub btNewModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewModel.Click
        CreateMod(cbCat.SelectedValue, cbSCat.SelectedValue, cbMod.Text)
    End Sub

    Private Sub cbFourn_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFourn.SelectedValueChanged
        If Not initializing Then
            ChangeFourn()
            FillModel()
        End If
    End Sub

    Private Sub dvModCrit_PositionChanged(ByVal sender As System.Object, ByVal e As C1.Data.PositionChangeEventArgs) Handles dvModCrit.PositionChanged

    End Sub

    Private Sub cbCat_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCat.SelectedValueChanged
        If Not initializing Then
            FillSCat()
        End If
    End Sub

    Private Sub cbSCat_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSCat.SelectedValueChanged
        If Not initializing Then
            FillModel()
        End If
    End Sub

    Private Sub cbCrit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCrit.SelectedIndexChanged
        If Not initializing Then
            FillModel()
        End If
    End Sub

    Private Sub cbMod_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMod.SelectedValueChanged
        If Not initializing Then
            FillGamme()
            RaiseEvent ModelChanged(Me, New EventArgs)
        End If
    End Sub

    Private Sub cbMod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMod.TextChanged
        If Not initializing Then
            ' Text that does not match the current row is free text, a possible new model name.
            ' Ranges are emptied through the impossible filter idMod=-1, and starting is blocked
            ' until a listed model is picked.
            If dvModCrit.Position < 0 OrElse cbMod.Text <> CStr(dvModCrit(dvModCrit.Position)("nom")) Then
                dvGam.RowFilter = "idMod=-1"
                lblModDesc.Text = ""
                lblSelection.Text = ""
                btStartLine.Enabled = False
            End If
        End If
    End Sub

    Private Sub cbMod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbMod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is swallowed here, so pressing it in the model combo has no further effect.
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts: F3 starts a line and F2 creates a model, only when the matching button
    ''' is visible and enabled.
    ''' </summary>
    Public Sub HandleKeys(ByVal key As Keys)
        If key = Keys.F3 Then
            If btStartLine.Visible AndAlso btStartLine.Enabled AndAlso cbMod.SelectedValue IsNot Nothing Then
                StartLineBon()
            End If
        ElseIf key = Keys.F2 Then
            If btNewModel.Visible AndAlso btNewModel.Enabled Then
                CreateMod(cbCat.SelectedValue, cbSCat.SelectedValue, cbMod.Text)
            End If
        End If
    End Sub

    Public Function CanCancel() As Boolean
        'Les combos ont tendance à perdre le focus lorsqu'elles sont ouvertes et que l'on effectue une recherche ou que 
        'l'on sélectionne une valeur via F3. Ceci fait sortir la LineBon avant qu'elle puisse valider la saisie
        If Me.cbMod.DroppedDown Then
            Me.cbMod.DroppedDown = False
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' With free supplier choice, only visible models and ranges of every supplier are loaded. With
    ''' a fixed supplier, models, ranges, categories, subcategories and criteria are limited to that
    ''' supplier at load time. SaveXML sets IdDefaultFourn to -1 to get the full set.
    ''' </summary>
    Private Sub DSModBonFilter_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSModBonFilter.BeforeFill
        If ShowFourn Then
            e.Filter.Add(New C1.Data.FilterCondition(DSModBonFilter, dvModCrit.TableViewName, "visible=1"))
            e.Filter.Add(New C1.Data.FilterCondition(DSModBonFilter, dvGam.TableViewName, "visible=1"))
        Else
            e.Filter.Add(New C1.Data.FilterCondition(DSModBonFilter, dvModCrit.TableViewName, "visible=1 and idFourn=" & IdDefaultFourn))
            e.Filter.Add(New C1.Data.FilterCondition(DSModBonFilter, dvGam.TableViewName, "visible=1 and idFourn=" & IdDefaultFourn))
            e.Filter.Add(New C1.Data.FilterCondition(DSModBonFilter, dvCat.TableViewName, "idFourn=" & IdDefaultFourn))
            e.Filter.Add(New C1.Data.FilterCondition(DSModBonFilter, dvSCat.TableViewName, "idFourn=" & IdDefaultFourn))
            e.Filter.Add(New C1.Data.FilterCondition(DSModBonFilter, dvCrit.TableViewName, "idFourn=" & IdDefaultFourn))
        End If
    End Sub

    Private Sub DSFourn_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSFourn.BeforeFill
        ' Only suppliers whose type is 1 are loaded, and id 0 is excluded, which keeps 0 free to
        ' mean "no supplier" in ChangeFourn and FillModel.
        e.Filter.Add(New C1.Data.FilterCondition(DSFourn, dvFourn.TableViewName, String.Format("type={0} and id <> 0", 1)))
    End Sub
End Class
