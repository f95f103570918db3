' A product filter control that lets the user narrow a search by supplier, category, subcategory,
' model and criteria, each picked from a database list shown in a dialog. Each Sel routine loads
' its list, shows it in frmCombo or frmMultiCrit, writes the chosen name to the matching text box
' and the id to a private field exposed through the base-class overrides, clears the choices that
' depend on it, and then calls RaiseFilterChanged. Choosing a supplier or a category clears the
' model, and choosing a category also clears the subcategory and enables the subcategory picker.
' The subcategory query is built from idCat, so a subcategory can only be picked after a category.
' The model query is assembled from whatever supplier, category, subcategory and typed text are
' current at the time of the call.
Imports Syvoza.slBaseGrid
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools


Partial Public Class ucProdFilterQuick
    Inherits ucBaseProdFilter

#Region " Propriétés "

    ''' <summary>
    ''' Only the model text is trimmed, because SelMod uses it as a LIKE prefix; the other text
    ''' properties return the box contents unchanged.
    ''' </summary>
    Protected Overrides ReadOnly Property ModText() As String
        Get
            Return Trim(tbMod.Text)
        End Get
    End Property
    Protected Overrides ReadOnly Property FournText() As String
        Get
            Return tbFourn.Text
        End Get
    End Property
    Protected Overrides ReadOnly Property CatText() As String
        Get
            Return tbCat.Text
        End Get
    End Property
    Protected Overrides ReadOnly Property SCatText() As String
        Get
            Return tbSCat.Text
        End Get
    End Property
    Protected Overrides ReadOnly Property CritText() As String
        Get
            Return tbCrit.Text
        End Get
    End Property

    ''' <summary>
    ''' Zero means nothing is selected, and callers test these ids with "If id", where any nonzero
    ''' value counts as true.
    ''' </summary>
    Private _idFourn As Integer
    Public Overrides Property idFourn() As Integer
        Get
            Return _idFourn
        End Get
        Set(ByVal Value As Integer)
            _idFourn = Value
        End Set
    End Property

    Private _idCat As Integer
    Protected Overrides Property idCat() As Integer
        Get
            Return _idCat
        End Get
        Set(ByVal Value As Integer)
            _idCat = Value
        End Set
    End Property

    Private _idMod As Integer
    Protected Overrides Property idMod() As Integer
        Get
            Return Me._idMod
        End Get
        Set(ByVal Value As Integer)
            Me._idMod = Value
        End Set
    End Property

    Private _idCrit As Integer
    Protected Overrides Property idCrit() As Integer
        Get
            Return Me._idCrit
        End Get
        Set(ByVal Value As Integer)
            Me._idCrit = Value
        End Set
    End Property

    Private _idSCat As Integer
    Protected Overrides Property idSCat() As Integer
        Get
            Return Me._idSCat
        End Get
        Set(ByVal Value As Integer)
            Me._idSCat = Value
        End Set
    End Property
#End Region

#Region " Constructeur "
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        btSelSCat.Enabled = False

        ' Only this parameterless constructor hides the design warning label; the constructor that
        ' takes a base control leaves it as the designer set it.
        lblDesignWarning.Visible = False

    End Sub

    Public Sub New(ByVal baseCtrl As ucBaseProdFilter)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        InitControls(baseCtrl)

        'Add any initialization after the InitializeComponent() call
        btSelSCat.Enabled = False

        ' When suppliers may not be shown, the whole supplier row is hidden, but idFourn can still
        ' be set through ForceIdFourn.
        If Not (slCommun.Utils.CanShowFourn()) Then
            lblFourn.Visible = False
            btSelFourn.Visible = False
            btDelFourn.Visible = False
            tbFourn.Visible = False
        End If
    End Sub
#End Region

#Region "Surcharges"
    '-----------------------------------------------
    Public Overrides Sub ForceIdFourn(ByVal Value As Integer)
        ' The name is looked up from the id and shown before the base call, so the text box
        ' matches the forced id.
        tbFourn.Text = SqlUtils.GetStringFromBase("select raison_sociale from fournmag  WITH (nolock) where id=" & Value)
        MyBase.ForceIdFourn(Value)
    End Sub
    Public Overrides Sub ForceIdCat(ByVal Value As Integer)
        tbCat.Text = SqlUtils.GetStringFromBase("select nom from categorie  WITH (nolock) where id=" & Value)
        MyBase.ForceIdCat(Value)
    End Sub
    Public Overrides Sub ForceIdMod(ByVal Value As Integer)
        tbMod.Text = SqlUtils.GetStringFromBase("select nom from model  WITH (nolock) where id=" & Value)
        MyBase.ForceIdMod(Value)
    End Sub
    Public Overrides Sub ForceIdCrit(ByVal Value As Integer)
        tbCrit.Text = SqlUtils.GetStringFromBase("select nom from critere  WITH (nolock) where id=" & Value)
        MyBase.ForceIdCrit(Value)
    End Sub
    '-----------------------------------------------
