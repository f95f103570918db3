' Runs the editing and saving of a slip for this form. StartModelEdit loads one model's lines into
' the grid control. TerminateEdit then either writes the edits back or deletes the new articles
' created during the edit. SaveBons calls PrepareBon to clean and number the headers in memory.
' Inside one transaction it then saves the headers, new articles and dataset and runs the stock,
' statistics and log updates chosen by typeDeBon. After commit it handles the client invoice,
' printing, grouping and notices. The methods share dvLigneBon, rowsBon, newArtMgr, minIdArt,
' modeRetro and margeRetro, and StartModelEdit must run before TerminateEdit.
Imports System.Data.SqlClient
Imports syvoza.slStVt
Imports syvoza.slBase
Imports syvoza.slConnect
Imports syvoza.slCommun
Imports syvoza.slTools
Imports syvoza.slBase.defs
Imports syvoza.slConnect.defs

Partial Public Class frmCommande
    Inherits syvoza.slBase.frmBaseDlg

    'Used for new article management

    '12/11/2009- intégration du prix de revente dans la saisie

    Private Sub StartModelEdit(ByVal idFourn As Integer, ByVal idMod As Integer, ByVal idGam As Integer, ByVal filterCoul As Boolean)
        ' CoulList stays Nothing unless colour filtering applies, and it is passed to
        ' RefreshControl either way.
        Dim CoulList As ArrayList = Nothing
        Dim i, idCoul, iPos As Integer

        lblMissingArt.Visible = False
        Cursor = Cursors.WaitCursor
        idCurMod = idMod
        idCurFourn = idFourn

        ' With stock/shipping info shown, the whole dataset is reloaded; otherwise only the table
        ' behind dvArtMod2 is refilled.
        If ShowStockMagExpInfo Then
            '04/04/2013
            'ATTENTION: appeler DSSaisieBon.fill() recharge les infos relative à l'expédition et donc
            'écrase ce qui a été fait en passant en saisie
            DSSaisieBon.Fill()

        Else
            DSSaisieBon.Fill(dvArtMod2.TableViewName)
            'Articles liés au modèle
        End If
        ' Runs after the fill so that articles created but not yet saved appear in the freshly
        ' loaded model view.
        newArtMgr.AddArtToModelDV(idCurMod, dvArtMod2)

        'Lignes du bon
        dvLigneBon.RowFilter = "_idMod = " & idMod
        ' Count is used as a Boolean, so the colour list is built only when filtering is asked for
        ' and the model has at least one line.
        If filterCoul And dvLigneBon.Count Then
            'Détermination des couleurs présentes dans le bon à partir de la table DSSaisieBon
            CoulList = New ArrayList
            For i = 0 To dvLigneBon.Count - 1
                ' Find searches dvArt2 on its sort key to get the line's article row and read its
                ' colour. Duplicates are skipped, so lines with colours 3, 3, 5 give the list {3,
                ' 5}.
                iPos = dvArt2.Find(dvLigneBon(i)("idArt"))
                idCoul = dvArt2.Item(iPos)("idCoul")
                If Not (CoulList.Contains(idCoul)) Then CoulList.Add(idCoul)
            Next i
        End If

        ucCTLBon1.SetData(dvLigneBon, rowsBon, dvArtMod2)
        If ShowStockMagExpInfo Then ucCTLBon1.SetRetroData(dvArtModRetro)

        ' The retrocession setup runs only while the selector is enabled, and it disables the
        ' selector at once. Later calls to StartModelEdit on this form therefore keep the first
        ' mode and margin.
        If UsePrixRevente AndAlso UcModeRetrocession1.Enabled Then
            UcModeRetrocession1.Enabled = False
            ' Only a central post reads the mode from the selector; other posts keep the modeRetro
            ' already held by the form.
            If MyPoste.IsCentral Then
                Me.modeRetro = UcModeRetrocession1.SelectedTypeRetro
            End If
            ' margeRetro is -1 in every mode except Marge, where the selector's margin is passed
            ' to the control.
            If modeRetro = TypeRetro.ColisageFournisseur Then
                margeRetro = -1
            Else
                'marge commune aux 2 modes restants: Marge et Prix remise
                'dans un cas on récupère une marge en 'dur' dans l'autre comme marge récupérée
                'd'un montant de remise en appliquant cette remise au montant de l'achat
                For Each info As cRetroInfo In retroInfoList.Values
                    ' Every retro info entry takes the chosen mode, so the control applies it per
                    ' article.
                    info.ModeRetro = Me.modeRetro
                Next
                If modeRetro = TypeRetro.Marge Then
                    margeRetro = UcModeRetrocession1.GetMarge()
                Else
                    margeRetro = -1
                End If
                'Rmq: on ne passe aucune marge pour les modes PrixNet et Auto: Si  'Auto' on appliquera les conditions de la centrale
                'ces conditions etant recuperé dans cRetroInfo (cf ligne 'For Each...' ci-dessus)

            End If
            ' The two purchase-price columns of the recap grid and the totals panel are shown only
            ' with an active retro mode and when the user may see purchase prices.
            If modeRetro <> TypeRetro.Aucune AndAlso Utils.CanViewPA Then
                fgRecap.Cols(6).Visible = True
                fgRecap.Cols(7).Visible = True
                pnTotauxExp.Visible = True
            End If
            ucCTLBon1.SetRetroOptions(retroInfoList, margeRetro)
        End If

        ' New articles get ids after this mark, so cancelling in TerminateEdit deletes exactly the
        ' articles created during this edit.
        minIdArt = newArtMgr.LastId


        ' If RefreshControl returns False, the editor stays hidden and edit mode is not entered,
        ' though minIdArt and the retro settings are already set.
        If ucCTLBon1.RefreshControl(idCurMod, idGam, filterCoul, CoulList) Then
            UcSaisieArt2.Visible = True
            ucCTLBon1.Visible = True
            pnBas.Visible = True
            EditionMode(True)
            Me.idGam = idGam

            ucCTLBon1.SelectFirstCell()
            ucCTLBon1.Select()
            ' Resets the display to the first mode, and only assigns the index when it differs.
            If cbDisplayType.SelectedIndex <> 0 Then cbDisplayType.SelectedIndex = 0

        End If
        ' Releases the temporary colour list once RefreshControl has used it.
        If CoulList IsNot Nothing Then
            CoulList.Clear()
            CoulList = Nothing
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' On save, a failed purchase-price retro check shows an error and returns before anything is
    ''' hidden, so the user stays in the editor to correct it.
    ''' </summary>
    Private Sub TerminateEdit(ByVal save As Boolean)        'Sub appeler par l'événement CtlBon1.btnCancel.OnClick
        If save Then
            If UsePrixRevente AndAlso Not ucCTLBon1.CheckPARetro() Then
                SyvozaMessage.Show(My.Resources.TxtImpossibleDeValiderLaRetrocessionDeCertainsArticles & vbCrLf & My.Resources.TxtCorrigezLeProblemeAvantDeValiderVotreSaisie, My.Resources.TitleErreurDeSaisie, , MessageBoxIcon.Error)
                Exit Sub
            End If
            ucCTLBon1.UpdateDataView()
            ' The changed purchase and sale prices are recorded in PAPVModHash only when the
            ' global price mode is MAJVariationPAPV.
            If gGlobalOptions.ModePAArt = ModeModifArticlePA.MAJVariationPAPV Then ucCTLBon1.UpdateNewPAPVList(PAPVModHash)
            ' The model recap and then the recap grid are rebuilt from the updated line view.
            UpdateModelRecapData()
            UpdateRecapGrid()
        Else
            'Remove new art operated during editing
            newArtMgr.DeleteNewArtAfter(minIdArt)
        End If

        ucCTLBon1.Visible = False
        UcSaisieArt2.Visible = False
        pnBas.Visible = False

        EditionMode(False)
        ' Clears the range id that StartModelEdit set when editing began.
        idGam = 0
        modelFilter.FocusModel()
    End Sub

    ''' <summary>
    ''' Cycles through the display types and wraps to the first: with three items, index 2 goes to 0
    ''' and index 1 goes to 2.
    ''' </summary>
    Private Sub ChangeDisplayMode()
        If cbDisplayType.SelectedIndex = cbDisplayType.Items.Count - 1 Then
            cbDisplayType.SelectedIndex = 0
        Else
            cbDisplayType.SelectedIndex += 1
        End If

    End Sub

    Private Sub OnDisplayModeChange()
        ' The control is told whether it is visible, along with the new mode.
        ucCTLBon1.ChangeDisplayMode(cbDisplayType.SelectedValue, ucCTLBon1.Visible)
        'Seul cas où on peut modifier le PR
        If CInt(cbDisplayType.SelectedValue) = CTLDisplayMode.Prix AndAlso Not gAdminOptMgr.HasRight(PosteAccess.ModifPR) Then
            ucCTLBon1.AllowEdit(False)
        Else
            ucCTLBon1.AllowEdit(True)
        End If

        'Modifiable par défaut dans les autres cas
    End Sub

    Private Sub SaveBons()
        ' The window is 15 days either side of now, so a slip dated 20 days ago asks for
        ' confirmation. Answering No sets DialogResult to None so the dialog stays open, and
        ' focuses the date.
        If CDate(Me.dtpDate.Value) < Now.AddDays(-15) OrElse CDate(Me.dtpDate.Value) > Now.AddDays(15) Then
            If SyvozaMessage.Show(My.Resources.LaDateDuBonEstEnDehorsDUnePlageDeDateDeUnMois, My.Resources.ConfirmezVousLOpération, Me.Text, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Me.DialogResult = Windows.Forms.DialogResult.None
                dtpDate.Select()
                Exit Sub
            End If
        End If

        ' The controls and cursor are restored in the Finally block on every exit path.
        DisableControls()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' PrepareBon runs before the transaction opens; it deletes empty lines and headers and
        ' sets numbers, dates and discounts on the in-memory rows.
        PrepareBon()

        Try
            gTxMgr.StartTransaction()

            'Boucle sur les bons (factures) à insérer / modifier
            If Not ProcessSaveFacture() Then
                ' Exit Try skips the rest of the save, including setting DialogResult, while
                ' Finally still re-enables the controls.
                gTxMgr.RollbackTransaction()
                Exit Try
            End If
            'Create new article
            newArtMgr.SaveArticleList()
            'Update id & reference valid for new articles
            newArtMgr.RefreshLignesBonDV(dvLigneBon)

            ' The dataset is bound to the open connection and transaction so its Update commits or
            ' rolls back with the new articles. It runs after RefreshLignesBonDV so the lines
            ' carry real article ids instead of the negative temporary ones.
            DSSaisie.Schema.Connections(0).DbConnection = gTxMgr.cx
            DSSaisie.Schema.Connections(0).DbTransaction = gTxMgr.CurrentTransaction
            DSSaisie.Update()

            ' Command types only write the log. Inventories and InterExp also update stocks,
            ' purchase stats and prices. Retour adds sales stats only for the depot when PR is
            ' usable. Supplier credit and loan return ask before adding purchase stats. Types not
            ' listed get no update and no log.
            Select Case typeDeBon
                Case TypeBon.CommandeFournisseur, TypeBon.CommandeInterneExp, TypeBon.CommandeInterneMag
                    WriteLog()
                Case TypeBon.Inventaire, TypeBon.Inventaire_excedent, TypeBon.InterExp
                    UpdateStocks()
                    UpdateStatA()
                    UpdatePAPV()
                    WriteLog()
                Case TypeBon.Retour
                    UpdateStocks()
                    UpdateStatA()
                    If Utils.CanUsePR AndAlso idExp = gIdDepot Then UpdateStatV()
                    WriteLog()
                Case TypeBon.Bon, TypeBon.Avoir, TypeBon.FactureClient
                    UpdateStocks()
                    UpdateStatA()
                    UpdateStatV()
                    WriteLog()
                Case TypeBon.AvoirFournisseur, TypeBon.RetourPrêt
                    UpdateStocks()
                    If SyvozaMessage.Show(My.Resources.TxtVoulezVousAjouterCesElementsAuxStatistiquesAchats, My.Resources.TitleGestionDesStatistiques, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        UpdateStatA()
                    End If
                    WriteLog()
            End Select

            ' Labels are printed before commit, so they are printed while the transaction is still
            ' open.
            If chkEtiq.Checked AndAlso chkEtiq.Visible Then PrintEtiquettes()
            gTxMgr.CommitTransaction()

            'Spec modif fact clients : elle est conditionnée par l'option interdiction modif fact client
            If typeDeBon = TypeBon.FactureClient Then
                ' The client invoice is processed after commit, so a failure here leaves the saved
                ' delivery slip in place, as the message says.
                If ProcessSaveFactureClient() Then
                    WriteLog()
                Else
                    SyvozaMessage.Show(My.Resources.LaFactureNAPasÉtéCrééeMaisLeBonDeLivraisonAÉtéCréé, My.Resources.AnnulationFacture)
                End If

            End If

            If chkPrintBon.Checked Then PrintBon()

            If typeDeBon = TypeBon.CommandeInterneMag Then
                'Si Auto.IG on crée les lignes stockées dans BCIG/BCIGFA ici
                If rowsBon.Count > 1 AndAlso idExp = gIdDepot Then
                    ' Grouping applies only to a store internal command split into several headers
                    ' for the depot, in Marge or ColisageFournisseur mode. AddBCIG returns the new
                    ' group id through its output parameter.
                    If modeRetro = TypeRetro.Marge OrElse modeRetro = TypeRetro.ColisageFournisseur Then
                        Dim idBCIG As Int32
                        Using p As New cProcExec("AddBCIG")
                            p.AddParam("idExp", idExp)
                            p.AddParam("datebon", CDate(dtpDate.Value))
                            p.AddParam("id", 0, ParameterDirection.Output)
                            p.Exec()
                            idBCIG = p.IntParamValue("id")
                        End Using
                        Using p As New cProcExec("AttachBC_BCIG")
                            p.AddParam("idBCG", idBCIG)
                            ' The idBC parameter is created once with 0 and then reset for each
                            ' remaining header before each Exec.
                            p.AddParam("idBC", 0)
                            For Each row As C1.Data.C1DataRow In rowsBon
                                If row.RowState <> C1.Data.DataRowStateEnum.Deleted Then
                                    p.ChangeParamValue("idBC", CInt(row("id")))
                                    p.Exec()
                                End If
                            Next

                        End Using
                        Using frm As New frmBCIGInfo
                            frm.ShowDialog(idBCIG)
                        End Using
                    End If
                End If
            End If
            ' Count is used as a Boolean; the notice lists the id of every hidden article that was
            ' reactivated during the save.
            If newArtMgr.ReactivatedArtList.Count Then
                Using frm As New frmExtendedMessage
                    For Each idArt As Int64 In newArtMgr.ReactivatedArtList
                        frm.AddLine(idArt.ToString, frmExtendedMessage.MessageLevel.Warning)
                    Next
                    frm.ShowDialog(My.Resources.ArticlesRéactivés, My.Resources.LesArticlesSuivantsQuiÉtaientMasquésOntÉtéRéactivésLorsDeLaSaisieDeCeBon)
                End Using
            End If

            ' Warehouse processing runs for every slip type except commands.
            If cBaseEntrepotMgr.IsInUse AndAlso Not Utils.IsTypeBonCommande(typeDeBon) Then
                gEntrepotMgr.ProcessEntrepotUpdate()
            End If

            If cBaseEffitraceMgr.IsInUse Then
                ' Only the first header's id is sent, for the three types handled below.
                Dim idBon As Int32 = CInt(CType(rowsBon(0), C1.Data.C1DataRow)("id"))
                If typeDeBon = TypeBon.CommandeFournisseur Then
                    gEffitraceMgr.GenCommandeFournisseur(idBon)
                ElseIf typeDeBon = TypeBon.CommandeInterneMag Then
                    gEffitraceMgr.GenCommandeInterne(idBon)
                ElseIf typeDeBon = TypeBon.Retour Then
                    gEffitraceMgr.GenRetourMag(idBon)
                End If
            End If
            ' Ignore is set only when the whole save completes.
            Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Catch ex As Exception
            ' Any failure in the block rolls back and is rethrown wrapped in a save-error
            ' exception, with the original as inner exception.
            gTxMgr.RollbackTransaction()
            Throw New cTools.SyvozaException(My.Resources.ErrorErreurDeSauvegardeDuBon, ex)
        Finally
            EnableControls()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
        'CHANGE: model update and grid recap update must be done in TerminateEdit (only case where the save is possible)
    End Sub

    ''' <summary>
    ''' Hook for derived forms; returning False makes SaveBons roll back and stop before anything is
    ''' written.
    ''' </summary>
    Protected Overridable Function ProcessSaveFacture() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Hook for derived forms run after commit for client invoices; False shows the warning that
    ''' only the delivery slip exists.
    ''' </summary>
    Protected Overridable Function ProcessSaveFactureClient() As Boolean
        Return True
    End Function


    Private Sub PrepareBon()
        Dim row As C1.Data.C1DataRow
        Dim retroCoeff As Double = 1
        'Fixe la date de livraison, supprime les lignes nulles
        If StoredInCommandeTable Then
            ' Lines are treated as empty by their ordered quantity or their quantity, depending on
            ' which table the slip is stored in.
            dvLigneBon.RowFilter = "quantiteCom <= 0"
        Else
            dvLigneBon.RowFilter = "quantite <= 0"
        End If

        ' Always deletes item 0 and relies on a deleted row leaving the filtered view, so Count
        ' drops on each pass. A negative idArt marks an unsaved new article, which is also removed
        ' from the manager.
        Do Until dvLigneBon.Count = 0
            'Suppr nouvel article si nécessaire
            If CLng(dvLigneBon.Item(0)("idArt")) < 0 Then newArtMgr.DeleteNewArt(dvLigneBon.Item(0)("idArt"))
            'Suppression ligne
            dvLigneBon.Item(0).Delete()
        Loop
        ' The filter is cleared so later steps see every remaining line.
        dvLigneBon.RowFilter = ""
        'We can have lines which are temporarily unlinked to any ref
        newArtMgr.RemoveUnlinkedArt(dvLigneBon)
        ' Purchase prices are divided by 1 + margin: a margin of 0.25 gives a coefficient of 1.25,
        ' and a price of 100 becomes 80. The same coefficient is stored in comRetro for some
        ' types.
        If UsePrixRevente AndAlso UcModeRetrocession1.IsMargeVisible Then
            retroCoeff = 1 + margeRetro
            If retroCoeff <> 1 Then
                For i As Integer = 0 To dvLigneBon.Count - 1
                    row = dvLigneBon.Item(i)
                    row("prixAchat") = cv.CMoney(CDbl(row("prixAchat")) / retroCoeff)
                    row.EndEdit()
                Next
            End If
        End If
        For Each row In rowsBon
            ' A header with no remaining child lines is deleted; every other header gets its
            ' number, discount, note and dates.
            If row.GetChildRows.GetLength(0) = 0 Then
                row.Delete()
            Else
                'Fixe le n° de bon
                Select Case typeDeBon
                    Case TypeBon.InterExp 'Calculé dans bd aussi
                        ' Each slip type draws from its own numbering sequence. InterExp, supplier
                        ' credit and loan return show the number in tbNum, while the others
                        ' collect numbers in numBons.
                        row("numero") = CStr(Utils.CalculateNumBon(TypeNumerotationBon.CommandeMagasin, row("idMag")))    '131205
                        tbNum.Text = row("numero")

                    Case TypeBon.AvoirFournisseur
                        row("numero") = CStr(Utils.CalculateNumBon(TypeNumerotationBon.ReglementClient, row("idMag")))
                        tbNum.Text = row("numero")

                    Case TypeBon.RetourPrêt
                        row("numero") = CStr(Utils.CalculateNumBon(TypeNumerotationBon.ReglementClient, row("idMag")))
                        tbNum.Text = row("numero")


                    Case TypeBon.Retour
                        ' Return numbers depend on both the shipping site and the header's
                        ' supplier.
                        row("numero") = CStr(Utils.CalculateNumBon(TypeNumerotationBon.BonLivraison, idExp, row("idFourn")))
                        If numBons Is Nothing Then numBons = New ArrayList
                        numBons.Add(row("numero"))
                        ' pointe is 1 only when the post allows it and the box is checked.
                        row("pointe") = If(CanPointe AndAlso chkPointe.Checked, 1, 0)
                    Case TypeBon.Bon,
                         TypeBon.Avoir,
                         TypeBon.FactureClient
                        'PROVISOIRE: 11 0513 - nbonliv ne resynchronise pas au passage d'1 an
                        row("numero") = CStr(Utils.CalculateNumBon(TypeNumerotationBon.FactureClient, idExp))
                        If numBons Is Nothing Then numBons = New ArrayList
                        numBons.Add(row("numero"))

                    Case TypeBon.CommandeInterneExp
                        row("numero") = CStr(Utils.CalculateNumBon(TypeNumerotationBon.CommandeInterneExp, idExp))
                        If numBons Is Nothing Then numBons = New ArrayList
                        numBons.Add(row("numero"))

                    Case TypeBon.CommandeInterneMag 'Calculé dans bd aussi
                        row("numero") = CStr(Utils.CalculateNumBon(TypeNumerotationBon.CommandeMagasin, idExp))
                        If numBons Is Nothing Then numBons = New ArrayList
                        numBons.Add(row("numero"))

                    Case TypeBon.CommandeFournisseur
                        ' Supplier commands are numbered automatically only with AutoNumBC;
                        ' otherwise the number typed in tbNum is used.
                        If gGlobalOptions.AutoNumBC Then
                            row("numero") = CStr(Utils.CalculateNumBon(TypeNumerotationBon.AvoirFournisseur, row("idMag")))
                        Else
                            row("numero") = tbNum.Text.Trim
                        End If
                        If numBons Is Nothing Then numBons = New ArrayList
                        numBons.Add(row("numero"))

                    Case Else
                        row("numero") = tbNum.Text.Trim
                End Select
                'suivant le mode de saisie la remise est fixée ou pas en saisie
                If ClientMode Then
                    ' Discounts are stored times 100, so 0.05 becomes 5. In client mode each
                    ' header takes its store's discount by supplier, otherwise the form's single
                    ' discount.
                    row("remise") = GetRemiseFromMag(CInt(row("idFourn"))) * 100
                Else
                    row("remise") = CDbl(tbRemise.Value) * 100
                End If
                row("obs") = Me.tbObs.Text

                ' Command types set three dates, and the store internal command uses the slip date
                ' for all of them. All other types set only the delivery date and reset
                ' totAtypique. comRetro is 1 for supplier and store commands and retroCoeff
                ' otherwise, which stays 1 unless a margin was applied.
                Select Case typeDeBon
                    Case TypeBon.CommandeFournisseur
                        row("datecom") = CDate(Me.dtpDate.Value).ToShortDateString
                        row("dateliv") = CDate(dtpDateLivr.Value).ToShortDateString
                        row("dateregl") = CDate(dtpDateRegl.Value).ToShortDateString
                        row("comRetro") = 1
                    Case TypeBon.CommandeInterneExp
                        row("datecom") = CDate(Me.dtpDate.Value).ToShortDateString
                        row("dateliv") = CDate(dtpDateLivr.Value).ToShortDateString
                        row("dateregl") = CDate(dtpDateRegl.Value).ToShortDateString
                        row("comRetro") = retroCoeff
                    Case TypeBon.CommandeInterneMag
                        row("datecom") = CDate(Me.dtpDate.Value).ToShortDateString
                        row("dateliv") = CDate(Me.dtpDate.Value).ToShortDateString
                        row("dateregl") = CDate(Me.dtpDate.Value).ToShortDateString
                        row("comRetro") = 1
                    Case Else   'Toutes les autres saisies
                        row("datelivr") = CDate(Me.dtpDate.Value).ToShortDateString
                        row("totAtypique") = 0
                        row("comRetro") = retroCoeff
                End Select
                row.EndEdit()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prints product labels for each header that was not deleted by PrepareBon.
    ''' </summary>
    Private Sub PrintEtiquettes()
        Dim drBon As C1.Data.C1DataRow
        'Edition étiquettes produits

        For Each drBon In rowsBon
            If drBon.RowState <> C1.Data.DataRowStateEnum.Deleted Then Utils.PrintEtiquette(typeDeBon, drBon.Item("id"), False)
        Next


    End Sub


End Class
