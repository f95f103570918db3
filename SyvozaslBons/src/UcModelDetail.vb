' User control that displays, creates or edits one product model through LINQ to SQL and saves it
' back. Init must run first: it picks the edit mode, builds the data context and lookup lists
' through InitData, and sets which fields can be edited. DisplayModel, CreateModel and
' RefreshCurrentModel then load a model into the fields. Choosing a category refilters the
' sub-category and grid lists and shows the single-article block for mono-article categories.
' ValidateData checks the fields, writes them to the model and submits, then saves new-model
' criteria, the forced article and the packaging controls, in that order. Price, margin, EAN and
' photo fields update each other through their change handlers.
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slBase

Public Class UcModelDetail
    ''' <summary>
    ''' Single data context shared by every query and save in this control; created once by InitData
    ''' and kept for the control's lifetime, so pending inserts and loaded entities stay tracked
    ''' between calls.
    ''' </summary>
    Private _db As dcModelDataContext
    ''' <summary>
    ''' Set by Init; Display locks the fields, Create keeps criteria locally until save, and Edit
    ''' warns when articles already use the model.
    ''' </summary>
    Private _editMode As ModelEditMode
    Private _currentModel As Model
    ''' <summary>
    ''' Extra record used when the IsLPS configuration is on; Nothing when the model has none yet,
    ''' in which case ValidateData may create it.
    ''' </summary>
    Private _currentPSModel As PS_Model
    Private _fourn As IQueryable
    ''' <summary>
    ''' Loaded once by InitData; the sub-category and grid combos are refiltered from these lists by
    ''' category id rather than requeried.
    ''' </summary>
    Private _cat As List(Of Categorie)
    Private _scat As List(Of SousCategorie)
    Private _grilles As List(Of CatGrille)
    Private _grillesL As List(Of CatGrille)
    ''' <summary>
    ''' Criteria chosen before a new model exists; ValidateData writes them as Mod_Crit rows once
    ''' the model has its id.
    ''' </summary>
    Private ReadOnly _modCritList As New List(Of Syvoza.slTools.ListItem)
    ''' <summary>
    ''' Kept so the previous bitmap can be disposed before another is loaded or the picture is
    ''' cleared.
    ''' </summary>
    Private _myImage As Bitmap
    ''' <summary>
    ''' True while InitData binds the combos, so the SelectedIndexChanged raised by binding does not
    ''' run ChangeCatSelection.
    ''' </summary>
    Private _initializing As Boolean = False
    ''' <summary>
    ''' Guards ComputeMarge and tbMarge_ValueChanged, so that setting one price field from the other
    ''' does not loop back.
    ''' </summary>
    Private _changingPrice As Boolean = False
    ''' <summary>
    ''' Copies of the IsLPS and IsToto configuration flags, set once by Init.
    ''' </summary>
    Private _lePetitSouk As Boolean = False
    Private _toto As Boolean = False

    Enum ModelEditMode
        Display = 0
        Create = 1
        Edit = 2
    End Enum

    ''' <summary>
    ''' One row per category-to-grid link, so a grid linked to two categories appears twice;
    ''' ChangeCatLinkedDataSources keeps only the rows whose IdCat matches the chosen category.
    ''' </summary>
    Class CatGrille
        Public Property IdCat() As Integer
        Public Property IdGri() As Integer
        Public Property NomGri() As String
    End Class

    ''' <summary>
    ''' Both properties read _currentModel directly, so a model must already be loaded by
    ''' DisplayModel or CreateModel.
    ''' </summary>
    Friend ReadOnly Property ModelId() As Integer
        Get
            Return _currentModel.id
        End Get
    End Property

    Friend ReadOnly Property ModelName() As String
        Get
            Return _currentModel.nom
        End Get
    End Property

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

    ''' <summary>
    '''  Initialisation du contrôle sous toutes ses formes
    ''' </summary>
    Public Sub Init(mode As ModelEditMode)
        ' Must be called before DisplayModel or CreateModel, since those use the data context
        ' created here; a second call keeps the existing context.
        _editMode = mode

        ' Liste Unité de vente
        With cbUniteVente
            ' The sales unit list binds on ID, so a model's unite value selects its entry
            ' directly.
            .DisplayMember = "Value"
            .ValueMember = "ID"
            .DataSource = slCommun.defs.listUnitesVente
        End With

        '' Initialisation données spécifiques au Petit-Souk
        If slConnect.defs.gDBConfigMgr.IsLPS Then
            gbPetitSouk.Visible = True
            _lePetitSouk = True
        End If

        If slConnect.defs.gDBConfigMgr.IsToto Then
            gbToto.Visible = True
            _toto = True
        End If

        ' Initialistion des datasources
        If _db Is Nothing Then
            InitData()
        End If

        ' Options
        If Not gGlobalOptions.UseLongueur Then
            ' With length grids off, the panel holding the second grid is hidden;
            ' EnableSubSelections and RefreshCatLinkedData also check this option.
            pnlLong.Visible = False
        End If

        '  Photos
        If slBase.defs.MyPoste.IsDistant Then
            ' Remote workstations cannot pick a photo file.
            tbPhotoFile.Enabled = False
            btFindImage.Visible = False
        End If

        ' Without free EAN codes, the field is restricted to a thirteen-digit mask.
        If Not gGlobalOptions.FreeEanCode Then tbEAN.EditMask = "#############"

        ' Display disables every input, Create keeps the defaults, and Edit enables the whole
        ' control only if the user has the model-modification right.
        Select Case _editMode
            Case ModelEditMode.Display
                cbFourn.Enabled = False
                cbCat.Enabled = False
                cbSCat.Enabled = False
                cbGrille.Enabled = False
                cbGrilleL.Enabled = False
                cbUniteVente.Enabled = False
                tbNom.Enabled = False
                tbObs.Enabled = False
                tbReference.Enabled = False
                tbPoids.Enabled = False
                tbVolume.Enabled = False
                tbPA.Enabled = False
                tbPV.Enabled = False
                tbPhotoFile.Enabled = False
                tbMarge.Enabled = False
                tbQttMat.Enabled = False
                tbConditionnementModel.Enabled = False
                chkDouble.Enabled = False
                btChangeModCrit.Visible = False
                btFindImage.Visible = False
                btRemoveImage.Visible = False
                tbEAN.Enabled = False
                chkAutoCreateArt.Visible = False
                UcConditionnementI.ReadOnlyMode = True
                UcConditionnementE.ReadOnlyMode = True
                gbPetitSouk.Enabled = False
            Case ModelEditMode.Create
            Case ModelEditMode.Edit
                Enabled = slBase.defs.gAccessRights.HasAccess(UserAccess.ModifModel)
        End Select

        UcConditionnementI.InitControl(_db, "I")
        UcConditionnementE.InitControl(_db, "E")

        lblChangeWarning.Visible = False

        ' Enter handling is also hooked on the parent, so Parent must already be set when Init
        ' runs.
        AddHandler Parent.KeyPress, AddressOf UcModelDetail_KeyPress
    End Sub


    ''' <summary>
    ''' Initialisation des listes déroulantes
    ''' </summary>
    Private Sub InitData()
        ' Held for the whole method, so that assigning cbCat.DataSource, which selects the first
        ' category, does not trigger ChangeCatSelection before the other lists exist.
        _initializing = True

        ' Id 0 records are left out of every list below; suppliers are further limited to type 1
        ' and reduced to id and name.
        _db = New dcModelDataContext(gDBConfigMgr.cxString)

        ' Construction des listes déroulantes
        _fourn = From f In _db.FournMag _
                 Where f.type = 1 And f.id <> 0 _
                 Order By f.raison_sociale _
                 Select New With {.id = f.id, .raison_sociale = f.raison_sociale}

        _cat = (From c In _db.Categorie _
                 Where c.id <> 0 _
                 Order By c.nom).ToList()

        _scat = (From s In _db.SousCategorie _
                Where s.id <> 0 _
                Order By s.nom).ToList()

        ' Grids are joined to their category links and flattened to CatGrille; the same query
        ' fills _grillesL when length grids are enabled.
        _grilles = (From g In _db.Grilles Join cg In _db.Cat_Gri _
                        On g.id Equals cg.idGri _
                   Where cg.idCat <> 0 _
                   Order By g.nom _
                   Select New CatGrille With {.NomGri = g.nom, .IdGri = cg.idGri, .IdCat = cg.idCat}).ToList

        ' Cas des grilles Longueur
        If gGlobalOptions.UseLongueur Then
            _grillesL = (From g In _db.Grilles Join cg In _db.Cat_Gri _
                        On g.id Equals cg.idGri _
            Where cg.idCat <> 0 _
            Order By g.nom _
            Select New CatGrille With {.NomGri = g.nom, .IdGri = cg.idGri, .IdCat = cg.idCat}).ToList

            cbGrilleL.DisplayMember = "nomGri"
        End If

        ' Affectation aux listes
        cbFourn.DisplayMember = "raison_sociale"
        cbFourn.DataSource = _fourn

        cbCat.DisplayMember = "nom"
        cbCat.DataSource = _cat
        ' Called explicitly because the SelectedIndexChanged path is blocked by _initializing; it
        ' fills the sub-category and grid combos for the first category.
        ChangeCatLinkedDataSources()

        cbSCat.DisplayMember = "nom"

        cbGrille.DisplayMember = "nomGri"

        _initializing = False
    End Sub

    Friend Sub DisplayModel(idMod As Integer)
        ' The model is only requeried when another id is asked for, so redisplaying the same model
        ' reuses the tracked entity; RefreshCurrentModel is the way to reload it from the
        ' database.
        If _currentModel Is Nothing OrElse _currentModel.id <> idMod Then
            _currentModel = _db.Models.FirstOrDefault(Function(m) m.id = idMod)
        End If

        RefreshModel()

        ' Runs after RefreshModel, so the category combo already holds the model's category when
        ' mono-article status is checked.
        DisplayMonoArt()
    End Sub


    Friend Sub RefreshCurrentModel()
        ' OverwriteCurrentValues discards unsaved edits on the entity and takes the database
        ' values.
        _db.Refresh(Data.Linq.RefreshMode.OverwriteCurrentValues, _currentModel)

        ' Packaging data is reloaded only when the mono-article block is shown.
        If gbModMonoArt.Visible Then
            UcConditionnementI.RefreshCurrent()
            UcConditionnementE.RefreshCurrent()
        End If

        RefreshModel()
    End Sub

    Private Sub RefreshModel()
        RefreshFields()

        ' The model stores only its sub-category, so the category is found through it; for
        ' example, idSCat 12 selects the idCat of the sub-category with id 12. Setting cbCat fires
        ' ChangeCatSelection, which refilters the sub-category and grid lists before
        ' RefreshCatLinkedData selects within them.
        If _currentModel.idSCat > 0 Then
            cbCat.SelectedValue = _scat.First(Function(sc) sc.id = _currentModel.idSCat).idCat
        Else
            ' No sub-category (idSCat 0 or less) selects category 0.
            cbCat.SelectedValue = 0
        End If
        RefreshCatLinkedData()

        RefreshMonoArtData()

        ' Vérification d'existence d'article(s) rattaché(s)
        If _editMode = ModelEditMode.Edit AndAlso _db.Article.Count(Function(a) a.idMod = _currentModel.id) Then
            lblChangeWarning.Visible = True
        End If
    End Sub

    Friend Sub CreateModel()
        ' Blank model registered for insertion on the next SubmitChanges; the combos are cleared,
        ' and the grid and sub-category choices stay disabled until a category is picked.
        _currentModel = New Model With {.visible = True}
        _db.Models.InsertOnSubmit(_currentModel)

        RefreshFields()

        cbFourn.SelectedIndex = -1
        cbCat.SelectedIndex = -1

        EnableSubSelections(False)

        HideMonoArt()
    End Sub

    Friend Sub CreateModel(idFourn As Integer, idScat As Integer, nomMod As String)
        ' Prefilled overload: RefreshModel derives the category from idScat and fills the
        ' dependent lists, so sub-selections can be enabled at once.
        _currentModel = New Model With {.visible = True, .idFourn = idFourn, .idSCat = idScat, .nom = nomMod}
        _db.Models.InsertOnSubmit(_currentModel)

        RefreshModel()

        EnableSubSelections(True)
    End Sub

    Private Sub RefreshFields()
        tbNom.Value = _currentModel.nom
        tbNom.Refresh()

        cbFourn.SelectedValue = _currentModel.idFourn
        tbObs.Text = _currentModel.observations
        tbReference.Text = _currentModel.reference

        tbPoids.Value = _currentModel.poids
        tbVolume.Value = _currentModel.volume
        tbPA.Value = _currentModel.PA
        tbPV.Value = _currentModel.PV
        tbQttMat.Value = _currentModel.qttMat
        tbConditionnementModel.Value = _currentModel.conditionnement

        ' A missing sales unit clears the selection rather than leaving the previous model's unit.
        If Not _currentModel.unite.HasValue Then
            cbUniteVente.SelectedIndex = -1
        Else
            cbUniteVente.SelectedValue = CInt(_currentModel.unite.Value)
        End If

        ' A null file name becomes DBNull, which tbPhotoFile_ValueChanged treats as no picture.
        If _currentModel.imageFile Is Nothing Then
            tbPhotoFile.Value = DBNull.Value
        Else
            tbPhotoFile.Value = _currentModel.imageFile
        End If
        tbPhotoFile.Refresh()

        ' Critères
        If _currentModel.id > 0 Then
            ' Saved models show their stored criteria. New ones start with the workstation's
            ' default criterion, which is also queued in _modCritList, or with the none text if
            ' there is no default or the lookup fails.
            lblCrit.Text = Utils.GetModCrit(_currentModel.id)
        Else
            Try
                If slBase.defs.MyPoste.DefaultCrit <> 0 Then
                    lblCrit.Text = _db.Critere.First(Function(c) c.id = slBase.defs.MyPoste.DefaultCrit).nom
                    _modCritList.Add(New ListItem(lblCrit.Text, slBase.defs.MyPoste.DefaultCrit))
                Else
                    lblCrit.Text = My.Resources.TxtAucun
                End If
            Catch ex As Exception
                lblCrit.Text = My.Resources.TxtAucun
            End Try
        End If

        ' ToolTip sous le contrôle Label des critères
        tTip.SetToolTip(lblCrit, lblCrit.Text)

        ' When the IsLPS configuration is on, a model without an extra record shows condExt 1 and
        ' minVisu 0; ValidateData only creates the record when condExt differs from 1.
        If _lePetitSouk Then
            _currentPSModel = _db.PS_Models.FirstOrDefault(Function(x) x.idMod = _currentModel.id)

            If _currentPSModel IsNot Nothing Then
                tbPSCondExt.Value = _currentPSModel.condExt
                tbPSMiniVisu.Value = _currentPSModel.minVisu
                chkPSRetraitC4.Checked = _currentPSModel.retraitC4
                chkPSRetraitC3.Checked = _currentPSModel.retraitC3
                chkPSRetraitC2.Checked = _currentPSModel.retraitC2
            Else
                tbPSCondExt.Value = 1
                tbPSMiniVisu.Value = 0
            End If
        End If
    End Sub

    ''' <summary>
    '''  Changer la catégorie : changer les datasources liées et activer la possibilité de choisir le scat / grille
    ''' </summary>
    Private Sub ChangeCatSelection()
        ' Ignored during InitData and when the category is cleared to index -1, as CreateModel
        ' does.
        If Not _initializing AndAlso cbCat.SelectedIndex <> -1 Then
            ChangeCatLinkedDataSources()

            DisplayMonoArt()

            ' Sub-selections become editable once a category is chosen, except in Display mode.
            EnableSubSelections((_editMode <> ModelEditMode.Display))
        End If
    End Sub

    Private Sub ChangeCatLinkedDataSources()
        ' All lists are filtered on the current category's id; for example, choosing category 3
        ' keeps only sub-categories and grid links whose idCat is 3.
        cbSCat.DataSource = _scat.Where(Function(s) s.idCat = CInt(cbCat.SelectedValue)).ToList

        cbGrille.DataSource = _grilles.Where(Function(g) g.IdCat = CInt(cbCat.SelectedValue)).ToList

        If gGlobalOptions.UseLongueur Then
            cbGrilleL.DataSource = _grillesL.Where(Function(g) g.IdCat = CInt(cbCat.SelectedValue)).ToList
        End If
    End Sub

    ''' <summary>
    '''   Rafraichissement de la catégorie et grille associée à partir des données du modèle,
    '''   après changement de catégorie 
    ''' </summary>
    Private Sub RefreshCatLinkedData()
        ' Must run after ChangeCatLinkedDataSources, so that the model's values exist in the
        ' filtered lists.
        cbSCat.SelectedValue = _currentModel.idSCat

        ' Grid id 0 means no grid, so the current selection is left as is.
        If _currentModel.idGri1 <> 0 Then
            cbGrille.SelectedValue = _currentModel.idGri1
        End If

        If gGlobalOptions.UseLongueur Then
            ' A second grid counts as present only when idGri2 is non-null and non-zero; chkDouble
            ' is then ticked and cbGrilleL follows the edit mode.
            If _currentModel.idGri2 IsNot Nothing AndAlso _currentModel.idGri2 Then
                chkDouble.Checked = True
                cbGrilleL.SelectedValue = _currentModel.idGri2
                cbGrilleL.Enabled = (_editMode <> ModelEditMode.Display)
            Else
                chkDouble.Checked = False
                cbGrilleL.SelectedIndex = -1
                cbGrilleL.Enabled = False
            End If
        End If
    End Sub

    Private Sub EnableSubSelections(enable As Boolean)
        cbGrille.Enabled = enable

        ' The length grid is editable only when sub-selections are enabled, the double-grid box is
        ' ticked and length grids are in use.
        cbGrilleL.Enabled = enable And chkDouble.Checked And gGlobalOptions.UseLongueur

        chkDouble.Enabled = enable

        cbSCat.Enabled = enable
    End Sub

    Private Sub DisplayMonoArt()
        ' EAN / Conditionnement
        If gCategMonoArtMgr.IsCatMonoArt(CInt(cbCat.SelectedValue)) Then
            gbModMonoArt.Visible = True

            If _currentModel.id > 0 Then
                ' For a saved model, an existing EAN cannot be changed and automatic article
                ' creation is hidden.
                tbEAN.ReadOnly = (tbEAN.Text.Length > 0)
                chkAutoCreateArt.Visible = False
            End If
        Else
            HideMonoArt()
        End If
    End Sub

    Private Sub HideMonoArt()
        ' Hiding the block also clears the EAN and both packaging controls, so no stale data is
        ' saved for a category that is not mono-article.
        gbModMonoArt.Visible = False

        tbEAN.Value = Nothing
        UcConditionnementI.Clear()
        UcConditionnementE.Clear()
    End Sub

    Private Sub RefreshMonoArtData()
        ' For a saved model in a mono-article category, the EAN and packaging of its article are
        ' loaded; otherwise, including when no article info exists, the fields are emptied.
        If gCategMonoArtMgr.IsCatMonoArt(CInt(cbCat.SelectedValue)) Then
            If _currentModel.id > 0 Then
                Dim mai As cCategMonoArtMgr.MonoArtInfo

                mai = gCategMonoArtMgr.GetMonoArtInfo(_currentModel.id)

                If mai IsNot Nothing Then
                    tbEAN.Value = mai.CodeEan

                    UcConditionnementI.DisplayData(mai.IdArt)
                    UcConditionnementE.DisplayData(mai.IdArt)
                    Return
                End If
            End If

            tbEAN.Value = ""
            UcConditionnementI.Clear()
            UcConditionnementE.Clear()
        End If
    End Sub

    Private Sub ChangeCrit()
        Using frmCriteresModif As New frmModCrit
            ' A new model has no id yet, so its criteria are edited in _modCritList and saved by
            ' ValidateData; an existing model's criteria are edited against its id.
            If _editMode = ModelEditMode.Create Then
                If frmCriteresModif.ShowDialog(tbNom.Text, _modCritList) = Windows.Forms.DialogResult.OK Then
                    lblCrit.Text = frmCriteresModif.CriteresStr
                End If
            Else
                If frmCriteresModif.ShowDialog(_currentModel.id, _currentModel.nom) = Windows.Forms.DialogResult.OK Then
                    lblCrit.Text = frmCriteresModif.CriteresStr
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    '''  Validation des données de la fiche
    '''  Si OK, enregistrement des données
    ''' </summary>
    ''' <returns>Vrai si tout va bien, False sinon</returns>
    Public Function ValidateData() As Boolean
        ' Holds the EAN only when the field is non-empty; Nothing skips both the EAN check and
        ' EAN-based article creation.
        Dim eanCode As String = Nothing

        ' Vérification EAN et conditionnement pour les Mono-Art

        If tbEAN.Value IsNot DBNull.Value AndAlso CStr(tbEAN.Value).Length <> 0 Then
            eanCode = CStr(tbEAN.Value)
        End If

        ' Validations diverses
        Dim str As String = ""

        ' Only the first failing check is kept, in the order name, supplier, category, EAN; the
        ' EAN is checked only for new models in a mono-article category.
        If tbNom.Text.Trim.Length = 0 Then
            str = My.Resources.TxtVousDevezEntrerUnNomDeModele

        ElseIf CInt(cbFourn.SelectedValue) <= 0 Then

            str = My.Resources.TxtVousDevezChoisirUnFournisseur

        ElseIf CInt(cbCat.SelectedValue) <= 0 Then

            str = My.Resources.TxtVousDevezChoisirUneCategorie

        ElseIf gbModMonoArt.Visible AndAlso _editMode = ModelEditMode.Create _
        AndAlso eanCode IsNot Nothing Then

            str = Utils.CompleteCheckEAN(eanCode, True)
        End If

        ' With automatic article creation, a missing or zero purchase or sale price replaces any
        ' earlier message, since comparing the CDec value to Nothing tests for zero.
        If chkAutoCreateArt.Checked Then
            If tbPA.Value Is DBNull.Value OrElse tbPV.Value Is DBNull.Value _
            OrElse CDec(tbPA.Value) = Nothing OrElse CDec(tbPV.Value) = Nothing Then
                str = "Lors de la création d'un article, les prix d'achat et de vente doivent être saisis."
            End If
        End If

        If Not String.IsNullOrEmpty(str) Then
            SyvozaMessage.Show(str, My.Resources.TitleCreationDUnModele, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Copies all fields into the entity and submits once; a unique-index error on IX_Model is
        ' reported as a duplicate model and returns False, and any other error is wrapped and
        ' rethrown.
        Try
            ' Sauvegarde des données du model 

            _currentModel.nom = CStr(tbNom.Value)
            _currentModel.idFourn = CInt(cbFourn.SelectedValue)
            _currentModel.idSCat = CInt(cbSCat.SelectedValue)
            _currentModel.idGri1 = CInt(cbGrille.SelectedValue)
            ' The length grid is stored only when the double-grid box is ticked; otherwise idGri2
            ' becomes null.
            _currentModel.idGri2 = CType(IIf(chkDouble.Checked, CInt(cbGrilleL.SelectedValue), Nothing), Integer?)
            _currentModel.observations = tbObs.Text
            _currentModel.reference = tbReference.Text
            _currentModel.poids = CDec(tbPoids.Value)
            _currentModel.volume = CDec(tbVolume.Value)
            _currentModel.PA = CDec(tbPA.Value)
            _currentModel.PV = CDec(tbPV.Value)
            _currentModel.qttMat = CDec(tbQttMat.Value)
            _currentModel.conditionnement = CDec(tbConditionnementModel.Value)

            ' No selected sales unit stores null.
            If cbUniteVente.SelectedValue Is Nothing Then
                _currentModel.unite = Nothing
            Else
                _currentModel.unite = CShort(cbUniteVente.SelectedValue)
            End If

            If _lePetitSouk Then
                ' The extra record is created only when none exists and condExt is not 1, so a
                ' model left at the default gets no record.
                If _currentModel.PS_Model Is Nothing AndAlso CInt(tbPSCondExt.Value) <> 1 Then
                    _currentPSModel = New PS_Model
                    _db.PS_Models.InsertOnSubmit(_currentPSModel)
                    _currentModel.PS_Model = _currentPSModel
                End If

                If _currentPSModel IsNot Nothing Then
                    _currentPSModel.condExt = CInt(tbPSCondExt.Value)
                    _currentPSModel.minVisu = CInt(tbPSMiniVisu.Value)
                    _currentPSModel.retraitC4 = chkPSRetraitC4.Checked
                    _currentPSModel.retraitC3 = chkPSRetraitC3.Checked
                    _currentPSModel.retraitC2 = chkPSRetraitC2.Checked
                End If
            End If

            _db.SubmitChanges()
        Catch ex As Exception
            If cTools.ExceptionContains(ex, "IX_Model") Then
                SyvozaMessage.Show(My.Resources.TxtUnModeleIdentiqueExisteDejaDansLaBase, My.Resources.TitleCreationDUnModele, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Throw New cTools.SyvozaException(My.Resources.ErrorErreurDeCreationDeModele, ex)
            End If

            Return False
        End Try

        ' Sauvegarde des données propres à la création de modèle

        If _editMode = ModelEditMode.Create Then
            ' Criteria rows are added after the first SubmitChanges because they need the id the
            ' database gave the new model.
            Try
                For Each _item As ListItem In _modCritList
                    _currentModel.Mod_Crits.Add(New Mod_Crit With {.idMod = _currentModel.id, .idCrit = _item.ID})
                Next

                _db.SubmitChanges()
            Catch ex As Exception
                Throw New cTools.SyvozaException(My.Resources.ErrorErreurDeMiseEnPlaceDesCriteresPourLeNouveauModele, ex)
            End Try
        End If

        ' Sauvegarde des "forced" articles si modèle mono-Art

        If gbModMonoArt.Visible Then
            ' -1 marks that no article was created.
            Dim idArt As Int64 = -1

            ' A newly typed EAN, with the field not read-only, creates the forced article with
            ' that code; otherwise automatic creation makes one with an empty code. Both use the
            ' model's saved prices.
            If Not tbEAN.ReadOnly AndAlso eanCode IsNot Nothing Then
                idArt = defs.gCategMonoArtMgr.AddArticle(_currentModel.id, CType(cbCat.SelectedValue, Integer), eanCode, _currentModel.PA, _currentModel.PV)
            ElseIf chkAutoCreateArt.Checked Then
                idArt = defs.gCategMonoArtMgr.AddArticle(_currentModel.id, CType(cbCat.SelectedValue, Integer), "", _currentModel.PA, _currentModel.PV)
            End If

            ' Information comme quoi c'est un "forced article" pour ne pas crééer le Max_art, typeLogo etc...
            If idArt <> -1 Then
                ' The packaging controls receive the new article id before they save.
                UcConditionnementI.SetIdArt(idArt)
                UcConditionnementE.SetIdArt(idArt)
            End If
        End If

        ' Sauvegarde des données liées à un article
        ' UcConditionnementI et UcConditionnementExt sont liés ensemble

        If gbModMonoArt.Visible AndAlso Not UcConditionnementI.ReadOnlyMode Then
            ' Packaging is saved only when the block is visible and editable, which
            ' tbEAN_ValueChanged ties to a non-empty EAN outside Display mode.
            UcConditionnementI.SaveData(CStr(tbNom.Value), CDec(tbPV.Value))
            UcConditionnementE.SaveData(CStr(tbNom.Value), CDec(tbPV.Value))
        End If

        Return True
    End Function

    Private Sub RefreshPicture()
        ' The previous bitmap is released before the next file is loaded from the image directory;
        ' a load failure clears the picture and shows an error on the file field.
        If _myImage IsNot Nothing Then
            _myImage.Dispose()
        End If

        Try
            _myImage = New Bitmap(Utils.ImageDirectory & "\" & CStr(tbPhotoFile.Value))

            pbImage.Image = _myImage

            erp.SetError(tbPhotoFile, "")
        Catch ex As Exception
            ClearPict()
            erp.SetError(tbPhotoFile, My.Resources.ErrorImpossibleDeChargerLImage)
        End Try
    End Sub

    Private Sub ClearPict()
        If _myImage IsNot Nothing Then
            _myImage.Dispose()
        End If
        pbImage.Image = Nothing

        erp.Clear()
    End Sub

    ''' <summary>
    '''  Sélection d'une image pour un modèle
    ''' </summary>
    Private Sub SelectImage()
        Using frmImageSel As New frmImageSelector
            If frmImageSel.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The chosen name is written to both the entity and the field; the field change
                ' then loads the picture through tbPhotoFile_ValueChanged.
                _currentModel.imageFile = frmImageSel.ImageName

                tbPhotoFile.Value = frmImageSel.ImageName

                ' The file is registered with the transfer manager under the codes -2 and -3.
                cTransferMgr.AddFile(-2, frmImageSel.ImageName)
                cTransferMgr.AddFile(-3, frmImageSel.ImageName)
            End If
        End Using
    End Sub

    Private Sub RemoveImage()
        ' An empty string is not DBNull, so the value-change handler goes through RefreshPicture;
        ' ClearPict runs afterwards to leave the picture and its error empty.
        _currentModel.imageFile = Nothing
        tbPhotoFile.Value = ""
        ClearPict()
    End Sub

