' Product filter control: a cascade of combo boxes (supplier, category, sub-category, criterion
' and model) bound to views of the DSModFilter dataset, whose selections are exposed through
' overridden base properties. Init loads the dataset either from the database or, on a remote
' post, from an encrypted XML copy written by SaveXML. It then adds a blank row with id 0 to each
' view, so every combo has an empty choice before binding. Selection changes flow through FillSCat
' and FillModel, which rebuild the model view's RowFilter and raise FilterChanged. The
' initializing and skipFillModel flags block FillModel while combos are being bound or reset, so
' filtering only works once Init has finished.
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid

Imports System.IO

Imports Syvoza.slBase

Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports Syvoza.slCommun
Imports System.ComponentModel
Partial Public Class ucProdFilter
    Inherits ucBaseProdFilter


    '======================================================================================================
    ' Description 	
    '   Déclaration des variables et fonctions internes
    '	
    ' Paramètres en entrée
    '		
    ' Retourne 	
    '	
    '======================================================================================================
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr
    ''' <summary>
    ''' Stays True until Init has bound every combo; FillModel exits while it is set, so
    ''' SelectedValueChanged events raised during binding do not filter the models.
    ''' </summary>
    Private initializing As Boolean = True
    ''' <summary>
    ''' Encrypted XML copy of the whole model dataset, read instead of the database on a remote
    ''' post; it sits in the Data folder beside the executable.
    ''' </summary>
    Private prodFilterFileName As String = Application.StartupPath & "\Data\DBProdFilter.xml"

    '======================================================================================================
    ' Description 	
    '   Propriétés pour accéder aux données sélectionnées sur le controle de filtre
    '	
    '======================================================================================================

#Region " --- Collecte du matériel --- "

	Protected Overrides ReadOnly Property ModText() As String
		Get
			Return Trim(cbMod.Text)
		End Get
	End Property

	Protected Overrides ReadOnly Property FournText() As String
		Get
			Return Trim(cbFourn.Text)
		End Get
	End Property


	Protected Overrides ReadOnly Property CatText() As String
		Get
			Return Trim(cbCat.Text)
		End Get
	End Property

	Protected Overrides ReadOnly Property SCatText() As String
		Get
			Return Trim(cbSCat.Text)
		End Get
	End Property

	Protected Overrides ReadOnly Property CritText() As String
		Get
			' Index 0 or no selection means no single criterion is chosen in the combo, so the
			' text box that SelectCrit fills with the multi-criteria list is returned instead.
			If cbCrit.SelectedIndex > 0 Then
				Return Trim(cbCrit.Text)
			Else
				Return Trim(tbCrit.Text)
			End If
		End Get
	End Property

	''' <summary>
	''' SelectedValue is converted to Integer; the blank row added by Init has id 0, which FillModel
	''' reads as no supplier filter.
	''' </summary>
	Public Overrides Property idFourn() As Integer
		Get
			Return cbFourn.SelectedValue
		End Get
		Set(ByVal Value As Integer)
			cbFourn.SelectedValue = Value
		End Set
	End Property

	''' <summary>
	''' A value of 0 (the blank row) makes FillModel fall back from sub-category to category, and
	''' from category to no category condition.
	''' </summary>
	Protected Overrides Property idCat() As Integer
		Get
			Return cbCat.SelectedValue
		End Get
		Set(ByVal Value As Integer)
			cbCat.SelectedValue = Value
		End Set
	End Property

	Protected Overrides Property idSCat() As Integer
		Get
			Return cbSCat.SelectedValue
		End Get
		Set(ByVal Value As Integer)
			cbSCat.SelectedValue = Value
		End Set
	End Property

	Protected Overrides Property idMod() As Integer
		Get
			Return cbMod.SelectedValue
		End Get
		Set(ByVal Value As Integer)
			cbMod.SelectedValue = Value
		End Set
	End Property

	Protected Overrides Property idCrit() As Integer
		Get
			Return cbCrit.SelectedValue
		End Get
		Set(ByVal Value As Integer)
			cbCrit.SelectedValue = Value
		End Set
	End Property

