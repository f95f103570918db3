' Shows one sale of the till session in the fgVentes grid and its labels, and opens the sale
' editor to change an existing ticket or add a new one. DisplayVente sets currentVTInfo from
' lstVentes, fills article rows from dvCaisseListeArt filtered on that ticket, totals prices and
' discounts, and sums the ticket's settlement lines from csInfo by payment type. EditTicket relies
' on the state DisplayVente leaves behind (currentVTInfo, the lblCanceled visibility and the
' lblPrixVendu total), so a sale must be displayed before it is edited. Both EditTicket and
' AddTicket call ChangesInProgress(True) only when frmVente returns DialogResult.Retry.
Imports Syvoza.slConnect
Imports Syvoza.slBaseGrid
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slTools
Partial Public Class frmCaisseEdit
    Inherits frmBaseRech

#Region "Affichage"
    ''' <summary>
    ''' Rebuilds the display for the sale at position venteNum of lstVentes; qteArtVente and
    ''' currentVTInfo are reset here and shared with the rest of the form.
    ''' </summary>
    Private Sub DisplayVente(ByVal venteNum As Integer)
        Dim i As Integer
        Dim dr As C1.Data.C1DataRow
        Dim row As C1.Win.C1FlexGrid.Row
        Dim prix As Double = 0.0
        Dim remise As Double = 0.0

        fgVentes.BeginUpdate()
        ' Keeps row 0, the header row, and drops every data row left from the previously shown
        ' sale; with only the header present the count removed is zero.
        fgVentes.Rows.RemoveRange(1, fgVentes.Rows.Count - 1)

        qteArtVente = 0
        currentVTInfo = lstVentes.Item(venteNum)

        ' The filter stays on the view after this method returns, and EditTicket passes this same
        ' filtered view to frmVente.
        dvCaisseListeArt.RowFilter = "idTicket=" & currentVTInfo.idTicket
        For i = 0 To dvCaisseListeArt.Count - 1
            dr = dvCaisseListeArt(i)
            row = fgVentes.Rows.Add

            row.Item(0) = dr("idCaisse")
            row.Item(1) = dr("idArt")
            ' An idArt of 0 is shown as a miscellaneous line labelled DIVERS; a row with no
            ' supplier is shown as an out-of-stock article with only the model filled in.
            If CLng(dr("idArt")) = 0 Then
                row.Item(2) = ""
                row.Item(3) = ""
                row.Item(4) = ""
                row.Item(5) = "DIVERS"
                row.Item(6) = ""
                row.Item(7) = ""
                row.Item(8) = ""
            ElseIf dr("fourn") Is DBNull.Value Then
                row.Item(2) = ""
                row.Item(3) = "Article hors stock"
                row.Item(4) = ""
                row.Item(5) = dr("model")
                row.Item(6) = ""
                row.Item(7) = ""
                row.Item(8) = ""
            Else
                row.Item(2) = dr("Fourn")
                row.Item(3) = dr("cat")
                row.Item(4) = dr("scat")
                row.Item(5) = dr("model")
                row.Item(6) = dr("coul")
                row.Item(7) = dr("taille")
                row.Item(8) = dr("long")
            End If

            row.Item(11) = dr("quantite")
            row.Item(13) = dr("PV")
            row.Item(9) = dr("remise")
            row.Item(10) = dr("motifRemise")
            row.Item(12) = dr("tva")

            row.Item(14) = dr("idTicketLigne")

            ' prix sums PV over the lines and remise sums the discounts, each rounded by CV.CMoney
            ' at every step; quantity is counted separately and is not used as a multiplier in
            ' either sum.
            prix = CV.CMoney(prix + CDbl(dr("PV")))
            remise = CV.CMoney(remise + CDbl(dr("remise")))
            qteArtVente += CInt(dr("quantite"))

            ' Styles are applied in order, so a later one wins: a gift-card sale shows every row
            ' in the gift-card style, even negative-price lines, and a deposit sale overrides the
            ' return style.
            If CDbl(dr("PV")) < 0 Then
                row.Style = styleRetourVt
            End If

            If currentVTInfo.IsAcompte Then
                row.Style = styleAcompteVt
            End If

            If currentVTInfo.IsCarteCadeau Then
                row.Style = styleCarteCadeauVt
            End If
        Next

        fgVentes.AutoSizeCols()
        fgVentes.EndUpdate()

        If currentVTInfo.IsCanceled Then
            btDeleteTicket.Text = My.Resources.TxtReprendreVente
        Else
            btDeleteTicket.Text = My.Resources.TxtAnnulerVente
        End If

        Dim posModifiee As Integer

        lblCanceled.Visible = False
        lblModifieePar.Visible = False
        lblModificationDe.Visible = False
        lblVenteInvalide.Visible = Not currentVTInfo.IsEmpreinteOK

        ' A modified ticket also shows lblCanceled, which EditTicket treats as a bar to editing;
        ' the position of the replacing sale is looked up from idPreviousTicket, which must have a
        ' value here.
        If currentVTInfo.IsModified Then
            posModifiee = GetPosVenteFromId(currentVTInfo.idPreviousTicket.Value)
            lblCanceled.Visible = True
            lblModifieePar.Visible = True
            lblModifieePar.Text = My.Resources.ModifiéeParN & posModifiee
        ElseIf currentVTInfo.IsCanceled Then
            lblCanceled.Visible = True
        End If
        Dim posOrigine As Integer
        ' ModifiedFrom returns -1 when the ticket is not a modification of another one, and the
        ' label then stays hidden.
        If chkDisplayVentesModifiees.Checked Then
            posOrigine = ModifiedFrom(currentVTInfo.idTicket)
            If posOrigine <> -1 Then
                lblModificationDe.Visible = True
                lblModificationDe.Text = My.Resources.ModifDeN & posOrigine
            End If
        End If

        lblDetaxe.Visible = currentVTInfo.IsDetaxe
        lblAcompte.Visible = currentVTInfo.IsAcompte
        lblCarteCadeau.Visible = currentVTInfo.IsCarteCadeau

        lblVendeur.Value = currentVTInfo.vendeur
        lblHeure.Value = currentVTInfo.heure

        lblTicketChanged.Visible = currentVTInfo.hasChanges
        lblTFidel.Visible = currentVTInfo.idFidel <> 0
        lblFidel.Visible = currentVTInfo.idFidel <> 0
        lblFidel.Value = currentVTInfo.idFidel

        tTip.SetToolTip(lblFidel, CStr(currentVTInfo.idFidel))
        If currentVTInfo.obs IsNot Nothing AndAlso currentVTInfo.obs.Length <> 0 Then
            pbObsVente.Visible = True
            tTip.SetToolTip(pbObsVente, currentVTInfo.obs)
        Else
            pbObsVente.Visible = False
        End If


        ' Worked example: lines with PV 80 and 20 and discounts 15 and 10 give prix 100 and remise
        ' 25, so prixVente is 125 and the percentage is 25 / 125 = 0.2; a zero gross total yields
        ' 0 instead of dividing by zero.
        Dim prixVente As Double
        prixVente = CV.CMoney(prix + remise)

        lblPrixVente.Value = prixVente
        lblRemise.Value = remise

        lblPrixVendu.Value = prix
        lblRemisePourcent.Value = If(prixVente = 0, 0, remise / prixVente)

        If currentVTInfo.lstBonsAchat.Count <> 0 Then
            lblBonAchat.Visible = True
            tTip.SetToolTip(lblBonAchat, currentVTInfo.GetBonAchatInfo)
        Else
            lblBonAchat.Visible = False
        End If

        ' All settlement labels and tooltips are reset first because the loop below only adds to
        ' them.
        lblReglEsp.Value = 0
        tTip.SetToolTip(lblReglEsp, "")
        lblReglChq.Value = 0
        lblReglCC.Value = 0
        tTip.SetToolTip(lblReglCC, "")
        lblReglAvoir.Value = 0
        lblReglAcompte.Value = 0
        lblReglCarteCadeau.Value = 0
        tTip.SetToolTip(lblReglCarteCadeau, "")

        Dim reglement As cCaisseInfo.reglement
        Dim estDifferent As Boolean
        Dim lignes As Integer
        Dim remiseEspDemandee As Boolean

        ' The caption is singular for exactly one line, otherwise plural with the count, including
        ' zero.
        lignes = csInfo.CountTicketRegl(currentVTInfo.idTicket)

        If lignes = 1 Then
            gbReglement.Text = My.Resources.TxtReglement
        Else
            gbReglement.Text = String.Format(My.Resources.TxtReglements & " ({0})", lignes)
        End If

        ' Amounts of the same type accumulate; a negative cash amount turns the cash label red,
        ' and any cheque line with a non-empty libelle relabels the cheque caption.
        For i = 0 To lignes - 1
            reglement = csInfo.ticketRegl(currentVTInfo.idTicket)(i)

            Select Case reglement.type
                Case TypeRegl.CarteCadeau
                    lblReglEsp.Value = CDbl(lblReglEsp.Value) + reglement.montant
                    tTip.SetToolTip(lblReglEsp, reglement.libelle & " " & reglement.desc)
                Case TypeRegl.Espece
                    If reglement.montant < 0 Then remiseEspDemandee = True
                    lblReglEsp.Value = CDbl(lblReglEsp.Value) + reglement.montant
                Case TypeRegl.Cheque
                    lblReglChq.Value = CDbl(lblReglChq.Value) + reglement.montant
                    If reglement.libelle.Length <> 0 Then estDifferent = True
                Case TypeRegl.CB
                    lblReglCC.Value = CDbl(lblReglCC.Value) + reglement.montant
                    tTip.SetToolTip(lblReglCC, reglement.desc)
                ' Credit note, deposit and settled gift-card payments lock the ticket by clearing
                ' allowChanges on currentVTInfo and disabling the change button.
                Case TypeRegl.Avoir

                    lblReglAvoir.Value = CDbl(lblReglAvoir.Value) + reglement.montant
                    btChangeTicket.Enabled = False
                    currentVTInfo.allowChanges = False
                Case TypeRegl.Acompte
                    ' Only positive deposit amounts are summed; for a settled gift card a negative
                    ' amount is the remaining balance, shown in the tooltip with its sign flipped.
                    If reglement.montant > 0 Then
                        lblReglAcompte.Value = CDbl(lblReglAcompte.Value) + reglement.montant
                    End If
                    btChangeTicket.Enabled = False
                    currentVTInfo.allowChanges = False
                Case TypeRegl.CarteCadeauSoldee
                    If reglement.montant > 0 Then
                        lblReglCarteCadeau.Value = CDbl(lblReglCarteCadeau.Value) + reglement.montant
                    Else
                        tTip.SetToolTip(lblReglCarteCadeau, String.Format(My.Resources.SoldeSurCarte0C, -reglement.montant))
                    End If
                    btChangeTicket.Enabled = False
                    currentVTInfo.allowChanges = False
            End Select
        Next

        If remiseEspDemandee Then
            lblReglEsp.ForeColor = Color.Red
        Else
            lblReglEsp.ForeColor = Color.Black
        End If

        If estDifferent Then
            lblReglChqT.Text = My.Resources.TxtReglChqDiff & ":"
        Else
            lblReglChqT.Text = My.Resources.TxtReglCheque & ":"
        End If

        ' These are called after the settlement loop, so they run once allowChanges may already
        ' have been cleared above.
        EnableDetaxeTicket()
        EnableDeleteTicket()
        EnableChangeTicket()
        btPrintTicket.Enabled = Not currentVTInfo.IsCanceled
    End Sub

