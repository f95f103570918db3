' Fills the till-editing form's daily view from the day data already loaded into csInfo,
' lstVentes, ventilationCat and ventilationFourn, so that data must be in place before these
' methods run. FillStatsJournee copies the totals into labels, and FillListsJournee rebuilds the
' seller, payment, cancelled-sale, expense and breakdown grids. RefreshVenteTab sets up the sale
' scrollbar. CheckCaisseStatus sets button captions, enabled states and closing information from
' the validated-stats and closed flags. Each grid is cleared down to its header row and refilled
' between BeginUpdate and EndUpdate.
#Region "Imports "

Imports C1.C1Excel
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports Syvoza.slBase
Imports Syvoza.slBaseGrid.ENum
Imports Syvoza.slCaisse.ECaisse
Imports Syvoza.slCaisse.ECaisse.CaisseReglementTicket
Imports Syvoza.slConnect
Imports Syvoza.slTools

#End Region

Partial Public Class frmCaisseEdit
    Inherits Syvoza.slBaseGrid.frmBaseRech

#Region " Remplissage interface"

    Private Sub FillStatsJournee()
        tr.TraceFunctionEntry()

        lblEspJour.Value = csInfo.esp
        lblChqJour.Value = csInfo.chq
        lblCCJour.Value = csInfo.cb
        lblAvoirJour.Value = csInfo.AvAc
        lblDepJour.Value = csInfo.depenses

        lblCAJour.Value = csInfo.CATTC

        ' A zero objective for this shop and date hides both the value and its caption label
        ' instead of showing 0.
        Dim objMag As Double = Utils.GetObj(csInfo.idMag, dateCurrentCaisse)
        lblObjJour.Value = objMag
        If objMag = 0 Then
            lblObjJour.Visible = False
            lblObjJourT.Visible = False
        Else
            lblObjJour.Visible = True
            lblObjJourT.Visible = True
        End If

        lblRemiseJour.Value = csInfo.remise

        lblMargeJour.Value = csInfo.marge

        lblVentesJour.Value = csInfo.nbrVentes
        lblPiecesJour.Value = csInfo.nbrPieces
        ' Pieces per sale uses the "Reel" counts and shows 0 when there are no sales, so it never
        ' divides by zero; 30 pieces over 12 sales gives 2.5.
        lblPceVenteJour.Value = If(csInfo.nbrVentesReel = 0, 0, csInfo.nbrPiecesReel / csInfo.nbrVentesReel)

        lblVentesJourReel.Value = csInfo.nbrVentesReel
        lblPiecesJourReel.Value = csInfo.nbrPiecesReel

        ' The rate is stored as a percentage and the label takes a fraction, so 20 becomes 0.2.
        lblTVA.Value = csInfo.txTVAStats / 100

        lblPanMoyJour.Value = If(csInfo.nbrVentesReel = 0, 0, csInfo.PVReel / csInfo.nbrVentesReel)

        UpdateFondCaisse(False)

        tr.TraceFunctionExit()
    End Sub

    Private Sub FillListsJournee()
        tr.TraceFunctionEntry()

        ' These two outer containers are released only at the end of the method, so they do not
        ' redraw while any of the grids below is refilled.
        dtDetailsJour.BeginUpdate()
        dtDetailArticles.BeginUpdate()

        'vendeurs
        fgVendeurs.BeginUpdate()
        ' Rows from index 1 onward are removed so the header row 0 stays; when only the header
        ' exists, the count is 0 and nothing is removed.
        fgVendeurs.Rows.RemoveRange(1, fgVendeurs.Rows.Count - 1)
        Dim r As Row
        For Each ven In csInfo.vendeurInfo.Values
            r = fgVendeurs.Rows.Add
            r(1) = ven.nomComplet
            r(2) = ven.CA
            r(3) = ven.remise
            r(4) = If(ven.nbrVentesReel = 0, 0, ven.nbrPiecesReel / ven.nbrVentesReel)
            r(5) = If(ven.nbrVentesReel = 0, 0, ven.CAReel / ven.nbrVentesReel)
            ' Column 0 receives the seller id, while columns 1 to 5 hold the name and the figures.
            r(0) = ven.id
        Next
        fgVendeurs.EndUpdate()
        fgVendeurs.AutoSizeCols()
        dtpVendeurs.Text = String.Format(My.Resources.Resources.TxtVendeurs & " ({0})", csInfo.vendeurInfo.Count)

        'paiements
        fgPaiements.BeginUpdate()
        fgPaiements.Rows.RemoveRange(1, fgPaiements.Rows.Count - 1)
        For Each rgl In csInfo.reglementInfo
            ' Payments of type eCobroCliente and cancelled payments are left out of the grid, but
            ' the tab caption below counts every entry in reglementInfo.
            If rgl.type <> TypeRegl.eCobroCliente AndAlso Not rgl.annule Then
                r = fgPaiements.Rows.Add
                r(0) = slBase.Utils.GetTypeReglStr(rgl.type)
                r(1) = rgl.desc
                r(2) = rgl.montant
                r(3) = rgl.libelle
            End If
        Next
        ' Column 1 is hidden but is still the second sort and grouping key, so rows are ordered by
        ' payment type and then by description.
        fgPaiements.Cols(1).Visible = False
        fgPaiements.Sort(SortFlags.Ascending, 0, 1)
        ' Level 0 groups on the type column and level 1 groups on the description column, and both
        ' sum the amount column; "{0}" puts the group value in the caption.
        fgPaiements.Subtotal(AggregateEnum.Sum, 0, 0, 0, 2, "{0}")
        fgPaiements.Subtotal(AggregateEnum.Sum, 1, 1, 1, 2, "{0}")
        If csInfo.HasDevise Then
            ' When HasDevise is set, the level-1 subtotals also aggregate column 3.
            fgPaiements.Subtotal(AggregateEnum.Sum, 1, 1, 1, 3, "{0}")
        End If
        Dim nb As Integer
        For Each r In fgPaiements.Rows
            If r.IsNode Then
                Dim cr As CellRange
                cr = r.Node.GetCellRange
                If r.Node.Level = 0 Then
                    ' A level-0 node's range also contains its level-1 subtotal rows, so its
                    ' direct child nodes are subtracted. For a type with two descriptions of 3 and
                    ' 2 payments, the range spans 7 rows, and 7 - 2 gives 5.
                    nb = cr.BottomRow - cr.TopRow - r.Node.Children
                Else
                    nb = cr.BottomRow - cr.TopRow
                End If

                ' The caption becomes the group value followed by the payment count, such as "Cash
                ' (5)".
                r(0) = CStr(r(0)) & " (" & nb & ")"
            End If
        Next
        ' The tree is fully expanded so AutoSizeCols measures every row, then collapsed back to
        ' the type and description level.
        fgPaiements.Tree.Show(2)
        fgPaiements.AutoSizeCols()
        fgPaiements.Tree.Show(1)
        fgPaiements.EndUpdate()
        dtpPaiements.Text = String.Format(My.Resources.Resources.TxtReglements & " ({0})", csInfo.reglementInfo.Count)

        'ventes annulees
        fgVteAnnul.BeginUpdate()
        fgVteAnnul.Rows.RemoveRange(1, fgVteAnnul.Rows.Count - 1)
        For Each va In csInfo.ventesAnnulees
            r = fgVteAnnul.Rows.Add
            r(0) = va.nomVendeur
            r(1) = va.montant
            r(2) = va.heure
        Next
        fgVteAnnul.AutoSizeCols()
        fgVteAnnul.EndUpdate()
        dtpVentesAnnul.Text = String.Format(My.Resources.Resources.TxtAnnule & " ({0})", csInfo.ventesAnnulees.Count)

        'depenses
        fgDepenses.BeginUpdate()
        fgDepenses.Rows.RemoveRange(1, fgDepenses.Rows.Count - 1)
        For Each dep In csInfo.lstDep
            r = fgDepenses.Rows.Add
            r(0) = dep.motif
            r(1) = dep.montant
        Next
        ' The grand-total row on the amount column is added only when there is at least one
        ' expense, which keeps an empty grid empty.
        If csInfo.lstDep.Count <> 0 Then
            fgDepenses.Subtotal(AggregateEnum.Sum, -1, -1, 1, My.Resources.Resources.TxtTotal)
        End If
        fgDepenses.AutoSizeCols()
        fgDepenses.EndUpdate()
        dtpDepenses.Text = String.Format(My.Resources.Resources.TxtDepenses & " ({0})", csInfo.lstDep.Count)

        'ventilation par categorie
        fgVentilationCateg.BeginUpdate()
        fgVentilationCateg.Rows.RemoveRange(1, fgVentilationCateg.Rows.Count - 1)
        ' Each entry's key is the category label, and its value supplies the quantity and the
        ' amount sold.
        For Each vc In ventilationCat
            r = fgVentilationCateg.Rows.Add
            r(0) = vc.Key
            r(1) = vc.Value.qte
            r(2) = vc.Value.pVendu
        Next
        fgVentilationCateg.AutoSizeCols()
        fgVentilationCateg.EndUpdate()

        'ventilation par fournisseur
        fgVentilationFourn.BeginUpdate()
        fgVentilationFourn.Rows.RemoveRange(1, fgVentilationFourn.Rows.Count - 1)
        For Each vc In ventilationFourn
            r = fgVentilationFourn.Rows.Add
            r(0) = vc.Key
            r(1) = vc.Value.qte
            r(2) = vc.Value.pVendu
        Next
        fgVentilationFourn.AutoSizeCols()
        fgVentilationFourn.EndUpdate()

        dtDetailsJour.EndUpdate()
        dtDetailArticles.EndUpdate()

        tr.TraceFunctionExit()
    End Sub

    Private Sub RefreshVenteTab(nbrVentes As Integer)
        tr.TraceFunctionEntry()

        'mise à jour du scroll
        hScrollVente.Minimum = 1
        ' The scrollbar runs from 1 to the number of sales, so scrollbar positions match lstVentes
        ' keys.
        hScrollVente.Maximum = nbrVentes
        lblTotVentes.Text = "/ " & nbrVentes
        If nbrVentes > 50 Then
            hScrollVente.LargeChange = 10
        Else
            hScrollVente.LargeChange = 5
        End If

        'affichage du ticket courant
        Dim idTicketPos As Integer = 1
        ' The previously shown ticket is kept when it still exists in the new count; otherwise the
        ' first sale is shown.
        If currentTicketPos <> -1 AndAlso nbrVentes >= currentTicketPos Then
            idTicketPos = currentTicketPos
        End If
        Try
            If nbrVentes = 0 Then
                fgVentes.Rows.RemoveRange(1, fgVentes.Rows.Count - 1)
                lblCurVente.Text = "0"
            Else
                ' When the scrollbar already sits on the wanted position, DisplayVente is called
                ' directly, since assigning an unchanged Value raises no change.
                If hScrollVente.Value = idTicketPos Then
                    DisplayVente(idTicketPos)
                Else
                    hScrollVente.Value = idTicketPos
                End If

                lblCurVente.Text = idTicketPos
            End If
        Catch ex As Exception
            ' Any error while showing the sale is only traced at verbose level and is not
            ' rethrown.
            tr.TraceMsg("Exception non capturée: " & ex.Message, Diagnostics.TraceLevel.Verbose)
        End Try

        tr.TraceFunctionExit()
    End Sub

    Private Sub CheckCaisseStatus()
        tr.TraceFunctionEntry()

        ' Validated stats turn the button into a clear-stats action, lock comment editing and set
        ' allowChange to False. The Enable* calls run in both branches and re-evaluate their own
        ' conditions.
        If csInfo.hasStats Then
            btValidStats.Text = My.Resources.Resources.TxtEffacerLesStatsF4
            btEditComment.Enabled = False
            EnableCloture()
            EnableDeleteTicket()
            EnableChangeTicket()
            EnableDetaxeTicket()
            EnableAddVente()
            allowChange = False
        Else
            btValidStats.Text = My.Resources.Resources.TxtValiderLesStatsF4
            btEditComment.Enabled = True
            EnableCloture()
            EnableDeleteTicket()
            EnableChangeTicket()
            EnableDetaxeTicket()
            EnableAddVente()
            allowChange = True
        End If

        If csInfo.isClosed Then
            ' A fiscally closed till cannot have its stats changed. A plain closing shows its time
            ' when one is recorded.
            If csInfo.hasClotureFiscale Then
                lblClot.Text = My.Resources.Resources.CaisseClôturéeFiscalement
                btValidStats.Enabled = False
            Else
                If csInfo.heureCloture Is Nothing Then
                    lblClot.Text = My.Resources.Resources.TxtCaisseCloturee
                Else
                    lblClot.Text = String.Format(My.Resources.Resources.TxtFormatCaisseClotureeA0HHMm, csInfo.heureCloture)
                End If
                btValidStats.Enabled = True
            End If
            lblClot.Visible = True

            ' The first closing record for this till is read. The blind-closing panel appears only
            ' when GetClotureErrors returns text for it.
            Using dc As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
                Dim cloture = dc.CaisseClotures.FirstOrDefault(Function(c) c.idCaisse = csInfo.idCaisse)
                If cloture Is Nothing Then
                    pnlClotureAveugle.Visible = False
                Else
                    Dim errors As String = csInfo.GetClotureErrors(cloture)
                    If errors Is Nothing Then
                        pnlClotureAveugle.Visible = False
                    Else
                        rtbClotureAveugle.Text = errors
                        pnlClotureAveugle.Visible = True
                    End If
                End If
            End Using
            btCloture.Text = My.Resources.Resources.TxtOuvrirF2
        Else
            ' An open till hides all closing information, and the button offers closing instead of
            ' reopening.
            lblClot.Visible = False
            pnlClotureAveugle.Visible = False
            btCloture.Text = My.Resources.Resources.TxtCloturerF2
            btValidStats.Enabled = False
        End If

        ' Accounting export is only possible once the till is closed.
        btExportComptable.Enabled = csInfo.isClosed

        tr.TraceFunctionExit()
    End Sub

