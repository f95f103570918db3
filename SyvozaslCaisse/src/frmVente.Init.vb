' Prepares the sales form before it is shown, and routes each ShowDialog overload to its own entry
' method. InitializeDialog resolves the seller, builds the title and the per-seller temp file
' path, and resets the ticket grid and totals. It also configures the grid columns and status
' images, prepares the GetArtInfo command when the central connection is up, and disables editing
' actions for non-standard or deferred sales. It then calls InitButtons, which labels the
' function-key buttons and, on wide screens, lays them out with 32-pixel images. ChangeGridSize
' and AdjustGrid scale the grid font to the form width, SaveLocaDataToDB saves a local sales file
' through SaveVente, and FreeMemory releases the command, payment form and customer display.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports Syvoza.slBase.defs
Imports Syvoza.slCaisse.ECaisse
Imports Syvoza.slCaisse.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slConnect
Imports Syvoza.slConnect.defs
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports Syvoza.slFidele.defs

Partial Public Class frmVente
   Inherits Syvoza.slBase.frmBaseDlg

#Region "Controls"
   ''' <summary>
   ''' Ticket grid holding one sale line per row; its columns are addressed through the colVente
   ''' indexes.
   ''' </summary>
   Private WithEvents fgTicket As C1.Win.C1FlexGrid.C1FlexGrid
#End Region

