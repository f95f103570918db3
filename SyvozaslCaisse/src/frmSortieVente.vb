' A confirmation dialog for a cash-register withdrawal. The caller can disable saving when it
' opens the dialog, and F3 closes it with Yes only while saving is still enabled.
Imports C1.Win.C1FlexGrid

Public Class frmSortieVente
    Inherits Syvoza.slBase.frmBaseDlg

    Public Sub New()
        ' Cet appel est requis par le concepteur Windows Form.
        InitializeComponent()
    End Sub

    Public Overloads Function ShowDialog(allowSaving As Boolean) As DialogResult
        HelpIndex = slBase.HelpPage.Caisse_Retraits
        If Not allowSaving Then
            btSave.Enabled = False
        End If
        Return MyBase.ShowDialog()
    End Function

    Private Sub frmSortieVente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 And btSave.Enabled Then
            DialogResult = Windows.Forms.DialogResult.Yes
        End If
    End Sub
End Class
