' Cancels or resumes a till sale, switches the tax-refund state of a sale, and replaces a DIVERS
' article on a ticket line. For a cancel or resume, DeleteTicket asks all its questions before it
' opens a gTxMgr transaction. It then calls stored procedures for vouchers, deposits, credit
' notes, ticket options, footprint and stock, optionally calls DeleteTicketFidel, commits, and
' updates the till recap. DetaxeTicket and ChangeArtDivers follow the same pattern: they change
' the database, call ChangesInProgress and redraw the sale from the shared currentVTInfo state.
' Grid columns are read by index: column 11 as the line quantity, 13 as the line amount and 14 as
' the line id.
Imports C1.Win.C1FlexGrid
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slFidele

Partial Public Class frmCaisseEdit
    Inherits Syvoza.slBaseGrid.frmBaseRech

#Region " Traitement de la suppression de ticket "

    ''' <summary>
    ''' Every IsCanceled test in this method sees the state from before the call, because
    ''' currentVTInfo.options is only changed near the end. So one flag chooses both the direction
    ''' of every procedure and which recap method is called.
    ''' </summary>
    Private Sub DeleteTicket()
        Dim prixVTVenduArt, prixVTVenduSer, prixAcompte, prixCarteCadeau As Double

        ' The scroll position is kept so that DisplayVente can reopen the sale at the same first
        ' line.
        Dim firstLine As Integer = hScrollVente.Value
        Dim newOpt As Integer
        Dim annulationFidel As Boolean
        ' annulationFidel set to True means the loyalty card is left alone. It starts True when
        ' the sale has no card, and on a central post it can also become True through the question
        ' below.
        If currentVTInfo.idFidel = 0 Then
            annulationFidel = True
        End If


        ' Only the cancel direction is blocked by a tax refund handled by the module; resuming a
        ' cancelled sale is not checked here.
        If Not currentVTInfo.IsCanceled AndAlso currentVTInfo.IsDetaxeWithModule Then
            SyvozaMessage.Show(My.Resources.UneDétaxeEstAssociéeÀCetteVente, My.Resources.VousDevezAnnulerCetteDétaxeEnCaisseAvantDePouvoirModifierLeTicket, My.Resources.TxtAnnulationVente)


            Exit Sub
        End If
        If Not currentVTInfo.IsCanceled Then
            ' Counts the services of this ticket that are not closed, joined through their ticket
            ' lines. If there is at least one, the user must confirm before the sale can be
            ' cancelled.
            Using dcCaisse As New dcCaisseDataContext(gTxMgr.cx)
                Dim lsSer = From s In dcCaisse.Services Join tl In dcCaisse.TicketLignes On s.idTicketLigne Equals tl.id
                            Where tl.idTicket = currentVTInfo.idTicket And s.cloture = False
                If lsSer.Count <> 0 Then
                    If SyvozaMessage.Show(My.Resources.UnServiceNonClôturéEstAssociéÀCetteVente, My.Resources.SiVousAnnulezLaVenteLeServiceNeSeraPlusVisibleDansLaListeDesServices, My.Resources.ConfirmezVousLOpération, My.Resources.TxtAnnulationVente, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End Using
        End If

        ' Only central posts ask about the loyalty card. On other posts, a sale that has a card
        ' always gets its loyalty records updated.
        If MyPoste.IsCentral AndAlso Not annulationFidel Then
            If SyvozaMessage.Show(My.Resources.TxtVoulezVousAppliquerLaModificationALaCarteDeFidelite, My.Resources.TxtAnnulationVente, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) =
                Windows.Forms.DialogResult.No Then
                annulationFidel = True
            End If
        End If

        ' Every question has already been asked at this point. Each refusal inside the Try rolls
        ' back the transaction before it shows its message and exits, so nothing is half written.
        gTxMgr.StartTransaction()
        Try

            'on annule ou on reprend la vente
            If currentVTInfo.IsCanceled Then


                'la vente est reprise
                If Not cBonAchatMgr.RepriseBonsVente(currentVTInfo.idTicket) Then
                    ' Resuming is refused if RepriseBonsVente returns False. The message says one
                    ' of the sale's vouchers was used in another sale.
                    gTxMgr.RollbackTransaction()
                    SyvozaMessage.Show(My.Resources.UnDesBonsDAchatsAssociéÀCetteVenteAÉtéUtiliséDansUneAutreVente, My.Resources.LaRepriseDeLaVenteEstImpossible, My.Resources.RepriseDeVente, vbOKOnly, MessageBoxIcon.Error)
                    Exit Sub
                End If
                SqlUtils.ExecSimpleProc("AvAcRepriseVente", "idTicket", currentVTInfo.idTicket)
                ' Resuming takes 2 off the options value and cancelling adds 2. For example,
                ' options 5 becomes 7 on cancel and 7 becomes 5 on resume.
                newOpt = currentVTInfo.options - 2
                If Not annulationFidel Then
                    DeleteTicketFidel(1)
                End If
                ' On resume, SetTicketAnnul is also given clean = 1. The cancel branch calls it
                ' without that parameter.
                SqlUtils.ExecSimpleProc("SetTicketAnnul", "idTicket", currentVTInfo.idTicket, "clean", 1)
            Else

                ' vente annulée; on vérifie si des acomptes/avoirs/carte cadeaux ont été crées ou utilisés pour cette vente
                Dim success As Boolean
                Dim dateUtil As Date
                ' The initial values given to success and dateUtil only declare the output
                ' parameters. The procedure returns whether cancelling is allowed and, if not, the
                ' date the generated deposit, gift card or credit note was used.
                Using proc As New cProcExec("AvAcAnnulationVente")
                    proc.AddParam("idTicket", currentVTInfo.idTicket)
                    proc.AddParam("success", True, ParameterDirection.Output)
                    proc.AddParam("dateUtil", Now, ParameterDirection.Output)
                    proc.Exec()
                    success = proc.BoolParamValue("success")
                    dateUtil = proc.DateParamValue("dateUtil")
                End Using
                If Not success Then
                    ' annulation est interdite
                    gTxMgr.RollbackTransaction()
                    ' The message depends on the type of the sale: one for a deposit, one for a
                    ' gift card, and the credit-note message for any other sale.
                    If currentVTInfo.IsAcompte Then
                        SyvozaMessage.Show(String.Format(My.Resources.TxtFormatCetteVenteAGenereUnAcompteQuiAEteUtiliseLe0, dateUtil.ToShortDateString), My.Resources.TxtLaVenteNePeutEtreAnnuleeSansAnnulerDAbordLaVenteQuiUtiliseCetteAcompte, My.Resources.TxtAnnulationVente, vbOKOnly, MessageBoxIcon.Error)
                    ElseIf currentVTInfo.IsCarteCadeau Then
                        SyvozaMessage.Show(String.Format(My.Resources.TxtFormatCetteVenteAGenereUneCarteCadeauQuiAEteUtiliseeLe0, dateUtil.ToShortDateString), My.Resources.TxtLaVenteNePeutEtreAnnuleeSansAnnulerDAbordLaVenteQuiUtiliseCetteAcompte, My.Resources.TxtAnnulationVente, vbOKOnly, MessageBoxIcon.Error)
                    Else
                        SyvozaMessage.Show(String.Format(My.Resources.TxtFormatCetteVenteAGenereUnAvoirQuiAEteUtiliseLe0, dateUtil.ToShortDateString), My.Resources.TxtLaVenteNePeutEtreAnnuleeSansAnnulerDAbordLaVenteQuiUtiliseCetAvoir, My.Resources.TxtAnnulationVente, vbOKOnly, MessageBoxIcon.Error)
                    End If

                    Exit Sub
                End If

                'l'annulation est autorisée
                'la vente est annulée
                newOpt = currentVTInfo.options + 2
                If Not annulationFidel Then
                    ' -1 tells DeleteTicketFidel to write negative quantity and amounts. The
                    ' resume branch passes 1.
                    DeleteTicketFidel(-1)
                End If
                ' mise à jour des bons d'achats utilisés par cette vente
                cBonAchatMgr.AnnulationBonsVente(currentVTInfo.idTicket)

                SqlUtils.ExecSimpleProc("SetTicketAnnul", "idTicket", currentVTInfo.idTicket)
            End If

            ' Both branches store the new options on the ticket. The footprint is then saved after
            ' that write, and only for tickets whose footprint flag is set.
            SqlUtils.ExecSimpleProc("SetTicketOpt", "idTicket", currentVTInfo.idTicket, "opt", newOpt)
            If currentVTInfo.IsEmpreinteOK Then
                cFootprint.SaveTicketEmpreinte(currentVTInfo.idTicket, False)
            End If

            ' Deposit and gift-card sales do not move stock.
            If Not currentVTInfo.IsAcompte AndAlso Not currentVTInfo.IsCarteCadeau Then
                'gestion des stocks
                If Not slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.Stock) Then

                    Using pe As New cProcExec("UpdateStockFromTicket")
                        pe.AddParam("idTicket", currentVTInfo.idTicket)
                        pe.AddParam("annulation", If(currentVTInfo.IsCanceled, 0, 1)) '0 = reprise de ticket, 1 = annulation
                        pe.AddParam("checkStockNeg", 1, ParameterDirection.InputOutput)

                        pe.Exec()
                        If pe.IntParamValue("checkStockNeg") = -1 Then
                            gTxMgr.RollbackTransaction()
                            SyvozaMessage.Show(My.Resources.TxtLaModificationDeCetteVenteNEstPasAutoriseeLeStockPasseraitEnNegatifPourUnDesArticles, My.Resources.TxtAnnulationRepriseDeVente)
                            Exit Sub
                        End If
                    End Using
                Else

                    Using pe As New cProcExec("UpdateStockFromTicket")
                        pe.AddParam("idTicket", currentVTInfo.idTicket)
                        pe.AddParam("annulation", If(currentVTInfo.IsCanceled, 0, 1)) '0 = reprise de ticket, 1 = annulation
                        pe.Exec()
                    End Using
                End If
            End If

            ' The commit happens before the journal entry and the recap update. Failures from that
            ' point on are no longer covered by a completed transaction.
            gTxMgr.CommitTransaction()
            ' The last argument is the state before the change, so it tells the journal entry
            ' whether this was a resume or a cancel.
            frmVente.WriteAIRTAG_ANNUL(currentVTInfo.idTicket, dateCurrentCaisse, gMagSelector.SelectedElemName, CDbl(lblPrixVendu.Value), currentVTInfo.IsCanceled)


            ' The recap is only updated on a till post, and only when the till date shown matches
            ' today's short date string.
            If MyPoste.IsCaisse Then
                If dateCurrentCaisse = Now.ToShortDateString() Then
                    ' A deposit or gift-card sale puts the whole sold price into prixAcompte or
                    ' prixCarteCadeau and leaves the article and service totals at zero.
                    If lblAcompte.Visible Then
                        prixAcompte = CDbl(lblPrixVendu.Value)
                    ElseIf lblCarteCadeau.Visible Then
                        prixCarteCadeau = CDbl(lblPrixVendu.Value)
                    Else
                        Dim row As Integer
                        ' Row 0 is the header. The sign of column 13 sorts each row: with column
                        ' 13 at 30, its column 11 value goes to the article total; at -10 it goes
                        ' to the service total; at 0 it goes to neither.
                        Dim nbLignesTicket As Integer = fgVentes.Rows.Count - 1
                        For row = 1 To nbLignesTicket
                            If CDbl(fgVentes(row, 13)) > 0 Then
                                prixVTVenduArt += CDbl(fgVentes(row, 11))
                            ElseIf CDbl(fgVentes(row, 13)) < 0 Then
                                prixVTVenduSer += CDbl(fgVentes(row, 11))
                            End If
                        Next row
                    End If
                    ' A sale that was cancelled is now resumed, so RepriseVente is called;
                    ' otherwise AnnulationVente gets the same amounts.
                    If currentVTInfo.IsCanceled Then
                        gCaisseRecap.RepriseVente(CDbl(lblPrixVendu.Value), prixVTVenduArt, prixVTVenduSer,
                                                  CDbl(lblReglEsp.Value), CDbl(lblReglChq.Value), CDbl(lblReglCC.Value),
                                                  CDbl(lblReglAvoir.Value), CDbl(lblReglAcompte.Value), CDbl(lblReglCarteCadeau.Value), prixAcompte, prixCarteCadeau)
                    Else
                        gCaisseRecap.AnnulationVente(CDbl(lblPrixVendu.Value), prixVTVenduArt, prixVTVenduSer,
                                                     CDbl(lblReglEsp.Value), CDbl(lblReglChq.Value), CDbl(lblReglCC.Value),
                                                     CDbl(lblReglAvoir.Value), CDbl(lblReglAcompte.Value), CDbl(lblReglCarteCadeau.Value), prixAcompte, prixCarteCadeau)

                    End If
                    ' The recap file is rewritten after each cancel or resume on the current day.
                    gCaisseRecap.SaveDataToFile()

                End If
            End If

            ' The options are changed in memory only after every database step has succeeded.
            currentVTInfo.options = newOpt
            ChangesInProgress(True)
            currentVTInfo.hasChanges = True


            'la vente est annulée, on reinitialise l'affichage
            DisplayVente(firstLine)


        Catch ex As Exception
            ' Any failure rolls back the transaction and is wrapped with the sale-modification
            ' message before it reaches the caller.
            gTxMgr.RollbackTransaction()
            Throw New cTools.SyvozaException(My.Resources.TxtUneErreurSEstProduiteDurantLaModificationDeLaVente, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Returns False without changing anything when the module handles the refund but no refund
    ''' manager is available. It also returns False when the manager refuses the change. It returns
    ''' True once the options, the change flags and the display are updated.
    ''' </summary>
    Private Function DetaxeTicket() As Boolean
        If currentVTInfo.IsDetaxeWithModule And gDetaxeMgr Is Nothing Then
            SyvozaMessage.Show(My.Resources.UneDétaxeEstAssociéeÀCetteVente, My.Resources.VousDevezAnnulerCetteDétaxeEnCaisse, My.Resources.ModificationDétaxe)
            Return False
        End If

        Dim firstLine As Integer = hScrollVente.Value
        Dim newOpt As Integer
        'Mise à jour du ticket
        If currentVTInfo.IsDetaxe Then
            ' The refund state switches by 1: options 6 becomes 7 when a refund is added, and 7
            ' becomes 6 when it is removed.
            newOpt = currentVTInfo.options - 1
        Else
            newOpt = currentVTInfo.options + 1
        End If
        ' With no manager, the new options are written directly and the footprint is saved. With a
        ' manager, CancelDetaxe or ProcessDetaxe does the database work and receives the footprint
        ' flag. This method opens no transaction of its own.
        If gDetaxeMgr Is Nothing Then

            SqlUtils.ExecSimpleProc("SetTicketOpt", "idTicket", currentVTInfo.idTicket, "opt", newOpt)

            If currentVTInfo.IsEmpreinteOK Then
                cFootprint.SaveTicketEmpreinte(currentVTInfo.idTicket, False)
            End If
        Else

            If currentVTInfo.IsDetaxe Then
                ' If the manager fails, the method returns early and currentVTInfo.options keeps
                ' its old value.
                If Not gDetaxeMgr.CancelDetaxe(currentVTInfo.idTicket, currentVTInfo.IsEmpreinteOK) Then
                    Return False
                End If
            Else
                If Not gDetaxeMgr.ProcessDetaxe(currentVTInfo.idTicket, currentVTInfo.IsEmpreinteOK) Then
                    Return False
                End If
            End If
        End If

        currentVTInfo.options = newOpt
        ChangesInProgress(True)
        currentVTInfo.hasChanges = True


        'on reinitialise l'affichage
        DisplayVente(firstLine)
        Return True
    End Function

    ''' <summary>
    ''' reprise is 1 for a resume and -1 for a cancel. It sets the sign of the quantity and of the
    ''' amounts in both the detail line and the card totals.
    ''' </summary>
    Private Sub DeleteTicketFidel(ByVal reprise As Integer)

        Using proc As New cProcExec("AddFidelDetail")
            proc.AddParam("idCarteFid", currentVTInfo.idFidel)
            ' The date is sent as a short date string limited to 10 characters. idArt 0 means the
            ' detail line is not tied to any article.
            proc.AddParam("date", Now.ToShortDateString, 10, ParameterDirection.Input)
            proc.AddParam("idArt", 0L)

            If reprise = 1 Then
                proc.AddParam("description", My.Resources.TxtRepriseVente, 100, ParameterDirection.Input)
            Else
                proc.AddParam("description", My.Resources.TxtAnnulationVente, 100, ParameterDirection.Input)
            End If

            proc.AddParam("idMag", csInfo.idMag)
            proc.AddParam("qte", qteArtVente * reprise)
            ' The unit price is not signed. For example, lblPrixVente 120 and qteArtVente 3 give
            ' 40. On a cancel, lblPrixVendu 90 is written as pVendu -90 with qte -3.
            proc.AddParam("pVente", CV.CMoney(CDbl(lblPrixVente.Value) / CDbl(qteArtVente)))
            proc.AddParam("pVendu", CDbl(lblPrixVendu.Value) * reprise)

            proc.AddParam("utilise", False)

            proc.Exec()
        End Using

        ' Adds the signed amount and quantity to the card's totals, so a resume adds back exactly
        ' what the cancel took off.
        Using proc As New cProcExec("AddVenteFidel")
            proc.AddParam("id", currentVTInfo.idFidel)
            proc.AddParam("montant", CDbl(lblPrixVendu.Value) * reprise)
            proc.AddParam("qte", qteArtVente * reprise)
            proc.Exec()
        End Using
    End Sub

