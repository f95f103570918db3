' Fills the register edit form's article grid from the sale-line view and builds per-sale records
' and totals. FillArticleList walks the view once, groups consecutive lines by ticket into
' cVenteInfo entries, and writes one grid row per line of each sale that is not flagged as
' modified. For each such row it calls UpdateStockStuff for stock styling and, on canceled sales,
' UpdateCanceledLine to show or hide the row. Both helpers pick csOptList(0) when printingMode is
' set and csOptList(1) otherwise. PrevCaisse moves the date picker back to the nearest earlier
' register that has tickets.
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCaisse.ECaisse
Imports Syvoza.slFidele

Partial Public Class frmCaisseEdit
    Inherits slBaseGrid.frmBaseRech

    ''' <summary>
    ''' Members are grid column indices in declaration order, starting at 0 with caisseId, so
    ''' inserting or reordering a member shifts every column written through this enum.
    ''' </summary>
    Private Enum indexCols
        '///////////////////// A PARTIR D'ICI A MAJ EN FONCTION DES MODIFS ///////////////////////
        caisseId
        cmdNum
        idArt
        fourn
        catArt
        scatArt
        model
        modCritique
        coul
        taille
        longueur
        compl
        qte
        pVendu
        montantHT
        pAchat
        remise
        tauxMarque
        motifRem
        qteStock
        modeRegl
        modeReglComplet
        idTicket
        heure
        '///////////////////// JUSQU'ICI A MAJ EN FONCTION DES MODIFS ////////////////////////////
    End Enum

    ''' <summary>
    ''' Joining Caisses to Tickets keeps only registers with at least one ticket, and descending
    ''' date order with FirstOrDefault yields the closest earlier date. Only the store id and
    ''' reference date differ between the branches: csInfo's values when the current register
    ''' exists, otherwise the store selector and the date picker.
    ''' </summary>
    Private Sub PrevCaisse()
        Using dc As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Dim caisseCons As ECaisse.Caisse
            If csInfo.CaisseExists Then
                ' C'est une caisse qui existe suivant la date choisie
                ' on recherche la caisse précédente
                caisseCons = (From c In dc.Caisses
                                Join t In dc.Tickets On c.id Equals t.idCaisse
                                Where c.idMag = csInfo.idMag And
                                      c.date < csInfo.dateCaisse
                                Order By c.date Descending
                                Select c).FirstOrDefault
            Else
                ' Dans tous les cas, on cherche la PREMIERE caisse précedante
                ' par rapport à ma date...
                caisseCons = (From c In dc.Caisses
                    Join t In dc.Tickets On c.id Equals t.idCaisse
                    Where c.idMag = slCommun.defs.gMagSelector.SelectedElemId And
                          c.date < CDate(dtpDate.Value)
                    Order By c.date Descending
                    Select c).FirstOrDefault
            End If


            ' When no earlier register matches, a message is shown and the date picker keeps its
            ' value.
            If caisseCons Is Nothing Then
                SyvozaMessage.Show(My.Resources.TxtAucuneCaisseNAEteTrouveeDansLesJoursPrecedantsLaDateCourante, My.Resources.TxtSelectionnezUneDatePourRechercherUneAutreCaisse, My.Resources.TxtEditionDesCaisses)
            Else
                dtpDate.Value = caisseCons.date
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns the number of ticket runs found, canceled sales included. Lines of one ticket must
    ''' be contiguous in dvCaisseListeArt, because a new sale starts whenever idTicket differs from
    ''' the previous line's.
    ''' </summary>
    Private Function FillArticleList() As Integer
        Dim idx As Integer
        Dim row As C1.Data.C1DataRow
        Dim grdRow As Row
        Dim cmpt As Integer = 0
        Dim cmptActif As Integer = 0
        Dim lastIdVente As Integer = 0
        Dim lastVenteId As cVenteInfo = Nothing
        Dim pU As Double
        Dim idart As Integer
        Dim montant As Double
        Dim remise As Double
        Dim qte As Double
        Dim str As String = Nothing

        tr.TraceFunctionEntry(False)

        ' BeginUpdate suspends redraw until EndUpdate at the end, and RemoveRange keeps row 0, the
        ' header row.
        fgListArt.BeginUpdate()
        fgListArt.Rows.RemoveRange(1, fgListArt.Rows.Count - 1)
        ' An empty filter makes the loop see every row of the view.
        dvCaisseListeArt.RowFilter = ""

        ' All per-sale collections and totals are reset here, so calling the function again
        ' rebuilds them instead of adding to them.
        lstVentes.Clear()
        ventilationCat.Clear()
        ventilationFourn.Clear()
        montantDetaxe = 0
        remiseSoldes = 0
        fgListArt.hashBorders.Clear()

        For idx = 0 To dvCaisseListeArt.Count - 1
            row = dvCaisseListeArt.Item(idx)
            ' A change of idTicket opens a new sale; cmpt numbers the sales 1, 2, 3 in view order
            ' and becomes the lstVentes key and the cmdNum column.
            If lastIdVente <> CInt(row("idTicket")) Then
                lastIdVente = CInt(row("idTicket"))
                cmpt += 1
                lastVenteId = New cVenteInfo
                lastVenteId.idTicket = lastIdVente
                lastVenteId.idVendeur = CInt(row("idVendeur"))
                lastVenteId.options = CInt(row("optionTicket"))
                lastVenteId.heure = CDate(row("heure"))
                lastVenteId.detaxeInfo = row("detaxeInfo").ToString
                lastVenteId.Empreinte = row("empreinte").ToString
                If row("idPreviousTicket") Is DBNull.Value Then
                    lastVenteId.idPreviousTicket = Nothing
                Else
                    lastVenteId.idPreviousTicket = CInt(row("idPreviousTicket"))
                End If

                If row("obs") Is DBNull.Value Then
                    lastVenteId.obs = Nothing
                Else
                    lastVenteId.obs = CStr(row("obs"))
                End If

                lastVenteId.vendeur = CStr(row("Prenom")) + " " + CStr(row("Nom"))
                If row!idfidel Is DBNull.Value Then
                    lastVenteId.idFidel = 0
                Else
                    lastVenteId.idFidel = CInt(row("idFidel"))
                End If
                ' For a canceled ticket the vouchers are looked up by the negated ticket id.
                If lastVenteId.IsCanceled Then
                    lastVenteId.lstBonsAchat = cBonAchatMgr.GetBonsUsedByTicketId(-lastIdVente)
                Else
                    lastVenteId.lstBonsAchat = cBonAchatMgr.GetBonsUsedByTicketId(lastIdVente)
                End If

                lstVentes.Add(cmpt, lastVenteId)
                ' Only active sales get a running prefix: with sales 1 active, 2 canceled and 3
                ' active, the texts are "(1) …", no prefix, then "(2) …". str is reused for every
                ' line of that sale.
                If Not lastVenteId.IsCanceled Then
                    cmptActif += 1
                    str = String.Format("({0}) {1}", cmptActif, csInfo.GetModeRegl(lastIdVente))
                Else
                    str = csInfo.GetModeRegl(lastIdVente)
                End If
                ' The border key is the view index of each sale's first line, from the second sale
                ' on.
                If cmpt > 1 Then
                    ' On ajoute un border pour marquer le début de la vente
                    fgListArt.hashBorders.Add(idx, 0)
                End If
            End If
            ' Lines of a sale flagged as modified add no grid row and no totals.
            If Not lastVenteId.IsModified Then
                idart = CInt(row!idArt)
                pU = CDbl(row("PV"))
                qte = CDbl(row!quantite)
                remise = CDbl(row!remise)
                grdRow = fgListArt.Rows.Add
                grdRow.Style = styleNormal
                grdRow(indexCols.caisseId) = row!idCaisse
                grdRow(indexCols.cmdNum) = cmpt
                grdRow(indexCols.heure) = row!heure
                grdRow(indexCols.idArt) = idart
                ' An article id of 0 gets fixed labels, and UpdateStockStuff also returns early
                ' for it.
                If idart = 0 Then 'C'est un article DIVERS
                    grdRow(indexCols.fourn) = "DIVERS"
                    grdRow(indexCols.catArt) = "DIVERS"
                    grdRow(indexCols.scatArt) = "DIVERS"
                    grdRow(indexCols.model) = "DIVERS"
                    grdRow(indexCols.coul) = ""
                    grdRow(indexCols.taille) = ""
                    grdRow(indexCols.longueur) = ""
                    grdRow(indexCols.modCritique) = "" ' Pour tous les DIVERS quelle que soit le critere, on laisse le modCrit vide
                ElseIf row("fourn") Is DBNull.Value Then
                    ' Cas des articles hors stock, seulle fournisseur, catégorie et sous-cat sont vides
                    grdRow(indexCols.fourn) = ""
                    grdRow(indexCols.catArt) = "Article hors stock"
                    grdRow(indexCols.scatArt) = ""
                    grdRow(indexCols.model) = row("model")
                    grdRow(indexCols.coul) = ""
                    grdRow(indexCols.taille) = ""
                    grdRow(indexCols.longueur) = ""
                    grdRow(indexCols.modCritique) = ""
                Else
                    grdRow(indexCols.fourn) = row!Fourn
                    grdRow(indexCols.catArt) = row!cat
                    grdRow(indexCols.scatArt) = row!scat
                    grdRow(indexCols.model) = row!model
                    grdRow(indexCols.coul) = row!coul
                    grdRow(indexCols.taille) = row!taille
                    grdRow(indexCols.longueur) = row!long
                    grdRow(indexCols.modCritique) = row!modCrit
                End If
                ' Style assignments override one another in order: gift card over deposit, then
                ' stock styling in UpdateStockStuff, then return, then canceled.
                If lastVenteId.IsAcompte Then
                    grdRow.Style = styleAcompte
                End If
                If lastVenteId.IsCarteCadeau Then
                    grdRow.Style = styleCarteCadeau
                End If
                grdRow(indexCols.qte) = qte
                grdRow(indexCols.pVendu) = pU
                grdRow(indexCols.remise) = remise
                ' The amount puts the discount back onto the sold price: pU 80 with remise 20
                ' gives 100 and a rate of 20 / 100 = 0.2. A zero amount gives a rate of 0 instead
                ' of dividing by zero.
                montant = pU + remise
                grdRow(indexCols.montantHT) = montant
                grdRow(indexCols.pAchat) = row!pAchat
                grdRow(indexCols.tauxMarque) = If(montant = 0, 0, remise / montant)
                ' The idTicket column receives the seller's full name.
                grdRow(indexCols.idTicket) = lastVenteId.vendeur
                grdRow(indexCols.motifRem) = row!motifRemise
                grdRow(indexCols.modeReglComplet) = str
                ' qteStock has to be written before UpdateStockStuff, which reads it from the grid
                ' row.
                grdRow(indexCols.qteStock) = row!qteStock

                UpdateStockStuff(grdRow)

                ' Mise à jour de lmontant des soldes
                If row!motifRemise IsNot DBNull.Value Then
                    ' Only discounts whose reason equals the global sale message are added to
                    ' remiseSoldes.
                    If CStr(row!motifRemise) = slCommun.defs.gGlobalOptions.MessageSolde Then
                        remiseSoldes += remise
                    End If
                End If

                Dim compl As String = ""
                ' montantDetaxe adds pU for every shown line of a tax-free sale, including
                ' canceled sales and negative return lines.
                If lastVenteId.IsDetaxe Then
                    compl += My.Resources.TxtDetaxe + " "
                    montantDetaxe += pU
                End If
                ' A negative sold price marks a return line.
                If pU < 0 Then 'C'est un article retour (avoir)
                    compl += My.Resources.TxtArtRetour + " "
                    grdRow.Style = styleRetour
                End If

                If lastVenteId.IsModified Then
                    compl += "Modifié "
                    grdRow.Style = styleCanceled
                    UpdateCanceledLine(grdRow)
                ElseIf lastVenteId.IsCanceled Then
                    compl += My.Resources.TxtAnnule + " "
                    grdRow.Style = styleCanceled
                    UpdateCanceledLine(grdRow)
                End If

                If lastVenteId.IsAcompte Then
                    compl += My.Resources.TxtReglAcompte + " "
                End If

                If lastVenteId.IsCarteCadeau Then
                    compl += My.Resources.TxtReglCarteCadeau + " "
                End If

                ' Trim drops the trailing space that each added label leaves.
                grdRow(indexCols.compl) = compl.Trim()
                ' Canceled, deposit and gift-card sales are kept out of the category and supplier
                ' breakdowns.
                If Not lastVenteId.IsCanceled AndAlso Not lastVenteId.IsAcompte AndAlso Not lastVenteId.IsCarteCadeau Then
                    Dim cat As String = CStr(grdRow(indexCols.catArt))
                    If Not ventilationCat.ContainsKey(cat) Then
                        ventilationCat.Add(cat, New cVentilationLine)
                    End If
                    ' Math.Sign makes returns subtract quantity: pU -30 with qte 2 adds -2, and a
                    ' zero price adds no quantity.
                    ventilationCat(cat).qte += Math.Sign(pU) * qte
                    ventilationCat(cat).pVendu += pU

                    Dim fourn As String = CStr(grdRow(indexCols.fourn))
                    ' When the supplier belongs to a group, its figures are summed under the group
                    ' name so group members share one line.
                    Dim groupe As String = slCommun.defs.gFournGroup.GetGroupe(fourn)
                    If Not String.IsNullOrEmpty(groupe) Then
                        fourn = groupe
                    End If
                    If Not ventilationFourn.ContainsKey(fourn) Then
                        ventilationFourn.Add(fourn, New cVentilationLine)
                    End If
                    ventilationFourn(fourn).qte += Math.Sign(pU) * qte
                    ventilationFourn(fourn).pVendu += pU
                End If
            End If
        Next

        ' Adds a closing border at the index just past the last view row.
        If Not fgListArt.hashBorders.ContainsKey(dvCaisseListeArt.Count) Then
            fgListArt.hashBorders.Add(dvCaisseListeArt.Count, 0)
        End If

        ' The stored sort is applied only while the modeReglComplet column is hidden. When it is
        ' visible, the rows keep view order so each sale's lines stay together.
        If Not fgListArt.Cols(indexCols.modeReglComplet).Visible Then
            ' Le grid est trié sur demande, ou sur la préférence en cours
            fgListArt.Sort(currentSortOrder, currentSortCol)
        End If

        fgListArt.AutoSizeCols()
        fgListArt.AutoSizeRows()
        fgListArt.EndUpdate()

        tr.TraceFunctionExit(cmpt.ToString)

        Return cmpt
    End Function

    ''' <summary>
    ''' With stocks enabled, a stock of zero or less styles the cells from idArt to qteStock as out
    ''' of stock. Otherwise the row returns to the normal style, unless it is a deposit or gift-card
    ''' row. When autreStock is non-zero, the stored procedure is run with the article and that
    ''' store id, and its qtt result is written into the modeRegl column.
    ''' </summary>
    Private Sub UpdateStockStuff(ByVal gridRow As Row)
        Dim opt As csOpt

        ' Index 0 holds the print options and index 1 the screen options.
        If printingMode Then
            opt = csOptList(0).caisseOpt
        Else
            opt = csOptList(1).caisseOpt
        End If

        ' Si l'id de l'article = 0, c'est un article DIVERS, pas de gestion de stock
        If CInt(gridRow(indexCols.idArt)) = 0 Then Exit Sub

        If opt.stocks Then
            If gridRow(indexCols.qteStock) IsNot Nothing AndAlso
               CInt(gridRow(indexCols.qteStock)) <= 0 Then
                Dim rng As CellRange = fgListArt.GetCellRange(gridRow.Index, indexCols.idArt, gridRow.Index, indexCols.qteStock)
                rng.Style = styleNoStock
            ElseIf gridRow.Style IsNot styleAcompte AndAlso gridRow.Style IsNot styleCarteCadeau Then
                gridRow.Style = styleNormal
            End If

            If opt.autreStock <> 0 Then
                procGetStockArt.ChangeParamValue("idArt", CLng(gridRow(indexCols.idArt)))
                procGetStockArt.ChangeParamValue("idMag", opt.autreStock)
                procGetStockArt.Exec()
                gridRow(indexCols.modeRegl) = CInt(procGetStockArt.DblParamValue("qtt"))
            End If
        Else
            ' With stocks disabled, out-of-stock cells take the row style's text colour.
            If CInt(gridRow(indexCols.qteStock)) <= 0 Then
                Dim rng As CellRange = fgListArt.GetCellRange(gridRow.Index, indexCols.idArt, gridRow.Index, indexCols.qteStock)
                rng.StyleDisplay.ForeColor = fgListArt.Rows(gridRow.Index).Style.ForeColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' The row is hidden only when canceled sales are switched off for the current mode and its
    ''' style is the canceled style, matched by name. Any other row is made visible again.
    ''' </summary>
    Private Sub UpdateCanceledLine(ByVal gridrow As Row)
        Dim showCanceled As Boolean

        If printingMode Then
            showCanceled = csOptList(0).caisseOpt.vtCanceled
        Else
            showCanceled = csOptList(1).caisseOpt.vtCanceled
        End If

        If Not showCanceled And gridrow.Style.Name = styleCanceled.Name Then
            gridrow.Visible = False
        Else
            gridrow.Visible = True
        End If
    End Sub

End Class
