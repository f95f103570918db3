' Manages the list of vendeurs shown through the dvVendeurs view of DSVendeurs, limited to rows
' with idMag 0 or the current poste's IdMag. Adding and editing go through frmVendeurEdit, which
' is given the same view. Deactivating only sets actif to False and queues the row's uniqueId. OK
' then saves the dataset first, sends the queued ids to cSyvozaConnector and refreshes
' gVendeurMgr, so nothing leaves the form until it is confirmed.
Imports Syvoza.slBase
Imports Syvoza.slTools

Public Class frmVendeurs
    Private Const defaultSort As String = "nom, prenom"
    Private defaultRowFilter As String
    Private pendingGuidDeletes As New System.Collections.Generic.List(Of String)

    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Public Overloads Function ShowDialog() As DialogResult
        SetIcon(My.Resources.vendeurs_16)
        ' Must be built before ShowInactives runs: with IdMag 5 it gives "(idMag = 0 or idMag =
        ' 5)".
        defaultRowFilter = String.Format("(idMag = 0 or idMag = {0})", MyPoste.IdMag)
        dvVendeurs.Sort = defaultSort


        DSVendeurs.Fill()

        lstVendeurs.Columns("actif").Caption = My.Resources.TxtVendeurActif
        lstVendeurs.Columns("nom").Caption = My.Resources.TxtNom
        lstVendeurs.Columns("prenom").Caption = My.Resources.TxtPrenom

        ShowInactives()

        Return MyBase.ShowDialog()
    End Function

    Private Sub ShowInactives()
        If chkDisplayInactive.Checked Then
            dvVendeurs.RowFilter = defaultRowFilter
            btActivate.Visible = True
        Else
            ' With IdMag 5 the filter becomes "(idMag = 0 or idMag = 5) and actif=1", so a row
            ' just deactivated drops out of the list at once.
            dvVendeurs.RowFilter = String.Format("{0} and actif=1", defaultRowFilter)
            btActivate.Visible = False
        End If
    End Sub

    Private Sub EditSelection()
        If CInt(lstVendeurs.SelectedValue) = 0 Then Beep() : Exit Sub

        Using dlgVd As New frmVendeurEdit
            dlgVd.ShowDialog(dvVendeurs, CInt(lstVendeurs.SelectedValue))
        End Using

        ' Restores the name sort in case the edit dialog left the shared view sorted another way.
        dvVendeurs.Sort = defaultSort
    End Sub

    Private Sub chkDisplayInactive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayInactive.CheckedChanged
        ShowInactives()
    End Sub

    Private Sub btEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdit.Click
        EditSelection()
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click

        Using dlgVd As New frmVendeurEdit
            ' An id of 0 asks the edit dialog for a new vendeur rather than an existing one.
            dlgVd.ShowDialog(dvVendeurs, 0)
        End Using

        dvVendeurs.Sort = defaultSort
    End Sub

    Private Sub btTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTransfer.Click
        Dim sav = dvVendeurs.RowFilter
        Using dlgVd As New frmSelVendeurAutre
            dlgVd.ShowDialog(False)
        End Using

        dvVendeurs.RowFilter = sav
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Dim vdId = CInt(lstVendeurs.SelectedValue)

        If vdId = 0 Then Beep() : Exit Sub

        If SyvozaMessage.Show(My.Resources.TxtSiVousDesactivezUnVendeurIlDisparaitraDeLaListeDesVendeurs, My.Resources.TxtLeTransfertDUnVendeurSEffectueDansLeNouveauMagasinEn, vbCrLf + "Voulez-vous vraiment désactiver ce vendeur ?", "Gestion des vendeurs", SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Find searches the current sort key, so the view is switched to "id" before looking
            ' up vdId and put back afterwards; Find returns -1 when no row matches.
            dvVendeurs.Sort = "id"
            Dim index As Integer = dvVendeurs.Find(vdId)
            Dim uniqueId As Object = dvVendeurs(index).Item("uniqueId")
            dvVendeurs(index).Item("actif") = False
            dvVendeurs.Sort = defaultSort

            ' Rows without a uniqueId queue nothing, and the queue is only sent when OK saves.
            If Not uniqueId Is DBNull.Value Then
                pendingGuidDeletes.Add(CStr(uniqueId))
            End If
        End If
    End Sub

    Private Sub btActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActivate.Click
        Dim vdId = CInt(lstVendeurs.SelectedValue)

        If vdId = 0 Then Beep() : Exit Sub

        dvVendeurs.Sort = "id"
        ' Uses the same switch to an "id" sort as deactivation so that Find looks up vdId.
        dvVendeurs(dvVendeurs.Find(vdId))("actif") = True
        dvVendeurs.Sort = defaultSort
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Try
            If DSVendeurs.HasChanges Then
                DSVendeurs.Update()
                ' Runs only after Update succeeds; if Update throws, the queued ids are kept for
                ' the next try.
                For Each guid As String In pendingGuidDeletes
                    cSyvozaConnector.DeleteVendeurGuid(guid)
                Next
                pendingGuidDeletes.Clear()
                gVendeurMgr.RefreshDataFromDB()
            End If

        Catch ex As Exception
            If cTools.ExceptionContains(ex, "IX_Vendeur") Then
                SyvozaMessage.Show(My.Resources.TxtUnDesVendeursQueVousAvezAjouteExisteDejaDansUnAutre, My.Resources.TitleGestionDesVendeurs)
            Else
                SyvozaMessage.Show(ex.Message, My.Resources.TitleGestionDesVendeurs)
                ' DialogResult is reset to None only in this branch.
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        End Try
    End Sub

    Private Sub lstVendeurs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVendeurs.DoubleClick
        EditSelection()
    End Sub


End Class