#End Region

    '--------------------------------------------------------------------------------------
    ' Description 	
    '   Constructeurs
    '--------------------------------------------------------------------------------------

    Public Sub New()
        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' The design-time warning label is hidden once the control is built at run time.
        lblDesignWarning.Visible = False

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()

    End Sub

    Public Sub New(ByVal baseCtrl As ucBaseProdFilter)
        tr.TraceTimer = True
        tr.TraceFunctionEntry(False)
        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()


        InitControls(baseCtrl)

        ' When Utils.CanShowFourn is False, the supplier label and combo are hidden, but the combo
        ' is still bound in Init and idFourn still reads it.
        If Not slCommun.Utils.CanShowFourn Then
            lblFourn.Visible = False
            cbFourn.Visible = False
        End If

        tr.TraceFunctionExit()

    End Sub

    '--------------------------------------------------------------------------------------
    ' Description 	
    '   Initialisation controle de filtrage
    '   ajout items bidons dans les datafilters
    '   remplissage des combos
    '--------------------------------------------------------------------------------------
    Public Overrides Sub Init(ByVal showOnlyVisibleModels As Boolean)
        tr.TraceFunctionEntry(False)


        MyBase.Init(showOnlyVisibleModels)
        ' Set again after the base Init, so the bindings below cannot trigger FillModel before
        ' every view holds its blank row.
        initializing = True


        ' A remote post reads the encrypted XML file; when that file is missing, SaveXML fills the
        ' dataset from the database and writes the file, so the dataset is loaded in both cases.
        If slBase.defs.MyPoste.IsDistant Then
            tr.TraceTime("Debut de lecture disque")

            If Not InitXML() Then
                SaveXML()
            End If

        Else
            tr.TraceTime("Debut de lecture base")
            DSModFilter.Fill()
        End If

        tr.TraceTime("Fin de lecture des données")

        tr.TraceMsg("Add Categ", TraceLevel.Verbose)
        ' The category, sub-category, criterion and supplier views each get a blank row with id 0
        ' and name " ", used as the empty choice of its combo; BeforeFill keeps id 0 out of the
        ' database load for these tables.
        Dim newRow As C1.Data.C1DataRow = dvCat.AddNew()
        newRow("id") = 0
        newRow("nom") = " "
        newRow("idTva") = 1
        newRow.EndEdit()

        tr.TraceMsg("Add Sous Categ", TraceLevel.Verbose)
        newRow = dvSCat.AddNew()
        newRow("id") = 0
        newRow("nom") = " "
        ' idCat 0 is only a starting value; FillSCat rewrites it to the chosen category so this
        ' row passes the sub-category filter.
        newRow("idCat") = 0
        newRow.EndEdit()

        tr.TraceMsg("Add Crit", TraceLevel.Verbose)
        newRow = dvCrit.AddNew()
        newRow("id") = 0
        newRow("nom") = " "
        newRow.EndEdit()

        tr.TraceMsg("Add Fourn", TraceLevel.Verbose)
        newRow = dvFourn.AddNew()
        newRow("id") = 0
        newRow("raison_sociale") = " "
        ' Given the Fournisseur type, like the suppliers BeforeFill lets through.
        newRow("type") = DestType.Fournisseur
        newRow.EndEdit()

        tr.TraceMsg("Add crit", TraceLevel.Verbose)
        ' The blank model row is the one FillModel finds by its name and rewrites to match each
        ' new filter; visible True lets it pass the visibility conditions.
        newRow = dvModCrit.AddNew()
        newRow("id") = 0
        newRow("nom") = " "
        newRow("idSCat") = 0
        newRow("idFourn") = 0
        newRow("visible") = True
        newRow("idCat") = 0
        newRow("Crit") = ""
        newRow.EndEdit()


        tr.TraceTime("Fin ajout elements bidons")

        cbFourn.DisplayMember = "raison_sociale"
        cbFourn.ValueMember = "id"
        cbFourn.DataSource = dvFourn
        cbFourn.RefreshCols()
        tr.TraceTime("Fin remplissage combo fourn")

        cbCat.DisplayMember = "nom"
        cbCat.ValueMember = "id"
        cbCat.DataSource = dvCat
        cbCat.RefreshCols()
        tr.TraceTime("Fin remplissage combo cat")

        cbSCat.DisplayMember = "nom"
        cbSCat.ValueMember = "id"
        cbSCat.DataSource = dvSCat
        cbSCat.RefreshCols()

        ' No category is chosen yet, so the sub-category combo stays disabled on its blank row
        ' until FillSCat enables it.
        cbSCat.Enabled = False
        cbSCat.SelectedValue = 0

        tr.TraceTime("Fin Remplissage combo scat")


        cbMod.DisplayMember = "nom"
        cbMod.ValueMember = "id"
        cbMod.DataSource = dvModCrit
        tr.TraceTime("Fin remplissage combo mod")

        cbCrit.DisplayMember = "nom"
        cbCrit.ValueMember = "id"
        cbCrit.DataSource = dvCrit
        cbCrit.RefreshCols()
        tr.TraceTime("Fin Remplissage combo crit")


        initializing = False

        ' First model filtering pass, now that initializing is False.
        Me.FillModel()

        ' Without zero barcode support, a post-validation interval starting at 0 with the 0 bound
        ' excluded is added to the barcode box, so a value of 0 is refused.
        If Not supportZeroBarCode Then
            Me.tbCodeBarre.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {New C1.Win.C1Input.ValueInterval(CType(0, Long), Nothing, False, True)})
        End If

        tr.TraceFunctionExit()

    End Sub

