Imports Syvoza.slBase.defs
Imports Syvoza.slCommun.defs
Imports Syvoza.slTools

''' <summary>
''' Creation or edition of the information of a model: supplier, category and sub-category, size
''' grid and, with lengths in use, length grid, weight, volume, purchase and sale prices, and the
''' EAN code of the single article of a single-article category. The dialog saves nothing: the
''' caller copies the values into the model.
''' </summary>
Public Class frmModInfo

    Private showPrix As Boolean

    ''' <summary>
    ''' Loads the suppliers and the categories; the dialog is then reused for each model.
    ''' </summary>
    Public Sub Initialize()
        Using dc As New dcModelDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Dim fourn As List(Of cListItem) = (From f In dc.FournMag Where f.type = slBase.DestType.Fourn AndAlso f.id <> 0 Order By f.raison_sociale _
                                               Select New cListItem(f.raison_sociale, f.id)).ToList()
            fourn.Insert(0, New cListItem("", -1))
            Dim cat As List(Of cListItem) = (From c In dc.Categorie Where c.id <> 0 Order By c.nom Select New cListItem(c.nom, c.id)).ToList()
            cat.Insert(0, New cListItem("", -1))

            cbFourn.DisplayMember = "Value"
            cbFourn.ValueMember = "ID"
            cbFourn.DataSource = fourn
            cbCat.DisplayMember = "Value"
            cbCat.ValueMember = "ID"
            cbCat.DataSource = cat
        End Using
        cbSCat.DisplayMember = "Value"
        cbSCat.ValueMember = "ID"
        cbGrille.DisplayMember = "Value"
        cbGrille.ValueMember = "ID"
        cbGrilleL.DisplayMember = "Value"
        cbGrilleL.ValueMember = "ID"
        pnlLong.Visible = gGlobalOptions.UseLongueur
    End Sub

    ''' <summary>
    ''' creation: the fields start empty; otherwise they show the values set through the
    ''' properties. showPrices: the prices and the EAN code are asked for (at creation).
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal nomMod As String, ByVal creation As Boolean, ByVal showPrices As Boolean) As DialogResult
        SetIcon(My.Resources.model_16)
        lblMod.Text = nomMod
        showPrix = showPrices
        pnlPrix.Visible = showPrices
        If creation Then
            Text = My.Resources.TxtNouveauModele
            cbFourn.SelectedValue = -1
            cbCat.SelectedValue = -1
            chkDouble.Checked = False
            tbPoids.Value = 0
            tbVolume.Value = 0
            tbPA.Value = 0
            tbPV.Value = 0
            tbEAN.Text = ""
        Else
            Text = My.Resources.TitleModificationDeModele
        End If
        ChangeCat()
        Return MyBase.ShowDialog()
    End Function

