' Turns the bons entered in this form into their side effects once they are saved: stock updates,
' article and vendor statistics, purchase and sale price changes, one log entry per bon, and
' printing. It also handles the form's keyboard shortcuts, closing and edit events. The methods
' share state held by the form. rowsBon has one data row per bon, and some rows may be marked
' deleted. recapList holds the recap lines at the same positions as rowsBon. numBons holds the bon
' numbers for non-deleted rows only. PAPVModHash holds the pending price changes. UpdateStocks and
' UpdateStatA set stocksUpdated and statsUpdated, which WriteLog passes to every log entry, so
' those flags only read True if the updates ran first. FreeMemory sets these structures to Nothing
' when the form closes.
Imports System.ComponentModel
Imports C1.Data
Imports C1.Win.C1Input
Imports C1.Win.C1Ribbon
Imports Syvoza.slBase
Imports Syvoza.slBase.Rights
Imports Syvoza.slBase.defs
Imports Syvoza.slBaseGrid.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slCommun.Utils
Imports Syvoza.slConnect
Imports Syvoza.slStVt.Bons
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools

Partial Public Class frmCommande
    Inherits frmBaseDlg

    ''' <summary>
    ''' Ecriture du log en fonction du type de bon
    ''' </summary>
    Protected Overridable Sub WriteLog()
        ' Recomputed for each non-deleted bon as the sum of its recap lines. The single-bon types
        ' further down read the on-screen total labels instead.
        Dim lastTot As Double
        Dim lastQtt As Decimal

        Select Case typeDeBon
            Case TypeBon.BonCommande, TypeBon.BonLivraison, TypeBon.BonRetrocession, TypeBon.BonLivraisonClient, TypeBon.BonCommandeClient, TypeBon.BonLivraisonInterne, TypeBon.BonCommandeInterne
                ' idx counts every row, deleted ones included, and matches positions in recapList
                ' and lbMagasins. idxBon counts only non-deleted rows and indexes numBons. With
                ' rows A, B (deleted) and C, row C uses recapList(2), list item 2 and numBons(1).
                Dim idx As Integer = 0
                Dim idxBon As Integer = 0
                For Each rw As C1DataRow In rowsBon
                    If rw.RowState <> DataRowStateEnum.DataRowDeleted Then
                        lastQtt = 0
                        lastTot = 0
                        ' Quantity and the discounted total are summed separately so the log entry
                        ' carries both figures.
                        For Each ligne As ligneRecap In recapList(idx)
                            lastQtt += ligne.qtt
                            lastTot += ligne.totAvecRemise
                        Next
                        Select Case typeDeBon
                            Case TypeBon.BonCommande
                                ' Purchase orders name the supplier label, with the bon number
                                ' taken from numBons.
                                LogOperation(rw("idMag"), String.Format(My.Resources.TxtCreationDuBonDeCommandeN01, numBons(idxBon), lblFournT.Text), lastTot, lastQtt, TypeOperation.Commande, rw("id"), stocksUpdated, statsUpdated)

                            Case TypeBon.BonLivraison
                                ' Deliveries use the number typed in tbNum rather than numBons, so
                                ' every delivery row gets the same number in its message.
                                LogOperation(rw("idMag"), String.Format(My.Resources.CreationDuBonDeLivraisonN01, tbNum.Text, lblFournT.Text), lastTot, lastQtt, TypeOperation.Livraison, rw("id"), stocksUpdated, statsUpdated)

                            Case TypeBon.BonRetrocession
                                ' With one destination the store comes from lblMagT. Otherwise the
                                ' store name is read from the lbMagasins item at the row's own
                                ' position idx.
                                If destCount = 1 Then
                                    LogOperation(rw("idMag"), String.Format(My.Resources.TxtCreationDuBonDeRetrocessionN0Vers1, numBons(idxBon), lblMagT.Text), lastTot, lastQtt, TypeOperation.Livraison, rw("id"), stocksUpdated, statsUpdated)
                                Else
                                    LogOperation(rw("idMag"), String.Format(My.Resources.TxtCreationDuBonDeRetrocessionN0Vers1, numBons(idxBon), Me.lbMagasins.GetItemText(Me.lbMagasins.Items(idx))), lastTot, lastQtt, TypeOperation.Livraison, rw("id"), stocksUpdated, statsUpdated)
                                End If
                                ' When pointing is allowed and checked, a second entry is written
                                ' against the row's idFourn for the same bon, totals and quantity.
                                If CanPointe AndAlso chkPointe.Checked Then
                                    LogOperation(rw("idFourn"), String.Format(My.Resources.TxtFormatPointageDuBonDeRetrocessionN0De1, numBons(idxBon), lblFournT.Text), lastTot, lastQtt, TypeOperation.Livraison, rw("id"), stocksUpdated, statsUpdated)
                                End If

                            Case TypeBon.BonCommandeInterne
                                If destCount = 1 Then
                                    LogOperation(rw("idMag"), String.Format(My.Resources.TxtCreationDuBonDeCommandeInterneN0Vers1, numBons(idxBon), lblMagT.Text), lastTot, lastQtt, TypeOperation.Commande, rw("id"), stocksUpdated, statsUpdated)
                                Else
                                    LogOperation(rw("idMag"), String.Format(My.Resources.TxtCreationDuBonDeCommandeInterneN0Vers1, numBons(idxBon), Me.lbMagasins.GetItemText(Me.lbMagasins.Items(idx))), lastTot, lastQtt, TypeOperation.Commande, rw("id"), stocksUpdated, statsUpdated)
                                End If

                            ' Client and internal deliveries share one message resource and the
                            ' Livraison operation type.
                            Case TypeBon.BonLivraisonClient, TypeBon.BonLivraisonInterne
                                If destCount = 1 Then
                                    LogOperation(rw("idMag"), String.Format(My.Resources.TxtCreationDuBonDeLivraisonClientN0Vers1, numBons(idxBon), lblMagT.Text), lastTot, lastQtt, TypeOperation.Livraison, rw("id"), stocksUpdated, statsUpdated)
                                Else
                                    LogOperation(rw("idMag"), String.Format(My.Resources.TxtCreationDuBonDeLivraisonClientN0Vers1, numBons(idxBon), Me.lbMagasins.GetItemText(Me.lbMagasins.Items(idx))), lastTot, lastQtt, TypeOperation.Livraison, rw("id"), stocksUpdated, statsUpdated)
                                End If

                            Case TypeBon.BonCommandeClient
                                If destCount = 1 Then
                                    LogOperation(rw("idMag"), String.Format(My.Resources.TxtCreationDuBonDeCommandeClientN0Vers1, numBons(idxBon), lblMagT.Text), lastTot, lastQtt, TypeOperation.Commande, rw("id"), stocksUpdated, statsUpdated)
                                Else
                                    LogOperation(rw("idMag"), String.Format(My.Resources.TxtCreationDuBonDeCommandeClientN0Vers1, numBons(idxBon), Me.lbMagasins.GetItemText(Me.lbMagasins.Items(idx))), lastTot, lastQtt, TypeOperation.Commande, rw("id"), stocksUpdated, statsUpdated)
                                End If

                        End Select
                        ' Advanced only for non-deleted rows, which keeps it aligned with numBons.
                        idxBon += 1
                    End If
                    idx += 1
                Next

            ' From here on, the types use only the first row. Totals come from lblTotal and lblQtt
            ' rather than from recapList.
            Case TypeBon.Retour
                With CType(Me.rowsBon(0), C1DataRow)
                    LogOperation(.Item("idMag"), String.Format(My.Resources.TxtFormatCreationDuBonDeRetourN01, Me.tbNum.Text, Me.lblFournT.Text), lblTotal.Value, lblQtt.Value, TypeOperation.Livraison, .Item("id"), stocksUpdated, statsUpdated)
                End With

            Case TypeBon.Inventaire
                With CType(Me.rowsBon(0), C1DataRow)
                    LogOperation(.Item("idMag"), String.Format(My.Resources.TxtFormatCreationDuBonDeCreationDeStockN01, Me.tbNum.Text, Me.lblFournT.Text), lblTotal.Value, lblQtt.Value, TypeOperation.Livraison, .Item("id"), stocksUpdated, statsUpdated)
                End With

            Case TypeBon.DestruicBL
                With CType(Me.rowsBon(0), C1DataRow)
                    LogOperation(.Item("idMag"), String.Format(My.Resources.TxtFormatCreationDuBonDeSortieDeStockN0, Me.tbNum.Text), lblTotal.Value, lblQtt.Value, TypeOperation.Livraison, .Item("id"), stocksUpdated, statsUpdated)
                End With

            Case TypeBon.BonRetourClient
                With CType(Me.rowsBon(0), C1DataRow)
                    ' Customer returns take the number from numBons(0), while Retour, Inventaire
                    ' and DestruicBL use tbNum.
                    LogOperation(.Item("idMag"), String.Format(My.Resources.TxtFormatCreationDuBonDeRetourClientN01, Me.numBons(0), Me.lblFournT.Text), lblTotal.Value, lblQtt.Value, TypeOperation.Livraison, .Item("id"), stocksUpdated, statsUpdated)
                End With

            ' Any other bon type is rejected, with the type's numeric value appended to the
            ' message.
            Case Else
                Throw New SyvozaException(My.Resources.ÉcritureTraceTypeDeBonNonSupporté & CStr(typeDeBon))

        End Select
    End Sub

    ''' <summary>
    ''' Mise à jour des stocks
    ''' </summary>
    Private Sub UpdateStocks()
        For Each rw As C1DataRow In rowsBon
            If rw.RowState <> DataRowStateEnum.DataRowDeleted Then
                ' The third flag is True for BonLivraison, for Inventaire, or for BonRetrocession
                ' when modeRetro is not RetroParRajout, because AndAlso binds tighter than OrElse.
                ' The last flag is True only for BonLivraison.
                cToolsBon.DoAddStockFromBL(rw("id"), SortieStockMode, CanPointe AndAlso chkPointe.Checked, (typeDeBon = TypeBon.BonLivraison OrElse typeDeBon = TypeBon.Inventaire OrElse typeDeBon = TypeBon.BonRetrocession AndAlso modeRetro <> TypeRetro.RetroParRajout), (typeDeBon = Syvoza.slBase.TypeBon.BonLivraison))
            End If
        Next
        ' Set after every row is processed. WriteLog forwards this flag to LogOperation.
        Me.stocksUpdated = True
    End Sub

    ''' <summary>
    ''' Mise à jour des statistiques d'articles
    ''' </summary>
    Private Sub UpdateStatA()
        ' In ClientMode no article statistics run and statsUpdated keeps its previous value.
        If Not ClientMode Then
            ' One procedure object is reused for all rows. idBL is declared with 0 and replaced
            ' before each Exec.
            Using proc As New cProcExec("AddStatAFromBL")
                proc.AddParam("idBL", 0)
                proc.AddParam("sortieStock", Me.SortieStockMode)
                proc.AddParam("applyMagDest", CanPointe AndAlso Me.chkPointe.Checked)
                For Each rw As C1DataRow In rowsBon
                    If rw.RowState <> DataRowStateEnum.DataRowDeleted Then
                        proc.ChangeParamValue("idBL", rw("id"))
                        proc.Exec()
                    End If
                Next
            End Using
            ' Set only on the non-client path, once all rows have been executed.
            Me.statsUpdated = True
        End If
    End Sub

    ''' <summary>
    ''' Mise à jour des statistiques de vendeurs
    ''' </summary>
    Private Sub UpdateStatV()
        ' Unlike article statistics, vendor statistics run in every mode and set no flag.
        Using proc As New cProcExec("AddStatVFromBL")
            proc.AddParam("idBL", 0)
            proc.AddParam("sortieStock", Me.SortieStockMode)
            For Each rw As C1DataRow In rowsBon
                If rw.RowState <> DataRowStateEnum.DataRowDeleted Then
                    proc.ChangeParamValue("idBL", rw("id"))
                    proc.Exec()
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Mise à jour des PV et PA
    ''' </summary>
    Private Sub UpdatePAPV()
        ' Prices are written only in the ePA_Art article PA mode. In any other mode the pending
        ' PAPVModHash entries are simply left unused.
        If gGlobalOptions.ModePAArt = ModeModifArticlePA.ePA_Art Then
            Dim modeCoul As Boolean = True

            Dim procPA As New cProcExec("UpdatePACoul")
            procPA.AddParam("idMod", 0)
            procPA.AddParam("idCoul", 0)
            procPA.AddParam("PA", 0D)

            Dim procPV As New cProcExec("UpdatePVCoul")
            procPV.AddParam("idMag", 0)
            procPV.AddParam("idMod", 0)
            procPV.AddParam("idCoul", 0)
            procPV.AddParam("PV", 0D)

            Try
            ' PAPVModHash nests model id, then colour id, then store id. Each store holds a string
            ' with PA and PV separated by an underscore.
            For Each idMod As Integer In Me.PAPVModHash.Keys
                Dim hashMod As Hashtable = Me.PAPVModHash(idMod)
                For Each idCoul As Integer In hashMod.Keys
                    ' Récupération du PA à modifier
                    Dim hashPACoul As Hashtable = hashMod(idCoul)
                    ' Reset for each colour so that the purchase price, which does not depend on
                    ' the store, is written once per model and colour. The sale price is then
                    ' written once per store.
                    modeCoul = True
                    For Each idMag As Integer In hashPACoul.Keys
                        ' The value is split at the underscore: "12_30" gives a PA of 12 and a PV
                        ' of 30.
                        Dim PA As Double = CDbl(SubstringBefore(hashPACoul(idMag), "_"))
                        Dim PV As Double = CDbl(SubstringAfter(hashPACoul(idMag), "_"))
                        If modeCoul Then
                            procPA.ChangeParamValue("idMod", idMod)
                            procPA.ChangeParamValue("idCoul", idCoul)
                            procPA.ChangeParamValue("PA", PA)
                            Call procPA.Exec()
                            modeCoul = False
                        End If
                        procPV.ChangeParamValue("idMag", idMag)
                        procPV.ChangeParamValue("idMod", idMod)
                        procPV.ChangeParamValue("idCoul", idCoul)
                        procPV.ChangeParamValue("PV", PV)
                        Call procPV.Exec()
                    Next
                Next
            Next

            Finally
            ' Both procedures are disposed in Finally, so an exception from Exec part-way through
            ' still releases them.
            procPA.Dispose()
            procPA = Nothing
            procPV.Dispose()
            procPV = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Prends la décision d'autoriser ou non la fermeture de la fiche.
    ''' </summary>
    Private Function AllowClosingForm() As Boolean
        ' A result of Ignore closes at once, without any question, and still frees the structures.
        If Me.DialogResult = Windows.Forms.DialogResult.Ignore Then
            FreeMemory()
            Return True

        Else
            ' Only the first destination's recap list is checked. The abandon question appears
            ' only when it already holds lines.
            If recapList(0).Count <> 0 Then
                Select Case SyvozaMessage.Show(My.Resources.TxtVoulezVousAbandonnerLaSaisie, My.Resources.TitleAnnulation, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case Windows.Forms.DialogResult.Yes
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        FreeMemory()
                        Return True

                    Case Windows.Forms.DialogResult.No
                        ' Resetting DialogResult to None keeps the form open. The False result
                        ' makes the Closing handler cancel.
                        Me.DialogResult = Windows.Forms.DialogResult.None
                        Return False

                    ' Any other answer allows the close without calling FreeMemory.
                    Case Else
                        Return True

                End Select
            Else
                FreeMemory()
                Return True

            End If
        End If
    End Function

    ''' <summary>
    ''' Libération de structures de données.
    ''' </summary>
    Private Sub FreeMemory()
        ' The inner colour tables are cleared before their parent tables, then the top table is
        ' set to Nothing. FreeMemory must therefore come after any logging, update or print step
        ' that reads these structures.
        For Each idMod As Integer In Me.PAPVModHash.Keys
            Dim hashMod As Hashtable = Me.PAPVModHash(idMod)
            For Each idCoul As Integer In hashMod.Keys
                CType(hashMod(idCoul), Hashtable).Clear()
            Next
            hashMod.Clear()
            hashMod = Nothing
        Next
        Me.PAPVModHash.Clear()
        Me.PAPVModHash = Nothing

        If rowsBon IsNot Nothing Then
            rowsBon.Clear()
            rowsBon = Nothing
        End If

        ' rowsBon and numBons are checked for Nothing first. PAPVModHash, recapList and newArtMgr
        ' are used without such a check.
        If numBons IsNot Nothing Then
            numBons.Clear()
            numBons = Nothing
        End If

        ' Clears recapList entries 0 to destCount - 1, the same range as the destinations used
        ' elsewhere.
        For i As Integer = 0 To Me.destCount - 1
            Me.recapList(i).Clear()
            Me.recapList(i) = Nothing
        Next
        Me.recapList = Nothing

        Me.newArtMgr.Dispose()
        Me.newArtMgr = Nothing

        ' Detaches the store list from its data source, along with the other structures released
        ' above.
        Me.lbMagasins.DataSource = Nothing
    End Sub

    ''' <summary>
    '''  Impression des bons à la fin de la saisie
    ''' </summary>
    Protected Overridable Sub PrintBon()
        ' For each type, one detail form is reused for every non-deleted bon and opened in print
        ' mode. Cancelling a print stops the loop, so the remaining bons are not printed.
        Select Case Me.typeDeBon
            Case TypeBon.BonCommande
                Using bon As New frmDetailBC
                    For Each rw As C1DataRow In Me.rowsBon
                        If rw.RowState <> DataRowStateEnum.DataRowDeleted Then
                            bon.ShowDialog(rw("id"), AutoPrintMode.Impression)
                            If bon.PrintCanceled Then Exit For
                        End If
                    Next
                End Using

            Case TypeBon.BonCommandeInterne
                Using bon As New frmDetailBCInterne
                    For Each rw As C1DataRow In Me.rowsBon
                        If rw.RowState <> DataRowStateEnum.DataRowDeleted Then
                            bon.ShowDialog(rw("id"), AutoPrintMode.Impression)
                            If bon.PrintCanceled Then Exit For
                        End If
                    Next
                End Using

            ' Deliveries and returns share frmDetailBL. Retrocession, stock creation and stock
            ' exit bons share frmDetailBLInterne.
            Case TypeBon.BonLivraison, TypeBon.Retour
                Using bon As New frmDetailBL
                    For Each rw As C1DataRow In Me.rowsBon
                        If rw.RowState <> DataRowStateEnum.DataRowDeleted Then
                            bon.ShowDialog(rw("id"), AutoPrintMode.Impression)
                            If bon.PrintCanceled Then Exit For
                        End If
                    Next
                End Using

            Case TypeBon.BonRetrocession, TypeBon.Inventaire, TypeBon.DestruicBL
                Using bon As New frmDetailBLInterne
                    For Each rw As C1DataRow In Me.rowsBon
                        If rw.RowState <> DataRowStateEnum.DataRowDeleted Then
                            bon.ShowDialog(rw("id"), AutoPrintMode.Impression)
                            If bon.PrintCanceled Then Exit For
                        End If
                    Next
                End Using

            ' Types with no case above, including the client and internal delivery types, raise an
            ' exception here.
            Case Else
                Throw New SyvozaException("Impression bon en fin de saisie. Type de bon non supporté: " & CStr(typeDeBon))

        End Select
    End Sub


#Region " Form "

    Private Sub frmCommande_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                ' When the model filter has focus it gets F2 for itself. Otherwise F2 deletes
                ' recap lines, but only if the delete button is both enabled and visible.
                If Me.ActiveControl Is modelFilter Then
                    modelFilter.HandleKeys(Keys.F2)
                Else
                    If btDelLine.Enabled AndAlso btDelLine.Visible Then
                        Call DeleteRecapLines()

                    End If
                End If

            Case Keys.F3
                If ActiveControl Is modelFilter Then
                    modelFilter.HandleKeys(Keys.F3)
                Else
                    ' F3 accepts the current line, like btAddToRecap, but only on the entry tab
                    ' while the bottom panel is shown.
                    If Me.tcCommande.SelectedTab Is tpEntreeLigne AndAlso pnBas.Visible Then
                        Call TerminateEdit(True)
                        e.Handled = True

                    end if
                End if

            Case Keys.F4
                If Me.tcCommande.SelectedTab Is tpEntreeLigne Then
                    Call ChangeDisplayMode()
                    e.Handled = True
                End if

            Case Keys.F6
                tcCommande.SelectedTab = tpInfo
                e.Handled = True

            Case Keys.F7
                tcCommande.SelectedTab = tpEntreeLigne
                e.Handled = True

            Case Keys.F8
                ' F8 saves under the same condition as clicking btValidTout: the info tab is
                ' active and the button is enabled.
                If Me.tcCommande.SelectedTab Is Me.tpInfo And btValidTout.Enabled Then
                    Call SaveBons()
                    e.Handled = True
                End If

            Case Keys.Escape
                ' On the info tab, Escape closes the form only when the first recap is empty.
                ' Setting Cancel starts the close, and the Closing handler then frees memory
                ' without asking.
                If Me.tcCommande.SelectedTab Is tpInfo Then
                    If recapList(0).Count = 0 Then
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        e.Handled = True
                    End If
                Else ' Escape pour saisie 
                    If modelEdition Then
                        ' While editing a model, the abandon question appears only if the line
                        ' control is not itself editing. Yes discards the line.
                        If Not ucCTLBon1.isEditing AndAlso SyvozaMessage.Show(My.Resources.TxtVoulezVousAbandonnerLaSaisieDeCeModele, My.Resources.TitleAnnulation, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Me.TerminateEdit(False)
                            e.Handled = True
                        End If
                    Else
                        If modelFilter.CanCancel Then
                            ' Escap du filter modèle
                            If recapList(0).Count = 0 Then
                                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                                e.Handled = True
                            End If
                        Else
                            ' When the model filter cannot cancel, Escape is consumed so it goes
                            ' no further.
                            e.Handled = True
                        End If
                    End If

                End If

        End Select
    End Sub


    Private Sub frmCommande_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = vbCr Then
            ' On the info tab, Enter moves focus like Tab for controls whose TabIndex is from
            ' dtpDate up to, but not including, tbObs.
            If Me.tcCommande.SelectedTab Is tpInfo AndAlso Me.ActiveControl.TabIndex >= dtpDate.TabIndex AndAlso Me.ActiveControl.TabIndex < tbObs.TabIndex Then
                SendKeys.Send(ChrW(Keys.Tab))
                e.Handled = True

            ElseIf Me.ActiveControl Is modelFilter Then
                ' Le enter au filtre modèle ne doit pas passer ailleurs
                e.Handled = True

            End If
        End If
    End Sub

    Private Sub frmCommande_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Cancels the close whenever AllowClosingForm refuses it, for example after the user
        ' answers No to the abandon question.
        If Not AllowClosingForm() Then e.Cancel = True
    End Sub

#End Region


#Region " Edition "

    Private Sub btAddToRecap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAddToRecap.Click
        Call TerminateEdit(True)
    End Sub

    Private Sub tbRemise_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbRemise.Validated
        ' The discount is applied once the field passes validation, not on every keystroke.
        Call UpdateRemise()
    End Sub

    Private Sub fgRecap_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgRecap.RowColChange
        ' The grid's last row cannot be selected. Landing on it moves the selection back one row,
        ' so with 10 rows, row 9 becomes row 8.
        If Me.fgRecap.Row = Me.fgRecap.Rows.Count - 1 Then
            Me.fgRecap.Row = Me.fgRecap.Rows.Count - 2

        End If
    End Sub

    Private Sub btCancelEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelEdit.Click
        Call TerminateEdit(False)
    End Sub

#End Region

#Region " Recap "

    Private Sub btValidTout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btValidTout.Click
        Call SaveBons()
    End Sub

    Private Sub fgRecap_DoubleClick(sender As Object, e As EventArgs) Handles fgRecap.DoubleClick
        Call EditLigneBon()
    End Sub

    Private Sub cbDisplayType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDisplayType.SelectedIndexChanged
        Call OnDisplayModeChange()
    End Sub

#End Region

    Private Sub tcCommande_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tcCommande.SelectedIndexChanged
        ' Opening the entry tab puts focus in the model filter so typing can start at once, unless
        ' the filter is disabled.
        If tcCommande.SelectedTab Is tpEntreeLigne AndAlso modelFilter.Enabled Then
            Call modelFilter.FocusModel()

        End If
    End Sub

    Private Sub lbMagasins_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbMagasins.SelectedIndexChanged
        ' Recap refreshes are skipped while the form is hidden or while the list has no selection,
        ' when SelectedIndex is -1.
        If Me.Visible AndAlso lbMagasins.SelectedIndex >= 0 Then
            Call UpdateRecapGrid()
        End If
    End Sub

End Class