#End Region

    ''' <summary>
    ''' Returns the position of the sale this ticket replaced (the one whose idPreviousTicket is
    ''' this ticket), or -1 when there is none in the list.
    ''' </summary>
    Private Function ModifiedFrom(idTicket As Integer) As Integer
        ' GetValueOrDefault turns a missing idPreviousTicket into 0, so an idTicket of 0 matches
        ' any sale without a previous ticket.
        Dim ticketInfo As cVenteInfo = lstVentes.Values.FirstOrDefault(Function(p) p.idPreviousTicket.GetValueOrDefault = idTicket)
        If ticketInfo Is Nothing Then
            Return -1
        Else
            ' The position is recovered by finding the lstVentes entry that holds that same
            ' object.
            Return lstVentes.FirstOrDefault(Function(x) x.Value Is ticketInfo).Key
        End If
    End Function

    Private Function GetPosVenteFromId(idTicket As Integer) As Integer
        ' When no sale has this id, FirstOrDefault returns a default pair, so the result is 0,
        ' which is below the scrollbar's first position of 1.
        Return lstVentes.FirstOrDefault(Function(x) x.Value.idTicket = idTicket).Key
    End Function

    Private Sub DisplayVentilation()
        ' Only the grid that matches the checked radio button is shown.
        fgVentilationFourn.Visible = rbVentilationFourn.Checked
        fgVentilationCateg.Visible = rbVentilationCateg.Checked
    End Sub
End Class
