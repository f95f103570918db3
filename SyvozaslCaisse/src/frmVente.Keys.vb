' Handles the keyboard, button and grid events of the sale form and routes them to sale-entry or
' payment actions. The shared flag modeVente decides what most keys and buttons do. In sale mode
' they edit the ticket grid fgTicket; otherwise they act on the payment step. GestionEnd moves
' from entry to payment, or validates. GestionHome brings the form back to entry. The grid edit
' events run in a fixed order: StartEdit decides whether a cell may be edited, ValidateEdit checks
' the typed value, and AfterEdit applies it and puts the cursor back on the entry row.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports Syvoza.slCommun
Imports Syvoza.slFidele
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slTools
Imports System.Runtime.InteropServices.Marshal
Imports Syvoza.slCaisse.cBaseVente
Imports Syvoza.slCaisse.cTickets
Imports Syvoza.slStock

Partial Public Class frmVente
    Inherits Syvoza.slBase.frmBaseDlg


#Region " Procedure d'édition des chèques "

    ''' <summary>
    ''' Prints cheques on the ticket printer for the current payment. A mixed payment prints one
    ''' cheque per cheque line of the payment list. A plain cheque payment prints a single cheque
    ''' for the whole total. Any other payment type prints nothing.
    ''' </summary>
    Private Sub PrintCheques()

        ' Cheques cannot be printed when a fiscal printer is in use, so the method stops before
        ' opening the ticket printer.
        If Utils.UseFiscalPrinter() Then
            SyvozaMessage.Show(My.Resources.ImpressionDesChèquesImpossibleAvecUneImprimanteFiscale, My.Resources.TitleSaisieDesVentes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The Using block disposes the printer on every exit path, including the early exit when
        ' it fails to open.
        Using TicketPrinter As New cTicketPrinter
            If Not TicketPrinter.IsOpen Then
                SyvozaMessage.Show(My.Resources.ErrorErreurDeConnexionALImprimanteCheque, String.Format(My.Resources.ErrorVerifiezQueLImprimanteEstBrancheeSurLePortEtQuElleEstAllumee, gTicketOptMgr.PortName), "Erreur d'impression", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Try

                If typeRegl = TypeRegl.REGLMENT_MIXTE Then

                    ' Stays True until the first cheque is printed. The pause prompt is therefore
                    ' shown only between cheques, never before the first one.
                    Dim databegin As Boolean = True

                    With frmRegl.ListeRegl
                        Dim myrow As C1.Win.C1FlexGrid.Row
                        Dim i As Integer
                        ' Row 0 of the payment grid is the header. Column 5 holds the payment type
                        ' and column 1 the amount. For example, three cheque lines give three
                        ' prints with two pauses.
                        For i = 1 To .Rows.Count - 1
                            myrow = .Rows(i)
                            If CV.TypeRegl(myrow(5)) = TypeRegl.REGLEMENT_CHEQUE Then
                                If Not databegin Then
                                    PauseTicket(My.Resources.TxtPauseImpressionCheque)
                                End If
                                TicketPrinter.PrintChq(CDbl(myrow(1)), Now.ToShortDateString)
                                databegin = False

                            End If
                        Next

                    End With

                ElseIf typeRegl = TypeRegl.REGLEMENT_CHEQUE Then

                    TicketPrinter.PrintChq(tbTotal.Value, Now.ToShortDateString)

                End If

            Catch ex As Exception
                ' Any printing failure, on one cheque or on all of them, ends the loop and shows a
                ' single error message. Cheques already printed are not reprinted.
                SyvozaMessage.Show(My.Resources.TitleErreurDImpressionCheque, String.Format(My.Resources.ErrorVerifiezQueLImprimanteEstBrancheeSurLePortEtQuElleEstAllumee, gTicketOptMgr.PortName), "Vérifiez qu'elle est bien connectée au tiroir caisse.", "Erreur d'impression", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

#End Region


    ''' <summary>
    ''' Builds a bit set of ticket options from the current sale. Bit 1 is set when detaxe is on,
    ''' bit 8 when at least one line is a return, bit 4 when codeBAcompte is set, and bit 32 when
    ''' codeBCarteCadeau is set. For example, a detaxe sale with one return line gives 1 Or 8 = 9.
    ''' </summary>
    Private Function GetTicketOpt() As Integer
        Dim r As Integer = 0
        If detaxe Then
            r = 1
        End If
        Dim j As Integer
        ' Rows from 1 to Count - 2 are checked, which skips the header and the last row. The loop
        ' stops at the first return, since one is enough to set bit 8.
        For j = 1 To fgTicket.Rows.Count - 2
            If GetRowStatus(j) = ArtStatusEnum.Retour Then
                r = r Or 8
                Exit For
            End If
        Next
        If codeBAcompte <> -1 Then
            r = r Or 4
        End If
        If codeBCarteCadeau <> -1 Then
            r = r Or 32
        End If
        Return r
    End Function

