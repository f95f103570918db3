' Handles the menu and ribbon commands of the cash-register main window, plus a time-clock grid of
' sellers. Almost every click handler opens one modal form inside a Using block, and some pass a
' TypeBon or a mode call so that a shared form opens in a given role. The time-clock grid is
' filled from gVendeurMgr and shows present or absent as an image. Double-clicking the status cell
' asks for the seller's code and then records an arrival or a departure. The quick recap may raise
' the access level for the current command only, and it always restores the saved level before it
' exits.
#Region "Imports"

Imports System.Math
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.Drawing.Printing

Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slBaseGrid
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports Syvoza.slConfigMgr
Imports Syvoza.slFidele
Imports Syvoza.slCaisse
Imports Syvoza.slStock
Imports Syvoza.slBons
Imports Syvoza.slEtiq
Imports Syvoza.slStVt
Imports Syvoza.slReport

Imports System.Object
Imports System.String
Imports System.IO

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command

#End Region

Partial Public Class frmCaisse2
    Inherits frmMain
#Region "Variables Privées"
#End Region

#Region "Methodes Privées"

    ''' <summary>
    ''' Requires ADMCaisse or Admin rights. If neither is held, ChangeLevel() is given one chance to
    ''' raise the level; if rights are still missing, an error is shown and the saved level is put
    ''' back. The recap text comes from gCaisseRecap, for the current period when previous is False
    ''' and for the previous one when it is True. Users with Imprimante or Admin rights get a Yes/No
    ''' dialog that can print the recap; other users only see it with an OK button.
    ''' </summary>
    Private Sub QuickRecap(ByVal previous As Boolean)
        ' Saved before any ChangeLevel call so that every exit path below can return to exactly
        ' this level.
        Dim level As AccessLevel = gAccessRights.GetLevel
        If Not gAccessRights.HasAccess(UserAccess.ADMCaisse) AndAlso Not gAccessRights.HasAccess(UserAccess.Admin) Then
            gAccessRights.ChangeLevel()
            If Not gAccessRights.HasAccess(UserAccess.ADMCaisse) AndAlso Not gAccessRights.HasAccess(UserAccess.Admin) Then
                SyvozaMessage.Show(My.Resources.TxtDroitsDAccesInsuffisants, My.Resources.ErrorErreurDAcces, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The early return bypasses the Finally below, so the level has to be restored
                ' here as well.
                gAccessRights.ChangeLevel(level)
                Return
            End If
        End If
        ' The Finally ensures an exception from GetRecap or PrintRecap cannot leave the raised
        ' level in place after the recap.
        Try
        ' Printing is offered only with printer rights or Admin; otherwise the same recap is shown
        ' read-only.
        If gAccessRights.HasAccess(UserAccess.Imprimante) OrElse gAccessRights.HasAccess(UserAccess.Admin) Then
            If SyvozaMessage.Show(gCaisseRecap.GetRecap(previous), My.Resources.TxtVoulezVousImprimer, My.Resources.TxtRecapitulatifDeCaisse, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then gCaisseRecap.PrintRecap(previous)
        Else
            SyvozaMessage.Show(gCaisseRecap.GetRecap(previous), My.Resources.TxtRecapitulatifDeCaisse, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Finally
        gAccessRights.ChangeLevel(level)
        End Try
    End Sub

#End Region

#Region "Protected fonctions"
    ''' <summary>
    ''' Any exception is swallowed, for example when no splash screen is set or it is already
    ''' closed, so hiding it can never stop the form from loading.
    ''' </summary>
    Protected Overrides Sub HideSplashScreen()
        Try

            My.Application.SplashScreen.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' DirectCast throws if the splash screen is not of type SplashScreen or does not exist. The
    ''' exception is swallowed, so the label is simply not updated.
    ''' </summary>
    Protected Sub SetSplashScreenMessage(ByVal lbl As String)
        Try
            DirectCast(My.Application.SplashScreen, SplashScreen).SetLabel(lbl)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Public"
    ''' <summary>
    ''' Only F12 with Shift alone as the modifier matches, because the modifier is compared with =;
    ''' Ctrl+Shift+F12 therefore returns False. Returning True marks the key as handled, and any
    ''' other key is left to the caller.
    ''' </summary>
    Public Overrides Function HandleApplicationKey(ByVal key As Keys, ByVal modifier As Keys) As Boolean
        If key = Keys.F12 AndAlso modifier = Keys.Shift Then
            OuvreTiroirCaisse()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The Using disposes the ticket printer on every Return below. If the printer cannot be
    ''' opened, the printer error is shown and nothing else happens.
    ''' </summary>
    Private Sub OuvreTiroirCaisse()
        Using printer As New cTicketPrinter
            If Not printer.IsOpen Then
                cTicketPrinter.DisplayPrinterError()
                Return
            End If
            ' An empty OpenDrawerPass means no password prompt. Otherwise the entry is masked and
            ' checked once: Cancel aborts silently and a wrong entry beeps and aborts without
            ' asking again.
            If gTicketOptMgr.OpenDrawerPass.Length <> 0 Then
                Using fName As New frmEnterName
                    fName.SetDescription(My.Resources.TxtEntrezLeMotDePasseDOuvertureDuTiroirCaisse)
                    fName.HideEntry = True
                    If fName.ShowDialog(My.Resources.TitleOuvertureTiroirCaisse) = System.Windows.Forms.DialogResult.Cancel Then
                        Return
                    End If
                    If fName.Result <> gTicketOptMgr.OpenDrawerPass Then
                        Beep()
                        Return
                    End If
                End Using
            End If
            ' Errors raised while opening the drawer are reported through the drawer-specific
            ' error, not the printer error.
            Try
                printer.OpenDrawer()
                Return
            Catch ex As Exception
                cTicketPrinter.DisplayDrawerError()
                Return
            End Try
        End Using
    End Sub

