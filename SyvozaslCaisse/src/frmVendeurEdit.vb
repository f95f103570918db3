Imports C1.Data
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slCommun

Public Class frmVendeurEdit
    ''' <summary>
    ''' The vendor row being edited: a new row from dv.AddNew when idVendeur is 0, otherwise the
    ''' existing row found by id. ValidateForm writes into it, and Cancel deletes it if it was added
    ''' or cancels its edit.
    ''' </summary>
    Private row As C1.Data.C1DataRow

    'Elle est "ShowDialog" comme les autres et donc pas de modif sauf pour l'icone.
    Public Overloads Function ShowDialog(ByRef dv As C1DataView, ByVal idVendeur As Integer) As DialogResult
        SetIcon(My.Resources.vendeur_16)

        ' The dialog requires the vendor-management access level; if CheckRights fails, the form
        ' is never shown and Abort is returned to the caller.
        RequiredAccess = UserAccess.GestionVendeurs
        RevertToOldLevel = True
        If Not CheckRights(False) Then
            Return DialogResult.Abort
        End If


        'Sélection magasin
        Controls.Remove(ucElemSel)
        ' The designer's selector is replaced by a ucMagSel built from it and re-added to
        ' Controls, so the key handlers and ValidateForm work with the shop picker.
        ucElemSel = New ucMagSel(ucElemSel)
        Controls.Add(ucElemSel)
        ucElemSel.InitSelectionMode()

        ' An id of 0 means creation: the new vendor defaults to the current workstation's shop,
        ' single-shop mode and active.
        If idVendeur = 0 Then
            row = dv.AddNew()
            ucElemSel.MonoSelectionId = slBase.defs.MyPoste.IdMag
            chkMultimag.Checked = False
            chkActif.Checked = True
        Else
            ' Find searches on the view's sort key, so the sort is set to "id" first; the position
            ' it returns indexes the view.
            dv.Sort = "id"
            row = dv(dv.Find(idVendeur))
            tbNom.Text = row("nom")
            tbPrenom.Text = row("prenom")
            tbAdresse.Text = row("adresse").ToString()
            tbAdresse2.Text = row("adresse2").ToString()
            tbCodePostal.Text = row("cp").ToString()
            tbVille.Text = row("ville").ToString()
            tbTel1.Text = row("tel1").ToString()
            tbTel2.Text = row("tel2").ToString()
            tbPointagePassword.Text = row("password").ToString()
            chkActif.Checked = row("actif")


            'sélection du magasin.
            If CInt(row("idMag")) = 0 Then
                chkMultimag.Checked = True
            Else
                ucElemSel.MonoSelectionId = row("idMag")
                chkMultimag.Checked = False
            End If
        End If

        'Montrer la form.
        Return MyBase.ShowDialog()
    End Function


    ''' <summary>
    ''' An empty name shows an error and sets DialogResult to None so the dialog stays open;
    ''' otherwise every field is copied into row, EndEdit commits it, and DialogResult OK closes the
    ''' form.
    ''' </summary>
    Private Sub ValidateForm()
        If tbNom.Text.Length = 0 Then
            SyvozaMessage.Show(My.Resources.TxtLeNomEstObligatoire, My.Resources.TitleErreurDeSaisie, _
             SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = DialogResult.None
            Exit Sub
        End If

        row("nom") = tbNom.Text
        row("prenom") = tbPrenom.Text
        row("adresse") = tbAdresse.Text
        row("adresse2") = tbAdresse2.Text
        row("cp") = tbCodePostal.Text
        row("ville") = tbVille.Text
        row("tel1") = tbTel1.Text
        row("tel2") = tbTel2.Text
        row("password") = tbPointagePassword.Text
        row("actif") = chkActif.Checked

        ' Mirrors the loading rule: multi-shop is saved as idMag 0, otherwise as the selector's
        ' single shop id.
        If (chkMultimag.Checked) Then
            row("idMag") = 0
        Else
            row("idMag") = ucElemSel.MonoSelectionId
        End If

        row.EndEdit()

        'On detruit le GUID si necessaire.
        If chkActif.Checked = False AndAlso (row("uniqueId") IsNot DBNull.Value) Then
            cSyvozaConnector.DeleteVendeurGuid(row("uniqueId"))
        End If

        DialogResult = DialogResult.OK
    End Sub


    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' A row added by ShowDialog is removed from the view; an existing row only has its pending
        ' edit discarded.
        If row.RowState = C1.Data.DataRowStateEnum.Added Then
            row.Delete()
        Else
            row.CancelEdit()
        End If
    End Sub


    Private Sub chkMultimag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMultimag.CheckedChanged
        ' The KeyPress handler reads this Enabled state to decide whether Enter on tbTel2 stops on
        ' the selector or validates directly.
        ucElemSel.Enabled = (chkMultimag.Checked = False)
    End Sub

    Private Sub frmVendeurEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Pressing Enter on the name field checks it, then moves to first name; fields from first
        ' name up to tel2 get a Tab; Enter on the selector validates. Handled stops any further
        ' processing of the key.
        If e.KeyChar = Constants.vbCr Then

            'Dans le cas où l'on est sur le champ nom, on le vérifie et on passe au champs suivant
            If (ActiveControl Is tbNom) Then
                If (tbNom.Text.Length = 0) Then
                    SyvozaMessage.Show(My.Resources.TxtLeNomEstObligatoire, My.Resources.TitleErreurDeSaisie)
                Else
                    ActiveControl = tbPrenom
                End If
                e.Handled = True
                Exit Sub
            End If

            'Si on est entre le nom et le téléphone 2
            'Je vais pas emmerder à tester tous les controles savoir lequel est le prochain.
            If ActiveControl.TabIndex >= tbPrenom.TabIndex AndAlso ActiveControl.TabIndex < tbTel2.TabIndex Then
                SendKeys.Send(vbTab)
                e.Handled = True
                Exit Sub
            End If

            If (ActiveControl Is tbTel2) Then
                'Soit on est en magasin simple ( ActiveControl.Enabled = False), Pas de sélection de magasin, donc validation directe sur entrer.
                'Soit on passe sur la selection du magasin.
                If ucElemSel.Enabled Then
                    ActiveControl = ucElemSel
                Else
                    ValidateForm()
                End If
                e.Handled = True
                Exit Sub
            End If

            If ActiveControl Is ucElemSel Then
                ValidateForm()
                e.Handled = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub frmVendeurEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Moving focus to OK first lets the current field's validation events, such as the
        ' postal-code lookup, run before ValidateForm reads the fields.
        If e.KeyCode = Keys.F8 Then
            ActiveControl = btOK
            ValidateForm()
            Exit Sub
        End If

        If e.KeyCode = Keys.F12 AndAlso CInt(row("Id")) > 0 Then
            PrepareBarCodeData()
        End If
    End Sub

    Private Sub PrepareBarCodeData()

        'On verifie que l'on a un uniqueId pour le vendeur, si non
        'on le gènere maintenant.
        If row("uniqueId") Is DBNull.Value Then
            Dim newGuid As String = Guid.NewGuid.ToString
            row("uniqueId") = newGuid
            row.EndEdit()

            Using cx As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
                cx.SetVendeurGUID(CInt(row("id")), newGuid)
            End Using
        End If


        'en win : Identifiant;CodeSte;CodeMag;Id Vendeur; IdPoste que j'envois en http 
        Using frm As New frmVendeurBarCode
            ' The shop id here is the current workstation's shop, not the vendor's idMag.
            Dim barcodeData As String = String.Format("{0};{1};{2};{3};{4}", row("uniqueId"), slTools.defs.gCompanyCode, slBase.defs.MyPoste.IdMag, row("id"), slBase.defs.MyPoste.PosteId)
            frm.ShowDialog(barcodeData)
        End Using
    End Sub

    Private Sub tbCodePostal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbCodePostal.Validated
        ' A Nothing result from GetCity leaves the town that was typed unchanged.
        Dim cityname As String = slCommun.Utils.GetCity(tbCodePostal.Text)

        If Not cityname Is Nothing Then
            tbVille.Text = cityname
        End If

    End Sub

End Class