#Region " Choix du motif de remise "
    ''' <summary>
    ''' Returns the id of the discount reason and passes its label out through remiseStr. It returns
    ''' 0 with the generic label when a ticket is being changed or when no reasons exist. A single
    ''' reason is returned without asking the user. With more than one, a picker is shown;
    ''' cancelling it returns -5, which callers can tell apart from 0 and from a real id.
    ''' </summary>
    Private Function GetTypeRemise(ByRef remiseStr As String) As Integer
        If changingTicket Then
            remiseStr = My.Resources.TxtRemiseDivers
            Return 0
        End If


        Dim count = caisseDataMgr.MsgRemiseList.Count

        Select Case count
            Case 0
                remiseStr = My.Resources.TxtRemiseDivers
                Return 0

            Case 1
                remiseStr = caisseDataMgr.MsgRemiseList(0).Item("nom")
                Return caisseDataMgr.MsgRemiseList(0).Item("id")

            Case Else
                Using frm As New frmList
                    If frm.ShowDialog(My.Resources.TxtMotifDeRemise, caisseDataMgr.MsgRemiseList, "nom", "id") = Windows.Forms.DialogResult.OK Then
                        remiseStr = frm.Result
                        Return CType(frm.ResultValue, Integer)
                    End If
                    Return -5
                End Using
        End Select

    End Function
#End Region

#Region " Detaxe " ' Gestion de la Detaxe

    ''' <summary>
    ''' Becomes True only through ExitVente. Nothing in this file sets it back to False.
    ''' </summary>
    Public ReadOnly Property CanProcessDetaxe() As Boolean
        Get
            Return _canProcessDetaxe
        End Get
    End Property

    ''' <summary>
    ''' Allows the detaxe step only when detaxe is on, a ticket id exists, the ticket is not being
    ''' changed and the sale is a standard one.
    ''' </summary>
    Protected Overridable Sub ExitVente()
        If detaxe AndAlso IdTicket > 0 AndAlso Not changingTicket _
        AndAlso IsVenteStandard Then
            _canProcessDetaxe = True
        End If
    End Sub

#End Region

#Region " Express Order "

    ''' <summary>
    ''' Opens the express order window for the article under the cursor. The article code, column 17
    ''' and column 8 of that row are passed to the window.
    ''' </summary>
    Private Sub ExpressOrder()


        ' On cherche sur quelle ligne se trouve le curseur.
        ' L'utilisateur est sensé avoir sélectionné une ligne article,
        ' ou une ligne commentaire sur lequell l'option commandée a été cliquée

        Dim row = -1

        ' An empty column 4 marks a comment row; its article is the row just above it. A comment
        ' on row 1 has only the header above it, so row stays -1 and no window opens.
        If fgTicket(fgTicket.RowSel, 4) Is Nothing Then

            ' C'est une ligne commentaire
            If fgTicket.RowSel > 1 Then
                ' On sauvegarde la ligne de l'article associé à ce commentaire
                row = fgTicket.RowSel - 1

            End If

        Else
            ' C'est une ligne article,
            ' mais elle est déjà sauvegardée lors du clic sur le bouton express order
            row = fgTicket.RowSel

        End If

        If row <> -1 Then
            Using frm As New FrmExpressOrder
                frm.ShowDialog(fgTicket(row, 12), fgTicket(row, 17), fgTicket(row, 8))
            End Using
        End If

    End Sub
#End Region

#Region " Saisi du pourcentage de remise"
    ''' <summary>
    ''' result is both the starting value shown and the value returned. The method returns False on
    ''' cancel, and result is then left unchanged on the numpad path. The touch numpad value is
    ''' rounded to 4 decimals, for example 12.345678 becomes 12.3457.
    ''' </summary>
    Private Function EnterPercent(ByVal title As String, ByRef result As Double) As Boolean
        If MyPoste.ShowNumpad Then
            Using frmPct As New frmEnterPercentTouch
                frmPct.Result = result
                If frmPct.ShowDialog(title) = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
                result = Math.Round(CType(frmPct.Result, Double), 4)
                Return True
            End Using

        Else
            Return slTools.cTools.EnterPercent(title, result)

        End If
    End Function

