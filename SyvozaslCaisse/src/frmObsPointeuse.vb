''' <summary>
''' Dialog for recording a free-text observation about a seller. ShowDialog binds the combo to the
''' current store's sellers from gVendeurMgr.MesVendeurs before showing the form. OK or F8 runs
''' ValidateData, which rejects empty text by setting DialogResult to None so the dialog stays open.
''' Otherwise it records the observation with the picker's date through AddPointageObs and closes
''' with OK.
''' </summary>
Public Class frmObsPointeuse
    Inherits slBase.frmBaseDlg

    Public Overloads Function ShowDialog() As DialogResult
        SetIcon(My.Resources.Green_16)
        Dim vd As C1.Data.C1DataView = gVendeurMgr.MesVendeurs
        cbVendeurs.ValueMember = "idvendeur"
        cbVendeurs.DisplayMember = "nomcomplet"
        cbVendeurs.DataSource = vd

        Return MyBase.ShowDialog()
    End Function

    Private Sub ValidateData()
        If tbObs.Text.Length = 0 Then
            Syvoza.slTools.SyvozaMessage.Show(My.Resources.ErrorVousDevezEntrerUnTexteDObservation, My.Resources.TitleErreurDeSaisie)
            tbObs.Select()
            Me.DialogResult = DialogResult.None
            Exit Sub
        End If

        gVendeurMgr.AddPointageObs(CInt(cbVendeurs.SelectedValue), DateTimePicker1.Value, tbObs.Text)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateData()
    End Sub

    Private Sub frmObsPointeuse_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F8 Then
            ValidateData()
        End If
    End Sub
End Class