#Region "Vars"

   ''' <summary>
   ''' Store id passed as the idMag input of the GetArtInfo command built in InitializeDialog.
   ''' </summary>
   Private currentMag As Integer

#End Region

#Region "Methods"

   ''' <summary>
   ''' Returns Cancel only when the seller picker is cancelled; every other path ends with None
   ''' after the form is fully reset.
   ''' </summary>
   Private Function InitializeDialog() As DialogResult
      SetIcon(My.Resources.Caisse_16)

      ' Cleared first because the seller name, the disconnected marker and the admin balance
      ' message are all appended to it below.
      Me.Text = ""
      ' A vendeurId of -1 means no seller was supplied, so one must be chosen here; otherwise the
      ' caller's vendeurStr is shown as is.
      If Me.vendeurId = -1 Then
         ' With more than one seller a picker is shown; with one or none the sale is booked to
         ' seller 0 under the generic label.
         If gVendeurMgr.VendeursCount > 1 Then
            Using frmSelectVendeur As New frmSelVendeur
               If UsingWaitingSale Then
                  If frmSelectVendeur.ShowDialog = DialogResult.Cancel Then
                     Return DialogResult.Cancel
                  End If
                  Me.vendeurId = frmSelectVendeur.SelectedVendeurId
               ElseIf frmSelectVendeur.ShowDialog = DialogResult.Cancel Then
                  Return DialogResult.Cancel
               Else
                  Me.vendeurId = frmSelectVendeur.SelectedVendeurId
               End If
               ' FullVendeur decides whether tickets print the seller's full name or the shorter
               ' ticket name; the title below always uses the full name.
               If gTicketOptMgr.FullVendeur Then
                  Me.vendeurStr = gVendeurMgr(Me.vendeurId)
               Else
                  Me.vendeurStr = gVendeurMgr.VendeurTicketName(Me.vendeurId)
               End If

               Me.Text = String.Format(" ({0})", gVendeurMgr(Me.vendeurId))
            End Using
         Else
            Me.vendeurId = 0
            Me.Text = String.Format(" ({0})", My.Resources.TxtVendeurDivers)
         End If
      Else
         Me.Text = String.Format(" ({0})", Me.vendeurStr)
      End If
      ' Must follow seller resolution because the file name embeds the id, e.g. seller 3 gives
      ' StartupPath\Data\temp3.dat, so each seller has a separate temp file.
      Me.vtSaveFile = String.Format("{0}\Data\temp{1}.dat", Application.StartupPath, vendeurId)
      If Not gTxMgr.isConnected Then
         Me.Text &= My.Resources.TitleDECONNECTEDUCENTRAL
      End If
      ' Holders of the slAdmin right get the balance message in the title and, further down, the
      ' pVenteSolde column set.
      If gAdminOptMgr.HasRight(PosteAccess.slAdmin) Then Me.Text &= " - " & gGlobalOptions.MessageSolde


      Me.lblImageError.Hide()
      Me.gbRemise.Hide()
      Me.rtbArtInfo.Text = ""
      Me.btExpressOrder.Visible = False
      Me.rtbError.Text = ""
      Me.tbTotal.Value = 0
      Me.tbRemiseFidelite.Value = 0
      Me.lblBonAchat.Visible = False

      Me.fgTicket.Rows.Count = 2
      Me.fgTicket.Item(1, 1) = 1
      Me.fgTicket.Item(1, colVente.numLigne) = 1
      ' Rounding setting for discounts, read once per initialisation from the global options.
      Me.arrondi = gGlobalOptions.ArrondiRemise

      Me.tbTotal.Enabled = False

      Me.fgTicket.Cols(colvente.image).Caption = "    "
      Me.fgTicket.Cols(colvente.codeBarre).Caption = My.Resources.TxtCodeBarre
      Me.fgTicket.Cols(colvente.designation).Caption = My.Resources.TxtDesignation
      Me.fgTicket.Cols(colvente.designation).Style.ForeColor = Color.DarkSlateGray
      Me.fgTicket.Cols(colVente.montant).Caption = My.Resources.TxtMontant
      Me.fgTicket.Cols(colVente.qte).Caption = My.Resources.TxtQte
      ' Quantity and the corrected-price column share the configured quantity type so values
      ' entered in either follow the same numeric rules.
      Me.fgTicket.Cols(colvente.qte).DataType = gGlobalOptions.QttType
      Me.fgTicket.Cols(colvente.qte).Format = gGlobalOptions.QttStringFormat
      Me.fgTicket.Cols(colvente.prCorrig).DataType = gGlobalOptions.QttType
      ' The following columns carry per-line data used by the sale logic but are never shown to
      ' the cashier.
      Me.fgTicket.Cols(colvente.tva).Visible = False
      Me.fgTicket.Cols(colvente.tauxTVA).Visible = False
      Me.fgTicket.Cols(colVente.numLigne).Visible = False
      Me.fgTicket.Cols(colvente.STicketImp).Visible = False
      Me.fgTicket.Cols(colvente.prixBruteSaisi).Visible = False
      Me.fgTicket.Cols(colvente.qteStock).Visible = False
      Me.fgTicket.Cols(colvente.prCorrig).Visible = False
      Me.fgTicket.Cols(colvente.cateCli).Visible = False
      Me.fgTicket.Cols(colvente.discountType).Visible = False
      Me.fgTicket.Cols(colvente.discountQty).Visible = False
      Me.fgTicket.Cols(colvente.artType).Visible = False
      Me.fgTicket.Cols(colvente.pvAvtPromo).Visible = False
      Me.fgTicket.Cols(colvente.promoStartDate).Visible = False
      Me.fgTicket.Cols(colvente.promoEndDate).Visible = False
      Me.fgTicket.Cols(colvente.montantRemise).Visible = False
      Me.fgTicket.Cols(colvente.montantRemPromo).Visible = False
      Me.fgTicket.Cols(colvente.artRemplace).Visible = False
      Me.fgTicket.Cols(colvente.typeRemise).Visible = False
      Me.fgTicket.Cols(colvente.artNouveau).Visible = False
      Me.fgTicket.Cols(colvente.remplacantSold).Visible = False
      Me.fgTicket.Cols(colVente.RemisedReferenceLineNum).Visible = False
      Me.fgTicket.Cols(colVente.idArtDetaxe).Visible = False
      Me.fgTicket.Cols(colvente.codeTVA).Visible = False
      Me.fgTicket.Cols(colVente.idCateDetaxe).Visible = False


      ' Status values stored in the image column are mapped to icons for no stock, return and
      ' out-of-stock article; the column shows the icon only, centred.
      Me.imageMap.Add(ArtStatusEnum.NoStock, My.Resources.NoStock_16)
      Me.imageMap.Add(ArtStatusEnum.Retour, My.Resources.Retour_16)
      Me.imageMap.Add(ArtStatusEnum.ArticleSpecial, My.Resources.Article_Hors_Stock_16)
      Me.fgTicket.Cols(colvente.image).ImageMap = Me.imageMap
      Me.fgTicket.Cols(colvente.image).ImageAndText = False
      Me.fgTicket.Cols(colvente.image).ImageAlign = ImageAlignEnum.CenterCenter

      If gAdminOptMgr.HasRight(PosteAccess.slAdmin) Then
         Me.colVente = colDef.pVenteSolde
      Else
         Me.colVente = colDef.pVente
      End If

      Me.ResetTypeRemiseGlobal()
      Me.gbRendu.Visible = False
      Me.ShowReglement(False)
      Me.pnReglVente.Visible = False
      Me.tbRemiseFidelite.Value = 0

      ' GetArtInfo is prepared only when connected; idArt and codeEAN are input-output and the
      ' rest are outputs, with string sizes capping the returned lengths (15 for the EAN code, 256
      ' for the image file).
      If gTxMgr.isConnected Then
         Me.prArt = New cProcExec("GetArtInfo")
         Me.prArt.AddParam("idMag", currentMag)
         Me.prArt.AddParam("idArt", 0L, ParameterDirection.InputOutput)
         Me.prArt.AddParam("codeEAN", "", 15, ParameterDirection.InputOutput)
         Me.prArt.AddParam("qteStock", 0@, ParameterDirection.Output)
         Me.prArt.AddParam("pv", 0@, ParameterDirection.Output)
         Me.prArt.AddParam("pvs", 0@, ParameterDirection.Output)
         Me.prArt.AddParam("pam", 0@, ParameterDirection.Output)
         Me.prArt.AddParam("dernierPA", 0@, ParameterDirection.Output)
         Me.prArt.AddParam("idFourn", 0, ParameterDirection.Output)
         Me.prArt.AddParam("nomFourn", "", 32, ParameterDirection.Output)
         Me.prArt.AddParam("idMod", 0, ParameterDirection.Output)
         Me.prArt.AddParam("nomMod", "", 50, ParameterDirection.Output)
         Me.prArt.AddParam("nomSCat", "", 50, ParameterDirection.Output)
         Me.prArt.AddParam("idCat", 0, ParameterDirection.Output)
         Me.prArt.AddParam("nomCat", "", 50, ParameterDirection.Output)
         Me.prArt.AddParam("couleur", "", 25, ParameterDirection.Output)
         Me.prArt.AddParam("taille", "", 10, ParameterDirection.Output)
         Me.prArt.AddParam("longueur", "", 10, ParameterDirection.Output)

         Me.prArt.AddParam("tva", 0.0@, ParameterDirection.Output)
         Me.prArt.AddParam("imageFile", "", 256, ParameterDirection.Output)
         Me.prArt.AddParam("obs", "", 255, ParameterDirection.Output)
      Else
         Me.btStockArticle.Enabled = False
         Me.btBonsAchat.Enabled = False
      End If

      ' Any non-standard sale, or one tied to a deferred sale id, loses line deletion, quantity,
      ' discount, return, stock and voucher actions.
      If Not IsVenteStandard Or idVenteDifferee <> 0 Then
         Me.btDeleteLine.Enabled = False
         Me.btQuantite.Enabled = False
         Me.btRemise.Enabled = False
         Me.btRetour.Enabled = False
         Me.btStockArticle.Enabled = False
         Me.btBonsAchat.Enabled = False
      End If
      ' The loyalty module, when loaded, is reset so no customer code carries over from a previous
      ' sale.
      If gModuleExtFidel IsNot Nothing Then
         gModuleExtFidel.InitValues()
         gModuleExtFidel.ClearCodeFidel()
      End If
      Me.lblBonAchatAuto.Visible = False
      ' Puts the cursor on the last row at the default column and gives the grid focus, so input
      ' goes straight to the ticket.
      Me.fgTicket.Select(Me.fgTicket.Rows.Count - 1, Me.defaultSelectedCol)
      Me.fgTicket.Select()
      Me.InitButtons()
      Return DialogResult.None
   End Function

   ''' <summary>
   ''' Each caption is the resource text plus the shortcut key on a second line; F6, F7 and F9
   ''' appear twice because they label buttons of the two separate rows.
   ''' </summary>
   Private Sub InitButtons()
      Me.btDeleteLine.Text = My.Resources.TxtSupprimer + vbCrLf + "(F2)"
      Me.btQuantite.Text = My.Resources.TxtQuantite + vbCrLf + "(F3)"
      Me.btRemise.Text = My.Resources.TxtRemise + vbCrLf + "(F4)"
      Me.btRetour.Text = My.Resources.TxtArtRetour + vbCrLf + "(F5)"
      Me.btStockArticle.Text = My.Resources.TxtStocks + vbCrLf + "(F6)"
      ' When gDBConfigMgr.IsTelbeRo is set, the first F7 button is labelled as article observation
      ' instead of ticket observation.
      If gDBConfigMgr.IsTelbeRo Then
         Me.btObs1.Text = My.Resources.ObsArticle + vbCrLf + "(F7)"
      Else
         Me.btObs1.Text = My.Resources.TxtObsTicket + vbCrLf + "(F7)"
      End If
      Me.btArtHorsStocks.Text = My.Resources.TxtArtHorsStocks + vbCrLf + "(F11)"
      Me.btLoad.Text = My.Resources.TxtRecupTicket + vbCrLf + "(F10)"
      Me.btFidel.Text = My.Resources.TxtFidelite + vbCrLf + "(F9)"
      Me.btReglement.Text = My.Resources.TxtReglement + vbCrLf + "(Fin)"
      Me.btRetourReglement.Text = My.Resources.TxtModificationReglement + vbCrLf + My.Resources.KeyboardKeyHome
      Me.btDetaxe.Text = My.Resources.TxtDetaxe + vbCrLf + "(F6)"
      Me.btObs2.Text = My.Resources.TxtObsTicket + vbCrLf + "(F7)"
      Me.btFacture.Text = My.Resources.TxtFacture + vbCrLf + "(F8)"
      Me.btTicketCadeau.Text = My.Resources.TxtTicketCadeau + vbCrLf + "(F9)"
      Me.btValidate.Text = My.Resources.TxtValidation + vbCrLf + My.Resources.KeyboardKeyEnd

      ' On screens at least 1280 wide the top row uses 108-pixel buttons stepped by 111 (a 3-pixel
      ' gap): starting at 4, the eleventh button, btReglement, sits at 1114 and ends at 1222.
      If My.Computer.Screen.WorkingArea.Width >= 1280 Then
         ' Image are not automaticaly resized
         Me.btDeleteLine.Width = 108
         Me.btDeleteLine.Left = 4
         Me.btDeleteLine.Image = My.Resources.Cancel_32
         Me.btQuantite.Width = 108
         Me.btQuantite.Left = Me.btDeleteLine.Left + 111
         Me.btQuantite.Image = My.Resources.Quantite_32
         Me.btRemise.Width = 108
         Me.btRemise.Left = Me.btQuantite.Left + 111
         Me.btRemise.Image = My.Resources.percent_32
         Me.btRetour.Width = 108
         Me.btRetour.Left = Me.btRemise.Left + 111
         Me.btRetour.Image = My.Resources.Retour_32
         Me.btStockArticle.Width = 108
         Me.btStockArticle.Left = Me.btRetour.Left + 111
         Me.btStockArticle.Image = My.Resources.StockDetail_32
         Me.btObs1.Width = 108
         Me.btObs1.Left = Me.btStockArticle.Left + 111
         Me.btObs1.Image = My.Resources.Observation_32
         Me.btArtHorsStocks.Width = 108
         Me.btArtHorsStocks.Left = Me.btObs1.Left + 111
         Me.btArtHorsStocks.Image = My.Resources.Article_Hors_Stock_32
         Me.btFidel.Width = 108
         Me.btFidel.Left = Me.btArtHorsStocks.Left + 111
         Me.btFidel.Image = My.Resources.Fidel_32
         Me.btBonsAchat.Width = 108
         Me.btBonsAchat.Left = Me.btFidel.Left + 111
         Me.btBonsAchat.Image = My.Resources.BonAchat_32
         Me.btLoad.Width = 108
         Me.btLoad.Left = Me.btBonsAchat.Left + 111
         Me.btLoad.Image = My.Resources.Open_32
         Me.btReglement.Width = 108
         Me.btReglement.Left = Me.btLoad.Left + 111
         Me.btReglement.Image = My.Resources.money_32

         ' The bottom row uses 120-pixel buttons stepped by 126, starting from btRetourReglement's
         ' existing Left; btValidate keeps its designer position.
         Me.btRetourReglement.Width = 120
         Me.btRetourReglement.Image = My.Resources.RetourRegl_32
         Me.btDetaxe.Width = 120
         Me.btDetaxe.Left = Me.btRetourReglement.Left + 126
         Me.btDetaxe.Image = My.Resources.TaxFree_32
         Me.btObs2.Width = 120
         Me.btObs2.Left = Me.btDetaxe.Left + 126
         Me.btObs2.Image = My.Resources.Observation_32
         Me.btFacture.Width = 120
         Me.btFacture.Left = Me.btObs2.Left + 126
         Me.btFacture.Image = My.Resources.invoice_32
         Me.btTicketCadeau.Width = 120
         Me.btTicketCadeau.Left = Me.btFacture.Left + 126
         Me.btTicketCadeau.Image = My.Resources.TicketCadeau_32
         Me.btValidate.Width = 120
         Me.btValidate.Image = My.Resources.Validation_32
         ' A 1240 minimum width keeps the top row, which ends at 1222, inside the form.
         Me.MinimumSize = New Size(1240, MinimumSize.Height)
      End If
   End Sub

   ''' <summary>
   ''' Applies only to till stations and only warns: a cash date that differs from today's short
   ''' date string shows a message but does not block the sale.
   ''' </summary>
   Private Sub CheckDate()
      If Not MyPoste.IsCaisse Then Return
      If defs.dateCaisse <> Now.ToShortDateString Then
         SyvozaMessage.Show(My.Resources.TxtDateDuJourDifferente, My.Resources.TxtDateDuJourDifferente2, My.Resources._SyvozaCaisse, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If
   End Sub

   ''' <summary>
   ''' GetIdCaisse returning -2 is treated as a closed register for the day; the user is told and
   ''' True is returned so the caller can refuse new sales.
   ''' </summary>
   Private Function IsCloture() As Boolean
      If Utils.GetIdCaisse(Date.MinValue) = -2 Then
         SyvozaMessage.Show(My.Resources.TxtLaCaisseDuJourAEteClotureeVousNePouvezPlusEffectuer, My.Resources.TitleSaisieDesVentes)
         Return True
      Else
         Return False
      End If
   End Function

#End Region

#Region "Show Dialog"

   ''' <summary>
   ''' Appel la fenêtre de sélection de l'article
   ''' </summary>
   ''' <param name="heure">Heure de la vente (Car je clic sur une case dans le temps)</param>
   ''' <param name="idVendeur">Vendeur à associer (peut être modifié par la suite)</param>
   ''' <param name="nomVendeur">Nom du vendeur</param>
   Friend Overloads Function ShowDialog(ByVal heure As Date, ByVal idVendeur As Integer, ByVal nomVendeur As String) As System.Windows.Forms.DialogResult
      Return Me.ShowDialogAddVenteDetail(heure, idVendeur, nomVendeur)
   End Function
   ''' <summary>
   ''' Appel la fenêtre de sélection de l'article pour la modification d'une vente
   ''' </summary>
   ''' <param name="vtInfo">Classe contenant les infos de la ligne (Grid ou Base de données)</param>
   ''' <param name="dvListArt">Classe contenant la liste des articles à afficher</param>
   Friend Overloads Function ShowDialog(ByVal vtInfo As cVenteInfo, ByVal dvListArt As C1.Data.C1DataView, ByVal regl As cCaisseInfo.reglement) As System.Windows.Forms.DialogResult
      Return Me.ShowDialogChangeVente(vtInfo, dvListArt, regl)
   End Function
   ''' <summary>
   ''' Each overload forwards to the entry method for its mode: deferred sale, quote, gift card or
   ''' account creation, or a plain till sale.
   ''' </summary>
   Public Overloads Function ShowDialog(ByVal venteDiff As cVenteDiff) As System.Windows.Forms.DialogResult
      Return Me.ShowDialogVenteDiff(venteDiff)
   End Function
   Public Overloads Function ShowDialog(ByVal devis As Devi) As System.Windows.Forms.DialogResult
      Return Me.ShowDialogDevis(devis)
   End Function

   Public Overloads Function ShowDialog(ByVal codeB As Int64, ByVal montant As Double,
                                        ByVal obs As String, ByVal isCarteCadeau As Boolean) As System.Windows.Forms.DialogResult
      ' The flag alone chooses between creating a gift card and creating an account; code, amount
      ' and note are passed unchanged.
      If isCarteCadeau Then
         Return Me.ShowDialogCreateCarteCadeau(codeB, montant, obs)
      Else
         Return Me.ShowDialogCreateAccount(codeB, montant, obs)
      End If
   End Function
   ''' <summary>
   ''' Appel la fenêtre sans donnée.
   ''' </summary>
   Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
      ' Being Overloads rather than Overrides, this version runs only when called through a
      ' frmVente reference; a call through a Form reference reaches the base ShowDialog.
      Return Me.ShowDialogAddVenteCaisse()
   End Function
#End Region

   ''' <summary>
   ''' A non-zero forceFontSize bypasses the width rule; otherwise, for example, width 1200 gives 11
   ''' points, 1300 gives 13 and 1360 or more gives 14.
   ''' </summary>
   Private Sub ChangeGridSize(Optional ByVal forceFontSize As Integer = 0)
      Dim fontSize As Integer

      If forceFontSize = 0 Then
         Select Case Me.Width
            Case Is < 1024
               fontSize = 9
            Case Is < 1280
               fontSize = 11
            Case Is < 1360
               fontSize = 13
            Case Else
               fontSize = 14
         End Select
      Else
         fontSize = forceFontSize
      End If

      ' Fonts are rebuilt only when the size actually changes, so repeated calls within the same
      ' width band do nothing.
      If Me.fgTicket.Font.Size <> fontSize Then
         Me.fgTicket.Font = New Font("Verdana", fontSize)
         Me.fgTicket.Cols(colVente.codeBarre).Style.Font = New Font("Verdana", fontSize, FontStyle.Regular)
         Me.fgTicket.Cols(colVente.CodeTVA).Style.Font = New Font("Verdana", fontSize, FontStyle.Regular)
         Me.fgTicket.Cols(colVente.designation).Style.Font = New Font("Verdana", fontSize, FontStyle.Italic)
         ' At the smallest size the unit price column switches to its shortened caption.
         If fontSize = 9 Then
            Me.fgTicket.Cols(colVente.prixUnitaire).Caption = My.Resources.TxtPrixUnitaireRaccourcis
         Else
            Me.fgTicket.Cols(colVente.prixUnitaire).Caption = My.Resources.TxtPrixUnitaire
         End If
         Me.fgTicket.Cols(colVente.prixUnitaire).Style.Font = New Font("Verdana", fontSize, FontStyle.Bold)
         Me.fgTicket.Cols(colVente.montant).Style.Font = New Font("Verdana", fontSize, FontStyle.Bold)
         Me.fgTicket.Cols(colVente.qte).Style.Font = New Font("Verdana", fontSize, FontStyle.Bold)
         AdjustGrid()
      End If
   End Sub

   ''' <summary>
   ''' Lets designation absorb the spare width, then moves 50 pixels from designation to the VAT
   ''' code column when that column is visible, keeping the total unchanged.
   ''' </summary>
   Private Sub AdjustGrid()
      Syvoza.slCommun.Utils.AdjustGridOnCol(Me.fgTicket, colVente.designation)
      If Me.fgTicket.Cols(colVente.CodeTVA).Visible Then
         Me.fgTicket.Cols(colVente.CodeTVA).Width += 50
         Me.fgTicket.Cols(colVente.designation).Width -= 50
      End If
   End Sub

   ''' <summary>
   ''' Clears the total, loads the given file into ventesHC and saves it with SaveVente(False); the
   ''' ventesHC.Close argument is True only when the save succeeded.
   ''' </summary>
   Public Function SaveLocaDataToDB(ByVal fileName As String) As Boolean
      Me.tbTotal.Value = 0
      Try
         Me.ventesHC.Open(fileName)

         If Me.SaveVente(False) Then
            Me.ventesHC.Close(True)
            Return True
         Else
            Me.ventesHC.Close(False)
            Return False
         End If
      Catch ex As Exception
         Me.ventesHC.Close(False)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' prArt and frmRegl are tested for Nothing because they are not always created, e.g. prArt when
   ''' the central connection was down at initialisation.
   ''' </summary>
   Private Sub FreeMemory()
      Me.imageMap = Nothing
      If Me.prArt IsNot Nothing Then
         Me.prArt.Dispose()
         Me.prArt = Nothing
      End If
      If Me.frmRegl IsNot Nothing Then
         Me.frmRegl.Dispose()
         Me.frmRegl = Nothing
      End If
      If Me.theDisplay IsNot Nothing Then
         ' The customer display is sent the configured messages before it is disposed.
         Me.theDisplay.DisplayMessage(gAfficheurOptMgr.UseMsg1, gAfficheurOptMgr.UseMsg2, gAfficheurOptMgr.UseMsg3, gAfficheurOptMgr.ModeAffichage)
         Me.theDisplay.Dispose()
      End If

   End Sub

End Class