#End Region

#Region " Handle special keys "
    ''' <summary>
    ''' Returns True for every key listed below, even when the current mode makes the key do
    ''' nothing. This lets the KeyDown handler mark those keys as handled. Any other key returns
    ''' False and is passed on.
    ''' </summary>
    Private Function HandleKeyboard(ByVal code As System.Windows.Forms.Keys, _
    ByVal modifiers As System.Windows.Forms.Keys) As Boolean
        Select Case code
            Case Keys.F3
                If modeVente Then
                    GestionQuantite()
                End If
                Return True

            Case Keys.F5
                If modeVente Then
                    GestionRetour()
                End If
                Return True

            Case Keys.F6
                GestionF6()
                Return True

            ' In sale mode, F7 opens the article complement entry when IsTelbeRo is set. In every
            ' other case it opens the observations entry.
            Case Keys.F7
                If modeVente Then
                    If gDBConfigMgr.IsTelbeRo Then
                        EntreeComplementArticle()
                    Else
                        EntreeObservations()
                    End If
                Else
                    EntreeObservations()
                End If
                Return True

            ' F8 focuses the total in sale mode. In payment mode it validates with True, the same
            ' call as the invoice button.
            Case Keys.F8
                If modeVente Then
                    If tbTotal.Enabled Then tbTotal.Select()
                Else
                    Validation(True)
                End If
                Return True

            Case Keys.F9
                If modeVente Then
                    If btFidel.Visible Then GetFidel()
                Else
                    SetTicketCadeau()
                End If
                Return True

            Case Keys.F10
                If btLoad.Enabled Then LoadTempVente()
                Return True

            Case Keys.F11
                ' Article spécial
                SelectArtSpecial()
                Return True

            Case Keys.F12
                ' The test is an exact comparison with Control, so Ctrl+Shift+F12 does not trigger
                ' it.
                If modifiers = Keys.Control Then
                    PassageEnPVS()
                End If
                Return True

            Case Keys.Escape
                ' Escape, End and Home are swallowed but ignored while a cell editor is open, so
                ' they do not leave the sale in the middle of typing.
                If fgTicket.Editor Is Nothing Then SortieVente()
                Return True

            Case Keys.End
                ' Validation du reglement
                If fgTicket.Editor Is Nothing Then
                    GestionEnd()
                End If
                Return True

            Case Keys.Home
                If fgTicket.Editor Is Nothing Then
                    GestionHome()
                End If
                Return True

            Case Else
                Return False

        End Select

    End Function
    Private Sub frmVente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Passes the key code and modifiers to HandleKeyboard and uses its answer to mark the key
        ' as handled.
        e.Handled = HandleKeyboard(e.KeyCode, e.Modifiers)
    End Sub
#End Region

#Region " Gestionnaire de la touche End (passage ou sortie regl) "
    ''' <summary>
    ''' Moves from sale entry to payment, or validates the ticket when already in payment mode. The
    ''' sign of the total picks the path: zero opens an empty payment, positive runs payment, and
    ''' negative runs a refund.
    ''' </summary>
    Private Sub GestionEnd()
        ' With two rows or fewer there are no article lines, so there is nothing to pay.
        If fgTicket.Rows.Count <= 2 Then
            Exit Sub
        End If
        If modeVente Then
            AfficheurTotal()
            btReglement.Select()
            Dim reste As Double = CDbl(tbTotal.Value)
            ' Le montant est nul, on déclenche le montant en espèces
            If reste = 0 Then
                ' A zero total still goes through payment mode. Every amount box is cleared and
                ' the payment type is reset to undefined.
                SwitchToReglMode()
                tbReglEsp.Value = 0
                tbReglChq.Value = 0
                tbReglCC.Value = 0
                tbReglAvAc.Value = 0
                ShowReglement(True)
                tbTotal.ReadOnly = True
                NomReglement = ""
                typeRegl = TypeRegl.REGLEMENT_NON_DEFINI

                ' Le montant est positif
            ElseIf reste > 0 Then
                ' caisseArtRule maps a total quantity to a fixed ticket price. For example, a rule
                ' 3 → 50 turns any ticket of 3 items into a total of 50, spread across the lines
                ' by ChangePrixTotal. The discount type is then reset to 0.
                If Not caisseArtRule Is Nothing AndAlso caisseArtRule.ContainsKey(totQte) Then
                    tbTotal.Value = caisseArtRule.Item(totQte)
                    ChangePrixTotal(True)
                    typeRemise = 0
                End If
                ApplyFidelite()
                Reglement()
                ' After Reglement, an overpayment type validates with False and a credit-note type
                ' validates with True. Other types wait for the user.
                If typeRegl = TypeRegl.REGLMENT_SURVENTE Then
                    Validation(False)
                End If
                If typeRegl = TypeRegl.REGLMENT_AVOIR Then
                    Validation(True)
                End If
                ' Le montant est négatif
            ElseIf reste < 0 Then
                ApplyFidelite()
                ' A negative total while changing a ticket is validated at once. Otherwise a
                ' refund is started.
                If changingTicket Then
                    Validation(False)
                Else
                    Remboursement()
                End If
            End If
        Else
            Validation(False)
        End If
    End Sub