#End Region


#Region " Changement d'article DIVERS "

    ''' <summary>
    ''' Remplace l'article DIVERS de la ligne sélectionnée du détail de la vente
    ''' </summary>
    Private Sub ChangeArtDivers()


        Dim codeArt As String
        Dim newCodeBarre As String = Nothing
        Dim idArt As Long

        ' The code may have up to 13 characters. Nothing means the user closed the input without a
        ' value.
        codeArt = cTools.GetInput(My.Resources.EntrezLeCodeBarre, 13)


        If codeArt Is Nothing Then Exit Sub

        Try
            'gestion du code barre
            'vérifier le formatage du code barre
            If Not cTools.IsInteger(codeArt) OrElse CLng(codeArt) = 0 Then

                SyvozaMessage.Show(My.Resources.CodeInvalide, My.Resources.Erreur)
                Exit Sub
            Else
                'tenter de calculer l'ID de l'article à partir du code barre
                idArt = Utils.GetIdArtFromCode(codeArt, newCodeBarre)
                Using pe As New cProcExec("GetArtInfo")
                    pe.AddParam("idMag", csInfo.idMag)
                    pe.AddParam("idArt", idArt, ParameterDirection.InputOutput)
                    pe.AddParam("codeEAN", newCodeBarre, 15, ParameterDirection.InputOutput)
                    pe.AddParam("qteStock", 0D, ParameterDirection.Output)
                    pe.AddParam("pv", 0D, ParameterDirection.Output)
                    pe.AddParam("pvs", 0D, ParameterDirection.Output)
                    pe.AddParam("pam", 0D, ParameterDirection.Output)
                    pe.AddParam("dernierPA", 0D, ParameterDirection.Output)
                    pe.AddParam("idFourn", 0, ParameterDirection.Output)
                    pe.AddParam("nomFourn", "", 32, ParameterDirection.Output)
                    pe.AddParam("idMod", 0, ParameterDirection.Output)
                    pe.AddParam("nomMod", "", 50, ParameterDirection.Output)
                    pe.AddParam("nomSCat", "", 50, ParameterDirection.Output)
                    pe.AddParam("idCat", 0, ParameterDirection.Output)
                    pe.AddParam("nomCat", "", 50, ParameterDirection.Output)
                    pe.AddParam("couleur", "", 25, ParameterDirection.Output)
                    pe.AddParam("taille", "", 10, ParameterDirection.Output)
                    pe.AddParam("longueur", "", 10, ParameterDirection.Output)
                    pe.AddParam("tva", 0D, ParameterDirection.Output)
                    pe.AddParam("imageFile", "", 256, ParameterDirection.Output)
                    pe.AddParam("obs", "", 255, ParameterDirection.Output)
                    pe.Exec()
                    ' An id of zero or less means no article matches the code.
                    If pe.LngParamValue("idArt") <= 0 Then
                        ' article inexistant (code barre inconnu)
                        SyvozaMessage.Show(My.Resources.ErrorCodeBarreInvalide, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)

                        Exit Sub
                    Else
                        Dim NePasMiseAJourStock As Boolean = False
                        ' Only central posts may choose to leave the stock unchanged.
                        If MyPoste.IsCentral Then
                            If SyvozaMessage.Show(My.Resources.TxtVoulezVousAppliquerLaModificationAuxStocks, My.Resources.TxtModificationDeCode, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                NePasMiseAJourStock = True
                            End If
                        End If
                        Dim rw As Row = fgVentes.Rows(fgVentes.Row)
                        Dim artFinal As Double = CDbl(rw(11))
                        ' The stock check is only done when stock will be updated, the post lacks
                        ' the Stock right, and the line is not negative. The stock must be at
                        ' least the line quantity in column 11.
                        If Not NePasMiseAJourStock AndAlso Not slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.Stock) Then
                            If CDbl(rw(13)) >= 0 Then
                                If pe.DblParamValue("qtestock") < artFinal Then
                                    SyvozaMessage.Show(My.Resources.TxtStocksInsuffisants, My.Resources.TxtModificationDeCode, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            End If
                        End If
                        Try
                            gTxMgr.StartTransaction()
                            Dim pcs As New cCaisseAdminOptMgr(csInfo.idMag)
                            Dim pv As Double

                            ' The shop's InfoStock right decides whether the pvs price or the pv
                            ' price is the reference for the discount.
                            If pcs.HasRight(PosteAccess.InfoStock) Then
                                pv = pe.DblParamValue("pvs")
                            Else
                                pv = pe.DblParamValue("pv")
                            End If


                            ' The discount is the reference price times the quantity minus the
                            ' line amount. For example, pv 25, quantity 2 and amount 45 give a
                            ' discount of 5. A zero discount sends no discount parameters.
                            Dim remise As Double = pv * artFinal - CDbl(rw(13))
                            Using pccd As New cProcExec("ChangeArtTicketLigne")
                                ' Column 14 holds the ticket line id that ChangeArtTicketLigne
                                ' updates.
                                pccd.AddParam("idLigne", CInt(rw(14)))

                                pccd.AddParam("idArt", pe.LngParamValue("idArt"))
                                pccd.AddParam("pa", pe.DblParamValue("pam"))
                                If remise <> 0 Then
                                    pccd.AddParam("remise", remise)
                                    pccd.AddParam("idTypeRemise", 0)
                                End If
                                pccd.Exec()
                            End Using

                            ' The footprint is saved for every change of article here, whatever
                            ' the footprint flag.
                            cFootprint.SaveTicketEmpreinte(currentVTInfo.idTicket, False)

                            If Not NePasMiseAJourStock Then
                                Using pq As New cProcExec("UpdateStockQteArt")
                                    pq.AddParam("idMag", csInfo.idMag)
                                    pq.AddParam("idArt", pe.LngParamValue("idArt"))
                                    ' A line with a negative amount sends the negative quantity to
                                    ' UpdateStockQteArt. Any other line sends the positive column
                                    ' 11 quantity.
                                    If CDbl(rw(13)) >= 0 Then
                                        pq.AddParam("qte", artFinal)
                                    Else
                                        pq.AddParam("qte", -artFinal)
                                    End If

                                    pq.Exec()

                                End Using
                            End If
                            ' Only sales with a loyalty card update the card detail. The detail is
                            ' found by card, the date of the sale and the shop.
                            If currentVTInfo.idFidel <> 0 Then
                                Using pc As New cProcExec("UpdateFidelDetailDivers")
                                    pc.AddParam("idFidel", currentVTInfo.idFidel)
                                    pc.AddParam("idNewArt", pe.LngParamValue("idArt"))

                                    pc.AddParam("dateAchat", currentVTInfo.heure.ToShortDateString)
                                    pc.AddParam("idMag", csInfo.idMag)
                                    pc.AddParam("pVente", CDbl(rw(13)))
                                    pc.Exec()
                                End Using
                            End If

                            'Mise à jour de la grille
                            rw(1) = pe.LngParamValue("idArt")
                            rw(2) = pe.StrParamValue("nomFourn")
                            rw(3) = pe.StrParamValue("nomCat")
                            rw(4) = pe.StrParamValue("nomSCat")
                            rw(5) = pe.StrParamValue("nomMod")
                            rw(6) = pe.StrParamValue("couleur")
                            rw(7) = pe.StrParamValue("taille")
                            rw(8) = pe.StrParamValue("longueur")
                            rw(12) = Utils.GetTVALocale(pe.DblParamValue("tva"))

                            ChangesInProgress(True)
                            gTxMgr.CommitTransaction()

                        Catch ex As Exception
                            ' Errors inside the transaction are rolled back and wrapped with the
                            ' line-modification message.
                            gTxMgr.RollbackTransaction()
                            Throw New cTools.SyvozaException(My.Resources.ErrorUneErreurSEstProduiteDurantLaModificationDeLaLigne, ex)
                        End Try
                    End If


                End Using

            End If


        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' Conversion errors on the code end here and are shown as an invalid code format
            ' message. Other exceptions reach the caller.
            SyvozaMessage.Show(My.Resources.FormatDeCodeInvalide, My.Resources.Erreur)
        End Try

    End Sub

#End Region

End Class
