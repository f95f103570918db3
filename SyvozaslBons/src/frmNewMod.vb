' Collects the data for a new model and creates it through the AddMod stored procedure. The caller
' goes through ShowDialog with optional supplier, category and subcategory ids. InitializeData
' fills the supplier and category combos, and each category change reloads the subcategory and
' grid combos through ChangeCat. ValidateData runs from OK, F8 or Enter on the last field: it
' checks the required fields, inserts the model, stores the returned id in Selection, then links
' every criterion held in modCritList. modCritList starts with the station's default criterion and
' is replaced by ChangeCrit.
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun.defs
Imports Syvoza.slCommun.SqlUtils
Imports Syvoza.slTools

Public Class frmNewMod
    ''' <summary>
    ''' Suppliers bound to cbFourn; a blank item with ID -1 is added first only when no supplier was
    ''' preselected.
    ''' </summary>
    Private fournList As New ArrayList
    ''' <summary>
    ''' Categories bound to cbCat; always starts with a blank ID -1 item so that no category can be
    ''' shown.
    ''' </summary>
    Private catList As New ArrayList
    ''' <summary>
    ''' Criteria (cListItem) linked to the model only after AddMod has returned its id.
    ''' </summary>
    Private modCritList As New ArrayList
    Private _idMod As Integer

    ''' <summary>
    ''' Reloads subcategories and grids for the chosen category, or unbinds and disables them when
    ''' the blank -1 item is chosen. It also runs when InitializeData binds catList and sets idCat,
    ''' so the sub-combos are filled before ShowDialog applies idSCat.
    ''' </summary>
    Private Sub ChangeCat()
        Dim sCatList As New ArrayList
        Dim grilleList As New ArrayList
        Dim grilleLList As ArrayList

        If CInt(cbCat.SelectedValue) <> -1 Then
            FillListItems(sCatList, _
                String.Format("SELECT id, nom FROM SousCategorie  WITH (nolock) WHERE (idCat = {0}) ORDER BY nom", CInt(cbCat.SelectedValue)))

            cbSCat.DataSource = sCatList

            FillListItems(grilleList, _
                String.Format("SELECT Grille.id, Grille.nom FROM Cat_Gri  WITH (nolock)" & _
                " INNER JOIN Grille  WITH (nolock) ON Cat_Gri.idGri = Grille.id" & _
                " WHERE (Cat_Gri.idCat = {0}) ORDER BY Grille.nom", CInt(cbCat.SelectedValue)))

            cbGrille.DataSource = grilleList
            If gGlobalOptions.UseLongueur Then
                ' A separate copy is bound so that cbGrilleL gets its own position in the form's
                ' BindingContext; binding the same list to both combos would make them share one
                ' selection.
                grilleLList = New ArrayList(grilleList)
                cbGrilleL.DataSource = grilleLList
            End If

            EnableSubSelections(True)
        Else
            cbSCat.DataSource = Nothing
            cbGrille.DataSource = Nothing
            cbGrilleL.DataSource = Nothing

            EnableSubSelections(False)
        End If
    End Sub

    ''' <summary>
    ''' frmModCrit edits the converted list in place. modCritList and the label are replaced only on
    ''' OK, so Cancel keeps the previous criteria.
    ''' </summary>
    Private Sub ChangeCrit()
        Using frmCrit As New frmModCrit
            Dim critList As List(Of ListItem) = (From c As cListItem In modCritList Select New ListItem(c.Value, c.ID)).ToList()

            If frmCrit.ShowDialog(tbMod.Text, critList) = Windows.Forms.DialogResult.OK Then
                modCritList.Clear()
                modCritList.AddRange((From c In critList Select New cListItem(c.Value, c.ID)).ToList())
                lblCrit.Text = frmCrit.CriteresStr
            End If
        End Using
    End Sub
    ''' <summary>
    ''' The length grid needs three conditions: a valid category, the double box checked and the
    ''' length option on.
    ''' </summary>
    Private Sub EnableSubSelections(ByVal enable As Boolean)
        cbGrille.Enabled = enable
        cbGrilleL.Enabled = enable And chkDouble.Checked And gGlobalOptions.UseLongueur
        chkDouble.Enabled = enable
        cbSCat.Enabled = enable
    End Sub

    ''' <summary>
    ''' Checks the name, then the supplier, then the category, and reports only the first missing
    ''' one. An id of 0 or -1 counts as missing.
    ''' </summary>
    Private Sub ValidateData()
        Dim errString As String = Nothing

        If tbMod.Text.Trim.Length = 0 Then
            errString = My.Resources.Resources.TxtVousDevezEntrerUnNomDeModele
        ElseIf CInt(cbFourn.SelectedValue) <= 0 Then
            errString = My.Resources.Resources.TxtVousDevezChoisirUnFournisseur
        ElseIf CInt(cbCat.SelectedValue) <= 0 Then
            errString = My.Resources.Resources.TxtVousDevezChoisirUneCategorie
        End If

        If errString Is Nothing Then
            Using myProc As New slConnect.cProcExec("AddMod")
                myProc.AddParam("nomMod", tbMod.Text.Trim)
                myProc.AddParam("idFourn", cbFourn.SelectedValue)
                myProc.AddParam("idSCat", cbSCat.SelectedValue)
                myProc.AddParam("idGri", cbGrille.SelectedValue)

                If gGlobalOptions.UseLongueur Then
                    ' idGriL is omitted entirely unless length grids are used and cbGrilleL is
                    ' enabled.
                    If cbGrilleL.Enabled Then myProc.AddParam("idGriL", cbGrilleL.SelectedValue)
                End If

                myProc.AddParam("obs", tbObs.Text.Trim)
                myProc.AddParam("poids", tbPoids.Value)
                myProc.AddParam("volume", tbVolume.Value)
                myProc.AddParam("PA", tbPA.Value)
                myProc.AddParam("PV", tbPV.Value)
                ' Output parameter that receives the new model's id, read into Selection after
                ' Exec.
                myProc.AddParam("idMod", 0, ParameterDirection.Output)
                Try
                    myProc.Exec()
                Catch ex As Exception
                    ' An error mentioning IX_Model is shown as a duplicate model and the form
                    ' stays open for correction. Any other error is wrapped and rethrown.
                    If cTools.ExceptionContains(ex, "IX_Model") Then
                        SyvozaMessage.Show(My.Resources.Resources.TxtUnModeleIdentiqueExisteDejaDansLaBase, _
                            My.Resources.Resources.TitleCreationDUnModele, SyvozaMessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Else
                        Throw New cTools.SyvozaException(My.Resources.Resources.ErrorErreurDeCreationDeModele, ex)
                    End If

                    ' Setting None keeps the modal form open after a failed attempt.
                    Me.DialogResult = Windows.Forms.DialogResult.None

                    Exit Sub
                End Try

                Selection = myProc.IntParamValue("idMod")
            End Using

            ' Criteria are inserted one call per item after the model exists. A failure here is
            ' raised with the model already created and Selection already set.
            Try
                Dim mc As cListItem

                For Each mc In modCritList
                    ExecSimpleProc("AddModCrit", "idMod", Selection, "idCrit", mc.ID)
                Next
            Catch ex As Exception
                Throw New cTools.SyvozaException(My.Resources.Resources.ErrorErreurDeMiseEnPlaceDesCriteresPourLeNouveauModele, ex)
            End Try

            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            SyvozaMessage.Show(errString, My.Resources.Resources.TitleCreationDUnModele, SyvozaMessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)

            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub
    ''' <summary>
    ''' When length grids are off, hides pnlLong, moves pnlBas up to its place and shrinks the form
    ''' by its height. An idCat of -1 disables the sub-selections. idSCat is applied only when a
    ''' category was given, relying on ChangeCat having already filled cbSCat. The numeric fields
    ''' are reset to 0 before showing.
    ''' </summary>
    Public Function ShowDialog(ByVal idFourn As Integer, ByVal idCat As Integer, ByVal idSCat As Integer, ByVal nomMod As String) As DialogResult
        Me.SetIcon(My.Resources.model_16)

        If Not gGlobalOptions.UseLongueur Then
            pnlLong.Visible = False
            pnlBas.Top = pnlLong.Top
            Me.Height -= pnlLong.Height
        End If

        InitializeData(idFourn, idCat)

        If idCat = -1 Then
            EnableSubSelections(False)
        Else
            If idSCat <> -1 Then cbSCat.SelectedValue = idSCat
        End If

        tbMod.Text = nomMod
        tbPoids.Value = 0
        tbVolume.Value = 0
        tbPA.Value = 0
        tbPV.Value = 0

        Return MyBase.ShowDialog()
    End Function
    ''' <summary>
    ''' DisplayMember and ValueMember are set before each DataSource so that SelectedValue returns
    ''' the ID in the events raised while binding.
    ''' </summary>
    Private Sub InitializeData(ByVal idFourn As Integer, ByVal idCat As Integer)
        cbSCat.DisplayMember = "Value"
        cbSCat.ValueMember = "ID"

        cbGrille.DisplayMember = "Value"
        cbGrille.ValueMember = "ID"
        cbGrilleL.DisplayMember = "Value"
        cbGrilleL.ValueMember = "ID"

        If idFourn = -1 Then fournList.Add(New cListItem("", -1))
        FillListItems(fournList, _
            "SELECT id, raison_sociale FROM FournMag WITH (nolock) WHERE (type = 1) AND (id <> 0) ORDER BY raison_sociale")

        cbFourn.DisplayMember = "Value"
        cbFourn.ValueMember = "ID"
        cbFourn.DataSource = fournList
        cbFourn.SelectedValue = idFourn

        catList.Add(New cListItem("", -1))
        FillListItems(catList, _
            "SELECT id, nom FROM Categorie WITH (nolock) WHERE (id <> 0) ORDER BY nom")

        cbCat.DisplayMember = "Value"
        cbCat.ValueMember = "ID"
        cbCat.DataSource = catList
        cbCat.SelectedValue = idCat

        ' Preselects the station's default criterion, reading its name from the critere table. A
        ' value of 0 means none.
        If MyPoste.DefaultCrit <> 0 Then
            lblCrit.Text = GetStringFromBase("select nom from critere WITH (nolock) where id = " & MyPoste.DefaultCrit)
            modCritList.Add(New cListItem(lblCrit.Text, MyPoste.DefaultCrit))
        Else
            lblCrit.Text = My.Resources.TxtAucun
        End If
    End Sub

    ''' <summary>
    ''' Id of the created model. It stays 0 until AddMod succeeds.
    ''' </summary>
    Public Property Selection() As Integer
        Get
            Selection = _idMod
        End Get
        Private Set(ByVal Value As Integer)
            _idMod = Value
        End Set
    End Property

    Private Sub cbCat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCat.SelectedIndexChanged
        ChangeCat()
    End Sub

    Private Sub chkDouble_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDouble.CheckedChanged
        ' Follows only the checkbox, unlike EnableSubSelections, which also weighs the category
        ' and the length option.
        cbGrilleL.Enabled = chkDouble.Checked
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateData()
    End Sub

    Private Sub frmModInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F8 Then
            ValidateData()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves through name, supplier, category, subcategory, grid and length grid. The first
    ''' three advance only when filled. The last enabled field triggers validation. Enter on cbSCat
    ''' does not mark the key handled.
    ''' </summary>
    Private Sub frmModInfo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(13) Then
            If (Me.ActiveControl Is tbMod And Not tbMod.Text.Trim.Length = 0) Then
                Me.ActiveControl = cbFourn
                e.Handled = True
            ElseIf (Me.ActiveControl Is cbFourn And Not CInt(cbFourn.SelectedValue) = -1) Then
                Me.ActiveControl = cbCat
                e.Handled = True
            ElseIf (Me.ActiveControl Is cbCat And Not CInt(cbCat.SelectedValue) = -1) Then
                Me.ActiveControl = cbSCat
                e.Handled = True
            ElseIf Me.ActiveControl Is cbSCat Then
                Me.ActiveControl = cbGrille
            ElseIf Me.ActiveControl Is cbGrille Then
                If cbGrilleL.Enabled Then
                    Me.ActiveControl = cbGrilleL
                    e.Handled = True
                Else
                    ValidateData()
                    e.Handled = True
                End If
            ElseIf Me.ActiveControl Is cbGrilleL Then
                ValidateData()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btChangeModCrit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btChangeModCrit.Click
        ChangeCrit()
    End Sub

    Private Sub tbPA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPA.TextChanged
        ComputeMarge()
    End Sub
    Private Sub tbPV_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPV.TextChanged
        ComputeMarge()
    End Sub
    ''' <summary>
    ''' The margin is the sale-to-purchase ratio rounded to two decimals; for example, PA 40 and PV
    ''' 100 give 2.5. A zero or DBNull price gives 0 instead of dividing.
    ''' </summary>
    Private Sub ComputeMarge()
        If (tbPA.Value IsNot DBNull.Value AndAlso tbPV.Value IsNot DBNull.Value) Then
            If CDbl(tbPA.Value) = 0 Then
                tbMarge.Value = 0
            Else
                tbMarge.Value = Math.Round(CDbl(tbPV.Value) / CDbl(tbPA.Value), 2)
            End If
        Else
            tbMarge.Value = 0
        End If
    End Sub
End Class