#Region "Pointeuse"

    ''' <summary>
    ''' Column 2 holds a Boolean status that the image map turns into a red icon (False, absent) or
    ''' a green icon (True, present), with no text. Column 0 holds the seller id, which the handlers
    ''' below read, and is hidden. When the feature is off, the grid is just hidden and never
    ''' filled.
    ''' </summary>
    Private Sub InitPointeuse()
        If gVendeurMgr.UsePointeuse Then
            Dim imgMap As New Hashtable
            imgMap.Add(False, My.Resources.Red_32)
            imgMap.Add(True, My.Resources.Green_32)
            fgPointeuse.Cols(2).ImageMap = imgMap
            fgPointeuse.Cols(2).ImageAndText = False
            fgPointeuse.BackColor = Color.FromArgb(MyPoste.MainWindowBackColor)
            fgPointeuse.Cols(0).Visible = False
            fgPointeuse.ScrollBars = ScrollBars.Both
            FillListePointeuse()
            fgPointeuse.Visible = True
        Else
            fgPointeuse.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from nothing on every call. One row is added per seller whose id is
    ''' non-zero, then rows are sorted by name. If all rows fit without a vertical scrollbar, a
    ''' filler row with id -1 is added last and stretched to the grid's bottom edge. Example: the
    ''' filler shows 30 high, its Bottom is at 250 and the grid is 400 high, so its new height is 30
    ''' + 400 - 250 = 180 and it ends at 400.
    ''' </summary>
    Private Sub FillListePointeuse()
        tr.TraceFunctionEntry()
        fgPointeuse.Rows.Count = 0
        tr.TraceVar("gVendeurMgr.MesVendeurs.Count", gVendeurMgr.MesVendeurs.Count)
        For iRow As Integer = 0 To gVendeurMgr.MesVendeurs.Count - 1
            Dim idVendeur As Integer = gVendeurMgr.MesVendeurs(iRow)("idVendeur")
            ' The Integer is converted to Boolean here, so a seller id of 0 is skipped and any
            ' other value gets a row.
            If idVendeur Then
                Dim row As Row = fgPointeuse.Rows.Add
                row.Height = 30
                row(0) = idVendeur
                row(1) = gVendeurMgr.VendeurName(idVendeur)
                ' Only a last status of Depart counts as absent; any other status counts
                ' as present.
                If gVendeurMgr.VendeurStatusPointage(idVendeur, MyPoste.IdMag) = cVendeurMgr.typePointage.Depart Then
                    row(2) = False
                Else
                    row(2) = True
                End If
            End If
        Next
        ' The sort runs before the filler row is added, so the filler stays at the bottom, where
        ' the double-click and resize handlers look for it through BottomRow.
        fgPointeuse.Sort(SortFlags.Ascending, 1)
        ' The filler is only needed when every row fits; when a vertical scrollbar shows, the grid
        ' is already full.
        If (fgPointeuse.ScrollBarsVisible And ScrollBars.Vertical) = ScrollBars.None Then
            Dim row As Row = fgPointeuse.Rows.Add
            row(0) = -1
            row.Height = row.HeightDisplay + fgPointeuse.Height - row.Bottom
        End If
        fgPointeuse.AutoSizeCols()
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Keeps showing the code prompt until the code is valid for this seller or the user cancels;
    ''' after a wrong code, strMsg passes the error text into the next prompt. Cancel leaves the
    ''' status unchanged. The grid cell is updated in place, without reloading the list.
    ''' </summary>
    Private Sub ChangePointeuseStatus(ByVal row As Integer)
        Dim idVendeur As Integer = fgPointeuse.Item(row, 0)
        Dim strMsg As String = ""
        Using fName As New frmEnterName
            fName.SetDescription(My.Resources.TxtEntrezVotreCodePointeuse)
            fName.HideEntry = True
            Do
                If fName.ShowDialog(My.Resources.TxtCodePointeuse, strMsg) = System.Windows.Forms.DialogResult.OK Then
                    If gVendeurMgr.IsValidPassword(idVendeur, fName.Result) Then
                        Exit Do
                    Else
                        strMsg = My.Resources.ErrorCodeIncorrectOuNonDefiniPourCeVendeur
                    End If
                Else
                    Exit Sub
                End If
            Loop
        End Using
        ' A present seller (True) is recorded as leaving; any other value is recorded as arriving,
        ' which flips the status shown.
        If fgPointeuse.Item(row, 2) Then
            gVendeurMgr.AddPointage(idVendeur, cVendeurMgr.typePointage.Depart)
            fgPointeuse.Item(row, 2) = False
            Return
        End If
        gVendeurMgr.AddPointage(idVendeur, cVendeurMgr.typePointage.Arrivee)
        fgPointeuse.Item(row, 2) = True
    End Sub

    ''' <summary>
    ''' Reacts only to the status column, and ignores a double-click on the filler row (id -1 in the
    ''' bottom row) so that no clocking is attempted for a row with no seller.
    ''' </summary>
    Private Sub fgPointeuse_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgPointeuse.DoubleClick
        If fgPointeuse.MouseCol = 2 Then
            If fgPointeuse.MouseRow = fgPointeuse.BottomRow Then
                If CInt(fgPointeuse.Item(fgPointeuse.BottomRow, 0)) = -1 Then
                    Return
                End If
            End If
            ChangePointeuseStatus(fgPointeuse.MouseRow)
        End If
    End Sub

    ''' <summary>
    ''' Resizes the filler row again so it still reaches the bottom of the grid, using the same
    ''' formula as FillListePointeuse. Nothing is done while the form or the grid is hidden, or when
    ''' the bottom row is a real seller.
    ''' </summary>
    Private Sub fgPointeuse_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgPointeuse.SizeChanged
        If Me.Visible AndAlso fgPointeuse.Visible Then
            With fgPointeuse.Rows(fgPointeuse.BottomRow)
                If CInt(.Item(0)) = -1 Then
                    .Height = (.HeightDisplay + fgPointeuse.Height - .Bottom)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Uses the mouse position rather than the cell that was entered. The tooltip is shown for
    ''' columns 1 and 4 and cleared everywhere else; any exception is ignored so a tooltip can never
    ''' break grid navigation.
    ''' </summary>
    Private Sub fgPointeuse_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgPointeuse.EnterCell
        Try
            Dim row As Integer = fgPointeuse.MouseRow
            Dim col As Integer = fgPointeuse.MouseCol
            If row >= 0 Then
                If col = 1 OrElse col = 4 Then
                    tTip.RemoveAll()
                    tTip.ToolTipTitle = My.Resources.TitleGestionDeLaPointeuse
                    tTip.SetToolTip(fgPointeuse, My.Resources.TxtDoubleCliquezSurLeStatusPourPointer)
                    Return
                End If
            End If
            tTip.SetToolTip(fgPointeuse, "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub fgPointeuse_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgPointeuse.LeaveCell
        tTip.SetToolTip(fgPointeuse, "")
    End Sub

#End Region

    ''' <summary>
    ''' Runs the AddCaisse stored procedure for this post's store, with the given opening amount and
    ''' cloture set to 0, and returns the new id read from the output parameter. When no date is
    ''' given, today's short date string in the current culture is sent.
    ''' </summary>
    Private Function AddIdCaisse(ByVal montant As Double, Optional ByVal strDate As String = Nothing) As Integer

        If strDate Is Nothing Then strDate = Now.ToShortDateString

        Using proc As New cProcExec("AddCaisse")

            proc.AddParam("idMag", MyPoste.IdMag)
            proc.AddParam("date", strDate)
            proc.AddParam("montantInit", montant)
            proc.AddParam("cloture", 0)
            proc.AddParam("id", 0, ParameterDirection.Output)
            proc.Exec()
            Return proc.IntParamValue("id")
        End Using

    End Function

#Region "Menu Saisie"

    Private Sub mnuSaisieVente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaisieVente.Click
        SaisieVente()
    End Sub

    ''' <summary>
    ''' The sale form opens only when the deferred-sale form closes with OK, and it receives the
    ''' chosen VenteDiff for the current store and idCaisse.
    ''' </summary>
    Private Sub mnuSaisieVenteDiff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaisieVenteDiff.Click
        Using FrmAddVente As New frmVentesDiff
            If FrmAddVente.ShowDialog() = DialogResult.OK Then
                Using frm As New frmVente(MyPoste.IdMag, idCaisse)
                    frm.ShowDialog(FrmAddVente.VenteDiff)
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' On OK, the barcode, amount, remark and gift-card flag from the deposit form are passed to
    ''' the sale form, which opens for the current store and idCaisse.
    ''' </summary>
    Private Sub mnuSaisieAcompte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaisieAcompte.Click

        Using frmAcomptes As New frmAcompte
            If frmAcomptes.ShowDialog() = DialogResult.OK Then
                Using frmVente As New frmVente(MyPoste.IdMag, idCaisse)
                    frmVente.ShowDialog(frmAcomptes.CodeBarre, frmAcomptes.Montant, frmAcomptes.Obs, frmAcomptes.IsCarteCadeau)
                End Using
            End If
        End Using

    End Sub

    Private Sub mnuCaisseSortie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCaisseSortie.Click
        Using FrmAddSortie As New frmDepense
            FrmAddSortie.ShowDialog(MyPoste.IdMag)
        End Using
    End Sub

#End Region

#Region "Commande Menu Ribbon"
    ''' <summary>
    ''' Asks for a service number, passing 0 and 2000000000 as the allowed range. The confirmation
    ''' appears only after ClotureService returns; cancelling the input does nothing.
    ''' </summary>
    Private Sub mnuClotureServiceHC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClotureServiceHC.Click
        Dim idService As Integer = 0
        If cTools.EnterInteger("Entrez le numéro du service à cloturer", idService, 0, 2000000000) Then
            gArtSpecialDataMgr.ClotureService(idService, True)
            SyvozaMessage.Show("Le service a été cloturé", "Service")
        End If
    End Sub

    ''' <summary>
    ''' The menu item stays disabled while RecapCaisse runs, so a second click cannot start another
    ''' recap.
    ''' </summary>
    Private Sub mnuCaisseRecap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCaisseRecap.Click
        mnuCaisseRecap.Enabled = False
        RecapCaisse()
        mnuCaisseRecap.Enabled = True

    End Sub

    Private Sub mnuCaisseQuickRecap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCaisseQuickRecap.Click
        QuickRecap(False)
    End Sub

    Private Sub mnuCaisseQuickRecapPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCaisseQuickRecapPrevious.Click
        QuickRecap(True)
    End Sub

    Private Sub mnuConsultAvoirs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConsultAvoirs.Click

        Using frmAv As New frmAvAc
            frmAv.ShowDialog(False)
        End Using

    End Sub

    Private Sub mnuConsultAcomptes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConsultAcomptes.Click
        Using frmAc As New frmAvAc
            frmAc.ShowDialog(True)
        End Using
    End Sub

    Private Sub mnuConsultSortiesCaisse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConsultSortiesCaisse.Click
        Using fSortie As New frmSortieCaisse
            fSortie.ShowDialog()
        End Using
    End Sub

    Private Sub mnuConsultServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConsultServices.Click
        Using fSrv As New frmRechService
            fSrv.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' frmCommande is shared by several kinds of bon, and the TypeBon argument of ShowDialog picks
    ''' which one is entered. frmSaisieCB is likewise opened with a TypeBon in the handlers below.
    ''' </summary>
    Private Sub mnuSaisieBC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaisieBC.Click
        Using frmBC As New frmCommande
            frmBC.ShowDialog(TypeBon.BonCommande)
        End Using
    End Sub

    Private Sub mnuSaisieBL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaisieBL.Click
        Using frmCmd As New frmCommande
            frmCmd.ShowDialog(TypeBon.BonLivraison)
        End Using
    End Sub

    ''' <summary>
    ''' Calling SetModeSaisie before ShowDialog opens the search form in entry mode; without the
    ''' call, as in mnuConsultBC, it opens for consulting only.
    ''' </summary>
    Private Sub mnuSaisieLivraisonDeCommande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaisieLivraisonDeCommande.Click
        Using Frm As New frmRechBC
            Frm.SetModeSaisie()
            Frm.ShowDialog()
        End Using
    End Sub

    Private Sub mnuSaisieBR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaisieBR.Click
        Using Frm As New frmCommande
            Frm.ShowDialog(TypeBon.BonRetour)
        End Using
    End Sub

    Private Sub mnuConsultBC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConsultBC.Click
        Using Frm As New frmRechBC
            Frm.ShowDialog()
        End Using
    End Sub

    Private Sub mnuConsultBL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConsultBL.Click
        Using frmBL As New frmRechBL
            frmBL.ShowDialog()
        End Using
    End Sub

    Private Sub mnuConsultOp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConsultOp.Click
        Using Frm As New frmOperations
            Frm.ShowDialog()
        End Using
    End Sub

    Private Sub cmd_SaisieCommandeRetroManuel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SaisieCommandeRetroManuel.Click
        Using frmBC As New frmCommande
            frmBC.ShowDialog(TypeBon.BonCommandeInterne)
        End Using
    End Sub

    Private Sub cmd_SaisieCommandeRetroCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SaisieCommandeRetroCB.Click
        Using frmBC As New frmSaisieCB
            frmBC.ShowDialog(TypeBon.BonCommandeInterne)
        End Using
    End Sub

    Private Sub cmd_ConsBCInterne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_ConsBCInterne.Click
        Using frmBC As New frmRechBCInterne
            frmBC.ShowDialog()
        End Using
    End Sub

    Private Sub mnuStockRetro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockRetro.Click
        Using frmBC As New frmSaisieCB
            frmBC.ShowDialog(TypeBon.BonRetro)
        End Using
    End Sub

    Private Sub cmd_SaisieRetroBCI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SaisieRetroBCI.Click
        Using frmBC As New frmRechBCInterne
            frmBC.SetModeSaisie()
            frmBC.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Entry mode here also takes the delivery type, Retro in this case.
    ''' </summary>
    Private Sub mnuSaisieBL_Retro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaisieBL_Retro.Click
        Using frmBL As New frmRechBLInterne
            frmBL.SetModeSaisie(TypeBonLivraison.Retro)
            frmBL.ShowDialog()
        End Using
    End Sub

    Private Sub mnuConsultBLI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConsultBLI.Click
        Using Frm As New frmRechBLInterne
            Frm.ShowDialog()
        End Using
    End Sub

    Private Sub mnuConsultOp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConsultOp1.Click
        Using Frm As New frmOperations
            Frm.ShowDialog()
        End Using
    End Sub

    Private Sub mnuStockDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockDetail.Click
        Using frmArt As New frmArticleRecherche
            frmArt.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Keeps prompting for barcodes until GetInput returns Nothing. A value that is not an integer,
    ''' or equals zero, shows an error and prompts again. Any exception raised by the check or by
    ''' the stock display is reported as an invalid format, and the prompt repeats.
    ''' </summary>
    Private Sub mnuStockConsultArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockConsultArt.Click
        Dim codeBarre As String = GetInput(My.Resources.EntrezLeCodeBarre, 13)

        While Not codeBarre Is Nothing
            Try
                If Not IsInteger(codeBarre) OrElse CLng(codeBarre) = 0 Then
                    SyvozaMessage.Show(My.Resources.ErrorLeCodeEntreEstInvalide, My.Resources.TitleErreurDeSaisie)
                Else

                    Dim strArt As String = codeBarre
                    Dim idArt As Long = -1
                    slStock.Utils.DisplayStockArt(strArt, idArt)
                End If
                codeBarre = GetInput(My.Resources.EntrezLeCodeBarre, 13)
            Catch ex As Exception
                SyvozaMessage.Show(My.Resources.ErrorFormatDeCodeInvalide, My.Resources.TitleErreurDeSaisie)
                codeBarre = GetInput(My.Resources.EntrezLeCodeBarre, 13)
            End Try
        End While
    End Sub

    Private Sub mnuStockConsultMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockConsultMod.Click
        Using frmMod As New frmModeleRech
            frmMod.ShowDialog()
        End Using
    End Sub

    Private Sub mnuStockRepart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockRepart.Click
        Using frmRep As New frmRepartStock
            frmRep.ShowDialog(False)
        End Using
    End Sub

    Private Sub mnuStockCreaRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockCreaRef.Click
        Using frmCB As New frmSaisieCB
            frmCB.ShowDialog(TypeBon.BonArticles)
        End Using
    End Sub

    Private Sub mnuStockCreaMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockCreaMod.Click
        Using frmBC As New frmCommande
            frmBC.ShowDialog(TypeBon.BonArticles)
        End Using
    End Sub

    Private Sub mnuStockSortieMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockSortieMod.Click
        Using frmBC As New frmCommande
            frmBC.ShowDialog(TypeBon.BonSortie)
        End Using
    End Sub

    Private Sub mnuStockSortieRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockSortieRef.Click
        Using frmSortie As New frmSaisieCB
            frmSortie.ShowDialog(TypeBon.BonSortie)
        End Using
    End Sub

    ''' <summary>
    ''' The print command is enabled only after a label model has been chosen with OK.
    ''' </summary>
    Private Sub mnuEtiqSelectModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEtiqSelectModel.Click
        Using frmDefaultEtiq As New frmDefaultEtiq
            If frmDefaultEtiq.ShowDialog(typeEtiqEnum.product) = DialogResult.OK Then mnuEtiqPrint.Enabled = True
        End Using
    End Sub

    Private Sub mnuEtiqList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEtiqList.Click
        Using frmKeep As New frmEtiqList
            ' A Retry result from the list form starts printing with the same options as the print
            ' menu.
            If frmKeep.ShowDialog() = DialogResult.Retry Then cEtiqPrint.StartPrint(EtiqPrintOpt.None, True, False)
        End Using
    End Sub

    Private Sub mnuEtiqPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEtiqPrint.Click
        ' Limits the store selection to this post's store before printing, so only its labels are
        ' used.
        gMagSelector.MonoSelection = MyPoste.IdMag
        cEtiqPrint.StartPrint(EtiqPrintOpt.None, True, False)
    End Sub

    Private Sub mnuEtiqOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEtiqOpt.Click
        Using FrmOpt As New frmOptEtiqSort
            FrmOpt.ShowDialog()
        End Using
    End Sub

    Private Sub mnuRechFidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRechFidel.Click
        Using fid As New cFidelMgr
            fid.RechFidel()
            fid.Dispose()
        End Using
    End Sub

    Private Sub mnuCreateFidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateFidel.Click
        Using frmCli As New frmClient
            If frmCli.ShowDialog = DialogResult.OK Then
                SyvozaMessage.Show(String.Format(My.Resources.TxtFormatLaCarteDeFideliteN0AEteCreee, frmCli.idClient), My.Resources.TitleNouvelleCarte)
            End If
        End Using
    End Sub

    Private Sub mnuOptVendeurs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptVendeurs.Click
        Using frmVend As New frmVendeurs
            ' The time-clock list is rebuilt after sellers are edited with OK, and only when the
            ' time-clock feature is on.
            If frmVend.ShowDialog = DialogResult.OK AndAlso gVendeurMgr.UsePointeuse Then FillListePointeuse()
        End Using
    End Sub

    Private Sub mnuOptPointeuse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptPointeuse.Click
        Using fObs As New frmObsPointeuse
            fObs.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The title is refreshed after the options dialog, since the options may change what it shows.
    ''' </summary>
    Private Sub mnuOptPrefs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptPrefs.Click
        ShowOptions()
        SetTitle()
    End Sub

    Private Sub mnuOptExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptExt.Click

        Using Frm As New frmOptionsExt
            Frm.ShowDialog()
        End Using

    End Sub

    Private Sub mnuOptLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptLevel.Click
        ' The level returned by ChangeLevel is shown to the user as a number.
        Dim accLev As AccessLevel = gAccessRights.ChangeLevel()
        SyvozaMessage.Show(String.Format(My.Resources.TxtFormatVousEtesEnNiveauDUtilisation0, CInt(accLev)), My.Resources.TitleNiveauUtilisateur)
    End Sub

    ''' <summary>
    ''' Does nothing when there is no transfer manager. Otherwise the message timer is stopped
    ''' before the message form opens, so the timer does not fire while it is shown, and the base
    ''' version runs after the form closes.
    ''' </summary>
    Protected Overrides Sub OpenMessages()
        If Not myTransferMgr Is Nothing Then
            myTransferMgr.StopMessageTimer()
            Using frm As New frmMessage
                frm.ShowDialog()
            End Using
            MyBase.OpenMessages()
        End If
    End Sub

    Private Sub mnuOptMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptMail.Click
        OpenMessages()
    End Sub

    Private Sub mnuOptNewMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptNewMail.Click
        NewMessage()
    End Sub

    Private Sub mnuOptSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptSync.Click
        SyncData()
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Using frm As New frmAbout
            ' The About form's result picks the follow-up action: Retry runs the web update,
            ' Ignore downloads TeamViewer, and any other result does nothing.
            Select Case frm.ShowDialog(Me)
                Case DialogResult.Retry
                    ProcessWebUpdate()
                Case DialogResult.Ignore
                    cTeamViewer.DownloadTeamViewer()
            End Select
        End Using
    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        Help.ShowHelp(Me, gHelpFileName, HelpNavigator.TableOfContents)
    End Sub

    Private Sub mnuHelpWebSyvoza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpWebSyvoza.Click
        OpenSyvozaWebpage("")
    End Sub

    Private Sub mnuHelpMailSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpMailSupport.Click
        SendEmail("support@vendor.example")
    End Sub

    Private Sub mnuHelpTrace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpTrace.Click
        Try
            ' Shell throws FileNotFoundException when traceconfig.exe is missing from the startup
            ' folder; that case is reported along with the folder path. Other exceptions are not
            ' caught here.
            Shell(Path.Combine(Application.StartupPath, "traceconfig.exe"), AppWinStyle.NormalFocus)
        Catch ex As FileNotFoundException
            SyvozaMessage.Show(String.Format(My.Resources.ErrorLeProgramme0TraceconfigExeNAPuEtreTrouve, Application.StartupPath), My.Resources.ErrorCommandeImpossible)
        End Try
    End Sub

    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        DisplayHelp()
    End Sub

    Private Sub mnuOptTeamViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptTeamViewer.Click
        Call cTeamViewer.StartTeamViewer()
    End Sub

#End Region

#End Region

End Class
