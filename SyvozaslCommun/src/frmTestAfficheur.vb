' Manual test dialog for the cAfficheur display device. Init opens a new connection, and only on
' success enables pnlAction, where the remaining handlers send sample sales, totals and stored
' messages. Close and FormClosing dispose the connection. The handlers other than Init call aff
' with no null check, so they depend on a successful Init first.
Imports Syvoza.slTools

Public Class frmTestAfficheur
    Inherits slBase.frmBaseDlg

    Private aff As cAfficheur

    ''' <summary>
    ''' Any previous connection is disposed before a new one is made, so two instances never coexist
    ''' on the device.
    ''' </summary>
    Private Sub btInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btInit.Click
        If aff IsNot Nothing Then
            aff.Dispose()
            aff = Nothing
        End If
        aff = New cAfficheur()
        ' On a failed open, the instance is kept but pnlAction is not enabled. The error message
        ' names the configured COM port from defs.gAfficheurOptMgr.
        If Not aff.IsOpen Then
            SyvozaMessage.Show("Initialisation de l'afficheur: erreur de connexion.", _
                               String.Format("Vérifiez que l'afficheur est branchée sur le port COM{0} et qu'il est allumé", defs.gAfficheurOptMgr.ComPort), _
                               "Erreur d'accés", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        pnlAction.Enabled = True
    End Sub
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        aff.Clear()
    End Sub
    Private Sub btVente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVente.Click
        ' The four buttons below exercise the DisplayVente overloads: price alone, with a message,
        ' with a quantity, and with both. A negative price shows a return.
        aff.DisplayVente("Manteau", 112.5)
    End Sub
    Private Sub btVenteMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVenteMsg.Click
        aff.DisplayVente("Lièvre".ToUpperInvariant(), "Retour", -112.5)
    End Sub
    Private Sub btVenteQte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVenteQte.Click
        aff.DisplayVente("Bottes", 3, 35)
    End Sub
    Private Sub btVenteQteMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVenteQteMsg.Click
        aff.DisplayVente("Chaussures", "Soldes", 2, 14.3)
    End Sub
    Private Sub btTotal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTotal.Click
        aff.DisplayTotal(123.2)
    End Sub

    Private Sub btPrepMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrepMsg.Click
        ' Slots 1 to 3 each get two lines. The first two slots use accented and symbol characters
        ' to check how the device renders them.
        aff.SetMessage(1, "Message 1: Démo", "é{[-|è`\çâêîôûä")
        aff.SetMessage(2, "Message 2: Démo", "ëïöü@°}£µù§~")
        aff.SetMessage(3, "Message 3: Démo", "Démo ligne 3_2")
    End Sub
    Private Sub btCloseCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCloseCom.Click
        aff.Dispose()
        aff = Nothing
        pnlAction.Enabled = False
    End Sub
    Private Sub btSelfTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelfTest.Click
        aff.SelfTest()
    End Sub
    Private Sub btDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDisp.Click
        Dim dm As cAfficheur.AffDisplayMethod
        ' When neither Defile nor Tourne is checked, the display falls back to AlterneTout.
        If rbDefile.Checked Then
            dm = cAfficheur.AffDisplayMethod.Defile
        ElseIf rbTourne.Checked Then
            dm = cAfficheur.AffDisplayMethod.Tourne
        Else
            dm = cAfficheur.AffDisplayMethod.AlterneTout
        End If
        aff.DisplayMessage(chkMsg1.Checked, chkMsg2.Checked, chkMsg3.Checked, dm)
    End Sub
    Private Sub frmTestAfficheur_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' aff is Nothing here if the user already closed the connection, so Dispose is skipped in
        ' that case.
        If aff IsNot Nothing Then
            aff.Dispose()
        End If
    End Sub

End Class
