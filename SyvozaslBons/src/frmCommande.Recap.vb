' Maintains the order summary of this dialog. recapList holds one list of ligneRecap entries per
' destination, built from the order lines in dvLigneBon. fgRecap shows the list of the destination
' selected in lbMagasins, and the quantity, total, sender-price and margin labels keep running
' totals. UpdateModelRecapData folds the current model into every list, UpdateRecapGrid redraws
' one list, and ProcessDeleteRecapLines zeroes checked entries in both the lists and the
' underlying rows. Discounts are fractions read from tbRemise or, with several clients in client
' mode, from remiseList, which InitRemise fills and UpdateRemise edits before
' UpdateRecapDataRemise recomputes the discounted totals. All lists hold the same models in the
' same order, so one position or grid row designates the same model for every destination.
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slCommun.modDB
Imports C1.Win.C1FlexGrid

Partial Public Class frmCommande
    Inherits Syvoza.slBase.frmBaseDlg

    ' ============================ PROPRIETES ===============================



    ' ====================== PARTIE RECAPITULATIF COMMANDE ==================

#Region "Récapitulatif de commande"



    ' ------------------------- GRID : PARAMETRAGE ----------------------------
    Private Sub SetRecapGrid()
        ' Column 0 is the Boolean checkbox read by the delete action, 1 is quantity, 2
        ' description, 3 undiscounted unit price, 4 discounted unit price, 5 discounted total, 6
        ' sender purchase total and 7 margin ratio; only the header row exists here, and
        ' UpdateRecapGrid adds the data rows.
        With Me.fgRecap
            .Cols.Count = 8
            .Rows.Count = 1

            ' si un seul dest, on cache tout
            If destCount = 1 Then
                ' With one destination the grid is pulled to the group box's left edge and widened
                ' to its width less 8 pixels on each side.
                .Left = 8
                .Width = Me.gbRecap.Width - 16
            End If

            ' Columns 6 and 7 stay hidden in every case; the Else branch below only captions and
            ' formats them.
            .Cols(6).Visible = False
            .Cols(7).Visible = False

            ' largeur de la première colonne
            .Cols(0).Width = 20
            .Cols(0).DataType = GetType(Boolean)

            ' Le reste
            .Cols(1).Caption = My.Resources.ButtonQuantite
            .Cols(1).DataType = gGlobalOptions.QttType
            .Cols(1).AllowEditing = False

            .Cols(2).Caption = My.Resources.ButtonDesignation
            .Cols(2).AllowEditing = False

            ' Users who may not see purchase prices get no price, total or margin column, and
            ' UpdateRecapGrid only toggles column 4 after the same check.
            If Not Utils.CanViewPA() Then
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
            Else
                .Cols(3).Caption = My.Resources.ButtonPrixUnitaire
                .Cols(3).DataType = GetType(Double)
                .Cols(3).Format = "c3"

                .Cols(4).Caption = My.Resources.ButtonPURemise
                .Cols(4).DataType = GetType(Double)
                .Cols(4).Format = "c3"
                .Cols(4).AllowEditing = False
                ' Column 4 starts hidden; UpdateRecapGrid shows it only while the displayed
                ' destination has a non-zero discount.
                .Cols(4).Visible = False

                .Cols(5).Caption = My.Resources.ButtonPrixTotal
                .Cols(5).DataType = GetType(Double)
                .Cols(5).Format = "c"
                .Cols(5).AllowEditing = False

                .Cols(6).Caption = My.Resources.ButtonPAExp
                .Cols(6).DataType = GetType(Double)
                .Cols(6).Format = "c"
                .Cols(6).AllowEditing = False

                .Cols(7).Caption = My.Resources.ButtonMarge
                .Cols(7).DataType = GetType(Double)
                .Cols(7).AllowEditing = False
            End If

        End With

        Dim st As CellStyle
        ' GrandTotal is the style applied to the total row produced by the Subtotal calls in
        ' UpdateRecapGrid.
        st = Me.fgRecap.Styles(CellStyleEnum.GrandTotal)
        st.BackColor = Color.Navy
        st.ForeColor = Color.White
        st.Font = New Font(Me.Font, FontStyle.Bold)


        ' UpdateRecapGrid applies this style to zero-quantity entries, so lines removed by
        ' ProcessDeleteRecapLines stay listed, struck through.
        styleRecapDeleted = Me.fgRecap.Styles.Add("Deleted")
        styleRecapDeleted.Font = New Font(Me.fgRecap.Font, FontStyle.Strikeout)
        styleRecapDeleted.ForeColor = Color.Gray

        ' Toute la gestion du récapitualtif des totaux se fait via subtotal
        Me.fgRecap.SubtotalPosition = SubtotalPositionEnum.BelowData
        ' Totals go below the data; UpdateRecapGrid sums without a grouping column, so a single
        ' grand total row ends the grid.
        Me.fgRecap.Tree.Column = 0
        Me.fgRecap.Tree.Style = TreeStyleFlags.Simple

        ffb = New FlexFreezeBottom(Me.fgRecap, 1)

        Me.fgRecap.AutoSizeCols()
    End Sub

    ' Mise  jour des HT, TVA et TTC pour le tableau récapitulatif de commande
    Private Sub UpdateModelRecapData()
        ' Rebuilds the entry of idCurMod in every destination's list and updates the label totals
        ' incrementally: the entry's previous values are subtracted and the new ones added, so the
        ' labels equal the sum over all entries without rescanning other models.
        Dim i As Integer, j As Integer
        Dim lig As ligneRecap
        Dim puAvecRemise, puSansRemise, puExp As Double
        Dim qtt, qttTotal As Decimal

        Dim montant As Double
        Dim totalExp As Double

        Dim sOldFilter As String

        ' Sauvegarde du filtre en cours
        sOldFilter = Me.dvLigneBon.RowFilter
        ' The labels serve as running totals and must already reflect every entry in recapList
        ' when this runs.
        montant = Me.lblTotal.Value
        qttTotal = Me.lblQtt.Value
        totalExp = lblTotalPAExp.Value

        ' One position serves all destinations because the lists are filled in step; -1 means the
        ' model is new and an entry is appended to each list below.
        Dim pos As Integer = FindModelInRecap(idCurMod)
        For i = 0 To Me.destCount - 1
            ' récupération de la ligne relative au modèle présente dans le tableau Recap mémorisé,
            ' ou création d'une nouvelle ligne
            Dim remise As Double = GetRemiseFromPos(i)
            If pos >= 0 Then
                lig = recapList(i)(pos)
                lig.desc = Me.modelFilter.CurrentModelDesc

                ' Removing the old contribution first prevents counting the model twice: a total
                ' of 500 with an old entry of 120 drops to 380, and a recomputed 150 brings it to
                ' 530.
                montant -= lig.totAvecRemise
                qttTotal -= lig.qtt

                totalExp -= lig.totExp
            Else
                lig = New ligneRecap
                lig.idMod = idCurMod
                lig.idfourn = idCurFourn
                lig.desc = Me.modelFilter.CurrentModelDesc
            End If
            lig.idGam = idGam

            ' filtre sur le modèle en court 
            If Me.StoredInCommandeTable Then
                ' The saved filter is narrowed to destination i's order row; StoredInCommandeTable
                ' picks the idCom or idLivr key here and the quantiteCom or quantite column below.
                Me.dvLigneBon.RowFilter = sOldFilter & " and idCom = " & CStr(CType(Me.rowsBon(i), C1.Data.C1DataRow)!id)
            Else
                Me.dvLigneBon.RowFilter = sOldFilter & " and idLivr = " & CStr(CType(Me.rowsBon(i), C1.Data.C1DataRow)!id)
            End If

            qtt = 0
            puAvecRemise = 0
            puSansRemise = 0
            puExp = 0
            If Me.StoredInCommandeTable Then
                For j = 0 To Me.dvLigneBon.Count - 1
                    qtt += CDec(Me.dvLigneBon(j)!quantiteCom)

                    ' The discount is applied to each line's unit price, and the result goes
                    ' through CV.CMoney before multiplying by the quantity; prixAchat 10, discount
                    ' 0.15 and quantity 3 add CV.CMoney(8.5) × 3.
                    puAvecRemise += CV.CMoney(CDbl(Me.dvLigneBon(j)!prixAchat) * (1 - remise)) * CDec(Me.dvLigneBon(j)!quantiteCom)
                    puSansRemise += CDbl(Me.dvLigneBon(j)!prixAchat) * CDec(Me.dvLigneBon(j)!quantiteCom)
                    puExp += CDbl(Me.dvLigneBon(j)!prixAchatExpediteur) * CDec(Me.dvLigneBon(j)!quantiteCom)
                Next

            Else
                For j = 0 To Me.dvLigneBon.Count - 1
                    qtt += CDec(Me.dvLigneBon(j)!quantite)

                    puAvecRemise += CV.CMoney(CDbl(Me.dvLigneBon(j)!prixAchat) * (1 - remise)) * CDec(Me.dvLigneBon(j)!quantite)
                    puSansRemise += CDbl(Me.dvLigneBon(j)!prixAchat) * CDec(Me.dvLigneBon(j)!quantite)
                    puExp += CDbl(Me.dvLigneBon(j)!prixAchatExpediteur) * CDec(Me.dvLigneBon(j)!quantite)
                Next
            End If
            lig.qtt = qtt
            lig.totAvecRemise = puAvecRemise
            lig.totExp = puExp

            ' Calcul du prix unitaire sans remise
            If Me.dvLigneBon.Count Then
                ' This is the quantity-weighted average undiscounted unit price: 2 at 10 plus 1 at
                ' 13 gives 33 / 3 = 11 before CV.CMoney; with no lines it is 0.
                lig.puSansRemise = CV.CMoney(puSansRemise / qtt)
            Else
                lig.puSansRemise = 0
            End If
            montant += lig.totAvecRemise
            qttTotal += qtt

            totalExp += puExp

            ' Si l'item n'était pas présent dans le tableau récap, on l'ajoute
            If pos = -1 Then
                ' Appending during the same pass for every destination keeps the lists aligned,
                ' which FindModelInRecap and the grid-row lookups depend on.
                Me.recapList(i).Add(lig)
            End If
        Next

        ' repositionnement du filtre de la ligneDV
        Me.dvLigneBon.RowFilter = sOldFilter
        Me.lblQtt.Value = qttTotal
        Me.lblTotal.Value = montant
        lblTotalPAExp.Value = totalExp
        ' The margin is the discounted total divided by the sender purchase total, e.g. 1200 /
        ' 1000 gives CV.CMoney(1.2); a zero sender total yields 0 instead of a division.
        lblMarge.Value = CV.CMoney(If(totalExp = 0, 0, montant / totalExp))

        ' Autorise ou pas la validation tous en fonction de la quantité
        If montant = 0 Then
            Me.btValidTout.Enabled = False
        Else
            Me.btValidTout.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Searches only the first list; the index found is valid in every other list because they are
    ''' aligned. Returns -1 when the model is absent, and recapList(0) must exist.
    ''' </summary>
    Public Function FindModelInRecap(ByVal idMod As Integer) As Integer
        ' On cherche si l'item est déjà présent dans le tableau récapitulatif
        ' On le recherche dans le premier tableau, ils sont tous synchronisés
        Dim i As Integer = 0
        For Each lig As ligneRecap In recapList(0)
            If lig.idMod = idMod Then
                Return i
            End If
            i += 1
        Next
        Return -1
    End Function

    Private Sub UpdateRecapGrid()
        Dim pos As Integer
        Dim li As ligneRecap
        Dim index As Integer
        Dim remise As Double

        ' Redrawing is skipped while the form is hidden; the lists and labels are still kept
        ' current.
        If Not Me.Visible Then
            Return
        End If

        Me.fgRecap.BeginUpdate()

        If Me.destCount > 1 Then
            index = Me.lbMagasins.SelectedIndex
        Else
            index = 0
        End If

        remise = GetRemiseFromPos(index)
        ' The discount box takes the displayed destination's discount, so in multi-client mode it
        ' follows the store selection.
        Me.tbRemise.Value = remise

        If Utils.CanViewPA() Then
            Me.fgRecap.Cols(4).Visible = (remise <> 0)
        End If
        ' Resetting to the header row discards the data rows and any old total row before they are
        ' rebuilt.
        Me.fgRecap.Rows.Count = 1

        For Each li In recapList(index)


            Dim ro As C1.Win.C1FlexGrid.Row
            ro = Me.fgRecap.Rows.Add()
            ro.Item(1) = li.qtt
            ro.Item(2) = li.desc
            ro.Item(3) = li.puSansRemise
            ro.Item(5) = li.totAvecRemise
            ' Column 4 is derived rather than stored: the discounted total divided by the
            ' quantity, e.g. 25.5 / 3 gives CV.CMoney(8.5), and a zero-quantity entry shows 0;
            ' column 7 likewise divides by the sender total.
            ro.Item(4) = CV.CMoney(If(li.qtt = 0, 0, li.totAvecRemise / li.qtt))

            ro.Item(6) = li.totExp
            ro.Item(7) = CV.CMoney(If(li.totExp = 0, 0, li.totAvecRemise / li.totExp))

            If li.qtt = 0 Then
                ro.Style = Me.styleRecapDeleted
            End If
        Next

        ' Old totals are cleared first; with -1 as the grouping column, the three Sum calls put
        ' quantity, discounted total and sender total into one grand total row.
        Me.fgRecap.Subtotal(AggregateEnum.Clear)
        ' Subtotal sur le total
        Me.fgRecap.Subtotal(AggregateEnum.Sum, -1, -1, 1, "")
        Me.fgRecap.Subtotal(AggregateEnum.Sum, -1, -1, 5, "")
        Me.fgRecap.Subtotal(AggregateEnum.Sum, -1, -1, 6, "")

        ' The last row is the grand total, so deleting is offered only when a data row exists and
        ' the summed column 5 is non-zero.
        If Me.fgRecap.Rows.Count = 1 OrElse CDbl(Me.fgRecap(Me.fgRecap.Rows.Count - 1, 5)) = 0 Then
            Me.btDelLine.Enabled = False
        Else
            Me.btDelLine.Enabled = True
        End If
        Me.fgRecap.AutoSizeCols()
        Me.fgRecap.EndUpdate()
    End Sub

    ' ----------------------------------------------------------------------------------
    ' Fonction : Action lorsque l'utilisateur clique sur le bouton 'supprimer ligne'
    '          Supression de la ligne en cours
    ' ----------------------------------------------------------------------------------
    Private Sub DeleteRecapLines()
        ' Grid row i + 1 corresponds to entry i because row 0 is the header; at least one checked
        ' row is required before confirming.
        Dim i As Integer, index As Integer

        If Me.destCount > 1 Then
            index = Me.lbMagasins.SelectedIndex
        Else
            index = 0
        End If

        ' On verifie si l'utilisateur a selectionne une ligne
        Dim bHasCheckedLine As Boolean = False

        For i = 0 To recapList(index).Count - 1
            If Me.fgRecap(i + 1, 0) Then
                bHasCheckedLine = True
                Exit For
            End If
        Next

        If Not bHasCheckedLine Then
            ' Sinon erreur
            SyvozaMessage.Show(My.Resources.TxtVousDevezSelectionnerAuMoinsUneLigne, My.Resources.TitleAttention, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim res As DialogResult

        ' When pnMag is shown, Yes applies the checked row positions to every store's list, which
        ' is valid because the positions designate the same models; No limits the deletion to the
        ' selected store, and Cancel aborts.
        If Me.pnMag.Visible Then

            ' S'il y a plusieurs magasins, on pose un question pour propager 
            res = SyvozaMessage.Show(My.Resources.TxtVoulezVousEffacerLesLignesSelectionneesPourTousLesMagasins, My.Resources.TitleConfirmationDEffacement, SyvozaMessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If res = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

            If res = Windows.Forms.DialogResult.Yes Then
                ' On lance la suppression des lignes pour chaque magasin
                For i = 0 To lbMagasins.Items.Count - 1
                    ProcessDeleteRecapLines(i)
                Next
            ElseIf res = Windows.Forms.DialogResult.No Then
                ' Sinon seulement pour le court
                ProcessDeleteRecapLines(Me.lbMagasins.SelectedIndex)
            End If

        Else
            ' Sinon, on demande confirmation
            res = SyvozaMessage.Show(My.Resources.TxtVoulezVousEffacerLesLignesSelectionnees, My.Resources.TitleConfirmationDEffacement, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If res = System.Windows.Forms.DialogResult.No Then Exit Sub

            ProcessDeleteRecapLines(0)
        End If

        ' The grid is rebuilt once, after every store has been processed.
        UpdateRecapGrid()
    End Sub

    ''' <summary>
    ''' Checked rows are read from the grid, which shows the selected store, and are applied to
    ''' store posMag by position.
    ''' </summary>
    Private Sub ProcessDeleteRecapLines(ByVal posMag As Integer)
        Dim lig As ligneRecap
        Dim i As Integer
        Dim qttTotal As Decimal

        Dim montant As Double

        Dim sOldFilter, sFilter As String

        Dim totExp As Double

        ' Sauvegarde du filtre en cours
        sOldFilter = Me.dvLigneBon.RowFilter
        If Me.StoredInCommandeTable Then
            ' This filter replaces the saved one instead of extending it, so it matches every line
            ' of that order for the model.
            sFilter = "idCom = " & CStr(CType(Me.rowsBon(posMag), C1.Data.C1DataRow)!id)
        Else
            sFilter = "idLivr = " & CStr(CType(Me.rowsBon(posMag), C1.Data.C1DataRow)!id)
        End If

        qttTotal = Me.lblQtt.Value
        montant = Me.lblTotal.Value

        totExp = Me.lblTotalPAExp.Value

        For i = 0 To recapList(posMag).Count - 1
            If Me.fgRecap(i + 1, 0) Then

                lig = recapList(posMag)(i)

                ' On ne gère pas la suppression si la qtt est déja effacée (cf S62933)
                If lig.qtt > 0 Then
                    montant -= lig.totAvecRemise
                    qttTotal -= lig.qtt

                    totExp -= lig.totExp

                    ' On met a jour la ligne recap
                    lig.qtt = 0D
                    lig.totAvecRemise = 0.0
                    lig.totExp = 0.0
                    lig.puSansRemise = 0.0
                    lig.desc = "XXX " & lig.desc & " XXX"


                    ' On efface la ligne dans la DV
                    Me.dvLigneBon.RowFilter = sFilter & " and _idMod = " & lig.idMod
                    While Me.dvLigneBon.Count > 1
                        dvLigneBon(0).Delete()
                    End While
                    If Me.dvLigneBon.Count = 1 Then
                        If Me.StoredInCommandeTable Then
                            dvLigneBon(0)("quantiteCom") = 0
                        Else
                            dvLigneBon(0)("quantite") = 0
                        End If
                    Else
                        ' A positive recap quantity with no matching line means the list and the
                        ' view disagree, which is raised as an exception.
                        Throw New cTools.SyvozaException(My.Resources.ErrorErreurImprevueUneLigneDeRecapSansLignesDansLeDv)
                    End If
                End If
            End If
        Next

        Me.lblQtt.Value = qttTotal
        Me.lblTotal.Value = montant

        Me.lblTotalPAExp.Value = totExp
        Me.lblMarge.Value = CV.CMoney(If(totExp = 0, 0, montant / totExp))


        ' Autorise ou pas la validation tous en fonction de la quantité
        If montant = 0 Then
            Me.btValidTout.Enabled = False
        Else
            Me.btValidTout.Enabled = True
        End If

        ' On réinitialise le filtre
        Me.dvLigneBon.RowFilter = sOldFilter
    End Sub

#End Region

    ' ====================== CALCUL REMISE ===========================
#Region "Remise difference pour multi-destination"

    ' Initialisation des données pour remise
    Private Sub InitRemise()
        ' With zero or several clients selected, each of the first destCount clients gets its
        ' percentage stored as a fraction under its id (12.5 becomes 0.125). GetRemiseFromPos
        ' later looks these ids up through the order rows' idFourn.
        If gClientSelector.SelectedElemCount <> 1 Then
            Dim dv As C1.Data.C1DataView
            dv = gClientSelector.SelectedElemList()
            Me.remiseList = New Dictionary(Of Integer, Double)
            For i As Integer = 0 To Me.destCount - 1
                Me.remiseList(dv(i)!id) = gClientSelector.ClientRemise(dv(i)!id) / 100
            Next
        Else
            Me.tbRemise.Value = gClientSelector.ClientRemise(gClientSelector.SelectedElemId) / 100
        End If
    End Sub

    Private Sub UpdateRemise()
        Me.fgRecap.BeginUpdate()
        If Me.ClientMode AndAlso gClientSelector.SelectedElemCount > 1 Then
            ' The edited discount box is stored for the selected store, under the same idFourn key
            ' that GetRemiseFromPos reads.
            Me.remiseList(CType(Me.rowsBon(Me.lbMagasins.SelectedIndex), C1.Data.C1DataRow)!idFourn) = Me.tbRemise.Value
        End If

        ' With a zero total, the recomputation and the redraw are skipped.
        If CDbl(Me.lblTotal.Value) <> 0 Then
            UpdateRecapDataRemise()
            UpdateRecapGrid()
        End If
        Me.fgRecap.EndUpdate()
    End Sub

    Private Sub UpdateRecapDataRemise()
        Dim i As Integer
        Dim j As Integer
        Dim lig As ligneRecap

        Dim sOldFilter, sFilter As String
        Dim qttCourLigne As String
        Dim montantTotal As Double = 0
        Dim montantTotalPAExp As Double

        If Me.StoredInCommandeTable Then
            ' {0} is the model id and {1} the order row id, e.g. "_idMod = 42 and idCom = 7".
            sFilter = "_idMod = {0} and idCom = {1}"
            qttCourLigne = "quantiteCom"
        Else
            sFilter = "_idMod = {0} and idLivr = {1}"
            qttCourLigne = "quantite"
        End If

        Dim mtRemiseCour As Double

        ' Only the discounted totals depend on the discount, so lblTotal is rebuilt from scratch
        ' while quantities and lblTotalPAExp are left as they are.
        For i = 0 To Me.destCount - 1
            mtRemiseCour = Me.GetRemiseFromPos(i)
            For Each lig In recapList(i)
                Me.dvLigneBon.RowFilter = String.Format(sFilter, lig.idMod, CType(Me.rowsBon(i), C1.Data.C1DataRow)!id)
                lig.totAvecRemise = 0
                For j = 0 To dvLigneBon.Count - 1
                    ' This uses the same per-line formula as UpdateModelRecapData, so both paths
                    ' produce identical totals.
                    lig.totAvecRemise += CV.CMoney(CDbl(dvLigneBon(j)!prixAchat) * (1 - mtRemiseCour)) * CDbl(dvLigneBon(j)(qttCourLigne))
                Next
                montantTotal += lig.totAvecRemise
            Next
        Next
        montantTotalPAExp = Me.lblTotalPAExp.Value
        Me.lblTotal.Value = montantTotal
        Me.lblMarge.Value = CV.CMoney(If(montantTotalPAExp = 0, 0, montantTotal / montantTotalPAExp))
    End Sub

    Private Function GetRemiseFromPos(ByVal posMag As Integer) As Double
        If Me.ClientMode AndAlso gClientSelector.SelectedElemCount > 1 Then
            ' In multi-client mode every order row's idFourn must be a key of remiseList, because
            ' a missing key makes the Dictionary lookup throw; otherwise the single discount box
            ' applies.
            Return Me.remiseList(CType(Me.rowsBon(posMag), C1.Data.C1DataRow)!idFourn)
        End If
        Return Me.tbRemise.Value
    End Function

    Private Function GetRemiseFromMag(ByVal idMag As Integer) As Double
        If Me.ClientMode AndAlso gClientSelector.SelectedElemCount > 1 Then
            ' Same rule, keyed directly by a store id instead of a position.
            Return Me.remiseList(idMag)
        End If
        Return Me.tbRemise.Value
    End Function

#End Region


    ' ====================== AUTRES ROUTINES NON CLASSEES =================

    ' ------------------------------------------------------------------------------------
    ' Fonction     : Définit si un modèle est en cours d'édition
    ' ------------------------------------------------------------------------------------
    Private Sub EditionMode(ByVal editing As Boolean)
        ' While a model is being edited, the selector is read-only and the grid and both buttons
        ' are disabled; leaving edit mode re-enables the buttons under the same conditions
        ' UpdateModelRecapData and UpdateRecapGrid use.
        Me.modelEdition = editing

        Me.modelFilter.ReadOnlyMode(editing)

        Me.fgRecap.Enabled = Not editing
        If Not editing Then
            If CDbl(Me.lblTotal.Value) = 0 Then
                Me.btValidTout.Enabled = False
            Else
                Me.btValidTout.Enabled = True
            End If
            If Me.fgRecap.Rows.Count = 1 OrElse CDbl(Me.fgRecap(Me.fgRecap.Rows.Count - 1, 5)) = 0 Then
                Me.btDelLine.Enabled = False
            Else
                Me.btDelLine.Enabled = True
            End If
        Else
            Me.btDelLine.Enabled = False
            Me.btValidTout.Enabled = False
        End If
    End Sub

    ' ----------------------------------------------------------------------------
    ' Action lors du clic sur le nom objet récap de commande : Modification d'un objet
    ' ----------------------------------------------------------------------------
    Private Sub EditLigneBon()
        Dim i As Integer
        ' Row 0 is the header, and a negative row means no selection.
        If Me.fgRecap.Row <= 0 Then
            Exit Sub
        End If

        Dim lBon As ligneRecap = Nothing
        Dim totqtte As Decimal

        totqtte = 0

        ' The grid row maps to the same entry in every store's list, so this sum is the model's
        ' quantity over the whole order; a model zeroed everywhere is not reopened.
        For i = 0 To rowsBon.Count - 1
            lBon = recapList(i)(Me.fgRecap.Row - 1)
            totqtte += lBon.qtt
        Next

        ' Pas de edit line bon to deleted 
        If totqtte <> 0 Then
            Me.tcCommande.SelectedTab = Me.tpEntreeLigne

            ' The ids come from the last store's entry, which names the same model as every other
            ' store's entry.
            Me.modelFilter.SelectModel(lBon.idfourn, lBon.idMod, lBon.idGam)
            Me.StartModelEdit(lBon.idfourn, lBon.idMod, lBon.idGam, True)
        End If
    End Sub

End Class