#Region " Fichier XML des modèles "

    '--------------------------------------------------------------------------------------
    ' Description 	
    '   Sauvegarder le filtre au format XML
    '   sauvegarde de toute la base, tous les modeles
    '--------------------------------------------------------------------------------------
    Public Sub SaveXML()
        tr.TraceFunctionEntry(False)
        ' onlyVisibleMod is saved and forced to False so BeforeFill loads invisible models too and
        ' the file holds the whole base; InitXML reapplies the visibility filter when reading.
        Dim initOnlyVisibleMod As Boolean = onlyVisibleMod
        ' Blocks FillModel during the fill; the flag is not reset in this method, and Init clears
        ' it later.
        initializing = True
        Try
            onlyVisibleMod = False
            tr.TraceTime("Debut lecture base tous modèles")
            DSModFilter.Fill()
            tr.TraceTime("Fin lecture. Sauvegarde disque")
            slCommun.Utils.WriteCryptedXML(DSModFilter, prodFilterFileName)
            tr.TraceTime("Fin Sauvegarde disque")

        Catch ex As Exception
            ' When the failing load was this dataset's and a SQL request was recorded, the error
            ' is wrapped together with that request text; otherwise it is rethrown.
            If slBase.defs.LastC1DS.Equals("DSModFilter") AndAlso slBase.defs.LastC1SQLRequest.Length <> 0 Then
                Throw New SyvozaException("Erreur de synchro: DSModFilter" + vbCrLf + slBase.defs.LastC1SQLRequest, ex)
            Else
                Throw ex
            End If
        Finally
            ' Restored even on failure, so later fills use the caller's visibility setting again.
            onlyVisibleMod = initOnlyVisibleMod
            tr.TraceFunctionExit()
        End Try
    End Sub

    '--------------------------------------------------------------------------------------
    ' Description 	
    '   Initialisation du "filtre" dans le cas d'un poste distant
    '   On lit le fichier XML, puis on remplit le dataset returne False si ce n'etait pas possible
    '--------------------------------------------------------------------------------------
    Private Function InitXML() As Boolean
        If System.IO.File.Exists(prodFilterFileName) Then
            slCommun.Utils.ReadCryptedXML(DSModFilter, prodFilterFileName)
            ' Les données ont été conservées dans leur état d'origine, mais le filtre
            ' sur les modeles invisibles est réactive (ou désactivé) selon le besoin
            If onlyVisibleMod Then
                dvModCrit.RowFilter = "visible=1"
            End If
            Return True
        Else
            Return False
        End If
    End Function