#Region "Events"

    Private Sub cbCat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCat.SelectedIndexChanged
        ChangeCatSelection()
    End Sub

    Private Sub btChangeModCrit_Click(sender As Object, e As EventArgs) Handles btChangeModCrit.Click
        ChangeCrit()
    End Sub

    Private Sub chkDouble_CheckedChanged(sender As Object, e As EventArgs) Handles chkDouble.CheckedChanged
        If chkDouble.Checked Then
            cbGrilleL.Enabled = True
        Else
            cbGrilleL.Enabled = False
        End If
    End Sub

    Private Sub btFindImage_Click(sender As Object, e As EventArgs) Handles btFindImage.Click

        SelectImage()

    End Sub

    Private Sub btRemoveImage_Click(sender As System.Object, e As System.EventArgs) Handles btRemoveImage.Click

        RemoveImage()

    End Sub

    Private Sub tbPhotoFile_ValueChanged(sender As Object, e As EventArgs) Handles tbPhotoFile.ValueChanged
        If tbPhotoFile.Value Is DBNull.Value Then
            ClearPict()
        Else
            RefreshPicture()
        End If
    End Sub

    Private Sub tbPA_ValueChanged(sender As Object, e As EventArgs) Handles tbPA.ValueChanged
        ComputeMarge()
    End Sub

    Private Sub tbPV_ValueChanged(sender As Object, e As EventArgs) Handles tbPV.ValueChanged
        ComputeMarge()
    End Sub

    Private Sub ComputeMarge()
        ' Margin is the sale price divided by the purchase price, rounded to two places: PA 10 and
        ' PV 25 give 2.5. A zero or missing price gives 0.
        If _changingPrice Then Return

        _changingPrice = True

        If tbPA.Value IsNot DBNull.Value AndAlso tbPV.Value IsNot DBNull.Value Then
            If CDbl(tbPA.Value) = 0 Then
                tbMarge.Value = 0
            Else
                tbMarge.Value = Math.Round(CDbl(tbPV.Value) / CDbl(tbPA.Value), 2)
            End If
        Else
            tbMarge.Value = 0
        End If

        _changingPrice = False
    End Sub

    Private Sub tbMarge_ValueChanged(sender As Object, e As EventArgs) Handles tbMarge.ValueChanged
        If _changingPrice Then Return

        _changingPrice = True

        ' Reverse of ComputeMarge: PV is PA times the margin, rounded to two places, so PA 10 and
        ' margin 2.5 give 25. Nothing changes if PA or the margin is empty.
        If tbPA.Value IsNot DBNull.Value AndAlso tbMarge.Value IsNot DBNull.Value Then
            tbPV.Value = Math.Round(CDbl(tbPA.Value) * CDbl(tbMarge.Value), 2)
        End If

        _changingPrice = False
    End Sub

    Private Sub tbEAN_ValueChanged(sender As Object, e As EventArgs) Handles tbEAN.ValueChanged
        ' Packaging is editable only when an EAN is present and the control is not in Display
        ' mode.
        UcConditionnementI.ReadOnlyMode = (String.IsNullOrEmpty(tbEAN.Text) OrElse _editMode = ModelEditMode.Display)
        UcConditionnementE.ReadOnlyMode = (String.IsNullOrEmpty(tbEAN.Text) OrElse _editMode = ModelEditMode.Display)
    End Sub

    Friend Sub UcModelDetail_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter steps through name, supplier, category, sub-category and grid when the current
        ' field holds a value; inside tbReference it is passed through, and elsewhere it is turned
        ' into a Tab.
        If e.KeyChar = vbCr Then ' enter
            If ActiveControl Is tbNom And tbNom.Text.Trim.Length <> 0 Then
                ActiveControl = cbFourn

                e.Handled = True
            ElseIf ActiveControl Is cbFourn And CInt(cbFourn.SelectedValue) > 0 Then
                ActiveControl = cbCat

                e.Handled = True
            ElseIf ActiveControl Is cbCat And CInt(cbCat.SelectedValue) > 0 Then
                ActiveControl = cbSCat

                e.Handled = True
            ElseIf ActiveControl Is cbSCat And CInt(cbSCat.SelectedValue) > 0 Then
                ActiveControl = cbGrille

                e.Handled = True
            ElseIf ActiveControl Is tbReference Then
                e.Handled = False
            Else
                Windows.Forms.SendKeys.Send(vbTab)

                e.Handled = True
            End If
        End If
    End Sub


    Private Sub chkAutoCreateArt_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoCreateArt.CheckedChanged
        ' An automatically created article gets an empty EAN, so manual EAN entry is disabled
        ' while the box is ticked.
        tbEAN.Enabled = Not chkAutoCreateArt.Checked
    End Sub
#End Region


End Class
