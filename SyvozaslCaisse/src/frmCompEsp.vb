' Cash payment dialog that takes the remaining amount due and collects the amount paid and the
' cash tendered. Pressing Enter in the amount field copies a valid amount into the tendered field
' and moves focus there. Pressing Enter in the tendered field, or clicking OK, runs the same
' checks before the dialog closes. Both amounts must be non-zero. The amount may not exceed the
' remaining amount, and it may not exceed the cash tendered.
Imports Syvoza.slTools
Imports Syvoza.slBase

Public Class frmCompEsp
    Inherits frmBaseDlg

    ''' <summary>
    ''' Stores the remaining amount passed to ShowDialog, which is the upper bound for the amount
    ''' paid in every check.
    ''' </summary>
    Private _montantInit As Double

    Public ReadOnly Property Montant() As Double
        Get
            Return tbEspMontant.Value
        End Get
    End Property

    Public ReadOnly Property Encaisse() As Double
        Get
            Return tbEspEncaisse.Value
        End Get
    End Property

    ''' <summary>
    ''' The amount field starts at the full remaining amount, so a caller passing 50 sees 50 already
    ''' entered with focus in that field.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal montant As Double) As System.Windows.Forms.DialogResult
        SetIcon(My.Resources.money_16)
        HelpIndex = HelpPage.Caisse
        _montantInit = montant
        tbEspMontant.Value = montant

        tbEspMontant.Select()

        Return MyBase.ShowDialog()
    End Function

    Private Sub frmCompEsp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only a plain Enter is handled here; a modified Enter falls through untouched.
        If (e.KeyCode = Keys.Return And e.Modifiers = 0) Then
            If (Me.ActiveControl Is tbEspMontant) Then

                ' The typed text is validated first so the checks below compare the value just
                ' entered.
                tbEspMontant.ValidateText()

                ' A zero amount does nothing, but the key is still marked handled below.
                If tbEspMontant.Value <> 0 Then
                    If tbEspMontant.Value > _montantInit Then
                        SyvozaMessage.Show(My.Resources.TxtLeMontantNePeutEtreSuperieurAuMontantRestant, My.Resources.TxtReglement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Warning)

                        tbEspMontant.SelectAll()
                    Else
                        ' The tendered field is prefilled with the amount so exact payment needs
                        ' one more Enter. For example, an amount of 30 fills 30, which the user
                        ' can overwrite with 50.
                        tbEspEncaisse.Value = tbEspMontant.Value
                        tbEspEncaisse.Select()
                    End If
                End If

                e.Handled = True
            ElseIf Me.ActiveControl Is tbEspEncaisse Then

                tbEspEncaisse.ValidateText()

                If tbEspEncaisse.Value <> 0 Then
                    ' The checks run in a fixed order: zero amount, then above the remaining
                    ' amount, then above the tendered cash. Focus goes back to the field at fault.
                    If tbEspMontant.Value = 0 Then
                        SyvozaMessage.Show(My.Resources.TxtVousDevezEntrerDesMontantsValides, My.Resources.TxtReglement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Warning)

                        tbEspMontant.Select()
                        tbEspMontant.SelectAll()
                    ElseIf tbEspMontant.Value > _montantInit Then
                        SyvozaMessage.Show(My.Resources.TxtLeMontantNePeutEtreSuperieurAuMontantRestant, My.Resources.TxtReglement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Warning)

                        tbEspMontant.Select()
                        tbEspMontant.SelectAll()
                    ElseIf tbEspMontant.Value > tbEspEncaisse.Value Then
                        SyvozaMessage.Show(My.Resources.TxtLeMontantEncaisseNePeutEtreSuperieurAuMontantPaye, My.Resources.TxtReglement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Warning)

                        tbEspEncaisse.SelectAll()
                    Else
                        ' Setting DialogResult on the modal form closes it. This happens only when
                        ' every check passes.
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    End If
                End If

                e.Handled = True
            End If
        End If
    End Sub

    Private Sub frmCompEsp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' This also swallows the carriage-return character, so Enter has no effect beyond the
        ' KeyDown handling.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' A zero in either field is rejected. Resetting DialogResult to None keeps the dialog open
        ' instead of letting OK close it.
        If tbEspMontant.Value = 0 Or tbEspEncaisse.Value = 0 Then
            SyvozaMessage.Show(My.Resources.TxtVousDevezEntrerDesMontantsValides, _
                               My.Resources.TxtReglement, _
                               SyvozaMessageBoxButtons.OK, _
                               MessageBoxIcon.Exclamation)
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        If tbEspMontant.Value > _montantInit Then
            SyvozaMessage.Show(My.Resources.TxtLeMontantNePeutEtreSuperieurAuMontantRestant, _
                               My.Resources.TxtReglement, _
                               SyvozaMessageBoxButtons.OK, _
                               MessageBoxIcon.Exclamation)
            tbEspMontant.SelectAll()
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        ' For example, an amount of 30 with 20 tendered is refused, while 30 with 50 tendered
        ' passes.
        If tbEspMontant.Value > tbEspEncaisse.Value Then
            SyvozaMessage.Show(My.Resources.TxtLeMontantEncaisseNePeutEtreSuperieurAuMontantPaye, _
                               My.Resources.TxtReglement, _
                               SyvozaMessageBoxButtons.OK, _
                               MessageBoxIcon.Exclamation)
            tbEspEncaisse.SelectAll()
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
    End Sub
End Class
