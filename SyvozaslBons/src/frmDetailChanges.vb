' Displays and edits the quantity change requests attached to one delivery record, identified by
' the idBon passed to ShowDialog. FillGrid loads that record, its change rows and its article
' lines into DSLivrChanges and copies the change rows into the grid. AddChange, ValidateEdit and
' DeleteChange keep dvLivrChanges and the grid in step, and each then calls
' RefreshStateOnGridChange. That call sets etatChange to Demande or Aucun, and RefreshState then
' updates the label and buttons from it. AcceptChanges applies every listed row through stored
' procedures inside one transaction, RejectChanges only marks the record as Rejet, and ClosingForm
' saves any pending changes when the form closes.
Imports Syvoza.slConnect.defs
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slBase.defs

Public Class frmDetailChanges
    Inherits Syvoza.slBaseGrid.frmBaseGrid

    ''' <summary>
    ''' Each value is the grid column index, so the entries of myColList must stay in this order;
    ''' lastCol has no entry in that list.
    ''' </summary>
    Protected Enum colDef
        sel
        idArt
        desc
        QttBon
        QttRecue
        lastCol
    End Enum

    Dim myColList As New List(Of Syvoza.slCommun.cGridColDesc) From {
                New Syvoza.slCommun.cGridColDesc(My.Resources.ButtonSel, Syvoza.slCommun.cGridColDesc.gridColType.cCol_sel, 4),
                New Syvoza.slCommun.cGridColDesc("Code"),
                New Syvoza.slCommun.cGridColDesc("Description", Syvoza.slCommun.cGridColDesc.gridColType.cCol_text),
                New Syvoza.slCommun.cGridColDesc(My.Resources.ButtonQteInit, Syvoza.slCommun.cGridColDesc.gridColType.cCol_num),
                New Syvoza.slCommun.cGridColDesc("Qte. reçue", Syvoza.slCommun.cGridColDesc.gridColType.cCol_num, 4)
                }

    ''' <summary>
    ''' Set by ShowDialog and used by FillGrid's filters and by AddChange and AcceptChanges.
    ''' </summary>
    Dim idBon As Integer
    ''' <summary>
    ''' Initialisation du formulaire
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        fgAllowEdit = True
        hasTotalRow = False
        colList = myColList
    End Sub

    ''' <summary>
    ''' Stores idBon before the base dialog opens. When MyPoste.IsCaisse is true, accept and reject
    ''' are always hidden; otherwise they are hidden only if CheckRights(True) fails for
    ''' modification access.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal idBon As Integer) As DialogResult

        Me.idBon = idBon
        If MyPoste.IsCaisse Then
            btAccept.Visible = False
            btReject.Visible = False
        Else
            RequiredAccess = UserAccess.Modification
            If CheckRights(True) = False Then
                btAccept.Visible = False
                btReject.Visible = False
            End If
        End If
        ShowDialog = MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Recharge l'ensemble des données et contrôles
    ''' </summary>
    Private Sub RefreshState()

        ' A null state is treated as Aucun and written back, so the Select below always has a
        ' value to match.
        If dvBon(0)("etatChange") Is DBNull.Value Then
            dvBon(0)("etatChange") = EtatChangeBLI.Aucun
        End If

        ' Add is disabled only in Accepte, delete only in Aucun, reject is enabled only in
        ' Demande, and accept only in Demande and Rejet; editing is blocked only once the request
        ' has been accepted.
        Select Case dvBon(0)("etatChange")
            Case EtatChangeBLI.Accepte
                lblEtat.Text = My.Resources.LaDemandeDeChangementAÉtéAcceptéeEtEstDéjàPriseEnCompteDansLeBon
                Me.fgAllowEdit = False
                Me.BtAdd.Enabled = False
                Me.BtDelete.Enabled = True
                Me.BtAccept.Enabled = False
                Me.BtReject.Enabled = False
            Case EtatChangeBLI.Aucun
                lblEtat.Text = My.Resources.AucuneDemandeDeModificationSurCeBon
                Me.fgAllowEdit = True
                Me.BtAdd.Enabled = True
                Me.BtDelete.Enabled = False
                Me.BtAccept.Enabled = False
                Me.BtReject.Enabled = False
            Case EtatChangeBLI.Demande
                lblEtat.Text = My.Resources.DemandeDeModificationSurLesArticlesSuivants
                Me.fgAllowEdit = True
                Me.BtAdd.Enabled = True
                Me.BtDelete.Enabled = True
                Me.BtAccept.Enabled = True
                Me.BtReject.Enabled = True
            Case EtatChangeBLI.Rejet
                lblEtat.Text = My.Resources.LaDemandeDeModificationSuivanteAÉtéRejetée
                Me.fgAllowEdit = True
                Me.BtAdd.Enabled = True
                Me.BtDelete.Enabled = True
                Me.BtAccept.Enabled = True
                Me.BtReject.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Remplissage du tableau décrivant les changements demandés
    ''' </summary>
    ''' <returns>Nombre de lignes affichées</returns>
    Protected Overrides Function FillGrid() As Integer
        Dim i As Integer

        Dim changeLine As C1.Data.C1DataRow

        Dim filters As New C1.Data.FilterConditions()

        ' All three tables are limited to this record: the header by its id and the change and
        ' article lines by idLivr.
        filters.Add(New C1.Data.FilterCondition(DSLivrChanges, "LivraisonRetour", "id=" & idBon))
        filters.Add(New C1.Data.FilterCondition(DSLivrChanges, "LivrChange", "idLivr=" & idBon))
        filters.Add(New C1.Data.FilterCondition(DSLivrChanges, "LigneLivr", "idLivr=" & idBon))
        Me.BeginDatabaseSearch()
        Me.DSLivrChanges.Fill(filters, False)
        Me.EndDatabaseSearch()

        ' Runs before the empty check, so the label and buttons are set even when there are no
        ' change rows.
        RefreshState()
        If dvLivrChanges.Count = 0 Then
            Return 0
        End If

        For i = 0 To dvLivrChanges.Count - 1
            ' The VB / operator gives a fraction, so 4 rows report 0, 0.25, 0.5 and 0.75.
            StepProgressBar(i / dvLivrChanges.Count)
            changeLine = dvLivrChanges.Item(i)
            With fgResult.Rows.Add
                .Item(colDef.idArt) = changeLine.Item("idArt")
                .Item(colDef.desc) = Syvoza.slCommun.cArtInfo.GetArtInfo(changeLine.Item("idArt"))
                .Item(colDef.QttBon) = changeLine.Item("qttInitiale")
                .Item(colDef.QttRecue) = changeLine.Item("qttChange")
            End With
        Next

        Return dvLivrChanges.Count

    End Function

    ''' <summary>
    ''' Prise en compte d'une quantité modifiée directement dans le tableau
    ''' </summary>
    Protected Overrides Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As C1.Win.C1FlexGrid.CheckEnum) As Boolean
        ' Ticking the selection box needs no data update.
        If c = colDef.sel Then
            Return True
        End If

        Dim gridRow As C1.Win.C1FlexGrid.Row = fgResult.Rows(r)
        ' Locates the change row by article id, with the value taken from the grid row being
        ' edited.
        Dim chgRowIdx As Integer = dvLivrChanges.Find(CLng(gridRow(colDef.idArt)))
        Dim change As Decimal = CDec(fgResult.Editor.Text)

        ' Re-entering the current received quantity changes nothing.
        If change = CDec(gridRow(colDef.QttRecue)) Then
            Return True
        End If

        ' Entering the initial quantity means no change is left, so the row is removed from the
        ' data and the grid; for example, with an initial 10 and a received 7, typing 10 removes
        ' the line.
        If change = CDec(gridRow(colDef.QttBon)) Then
            dvLivrChanges.Delete(chgRowIdx)
            fgResult.Rows.Remove(r)
        Else
            dvLivrChanges.Item(chgRowIdx)("qttChange") = change
        End If

        RefreshStateOnGridChange()
        Return True
    End Function

    ''' <summary>
    ''' Ajout d'une nouvelle ligne de changement
    ''' </summary>
    Private Sub AddChange()
        Dim change As Decimal

        ' A null return means the prompt was cancelled and nothing happens.
        Dim idAr As String = cTools.GetInput(My.Resources.EntrezLeCodeBarre, 13)
        If idAr IsNot Nothing Then
            Dim lineIdx As Integer

            ' Is the article available in the order ?
            lineIdx = dvLigneLivr.Find(CLng(idAr))
            ' Only articles already on this record's lines can get a change request.
            If lineIdx < 0 Then
                SyvozaMessage.Show(My.Resources.LeCodeEntréNeCorrespondPasÀUnArticleDuBon, My.Resources.ModificationDeBon)
                Exit Sub
            End If

            ' Valid the received quantity
            If Not cTools.EnterDecimalNumber(My.Resources.EntrezLaQuantitéReçue, change) Then
                Exit Sub
            End If

            ' Check if article is already listed
            Dim i As Integer
            Dim chgRowIdx As Integer
            ' Starts at 1 to skip the grid's fixed row. An article already listed is updated in
            ' place rather than added twice, following the same rules as ValidateEdit.
            For i = 1 To fgResult.Rows.Count - 1
                If CStr(fgResult.Item(i, colDef.idArt)) = idAr Then
                    If change = fgResult.Item(i, colDef.QttRecue) Then
                        Exit Sub
                    End If
                    chgRowIdx = dvLivrChanges.Find(CLng(idAr))
                    If change = fgResult.Item(i, colDef.QttBon) Then
                        dvLivrChanges.Delete(chgRowIdx)
                        fgResult.Rows.Remove(i)
                    Else
                        dvLivrChanges.Item(chgRowIdx)("qttChange") = change
                        fgResult.Item(i, colDef.QttRecue) = change
                    End If

                    RefreshStateOnGridChange()
                    Exit Sub
                End If
            Next

            ' Check if changed value isn't the same as the order value
            If change = dvLigneLivr(lineIdx)("quantite") Then
                SyvozaMessage.Show(My.Resources.LaQuantitéEntréeCorrespondDéjàÀLaQuantitéReçue, My.Resources.ModificationDeBon)
                Exit Sub
            End If

            ' EndEdit commits the new row to the view, so dvLivrChanges.Count includes it when
            ' RefreshStateOnGridChange runs.
            With dvLivrChanges.AddNew
                .Item("idLivr") = Me.idBon
                .Item("idArt") = CLng(idAr)
                .Item("qttChange") = change
                .Item("qttInitiale") = CDec(dvLigneLivr(lineIdx)("quantite"))
                .EndEdit()
            End With

            With fgResult.Rows.Add
                .Item(colDef.idArt) = CLng(idAr)
                .Item(colDef.desc) = Syvoza.slCommun.cArtInfo.GetArtInfo(idAr)
                .Item(colDef.QttBon) = dvLigneLivr(lineIdx)("quantite")
                .Item(colDef.QttRecue) = change
            End With

            RefreshStateOnGridChange()

        End If


    End Sub

    ''' <summary>
    ''' Suppression d'une ligne de changement
    ''' </summary>
    Private Sub DeleteChange()
        Dim i As Integer
        Dim findSel As Boolean = False
        Dim idx As Integer

        ' A first pass only checks whether any row is ticked, so the confirmation below is never
        ' asked for an empty selection.
        For i = 1 To Me.fgResult.Rows.Count - 1
            If Me.fgResult.Item(i, colDef.sel) Then
                findSel = True
                Exit For
            End If
        Next

        If findSel Then
            ' Changes already applied to the record need explicit confirmation before their
            ' requests are removed.
            If dvBon(0)("etatChange") = EtatChangeBLI.Accepte Then
                If SyvozaMessage.Show(My.Resources.LesModificationsDemandéesSurCeBonOntDétàÉtéAcceptéesEtIntégréesAuBon, My.Resources.ConfirmezVousLaModificationDeLaDemande, My.Resources.ModificationDeBon, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If
            End If
            ' Walks backwards so that removing a row does not shift the indexes still to be
            ' visited.
            For i = fgResult.Rows.Count - 1 To 1 Step -1
                If Me.fgResult.Item(i, colDef.sel) Then
                    idx = dvLivrChanges.Find(CLng(fgResult.Item(i, colDef.idArt)))
                    dvLivrChanges.Delete(idx)
                    fgResult.Rows.Remove(i)
                End If
            Next

            RefreshStateOnGridChange()

        End If
    End Sub

    ''' <summary>
    ''' Rafraichissement des données et contrôles lors d'une modification
    ''' </summary>
    Private Sub RefreshStateOnGridChange()
        ' Derives the state from the remaining rows: none left gives Aucun, any left gives
        ' Demande. This also resets a Rejet or Accepte state as soon as the list is edited.
        If dvLivrChanges.Count = 0 Then
            dvBon(0)("etatChange") = EtatChangeBLI.Aucun
        Else
            dvBon(0)("etatChange") = EtatChangeBLI.Demande
        End If
        ' Ends pending edits on both views so the new values reach the data set before
        ' RefreshState reads them.
        Me.BindingContext.Item(dvBon).EndCurrentEdit()
        Me.BindingContext.Item(dvLivrChanges).EndCurrentEdit()

        Me.RefreshState()
    End Sub

    ''' <summary>
    ''' Mise à jour des changements sur le bon d'origine
    ''' </summary>
    Private Sub AcceptChanges()
        Dim i As Integer, idLigneLivr As Integer
        Dim idCom As Integer = 0
        ' Kept so that a failure can restore the previous state.
        Dim etatAvant As Object = dvBon(0)("etatChange")
        ' Keyed by line index, this holds only the first quantity seen for each line, so a
        ' rollback restores the value from before this call.
        Dim oldQtt As New Dictionary(Of Integer, Object)

        ' A null idCom stays 0, which skips the per-article update of the linked order line.
        If Not (dvBon(0)("idCom") Is DBNull.Value) Then
            idCom = dvBon(0)("idCom")
        End If

        Try
            gTxMgr.StartTransaction()

            Using stock As New slConnect.cProcExec("AcceptBLIChanges")
                stock.AddParam("idBL", Me.idBon)
                stock.AddParam("applyMagDest", CBool(dvBon(0)("pointe")))
                ' Placeholder parameters; the loop sets their values for each grid row before each
                ' Exec.
                stock.AddParam("idArt", CLng(0))
                stock.AddParam("diffQtt", CDec(0))

                For i = 1 To Me.fgResult.Rows.Count - 1
                    stock.ChangeParamValue("idArt", CLng(Me.fgResult(i, colDef.idArt)))
                    ' diffQtt is received minus initial, so receiving 8 of 10 passes -2. The order
                    ' update below passes the opposite sign, 2.
                    stock.ChangeParamValue("diffQtt", CDec(Me.fgResult(i, colDef.QttRecue)) - CDec(Me.fgResult(i, colDef.QttBon)))
                    stock.Exec()
                    idLigneLivr = dvLigneLivr.Find(CLng(fgResult(i, colDef.idArt)))
                    If Not oldQtt.ContainsKey(idLigneLivr) Then
                        oldQtt(idLigneLivr) = dvLigneLivr(idLigneLivr)("quantite")
                    End If
                    dvLigneLivr(idLigneLivr)("quantite") = CDec(Me.fgResult(i, colDef.QttRecue))

                    If idCom <> 0 Then
                        Syvoza.slCommun.SqlUtils.ExecSimpleProc("UpdateLigneBCFromBLChange", "idCom", idCom, "idArt", CLng(fgResult(i, colDef.idArt)), "change", CDec(Me.fgResult(i, colDef.QttBon)) - CDec(Me.fgResult(i, colDef.QttRecue)))
                    End If
                Next

            End Using

            DSLivrChanges.Update()

            ' Statistics for the record are deleted and then rebuilt from its updated quantities.
            Syvoza.slCommun.SqlUtils.ExecSimpleProc("DeleteStatFromBL", "idBL", Me.idBon)
            Syvoza.slCommun.SqlUtils.ExecSimpleProc("AddStatAFromBL", "idBL", Me.idBon, "sortieStock", 1, "applyMagDest", CBool(dvBon(0)("pointe")))
            ' AddStatVFromBL runs only when Utils.CanUsePR() is true and the record's idMag equals
            ' defs.gIdDepot.
            If Utils.CanUsePR() AndAlso CInt(dvBon(0)("idMag")) = defs.gIdDepot Then
                Syvoza.slCommun.SqlUtils.ExecSimpleProc("AddStatVFromBL", "idBL", Me.idBon, "sortieStock", 1)
            End If

            Me.dvBon(0)("etatChange") = EtatChangeBLI.Accepte

            Me.BindingContext.Item(dvBon).EndCurrentEdit()
            Me.BindingContext.Item(dvLivrChanges).EndCurrentEdit()

            ' Close raises FormClosing, so ClosingForm's save of pending changes runs here, before
            ' the commit.
            Me.Close()

            gTxMgr.CommitTransaction()
        Catch ex As Exception
            SyvozaMessage.Show(My.Resources.UneErreurSEstProduiteDurantLaValidationDeLaDemandeDeChangement, ex.Message, My.Resources.ModificationDeBon)
            gTxMgr.RollbackTransaction()
            ' The database rollback does not reset the in-memory rows, so the saved quantities and
            ' state are put back by hand.
            For Each kv As KeyValuePair(Of Integer, Object) In oldQtt
                dvLigneLivr(kv.Key)("quantite") = kv.Value
            Next
            Me.dvBon(0)("etatChange") = etatAvant
            Me.BindingContext.Item(dvBon).EndCurrentEdit()
        End Try
    End Sub

    ''' <summary>
    ''' Rejet des changements pour un bon
    ''' </summary>
    Private Sub RejectChanges()
        ' Rejecting only changes the state; the change rows and line quantities stay as they are.
        Me.dvBon(0)("etatChange") = EtatChangeBLI.Rejet

        Me.BindingContext.Item(dvBon).EndCurrentEdit()
        Me.BindingContext.Item(dvLivrChanges).EndCurrentEdit()

        RefreshState()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Gestion des données et du résultat lors de l'appui sur le bouton de fermeture
    ''' </summary>
    Private Sub ClosingForm()
        ' OK tells the caller that data was written, and Cancel that nothing changed. This runs on
        ' every close, including those from AcceptChanges and RejectChanges.
        If Me.DSLivrChanges.HasChanges() Then
            DSLivrChanges.Update()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub btAdd_Click(sender As System.Object, e As System.EventArgs) Handles btAdd.Click
        AddChange()
    End Sub

    Private Sub btDelete_Click(sender As System.Object, e As System.EventArgs) Handles btDelete.Click
        DeleteChange()
    End Sub

    Private Sub frmDetailChanges_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ClosingForm()
    End Sub

    Private Sub btAccept_Click(sender As System.Object, e As System.EventArgs) Handles btAccept.Click
        Me.AcceptChanges()
    End Sub

    Private Sub btReject_Click(sender As System.Object, e As System.EventArgs) Handles btReject.Click
        Me.RejectChanges()
    End Sub
End Class