#End Region

#Region " Méthodes privées "
    ' Let the user select an entry from database
    Private Function GetId(ByVal title As String, _
                           ByVal request As String, _
                           ByRef nom As String) As Integer

        ' Runs the query into a fresh list and lets the user pick one row; it returns 0 with a
        ' beep when the query returns no rows (leaving nom untouched), returns 0 with nom set to
        ' "" when the dialog is cancelled, and wraps any failure in a SyvozaException.
        Dim listitems As New ArrayList
        Try
            SqlUtils.FillListItems(listitems, request)

            If listitems.Count = 0 Then
                Beep()
                Return 0
            End If

            Using frm As New frmCombo

                ' The list items are displayed through their "Value" member and keyed by their
                ' "ID" member; ResultValue becomes the returned id and Result becomes the name.
                If frm.ShowDialog(title, listitems, "Value", "ID") = DialogResult.OK Then
                    nom = frm.Result
                    Return frm.ResultValue
                Else
                    nom = ""
                    Return 0
                End If
            End Using

        Catch ex As Exception
            Throw New SyvozaException( _
                "Erreur de récupération de la liste", _
                ex)

        Finally
            ' The Return value is already computed when Finally runs, so clearing the list here
            ' does not affect the result.
            listitems.Clear()
            listitems = Nothing
        End Try

    End Function
    ' Let the user select an entry from a custom array
    Private Function GetId(ByVal title As String, _
                           ByVal listitems As ArrayList, _
                           ByRef nom As String) As Integer

        ' This overload takes a list the caller keeps cached, so it never clears it; an empty list
        ' shows an error message instead of beeping, and exceptions are not wrapped.
        Dim result As DialogResult

        If listitems.Count = 0 Then
            SyvozaMessage.Show( _
                My.Resources.ErrorLaListeEstVide, _
                title, _
                SyvozaMessageBoxButtons.OKOnly, _
                MessageBoxIcon.Error)
            Return 0

        Else
            Using frm As New frmCombo
                result = frm.ShowDialog(title, listitems, "Value", "ID")
                If result = DialogResult.OK Then
                    nom = frm.Result
                    Return frm.ResultValue
                Else
                    nom = ""
                    Return 0
                End If
            End Using

        End If

    End Function

    Private Sub SelFourn()
        ' A Static local in an instance method lives as long as this control, so the supplier list
        ' is read once and later database changes are not seen. It is assigned only after the
        ' fill, so if the fill throws, it stays Nothing and is retried on the next call.
        Static arrFourn As ArrayList
        Dim nom As String = ""
        Dim id As Integer
        If arrFourn Is Nothing Then
            Dim lstFourn As New ArrayList()
            SqlUtils.FillListItems(lstFourn, _
                "SELECT id, raison_sociale FROM FournMag  WITH (nolock) " & _
                "WHERE (type = 1) AND (id <> 0) ORDER BY raison_sociale")
            arrFourn = lstFourn
        End If
        id = GetId(My.Resources.TxtFournisseurs, _
                   arrFourn, _
                   nom)
        If id Then
            tbFourn.Text = nom
            _idFourn = id
            ' A model chosen under the previous supplier may no longer match, so it is dropped.
            CleanMod()
            RaiseFilterChanged()
        End If
    End Sub

    Private Sub btDelFourn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelFourn.Click
        tbFourn.Text = ""
        ' Clearing the supplier leaves any chosen model in place.
        idFourn = 0
        RaiseFilterChanged()
    End Sub

    Private Sub SelCat()
        Static arrCat As ArrayList
        Dim nom As String = ""
        Dim id As Integer
        ' The category list is cached the same way as the supplier list.
        If arrCat Is Nothing Then
            Dim lstCat As New ArrayList()
            SqlUtils.FillListItems(lstCat, _
                "SELECT id, nom FROM Categorie  WITH (nolock) " & _
                "WHERE (id <> 0) ORDER BY nom")
            arrCat = lstCat
        End If
        id = GetId(My.Resources.TxtCategories, _
                   arrCat, _
                   nom)

        If id Then
            tbCat.Text = nom
            idCat = id
            CleanMod()
            ' A new category invalidates both the model and the subcategory, and the subcategory
            ' picker becomes usable because idCat is now nonzero.
            CleanSCat()
            btSelSCat.Enabled = True
            RaiseFilterChanged()
        End If
    End Sub

    Private Sub btDeleteCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteCat.Click
        tbCat.Text = ""
        idCat = 0
        CleanSCat()
        ' The subcategory picker is disabled again because its query needs a category id.
        btSelSCat.Enabled = False
        RaiseFilterChanged()
    End Sub

    Private Sub SelSCat()
        Dim id As Integer
        Dim nom As String = ""

        ' The list is not cached because it depends on idCat; for example, idCat = 7 gives "WHERE
        ' (idCat = 7)". An empty result only beeps.
        id = GetId(My.Resources.TxtSousCategories, _
            String.Format("SELECT id, nom FROM SousCategorie  WITH (nolock) " & _
            "WHERE (idCat = {0}) ORDER BY nom", idCat), _
            nom)
        If id Then
            tbSCat.Text = nom
            idSCat = id
            CleanMod()
            RaiseFilterChanged()
        End If
    End Sub

    Private Sub CleanSCat()
        tbSCat.Text = ""
        idSCat = 0
    End Sub

    Private Sub btDelSCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelSCat.Click
        CleanSCat()
        RaiseFilterChanged()
    End Sub

    Private Sub SelMod()

        Dim request As String, criteriaChar As String, criteria As String
        Dim nom As String = ""
        Dim id As Integer

        ' With idCat = 3, idSCat = 0, idFourn = 5, ModText "ab" and idMod = 0, this builds "...
        ' FROM Model WITH (nolock) INNER JOIN SousCategorie ON Model.idSCat = SousCategorie.id
        ' WHERE SousCategorie.idCat = 3 AND idFourn = 5 AND Model.nom LIKE 'ab%' ORDER BY
        ' Model.nom".
        request = "SELECT Model.id, Model.nom FROM Model  WITH (nolock) "
        criteriaChar = ""
        criteria = ""
        ' A subcategory filters directly on Model.idSCat, while a category alone needs the join to
        ' reach SousCategorie.idCat.
        If idCat Then
            If idSCat Then
                criteria = "Model.idSCat = " & idSCat
            Else
                request = request & "INNER JOIN SousCategorie ON Model.idSCat = SousCategorie.id"
                criteria = "SousCategorie.idCat = " & idCat
            End If
            criteriaChar = " AND "

        End If
        If idFourn Then
            criteria &= criteriaChar & "idFourn = " & idFourn
            criteriaChar = " AND "

        End If

        ' Typed text is used as a prefix only when no model is chosen, so a displayed model name
        ' never narrows the list; single quotes are doubled to keep the literal intact.
        If idMod = 0 AndAlso ModText.Length Then
            criteria &= criteriaChar & "Model.nom LIKE '" & Replace(ModText, "'", "''") & "%'"
            criteriaChar = " AND "
        End If
        ' This is the last clause, so criteriaChar is not updated after it.
        If onlyVisibleMod Then
            criteria &= criteriaChar & " Model.visible = 'True'"
        End If


        If criteria.Length Then
            request &= " WHERE " & criteria
        End If
        request &= " ORDER BY Model.nom"

        id = GetId(My.Resources.TxtModeles, request, nom)
        If id Then
            tbMod.Text = nom
            idMod = id
            RaiseFilterChanged()
        End If

    End Sub

    ''' <summary>
    ''' Only a chosen model is cleared; text typed without a selection stays as a prefix for the
    ''' next SelMod.
    ''' </summary>
    Private Sub CleanMod()
        If idMod Then
            idMod = 0
            tbMod.Text = ""
        End If
    End Sub

    Private Sub btDelMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelMod.Click
        idMod = 0
        tbMod.Text = ""
        RaiseFilterChanged()
    End Sub

    Private Sub SelCrit()
        ' Although arrCrit is Static, the Finally block resets it to Nothing on every exit,
        ' including the early Return, so the criteria list is read from the database on each call.
        Static arrCrit As ArrayList
        Try
            If arrCrit Is Nothing Then
                arrCrit = New ArrayList

                SqlUtils.FillListItems(arrCrit, _
                    "select id, nom from critere  WITH (nolock) " & _
                    "ORDER BY nom")
            End If

            If arrCrit.Count = 0 Then
                SyvozaMessage.Show( _
                        My.Resources.ErrorLaListeEstVide, _
                        My.Resources.TxtCriteres, _
                        SyvozaMessageBoxButtons.OKOnly, _
                        MessageBoxIcon.Error)
                Return
            End If

            Using frm As New frmMultiCrit()
                ' The dialog is preloaded with the current And/Or mode and the current
                ' multi-selection, so the user edits the existing choice.
                frm.IsOr = critOr

                If frm.ShowDialog(arrCrit, critArray) = DialogResult.OK Then
                    ' With one box checked, its id goes into idCrit and critArray is emptied. With
                    ' several checked, idCrit is 0, the ids go into critArray and the And/Or mode
                    ' is kept. None checked clears everything.
                    Select Case frm.CountChecked
                        Case 0 'no item checked
                            DelCrit()
                        Case 1 'Only 1 item checked
                            idCrit = frm.ItemCheck
                            tbCrit.Text = frm.ReadableCritList
                            tt.SetToolTip(tbCrit, tbCrit.Text)
                            critArray.Clear()
                        Case Else 'many items checked
                            idCrit = 0
                            tbCrit.Text = frm.ReadableCritList
                            tt.SetToolTip(tbCrit, tbCrit.Text)
                            frm.FillCritList(critArray)
                            critOr = frm.IsOr
                    End Select
                    ' The filter is reported as changed only when the dialog is confirmed with OK,
                    ' and nothing is raised on cancel.
                    RaiseFilterChanged()
                End If

            End Using


        Catch ex As Exception
            Throw New SyvozaException( _
                My.Resources.ErrorErreurDeRemplissageDesCriteres, _
                ex)

        Finally
            arrCrit.Clear()
            arrCrit = Nothing

        End Try

    End Sub

    Private Sub DelCrit()
        idCrit = 0
        tbCrit.Text = ""
        tt.SetToolTip(tbCrit, "")
        ' This resets the single criterion, the text, the tooltip and the multi-selection
        ' together, so no stale ids remain.
        critArray.Clear()
    End Sub

    Private Sub btDelCrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelCrit.Click
        DelCrit()
        RaiseFilterChanged()
    End Sub


    Private Sub tbFourn_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFourn.DoubleClick
        SelFourn()
    End Sub

    Private Sub tbFourn_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbFourn.KeyDown
        If e.KeyCode = Keys.Enter Then
            SelFourn()
            ' Marking Enter as handled keeps it from reaching the text box after the picker
            ' closes.
            e.Handled = True
        End If
    End Sub

    Private Sub btSelFourn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelFourn.Click
        SelFourn()

    End Sub

    Private Sub tbCat_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCat.DoubleClick
        SelCat()
    End Sub

    Private Sub tbCat_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbCat.KeyDown
        If e.KeyCode = Keys.Enter Then
            SelCat()
            e.Handled = True
        End If
    End Sub

    Private Sub btSelCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelCat.Click
        SelCat()
    End Sub

    Private Sub tbSCat_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSCat.DoubleClick
        ' The subcategory box opens its picker only while a category is chosen, mirroring the
        ' button state.
        If btSelSCat.Enabled Then
            SelSCat()
        End If
    End Sub

    Private Sub tbSCat_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbSCat.KeyDown
        If btSelSCat.Enabled Then
            If e.KeyCode = Keys.Enter Then
                SelSCat()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btSelSCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelSCat.Click
        SelSCat()
    End Sub

    Private Sub tbMod_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMod.DoubleClick
        SelMod()
    End Sub
    Private Sub btSelMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelMod.Click
        SelMod()
    End Sub
    Private Sub tbMod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbMod.KeyPress
        ' KeyDown fires before KeyPress, so Enter first resets idMod in tbMod_KeyDown and then
        ' reopens the picker with the typed text as the prefix.
        If e.KeyChar = vbCr Then
            SelMod()
            e.Handled = True
        End If
    End Sub
    Private Sub tbMod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbMod.KeyDown
        ' Any key except F3 turns the model box back into free text: the chosen id is dropped and
        ' the filter is reported as changed, even for keys that do not edit the text.
        If Not (e.KeyCode = Keys.F3) Then
            idMod = 0
            RaiseFilterChanged()
        End If
    End Sub

    Private Sub tbCrit_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCrit.DoubleClick
        SelCrit()
    End Sub
    Private Sub tbCrit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbCrit.KeyDown
        ' Enter opens the criteria dialog the same way a double-click or the button does.
        If e.KeyCode = Keys.Enter Then
            SelCrit()
            e.Handled = True
        End If
    End Sub
    Private Sub btSelCrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelCrit.Click
        SelCrit()
    End Sub

#End Region

End Class