#Region "Valeurs"
    Private _idFourn As Integer = -1
    Private _idCat As Integer = -1
    Private _idSCat As Integer = -1
    Private _idGriT As Integer = -1
    Private _idGriL As Integer = -1

    Public Property IDFourn() As Integer
        Get
            Return _idFourn
        End Get
        Set(ByVal value As Integer)
            _idFourn = value
            cbFourn.SelectedValue = value
        End Set
    End Property

    Public Property IDCat() As Integer
        Get
            Return _idCat
        End Get
        Set(ByVal value As Integer)
            _idCat = value
            cbCat.SelectedValue = value
        End Set
    End Property

    Public Property IDSCat() As Integer
        Get
            Return _idSCat
        End Get
        Set(ByVal value As Integer)
            _idSCat = value
        End Set
    End Property

    Public Property IDGriT() As Integer
        Get
            Return _idGriT
        End Get
        Set(ByVal value As Integer)
            _idGriT = value
        End Set
    End Property

    Public Property IDGriL() As Integer
        Get
            Return _idGriL
        End Get
        Set(ByVal value As Integer)
            _idGriL = value
        End Set
    End Property

    ''' <summary>
    ''' The model has a second (length) grid.
    ''' </summary>
    Public Property HasLong() As Boolean
        Get
            Return chkDouble.Checked
        End Get
        Set(ByVal value As Boolean)
            chkDouble.Checked = value
        End Set
    End Property

    Public ReadOnly Property Poids() As Decimal
        Get
            Return CDec(If(tbPoids.Value Is DBNull.Value, 0, tbPoids.Value))
        End Get
    End Property

    Public ReadOnly Property Volume() As Decimal
        Get
            Return CDec(If(tbVolume.Value Is DBNull.Value, 0, tbVolume.Value))
        End Get
    End Property

    Public ReadOnly Property PA() As Decimal
        Get
            Return CDec(If(tbPA.Value Is DBNull.Value, 0, tbPA.Value))
        End Get
    End Property

    Public ReadOnly Property PV() As Decimal
        Get
            Return CDec(If(tbPV.Value Is DBNull.Value, 0, tbPV.Value))
        End Get
    End Property

    ''' <summary>
    ''' The EAN code of the single article, only for a single-article category; Nothing otherwise.
    ''' </summary>
    Public ReadOnly Property EAN() As String
        Get
            If showPrix AndAlso pnlEAN.Visible Then Return tbEAN.Text.Trim
            Return Nothing
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Fills the sub-categories and the grids of the chosen category, and keeps the current ones
    ''' when the category still has them.
    ''' </summary>
    Private Sub ChangeCat()
        Dim idCat As Integer = CInt(If(cbCat.SelectedValue, -1))

        If idCat <= 0 Then
            cbSCat.DataSource = Nothing
            cbGrille.DataSource = Nothing
            cbGrilleL.DataSource = Nothing
            EnableSubSelections(False)
            pnlEAN.Visible = False
            Exit Sub
        End If

        Using dc As New dcModelDataContext(slConnect.defs.gDBConfigMgr.cxString)
            cbSCat.DataSource = (From s In dc.SousCategorie Where s.idCat = idCat Order By s.nom Select New cListItem(s.nom, s.id)).ToList()
            Dim grilles As List(Of cListItem) = (From cg In dc.Cat_Gri Join g In dc.Grilles On cg.idGri Equals g.id _
                                                 Where cg.idCat = idCat Order By g.nom Select New cListItem(g.nom, g.id)).ToList()
            cbGrille.DataSource = grilles
            ' A copy, so that the length grid keeps its own position.
            cbGrilleL.DataSource = New List(Of cListItem)(grilles)
        End Using
        If _idSCat > 0 Then cbSCat.SelectedValue = _idSCat
        If _idGriT > 0 Then cbGrille.SelectedValue = _idGriT
        If _idGriL > 0 Then cbGrilleL.SelectedValue = _idGriL
        EnableSubSelections(True)
        pnlEAN.Visible = gCategMonoArtMgr.IsCatMonoArt(idCat)
    End Sub

    Private Sub EnableSubSelections(ByVal enable As Boolean)
        cbSCat.Enabled = enable
        cbGrille.Enabled = enable
        chkDouble.Enabled = enable
        cbGrilleL.Enabled = enable AndAlso chkDouble.Checked
    End Sub

    ''' <summary>
    ''' A supplier, a category, a sub-category and a size grid are needed, and a good EAN code when
    ''' one is typed; the values are then kept for the caller.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim errString As String = Nothing
        Dim code As String = tbEAN.Text.Trim

        If CInt(If(cbFourn.SelectedValue, -1)) <= 0 Then
            errString = My.Resources.TxtVousDevezChoisirUnFournisseur
        ElseIf CInt(If(cbCat.SelectedValue, -1)) <= 0 Then
            errString = My.Resources.TxtVousDevezChoisirUneCategorie
        ElseIf cbSCat.SelectedValue Is Nothing Then
            errString = My.Resources.TxtVousDevezChoisirUneSousCategorie
        ElseIf cbGrille.SelectedValue Is Nothing OrElse (chkDouble.Checked AndAlso cbGrilleL.SelectedValue Is Nothing) Then
            errString = "Vous devez choisir une grille"
        ElseIf showPrix AndAlso pnlEAN.Visible AndAlso code.Length <> 0 Then
            errString = Utils.CompleteCheckEAN(code, True)
            If errString Is Nothing Then tbEAN.Text = code
        End If

        If errString IsNot Nothing Then
            SyvozaMessage.Show(errString, Me.Text, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        _idFourn = CInt(cbFourn.SelectedValue)
        _idCat = CInt(cbCat.SelectedValue)
        _idSCat = CInt(cbSCat.SelectedValue)
        _idGriT = CInt(cbGrille.SelectedValue)
        _idGriL = If(chkDouble.Checked, CInt(cbGrilleL.SelectedValue), -1)
        Return True
    End Function

    Private Sub ComputeMarge()
        ' Margin is the sale price over the purchase price, e.g. PA 40 and PV 100 give 2.5; a
        ' zero PA shows 0.
        If PA = 0 Then
            tbMarge.Value = 0
        Else
            tbMarge.Value = Math.Round(PV / PA, 2)
        End If
    End Sub

#Region "Evènements"
    Private Sub cbCat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCat.SelectedIndexChanged
        If Visible Then ChangeCat()
    End Sub

    Private Sub chkDouble_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDouble.CheckedChanged
        cbGrilleL.Enabled = chkDouble.Checked AndAlso cbGrille.Enabled
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If ValidateData() Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub frmModInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F8 validates as the OK button does.
        If e.KeyCode = Keys.F8 AndAlso ValidateData() Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub tbPrix_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPA.ValueChanged, tbPV.ValueChanged
        ComputeMarge()
    End Sub
#End Region

End Class