#End Region

#Region " Gestionnaire de la touche Home (retour saisi vente) "
    ''' <summary>
    ''' Returns from payment mode to sale entry by swapping the payment panel for the entry buttons.
    ''' The grid is re-enabled only for a standard sale that is not deferred. The payment display is
    ''' then refreshed from the sign of the total, the same way GestionEnd does it.
    ''' </summary>
    Private Sub GestionHome()
        If modeVente Then Exit Sub
        modeVente = True
        If (idVenteDifferee = 0 And IsVenteStandard) Then fgTicket.Enabled = True
        pnReglVente.Dock = DockStyle.None
        pnReglVente.Visible = False
        pnButtonsVente.Visible = True
        pnButtonsVente.Dock = DockStyle.Fill
        lblTot.Text = My.Resources.TotalF8
        Dim total As Double = CDbl(tbTotal.Value)
        If total = 0 Then
            ShowReglement(True)
        ElseIf total > 0 Then
            Reglement()
        ElseIf total < 0 Then
            Remboursement()
        End If
    End Sub
#End Region

#Region " Gestionnaire de la touche F6 (détaxe)"
    ''' <summary>
    ''' In sale mode, F6 opens the stock window for the article on the current row. If the user
    ''' picks another article there, it is added as a new line with quantity 1. Outside sale mode,
    ''' F6 toggles detaxe.
    ''' </summary>
    Private Sub GestionF6()
        If modeVente Then
            ' F6 en mode vente: appel de la fenetre des stocks
            If Not btStockArticle.Enabled Then Exit Sub
            ' Column 12 holds the article code. An empty cell sends 0 to the stock window.
            Dim artCode As Long = 0
            With fgTicket.Rows.Item(fgTicket.Row)
                If Not .Item(12) Is Nothing Then
                    artCode = CLng(.Item(12))
                End If
            End With

            Using frmStock As New frmVenteStocks
                If frmStock.ShowDialog(artCode) = Windows.Forms.DialogResult.OK Then
                    If frmStock.SelectedArtCode <> 0 Then
                        Try
                            If CheckArtCode(frmStock.SelectedArtCode.ToString) Then
                                Dim i = fgTicket.Rows.Count - 1
                                Dim chk As Boolean
                                ' When the server is connected, stock is read from prArt.
                                ' Otherwise it is read from the local backup. CheckArtEntry makes
                                ' the same choice.
                                If gTxMgr.isConnected Then
                                    chk = CheckInitialQte(i, prArt.DblParamValue("qteStock"))
                                Else
                                    chk = CheckInitialQte(i, caisseBackup.Qte)
                                End If

                                If chk Then
                                    ' The code is written to column 3 of the last row, which is
                                    ' the entry row. AjoutLigne fills the line from it, then the
                                    ' quantity is set to 1.
                                    fgTicket(i, 3) = frmStock.SelectedArtCode
                                    AjoutLigne(i)
                                    fgTicket(i, 6) = 1
                                Else
                                    ' The editor text is selected only when a cell editor is open
                                    ' when the quantity check fails.
                                    If fgTicket.Editor IsNot Nothing Then CType(fgTicket.Editor, TextBox).SelectAll()
                                End If
                            End If
                        Catch ex As Exception
                            DisplayError(ex.Message)
                        End Try
                    End If
                End If
            End Using

        Else
            SetDetaxe()
        End If
    End Sub