#End Region

#Region "Opérations"

    Private Sub EditTicket()
        ' Si vente annulée, erreur, elle peut être retournée, mais pas modifiée
        If lblCanceled.Visible Then
            SyvozaMessage.Show(My.Resources.TxtLaModificationDUneVenteAnnuleeNEstPasAutorisee, My.Resources.TxtEditionTicket, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If currentVTInfo.IsDetaxeWithModule Then
            SyvozaMessage.Show(My.Resources.UneDétaxeEstAssociéeÀCetteVente, My.Resources.VousDevezAnnulerCetteDétaxeEnCaisseAvantDePouvoirModifierLeTicket, My.Resources.ModificationVente)
            Return
        End If

        Using fv As New frmVente(csInfo.idMag, csInfo.idCaisse)
            Dim regl As cCaisseInfo.reglement

            ' With zero or several settlement lines the editor receives one CashDrawer settlement
            ' for the net sold total read from lblPrixVendu; with exactly one line that line is
            ' passed as is.
            If csInfo.CountTicketRegl(currentVTInfo.idTicket) <> 1 Then
                regl = New cCaisseInfo.reglement With {.type = TypeRegl.CashDrawer, .montant = CDbl(lblPrixVendu.Value)}
            Else
                regl = csInfo.ticketRegl(currentVTInfo.idTicket)(0)
            End If

            fv.ShouldSaveEmpreinteCaisse = csInfo.isEmpreinteOK
            fv.ShouldSaveEmpreinteTicket = currentVTInfo.IsEmpreinteOK
            ' Retry means the editor recorded changes; the ticket is then flagged and the delete,
            ' change and detaxe buttons are disabled.
            If fv.ShowDialog(currentVTInfo, dvCaisseListeArt, regl) = DialogResult.Retry Then
                ChangesInProgress(True)
                currentVTInfo.hasChanges = True
                lblTicketChanged.Visible = True
                btDeleteTicket.Enabled = False
                btChangeTicket.Enabled = False
                btDetaxeTicket.Enabled = False
            End If
        End Using
    End Sub

    Private Sub AddTicket()
        Using dc As New dcCaisseDataContext(gDBConfigMgr.cxString)
            Using combo As New frmCombo
                ' Only active sellers are offered, each shown as first name and last name with its
                ' id as the value.
                Dim liste = From c In dc.Vendeurs Where c.actif = True Select New With {Key .Nom = c.prenom & " " & c.nom, Key .id = c.id}
                If combo.ShowDialog(My.Resources.SélectionDuVendeur, liste, "Nom", "id") = DialogResult.OK Then
                    Using fv As New frmVente(csInfo.idMag, csInfo.idCaisse)
                        fv.ShouldSaveEmpreinteCaisse = csInfo.isEmpreinteOK
                        ' The new sale receives the time of the lstVentes entry keyed by its
                        ' count, plus the chosen seller's id and display text.
                        If fv.ShowDialog(lstVentes(lstVentes.Count).heure, CInt(combo.ResultValue), combo.Result) = DialogResult.Retry Then
                            ChangesInProgress(True)
                        End If
                    End Using
                End If
            End Using
        End Using
    End Sub

#End Region

End Class
