' A dialog that lists the vendors from the vendor manager's AutresVendeurs view, narrowed by a
' name search, and runs in one of two modes chosen by ShowDialog: selection, where OK is shown, or
' transfer, where it is hidden. Searching fills the grid. Confirming (a button, double-click or
' Enter) passes through ValidateDialog, which stores the selected row's vendor id in _selectedId.
' Transfer mode then hands that id to the manager's Transfer. Callers read the chosen id through
' SelectedVendeurId after the dialog closes.
Imports C1.Data
Imports C1.Win
Imports Syvoza.slTools


Partial Public Class frmSelVendeurAutre
    Inherits slBase.frmBaseDlg

    ''' <summary>
    ''' Grid column indexes, with the hidden vendor id in column 0.
    ''' </summary>
    Private Enum coldef As Integer
        id
        nomComplet
        nomMag
    End Enum

    Private _selectedId As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property SelectedVendeurId() As Integer
        Get
            Return _selectedId
        End Get
    End Property

    Public Overloads Function ShowDialog(ByVal selectionMode As Boolean) As DialogResult
        SetIcon(My.Resources.vendeurs_16)
        If selectionMode Then
            Me.Text = My.Resources.TitleSelectionVendeur
        Else
            Me.Text = My.Resources.TitleTransferVendeur
        End If
        Me.btOK.Visible = selectionMode
        'entetes
        Me.fgVendeurs.Cols(coldef.nomComplet).Caption = My.Resources.TxtNom
        Me.fgVendeurs.Cols(coldef.nomMag).Caption = My.Resources.TxtMagasin
        Return MyBase.ShowDialog()
    End Function

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        Dim searchDV As C1DataView = Defs.gVendeurMgr.AutresVendeurs
        Dim c As Integer
        If Me.tbSearchNom.Text.Length <> 0 Then
            ' The name condition is joined with "and" onto whatever filter the view already
            ' carries.
            searchDV.RowFilter &= " and " & cTools.PrepareDataviewLikeSearch("NomComplet", cTools.SearchMode.containing, Me.tbSearchNom.Text)
        End If
        ' Keeps only row 0, the caption row, so earlier results are cleared before refilling.
        Me.fgVendeurs.Rows.Count = 1
        ' No match leaves the grid empty, beeps and returns focus to the search box.
        If searchDV.Count = 0 Then
            Beep()
            Me.tbSearchNom.Select()
            Exit Sub
        End If
        For c = 0 To searchDV.Count - 1
            With Me.fgVendeurs.Rows.Add()
                .Item(coldef.id) = searchDV(c)("idvendeur")
                .Item(coldef.nomComplet) = searchDV(c)("nomcomplet")
                ' The store column shows the name for the row's idMag, not the number itself.
                .Item(coldef.nomMag) = slCommun.defs.gMagSelector.ElemName(CInt(searchDV(c)("idMag")))
            End With
        Next
        Me.fgVendeurs.Select()
    End Sub

    Private Function ValidateDialog() As Boolean
        ' Row 0 is the caption row, so only RowSel 1 or more counts as a choice; otherwise
        ' _selectedId keeps its previous value.
        If fgVendeurs.RowSel > 0 Then
            _selectedId = CInt(Me.fgVendeurs.Item(Me.fgVendeurs.RowSel, coldef.id))
            Return True
        End If
        Return False
    End Function

    Private Sub btTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTransferer.Click
        If Not ValidateDialog() Then
            ' Resetting DialogResult to None keeps the form open after the button click.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        Defs.gVendeurMgr.Transfer(_selectedId)
        ' With time clocking on, a transferred vendor is told about and given an arrival punch
        ' right away.
        If Defs.gVendeurMgr.UsePointeuse Then
            SyvozaMessage.Show(My.Resources.TxtCeVendeurVaAutomatiquementEtreMarqueCommePresentSur, My.Resources.TitleTransferVendeur, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
            Defs.gVendeurMgr.AddPointage(_selectedId, cVendeurMgr.typePointage.Arrivee)
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If Not ValidateDialog() Then
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub fgVendeurs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgVendeurs.DoubleClick
        If Not ValidateDialog() Then
            Exit Sub
        End If
        ' When OK is hidden (transfer mode), this transfers like the transfer button and closes
        ' with OK, not Yes.
        If Not btOK.Visible Then
            btTransfer_Click(sender, e)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub fgVendeurs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgVendeurs.KeyDown
        ' Only Enter confirms; every other key is ignored.
        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If
        If Not ValidateDialog() Then
            Exit Sub
        End If
        If Not btOK.Visible Then
            btTransfer_Click(sender, e)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