#End Region


    '--------------------------------------------------------------------------------------
    ' Description 	
    '   Remplissage du combo des modèles en fonction du fournisseur,
    '	de la catégorie et sous catégorie sélectionnées	
    '--------------------------------------------------------------------------------------
    Private Sub FillModel()
        Dim sFilter As String
        Dim modele As String = Nothing
		Dim idEmpty As Integer
		Dim r As C1.Data.C1DataRow

        ' Skipped during Init and while FillSCat resets the sub-category, so one filter pass runs
        ' per user change.
        If initializing Or skipFillModel Then Exit Sub


        tr.TraceFunctionEntry(False)

        ' No row matched but text was typed: that text is kept and written back after the new
        ' RowFilter is set.
        If cbMod.SelectedIndex = -1 And ModText.Length <> 0 Then
            modele = cbMod.Text
        End If
		' The blank model row is found by its name " " and updated with the current supplier,
		' sub-category or category and criterion, so it passes the filter built below and stays
		' available as the empty choice.
		idEmpty = dvModCrit.Find(" ")
		r = dvModCrit.Item(idEmpty)

        If idFourn <> 0 Then
            sFilter = "idFourn=" & idFourn
            r.Item("idFourn") = idFourn
        Else
            ' With no supplier, rows with visible=2 are excluded; the blank row has visible True
            ' and passes.
            sFilter = "not(visible = 2)"
        End If

        ' Sub-category wins over category: with idSCat 4 and idCat 3, only "and idSCat=4" is
        ' appended.
        If idSCat <> 0 Then
            sFilter = sFilter & " and idSCat=" & idSCat
            r.Item("idSCat") = idSCat
        ElseIf idCat <> 0 Then
            sFilter = sFilter & " and idCat=" & idCat
            r.Item("idCat") = idCat
        End If

        ' The like pattern expects Crit to hold ids between ";" marks, so ";7;" matches id 7 but
        ' not 17 or 70; the blank row gets ";7;" to match. Example: supplier 5, category 3,
        ' criterion 7 gives "idFourn=5 and idCat=3 and Crit like " followed by PrepareStr of
        ' "*;7;*".
        If idCrit <> 0 Then
            r.Item("Crit") = ";" & idCrit & ";"
            sFilter = sFilter & " and Crit like " & PrepareStr("*;" & idCrit & ";*")
        End If

        r.EndEdit()

        ' Appended last; the blank row was set visible in Init and still passes.
        If onlyVisibleMod Then
            sFilter &= " and visible=1"
        End If

        dvModCrit.RowFilter = sFilter
        If Not modele Is Nothing Then
            cbMod.SelectedIndex = -1
            cbMod.Text = modele
        Else
            ' Without typed text, the first row of the newly filtered view is selected.
            cbMod.SelectedIndex = 0
        End If

        RaiseFilterChanged()

        tr.TraceFunctionExit()
    End Sub

    '--------------------------------------------------------------------------------------
    ' Description 	
    '   Remplissage du combo de sous categorie en fonction de la catégorie
    '--------------------------------------------------------------------------------------
    Private Sub FillSCat()
        tr.TraceFunctionEntry(False)

        ' Setting cbSCat below can raise its SelectedValueChanged, which calls FillModel; this
        ' flag blocks that call, and FillModel runs once at the end instead.
        skipFillModel = True

        ' Category 0 (the blank row) disables the sub-category combo; its RowFilter is left as it
        ' was.
        If cbCat.SelectedValue = 0 Then
            cbSCat.Enabled = False
        Else
            tr.TraceMsg("modif scat vide", TraceLevel.Verbose)
            ' The blank sub-category row takes the chosen category's id, so it passes the
            ' "idCat=N" filter and remains the empty choice.
            Dim idEmpty As Integer = dvSCat.Find(" ")
            Dim r As C1.Data.C1DataRow = dvSCat.Item(idEmpty)
            r.Item("idCat") = CInt(cbCat.SelectedValue)
            r.EndEdit()
            tr.TraceMsg("modif filtre", TraceLevel.Verbose)
            dvSCat.RowFilter = "idCat=" & CInt(cbCat.SelectedValue)
            cbSCat.Enabled = True
        End If
        ' Resets to the blank row, so a sub-category of the previous category is never kept.
        cbSCat.SelectedValue = 0

        skipFillModel = False

        FillModel()

        tr.TraceFunctionExit()
    End Sub

    '--------------------------------------------------------------------------------------
    ' Description 	
    '   Sélection d'un ou plusieurs critères par une fenetre popup dediée
    '   Accessible par le bouton [...] 
    '--------------------------------------------------------------------------------------
    Private Sub SelectCrit()
        ' critArray and critOr persist between openings and are passed into the dialog. OK with
        ' nothing checked reverts to the single criterion combo; OK with some checked shows their
        ' readable list in tbCrit, disables the model combo and stores the choices. Cancel changes
        ' nothing.
        Using selCrit As New frmMultiCrit
            selCrit.IsOr = critOr

            If selCrit.ShowDialog(Me.dvCrit, critArray) = DialogResult.OK Then
                If selCrit.CountChecked = 0 Then
                    tbCrit.Visible = False
                    cbCrit.Visible = True
                    cbCrit.SelectedIndex = 0
                    cbMod.Enabled = True
                    tbCrit.Text = ""
                    tt.SetToolTip(tbCrit, "")
                    critArray.Clear()
                Else
                    tbCrit.Visible = True
                    cbCrit.Visible = False
                    ' Index 0 in both branches, so CritText returns tbCrit's text while the list
                    ' is in use.
                    cbCrit.SelectedIndex = 0
                    ' A chosen model is cleared, since model selection is disabled while several
                    ' criteria are chosen.
                    If cbMod.SelectedValue <> 0 Then
                        cbMod.SelectedIndex = 0
                    End If
                    cbMod.Enabled = False
                    tbCrit.Text = selCrit.ReadableCritList
                    tt.SetToolTip(tbCrit, tbCrit.Text)
                    selCrit.FillCritList(critArray)
                    critOr = selCrit.IsOr
                End If
                RaiseFilterChanged()
            End If
        End Using
    End Sub