#End Region

#Region " Gestionnaire de la touche F9 (ticket cadeau)"
    ''' <summary>
    ''' Toggles the gift-ticket flag and shows its state through the button image.
    ''' </summary>
    Private Sub SetTicketCadeau()
        ticketCadeau = Not ticketCadeau
        If ticketCadeau Then
            btTicketCadeau.Image = My.Resources.TicketCadeau_oui_32
        Else
            btTicketCadeau.Image = My.Resources.TicketCadeau_32
        End If
    End Sub
#End Region

#Region " Gestionnaire de la touche F6 (détaxe)"
    ''' <summary>
    ''' Toggles detaxe and shows its state through the button image. The detaxe flag is read by
    ''' GetTicketOpt and ExitVente.
    ''' </summary>
    Private Sub SetDetaxe()
        detaxe = Not detaxe
        If detaxe Then
            btDetaxe.Image = My.Resources.TaxFree_oui_32
        Else
            btDetaxe.Image = My.Resources.TaxFree_32
        End If
    End Sub
#End Region

#Region " Gestionnaire des boutons "
    Private Sub btReglement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReglement.Click
        GestionEnd()
    End Sub
    Private Sub btDeleteLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteLine.Click
        DeleteLine(fgTicket.RowSel)
    End Sub
    ''' <summary>
    ''' A discount applies to the whole ticket when the total box has focus. Otherwise it applies to
    ''' the selected line. The total is revalidated only when RemiseTotal returns True.
    ''' </summary>
    Private Sub btRemise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemise.Click
        If totalHasFocus Then
            If RemiseTotal() Then
                tbTotal.ValidateText()
            End If
        Else
            ChangeRemiseLigne(fgTicket.RowSel)
        End If
    End Sub
    Private Sub btRetour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRetour.Click
        GestionRetour()
    End Sub
    Private Sub btStockArticle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btStockArticle.Click
        GestionF6()
        fgTicket.Select()
    End Sub
    Private Sub btFacture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFacture.Click
        Validation(True)
    End Sub
    Private Sub btValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btValidate.Click
        GestionEnd()
    End Sub
    Private Sub btRetourReglement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRetourReglement.Click
        GestionHome()
    End Sub
    Private Sub btDetaxe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDetaxe.Click
        GestionF6()
    End Sub
    Private Sub btQuantite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btQuantite.Click
        GestionQuantite()
    End Sub
    Private Sub btLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLoad.Click
        LoadTempVente()
    End Sub
    Private Sub btArtHorsStocks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btArtHorsStocks.Click
        SelectArtSpecial()
        fgTicket.Select()
    End Sub
    Private Sub btObs1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btObs1.Click
        If gDBConfigMgr.IsTelbeRo Then
            EntreeComplementArticle()
        Else
            EntreeObservations()
        End If
    End Sub
    Private Sub btObs2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btObs2.Click
        EntreeObservations()
    End Sub
    Private Sub btTicketCadeau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTicketCadeau.Click
        SetTicketCadeau()
    End Sub
    Private Sub btFidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFidel.Click
        GetFidel()
        fgTicket.Select()
    End Sub
#End Region

#Region " Gestionnaire de la liste "
    ''' <summary>
    ''' Decides whether a cell may be edited; a refusal beeps and cancels the edit. Model and
    ''' barcode cells can be edited only while still empty. Quantity needs an article code and is
    ''' refused for special articles. Prices need an article code and an unblocked criterion, and
    ''' special articles also need CanChangePV.
    ''' </summary>
    Private Sub fgTicket_StartEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgTicket.StartEdit
        Dim cancel As Boolean = False
        ClearError()
        Select Case CType(e.Col, colDef)
            Case colDef.modele
                If Not fgTicket(e.Row, 2) Is Nothing Then
                    cancel = True
                End If
            Case colDef.codeB
                If Not fgTicket(e.Row, 3) Is Nothing Then
                    cancel = True
                End If
            Case colDef.qte
                If fgTicket(e.Row, 3) Is Nothing Then
                    cancel = True
                ElseIf GetRowStatus(e.Row) = ArtStatusEnum.ArticleSpecial Then
                    cancel = True
                End If

            Case colDef.pVenduUnit, colDef.pVendu
                If fgTicket(e.Row, 3) Is Nothing Then
                    cancel = True
                Else
                    If CBool(fgTicket(e.Row, CInt(colDef.critereBloque))) Then
                        DisplayError(My.Resources.CritèreBloquéEnRemise)
                        cancel = True

                    ElseIf GetRowStatus(e.Row) = ArtStatusEnum.ArticleSpecial Then
                        If Not gArtSpecialDataMgr.CanChangePV(CLng(fgTicket(e.Row, colDef.idArt))) Then
                            cancel = True
                        End If

                    End If
                End If

        End Select
        If cancel Then
            Beep()
            e.Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Checks the typed value before the grid accepts it. Any rejection cancels the edit and
    ''' selects the editor text so it can be retyped.
    ''' </summary>
    Private Sub fgTicket_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgTicket.ValidateEdit
        tr.TraceFunctionEntry(False)
        ' Empty text discards the edit without any check, so leaving a blank cell does nothing.
        If fgTicket.Editor.Text.Length = 0 Then
            tr.TraceMsg("Texte vide", TraceLevel.Verbose)
            fgTicket.FinishEditing(True)
            ClearError()
        Else
            Try
                Select Case e.Col
                    Case colDef.modele
                        Dim msg As String = ""
                        ' HandleModelChange returns -1 when the code was changed and 0 on error,
                        ' with the message placed in msg. Any other value is an article code that
                        ' is then checked and copied into the barcode column of the entry row.
                        Dim artCode As Long = _assistSaisieModel.HandleModelChange(msg)
                        If artCode = -1 Then
                            ' Le code a été modifié
                            e.Cancel = True
                        ElseIf artCode = 0 Then
                            ' Ya eu erreur
                            DisplayError(msg)
                        ElseIf Not CheckArtEntry(e.Row, artCode.ToString) Then
                            CType(fgTicket.Editor, TextBox).SelectAll()
                            e.Cancel = True
                        Else
                            fgTicket(fgTicket.Rows.Count - 1, colDef.codeB) = artCode.ToString
                        End If
                    Case colDef.codeB
                        ' on entre un code barre non apres la ligne ajoutee
                        tr.TraceMsg("fg value:" & fgTicket.Editor.Text, TraceLevel.Verbose)
                        If Not CheckArtEntry(e.Row, fgTicket.Editor.Text) Then
                            CType(fgTicket.Editor, TextBox).SelectAll()
                            e.Cancel = True
                        End If
                    Case colDef.qte
                        ' CDbl throws on text that is not a number. The Catch block below then
                        ' turns that into an input error.
                        If CDbl(fgTicket.Editor.Text) = 0 Then
                            ' Validation de la quantité, refus des quantités nulles
                            CType(fgTicket.Editor, TextBox).SelectAll()
                            e.Cancel = True
                            ' quantite non nulle
                        ElseIf Not CheckQte(e.Row, CDbl(fgTicket.Editor.Text)) Then
                            CType(fgTicket.Editor, TextBox).SelectAll()
                            e.Cancel = True
                        End If
                    Case colDef.pVendu, colDef.pVenduUnit
                        ' A return line cannot be given a price of 0. Sale lines can.
                        If GetRowStatus(e.Row) = ArtStatusEnum.Retour AndAlso CDbl(fgTicket.Editor.Text) = 0 Then
                            DisplayError(My.Resources.LeMontantDUnRetourNePeutÊtre0)
                            CType(fgTicket.Editor, TextBox).SelectAll()
                            e.Cancel = True
                        End If
                End Select
            Catch ex As Exception
                'On ne fait rien lorsque le texte saisi par un lecteur code barre 2D ne correspond au syntaxe standard.
                'Les check de syntaxe sont effectues dans CheckArt
                DisplayError(My.Resources.TitleErreurDeSaisie)
                ' The screen shows only a generic error; the exception detail goes into the
                ' tooltip and the trace.
                tTip.SetToolTip(rtbError, ex.Message)
                tr.TraceMsg(ex.ToString, TraceLevel.Verbose)
                e.Cancel = True
            End Try
        End If
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Accepts a code only if CheckArtCode knows it and the initial quantity fits the stock. Stock
    ''' comes from prArt when connected, otherwise from the local backup.
    ''' </summary>
    Private Function CheckArtEntry(ByVal row As Integer, ByVal code As String) As Boolean
        If Not CheckArtCode(code) Then Return False
        If gTxMgr.isConnected Then
            Return CheckInitialQte(row, prArt.DblParamValue("qteStock"))
        Else
            Return CheckInitialQte(row, caisseBackup.Qte)
        End If
    End Function

    ''' <summary>
    ''' Applies an edit that ValidateEdit accepted. After a quantity or price change the cursor goes
    ''' back to the entry row at defaultSelectedCol, so scanning can continue.
    ''' </summary>
    Private Sub fgTicket_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgTicket.AfterEdit
        Select Case e.Col
            Case colDef.modele
                ' Le code article a ete modifié dans la colonne 'Modèle'
                ' Il faut mettre à jour cette requête pour faire suivre les autres
                AjoutLigne(e.Row)
                ClearError()
            Case colDef.codeB
                AjoutLigne(e.Row)
                ClearError()
            Case colDef.qte
                ModifQte(e.Row)
                fgTicket.Select(fgTicket.Rows.Count - 1, defaultSelectedCol)
                ClearError()
                '5 et 7 sont casés pour simuler la colonne invisible pvNet
            Case colDef.pVendu
                ModifPrixVendu(e.Row)
                fgTicket.Select(fgTicket.Rows.Count - 1, defaultSelectedCol)
                ClearError()
            Case colDef.pVenduUnit
                ModifPrixVenduUnit(e.Row)
                fgTicket.Select(fgTicket.Rows.Count - 1, defaultSelectedCol)
                ClearError()
            Case colDef.idRemise
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' F4, F3 and F2 work only when their button is visible and enabled. This keeps the keys
    ''' consistent with what the screen offers.
    ''' </summary>
    Private Sub fgTicket_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgTicket.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                ' Remising d'article
                If btRemise.Visible AndAlso btRemise.Enabled Then
                    ChangeRemiseLigne(fgTicket.RowSel)
                    e.Handled = True
                End If

            Case Keys.F3
                If btQuantite.Visible AndAlso btQuantite.Enabled Then
                    GestionQuantite()
                    e.Handled = True
                End If
            Case Keys.F2
                If btDeleteLine.Visible AndAlso btDeleteLine.Enabled Then
                    DeleteLine(fgTicket.RowSel)
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub fgTicket_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles fgTicket.KeyPressEdit
        ' Escape in the editor discards the edit. Every column except model accepts only
        ' characters that IsGridCharNumeric allows.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            fgTicket.FinishEditing(True)
            e.Handled = True
        ElseIf e.Col <> colDef.modele AndAlso Not cTools.IsGridCharNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Column 4 is skipped during horizontal moves on the same row. Going right from column 3 lands
    ''' on 5, and going left from 5 lands on 3. The original move is cancelled because the column is
    ''' set directly.
    ''' </summary>
    Private Sub fgTicket_BeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgTicket.BeforeRowColChange
        With e.NewRange
            ' On veut supprimer les fusions de cellules sur les commentaires
            If .RightCol = 4 AndAlso .TopRow = e.OldRange.TopRow Then
                If e.OldRange.RightCol = 3 Then
                    fgTicket.Col = 5
                    e.Cancel = True
                ElseIf e.OldRange.RightCol = 5 Then
                    fgTicket.Col = 3
                    e.Cancel = True
                End If
            End If
        End With
    End Sub

    Private Sub fgTicket_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgTicket.RowColChange
        ' Columns 0 and 1 cannot be selected; the cursor is pushed to column 2.
        If fgTicket.Col < 2 Then
            fgTicket.Col = 2
        End If
        ChangeRowColPosition()
        RefreshArtInfo()
    End Sub

    ''' <summary>
    ''' Shows editable columns with a white, solid focus cell. Read-only columns take the highlight
    ''' colours with a light focus rectangle, so the user can see whether typing will work.
    ''' </summary>
    Protected Overridable Sub ChangeRowColPosition()
        If fgTicket.Col < 0 Then Return
        Dim c As C1.Win.C1FlexGrid.Column = fgTicket.Cols(fgTicket.Col)
        Dim allow As Boolean = CBool(c.AllowEditing)
        If allow Then
            fgTicket.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
            fgTicket.Styles.Focus.BackColor = Color.White
            fgTicket.Styles.Focus.ForeColor = Color.Black
        Else
            fgTicket.Styles.Focus.BackColor = fgTicket.Styles.Highlight.BackColor
            fgTicket.Styles.Focus.ForeColor = fgTicket.Styles.Highlight.ForeColor
            fgTicket.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
        End If
    End Sub

    ''' <summary>
    ''' Abort closes without further steps. Retry runs ExitVente first. Any other result closes only
    ''' if SortieVente agrees; otherwise the close is cancelled and memory is not freed.
    ''' </summary>
    Private Sub frmVente_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Select Case DialogResult
            Case Windows.Forms.DialogResult.Abort
            Case Windows.Forms.DialogResult.Retry
                ExitVente()
            Case Else
                If Not SortieVente() Then e.Cancel = True : Exit Sub
        End Select
        FreeMemory()
    End Sub

    Private Sub frmVente_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' The grid is resized only while the form is visible.
        If Visible Then ChangeGridSize(0)
    End Sub