#Region " Reception des changements de selection "

    '--------------------------------------------------------------------------------------
    ' Description 	
    '   Reception des changements de selection pour remplir les combos en cascade
    '--------------------------------------------------------------------------------------
    Private Sub cbFourn_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFourn.SelectedValueChanged
        ' SelectedIndex -1 (no row selected) is ignored; every real change refilters the models.
        If cbFourn.SelectedIndex <> -1 Then
            FillModel()
        End If
    End Sub

    Private Sub cbCat_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCat.SelectedValueChanged
        If cbCat.SelectedIndex <> -1 Then
            ' A category change goes through FillSCat, which resets the sub-category and then
            ' calls FillModel.
            FillSCat()
        End If
    End Sub

    Private Sub cbSCat_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSCat.SelectedValueChanged
        If cbSCat.SelectedIndex <> -1 Then
            FillModel()
        End If
    End Sub

    Private Sub cbCrit_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCrit.SelectedValueChanged
        If cbCrit.SelectedIndex <> -1 Then
            FillModel()
        End If
    End Sub

    Private Sub cbMod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbMod.KeyDown
        ' Each key press in the model combo raises FilterChanged, so typed model text is reported
        ' without waiting for a selection.
        RaiseFilterChanged()
    End Sub


    Private Sub btMoreCrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMoreCrit.Click
        SelectCrit()
    End Sub

#End Region

#Region " Filtres sur dataset "

    '--------------------------------------------------------------------------------------
    ' Description 	
    '   Passage d'un filtre sur les lignes à remplir 
    '   Evènement BeforeFill de la table C1DataSet
    '--------------------------------------------------------------------------------------

    Private Sub DSModFilter_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSModFilter.BeforeFill
        ' Conditions applied to the database load, per table: models are limited to visible ones
        ' or, when invisible ones are wanted, to ids other than 0; suppliers, categories,
        ' sub-categories and criteria drop id 0, which Init uses for its blank rows.
        If onlyVisibleMod Then
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSModFilter, dvModCrit.TableViewName, "visible=1"))
        Else
            ' Remplissage avec des modèles non visibles
            e.Filter.Add(New C1.Data.FilterCondition(Me.DSModFilter, dvModCrit.TableViewName, "id<>0"))
        End If


        ' Filtre sur les fourn/magasins (type fourn, pas id=0)	
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSModFilter, dvFourn.TableViewName, "type=" & DestType.Fournisseur))
        ' Suppliers need both conditions: the Fournisseur type and a non-zero id.
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSModFilter, dvFourn.TableViewName, "id<>0"))

        ' Filtre pour eviter d'avoir la ligne bidon de la catégorie
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSModFilter, dvCat.TableViewName, "id<>0"))

        ' Filtre pour eviter d'avoir la ligne bidon de la sous catégorie
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSModFilter, dvSCat.TableViewName, "id<>0"))

        ' Filtre pour eviter d'avoir la ligne bidon du critere
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSModFilter, dvCrit.TableViewName, "id<>0"))

    End Sub

#End Region



End Class