#End Region

    Private Sub lblTot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTot.Click
        If modeVente Then
            If tbTotal.Enabled Then tbTotal.Select()
        End If
    End Sub

    Private Sub btExpressOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExpressOrder.Click
        ExpressOrder()
    End Sub

    Private Sub btBonsAchat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btBonsAchat.Click
        DisplayBonsAchat()
    End Sub

    Public Shared ReadOnly Property AIRTAG() As Boolean
        Get
            Try
                Return _airtag
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Writes a basket-change status line: the current time in sortable form, then the store name
    ''' and till number, then the state MODIFICATION_PANIER and a closing semicolon. For example,
    ''' "2024-01-05T10:15:00;Store;3;MODIFICATION_PANIER;". The file is overwritten on each call,
    ''' using the system default encoding.
    ''' </summary>
    Public Shared Sub WriteAIRTAG_MODIF()
        'Format AIRTAG : AAAA-MM-JJTHH:MM:SS;NumMagasin;NumTerminal;EtatDuTerminal;CodeBarredelaCarte;|
        Dim str As String = String.Format("{0:s};{1};{2};MODIFICATION_PANIER;", Now, MyPoste.MagName, MyPoste.CaisseNumber)
        My.Computer.FileSystem.WriteAllText(kAirtagResultFile, str, False, System.Text.Encoding.Default)
    End Sub

End Class
