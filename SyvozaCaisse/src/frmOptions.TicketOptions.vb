' Options dialog for the till workstation. ShowDialog has two paths. When the workstation is
' recognised, it copies the MyPoste record, the global ticket and customer-display managers and
' two helper managers into the controls. Otherwise it shows only the init tab so a workstation can
' be picked from dvPoste. ValidateForm uses the visibility of dtpInit, set by ShowDialog, to
' decide which path to reverse: it either assigns the chosen workstation and flags a restart, or
' writes the controls back through ApplyTicketOpt and ApplyDisplayOpt and saves each manager. Both
' paths then save caisseOptMgr, reload the configuration and back up the config file. The format
' buttons edit gTicketOptMgr.FmtTicket in memory straight away, using the same 1–10 numbering as
' LblTicket.
Imports Syvoza.slBase
Imports Syvoza.slBase.InterfaceLanguage
Imports Syvoza.slCaisse
Imports Syvoza.slCaisse.cCaissePassageMgr
Imports Syvoza.slCommun
Imports Syvoza.slConfigMgr.ConfigurationManager
Imports Syvoza.slCommun.cAfficheur
Imports Syvoza.slConnect.defs
Imports Syvoza.slTools
Imports Syvoza.slTools.SyvozaMessage
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class frmOptions
    Inherits Syvoza.slBase.frmBaseDlg

#Region "Methodes"

    ''' <summary>
    ''' Returns Cancel at once, without showing the form, when a non-master user has no free
    ''' workstation. Otherwise it returns the base ShowDialog result after preparing one of the two
    ''' tab layouts.
    ''' </summary>
    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult

        Me.SetIcon(My.Resources.Options_16)

        'tabs style
        Syvoza.slCommun.Utils.SetTabVisualStyle(dtOptions)

        'On applique ces options que si l'utilisateur fait un suppression.
        chkCompleteUpdate.Enabled = False

        'si le poste est reconnu
        If MyPoste.PosteId <> 0 Then

            'le onglet pour affecter un poste est invisible
            dtpInit.TabVisible = False

            'on sélection le poste en cours
            cbPoste.SelectedValue = MyPoste.PosteId

            'on charge le format d'inventaire du poste, si il y en a un. sinon d'apres
            'le global. Donc on met global dans poste.
            If MyPoste.FormatInventaire = "" Then
                ' An empty workstation format means the global one applies. ValidateForm writes
                ' back only when the edited value differs from the global format, so a workstation
                ' that still matches the global keeps its empty value.
                UcFormatInventaire1.Initialize(gGlobalOptions.FormatInventaire)

            Else
                UcFormatInventaire1.Initialize(MyPoste.FormatInventaire)
            End If

            'filtre simple lors du chargement
            If (MyPoste.LoadSimpleProductFilter = True) Then
                ' The mapping is inverted: True selects the "do not load" radio. ValidateForm
                ' stores rbFilterDoNotLoad.Checked, so the round trip keeps the same meaning.
                rbFilterDoNotLoad.Checked = True
            Else
                rbFilterLoadAll.Checked = True
            End If


            'Code specific.

            If (caisseOptMgr.CurrentInterface = Syvoza.slBase.InterfaceLanguage.NoDescription) Then
                ' Only checked here, never cleared, so the designer default stands for every other
                ' interface value. ValidateForm maps the box back to NoDescription or Normal and
                ' also switches the UI culture.
                chkInterfaceNoDescription.Checked = True
            End If

            'Paiement simplifié
            Dim pPassageMgr As New cCaissePassageMgr
            ' A fresh passage manager is read here. ValidateForm builds another instance and calls
            ' SaveOptions on it, so no instance is shared between opening and saving.
            Me.chkPassage.Checked = pPassageMgr.UsePassage
            Me.tbPassageDir.Text = pPassageMgr.PassageDirectory

            'CB optionel
            Dim pOptMgr As New cCBOptMgr
            ' LoadOptions must run before UseTerminal and ComPort are read, or the controls would
            ' show the manager's initial values.
            pOptMgr.LoadOptions()
            chkUseCBTerminal.Checked = pOptMgr.UseTerminal
            UcCBTerminalPort.PortNumber = pOptMgr.ComPort

            'Email du poste
            tbEmail.Text = MyPoste.MailSender
            tbSMTP.Text = MyPoste.SMTPServer

            'Couleur de fond personnalisé
            lblBackColor.BackColor = System.Drawing.Color.FromArgb(MyPoste.MainWindowBackColor)

            'Affichage de l'aperçu avant impression
            chkPrintPreview.Checked = MyPoste.DispPrintPrev

            'Papier préformaté
            chkUsePreformatedPaper.Checked = MyPoste.UsePreformatedPaper

            'Impression retro.
            chkPrintRetroTicket.Checked = MyPoste.PrintRetroTicket

            'Impression automatique des recap lors de la clotures
            chkAutoPrintRecap.Checked = MyPoste.AutoPrintRecap
            chkVenteAssist.Checked = MyPoste.ShowAssistVente

            'ticket
            ucTicketPrintPort.PortName = gTicketOptMgr.PortName
            ' The port control keeps name and settings together. ValidateForm calls its CheckPort
            ' first and stays open without saving anything if that fails.
            ucTicketPrintPort.PortConfig = gTicketOptMgr.PortConfig

            chkNoTicket.Checked = gTicketOptMgr.NoTicket
            chkNoOpenDrawer.Checked = gTicketOptMgr.NoOpenDrawer

            'on charge le nom des imprimante USB 
            For Each pStr As String In PrinterSettings.InstalledPrinters
                ' Lists every printer installed on this machine, so the stored USB printer name
                ' can be picked from it.
                cbPrinterList.Items.Add(pStr)
            Next

            rbUSB.Checked = gTicketOptMgr.UseUSBPrinter
            ' The list is usable only in USB mode, based on the saved option at load time.
            cbPrinterList.Enabled = gTicketOptMgr.UseUSBPrinter

            ' The guard avoids touching the combo when no name was stored, leaving its text at its
            ' default.
            If (gTicketOptMgr.USBPrinterName IsNot Nothing) AndAlso (gTicketOptMgr.USBPrinterName.Length <> 0) Then
                cbPrinterList.Text = gTicketOptMgr.USBPrinterName
            End If

            chkHeure.Checked = gTicketOptMgr.Heure
            chkRemise.Checked = gTicketOptMgr.Remise
            chkRemiseDetail.Checked = gTicketOptMgr.RemiseDetail
            chkDouble.Checked = gTicketOptMgr.DoubleTicket
            chkDoubleAcompte.Checked = gTicketOptMgr.DoubleAcompte
            chkFrancs.Checked = gTicketOptMgr.Francs
            chkRendu.Checked = gTicketOptMgr.Rendu
            tbLineFeed.Value = gTicketOptMgr.LineFeed
            chkThermique.Checked = gTicketOptMgr.Thermique
            chkForceASCII.Checked = gTicketOptMgr.ForceASCIIPrinter

            'chèque
            chkUseChequePrinter.Checked = gTicketOptMgr.PrintCheque
            tbOrdreChq.Text = gTicketOptMgr.OrdreCheque
            tbVilleChq.Text = gTicketOptMgr.VilleCheque

            'textes du tickets.
            tbHeader1.Text = gTicketOptMgr.LblTicket(1)
            ' LblTicket uses index 1–5 for headers, 6–10 for footers, 11 for tbAvoir and 12 for
            ' tbAcompte. ApplyTicketOpt writes back the same indices, and SetFormatOpt uses 1–10
            ' for the matching line formats.
            tbHeader2.Text = gTicketOptMgr.LblTicket(2)
            tbHeader3.Text = gTicketOptMgr.LblTicket(3)
            tbHeader4.Text = gTicketOptMgr.LblTicket(4)
            tbHeader5.Text = gTicketOptMgr.LblTicket(5)
            tbFooter1.Text = gTicketOptMgr.LblTicket(6)
            tbFooter2.Text = gTicketOptMgr.LblTicket(7)
            tbFooter3.Text = gTicketOptMgr.LblTicket(8)
            tbFooter4.Text = gTicketOptMgr.LblTicket(9)
            tbFooter5.Text = gTicketOptMgr.LblTicket(10)
            tbAvoir.Text = gTicketOptMgr.LblTicket(11)
            tbAcompte.Text = gTicketOptMgr.LblTicket(12)
            chkVendeur.Checked = gTicketOptMgr.Vendeur
            ChkReglement.Checked = gTicketOptMgr.Regl
            chkNumTicket.Checked = gTicketOptMgr.Numero
            chkTVA.Checked = gTicketOptMgr.TVA
            chkFidelite.Checked = gTicketOptMgr.Fidelite

            Using d As New frmTicketLineContent
                ' The temporary frmTicketLineContent only converts the raw format into readable
                ' text for the label. The raw string goes in Tag, and ApplyTicketOpt saves that
                ' Tag rather than the displayed text. False selects the ticket format and True the
                ' invoice one.
                lblTicketLineContent.Text = d.TransformConfigString(gTicketOptMgr.LineLabelFormat(False))
                lblTicketLineContent.Tag = gTicketOptMgr.LineLabelFormat(False)
            End Using

            'textes des factures.
            tbHeaderFacture1.Text = gTicketOptMgr.LblFacture(1)
            ' Invoice texts follow the ticket numbering for 1–10 (headers then footers) but have
            ' no 11 or 12.
            tbHeaderFacture2.Text = gTicketOptMgr.LblFacture(2)
            tbHeaderFacture3.Text = gTicketOptMgr.LblFacture(3)
            tbHeaderFacture4.Text = gTicketOptMgr.LblFacture(4)
            tbHeaderFacture5.Text = gTicketOptMgr.LblFacture(5)
            tbFooterFacture1.Text = gTicketOptMgr.LblFacture(6)
            tbFooterFacture2.Text = gTicketOptMgr.LblFacture(7)
            tbFooterFacture3.Text = gTicketOptMgr.LblFacture(8)
            tbFooterFacture4.Text = gTicketOptMgr.LblFacture(9)
            tbFooterFacture5.Text = gTicketOptMgr.LblFacture(10)
            chkReglementFacture.Checked = gTicketOptMgr.ReglFact

            Using e As New frmTicketLineContent
                ' Same display/Tag split as the ticket line format, using the True variant.
                lblFactureLineContent.Text = e.TransformConfigString(gTicketOptMgr.LineLabelFormat(True))
                lblFactureLineContent.Tag = gTicketOptMgr.LineLabelFormat(True)
            End Using

            'affichage déporté
            chkUseDisplay.Checked = gAfficheurOptMgr.UseDisplay
            ucDisplayPort.PortNumber = gAfficheurOptMgr.ComPort
            ucDisplayPort.PortConfig = gAfficheurOptMgr.ComPortConfig

            tbMsg1Line1.Text = gAfficheurOptMgr.Msg1Line1
            tbMsg1Line2.Text = gAfficheurOptMgr.Msg1Line2
            chkMsg1.Checked = gAfficheurOptMgr.UseMsg1

            tbMsg2Line1.Text = gAfficheurOptMgr.Msg2Line1
            tbMsg2Line2.Text = gAfficheurOptMgr.Msg2Line2
            chkMsg2.Checked = gAfficheurOptMgr.UseMsg2

            tbMsg3Line1.Text = gAfficheurOptMgr.Msg3Line1
            tbMsg3Line2.Text = gAfficheurOptMgr.Msg3Line2
            chkMsg3.Checked = gAfficheurOptMgr.UseMsg3

            ' A mode outside these three leaves the radios at their designer state. On save
            ' ApplyDisplayOpt then stores Alterne unless Defile or Tourne is checked.
            Select Case gAfficheurOptMgr.ModeAffichage
                Case AffDisplayMethod.Defile
                    rbDefile.Checked = True
                Case AffDisplayMethod.Tourne
                    rbTourne.Checked = True
                Case AffDisplayMethod.Alterne
                    rbAlterne.Checked = True
            End Select

            'affiche le premier onglet
            dtOptions.SelectedTab = dtpGeneral

            ' Update options depend on the live connection. chkCompleteUpdate was already disabled
            ' at the top, whatever the connection state.
            If Not (gTxMgr.isConnected) Then
                chkCompleteUpdate.Enabled = False
                chkUpdateData.Enabled = False
                ChkUpdateImages.Enabled = False
            End If

        Else 'sinon si on reconnait pas le poste on demande d'en choisir un
            ' Unrecognised workstation: the required access level is forced to Caisse before the
            ' selection list is built.
            RequiredLevel = AccessLevel.Caisse 'forcer le niveau 

            'on charge le dataview.
            dvPoste.Sort = "description"
            ' The view is sorted by description for the combo, then bound with id as value.
            ' ValidateForm later re-sorts it by id to use Find.
            DSPoste.Fill()

            'on bind la combo
            cbPoste.DisplayMember = "description"
            cbPoste.ValueMember = "id"
            cbPoste.DataSource = dvPoste

            'on prend les postes pas encore attribués.
            If Not gMasterMode Then
                ' Non-master users: the filter is used only to count unassigned rows. When at
                ' least one exists it is cleared again, so the combo lists every workstation, and
                ' ValidateForm refuses already-assigned ones.
                dvPoste.RowFilter = "assigned=0"

                'si il n'y a pas de postes libres on arrête ici.
                If (dvPoste.Count = 0) Then
                    SyvozaMessage.Show(My.Resources.ErrorAucunNouveauPosteDeTravailNePeutEtreAssigne, My.Resources.ErrorUtilisezLApplicationDAdministrationSurLeServeurAfin, My.Resources.ErrorTitleAssignationDePoste, _
                                                          SyvozaMessageBoxButtons.OK, MessageBoxIcon.Hand)
                    'utilisé pas TestCurrentAccessLevel(), pour ne pas reboucler.
                    RevertToOldLevel = False
                    ' The form is never shown in this case, so ValidateForm does not run.
                    Return DialogResult.Cancel
                Else
                    dvPoste.RowFilter = ""
                End If
            End If

            'texte d'intro
            lblInit.Text = String.Format(My.Resources.TxtPremierLancementDeLApplication0VousDevezChoisirLePoste, vbNewLine)

            'onglet.
            dtOptions.SelectedTab = dtpInit
            ' Hiding every other tab leaves dtpInit as the only visible tab. Its visibility is the
            ' flag ValidateForm tests to choose the assignment path.
            dtpGeneral.TabVisible = False
            dtpTicket.TabVisible = False
            dtpTicketPrinterOpt.TabVisible = False
            dtpExtendedOpt.TabVisible = False
            dtpFacture.TabVisible = False
            dtpAfficheur.TabVisible = False

            Me.ActiveControl = Me.cbPoste
            cbPoste.Select()

            'cela peut etre provoqué lors du login de master() par n'importe qui... donc pas forcément au démarrage
            Me.StartPosition = FormStartPosition.CenterScreen

        End If

        ' Both layouts end here; only the no-free-workstation case returns earlier.
        Return MyBase.ShowDialog()

    End Function

    ''' <summary>
    ''' Commits the dialog. DialogResult None keeps the form open after a rejection, Abort follows
    ''' an application exit, and OK means everything was saved without needing a restart.
    ''' </summary>
    Private Sub ValidateForm()
        Dim pPosteId As Integer
        Dim pPassageMgr As cCaissePassageMgr

        'enregistrement / attribution du poste.
        If dtpInit.TabVisible Then
            pPosteId = CInt(cbPoste.SelectedValue)

            'on assigne le poste, et on déasigne l'ancien poste
            dvPoste.Sort = "id"
            ' DataView.Find searches on the Sort column, so the view is re-sorted by id just above
            ' before any Find. Reselecting the id keeps the combo on the chosen row after the
            ' reorder.
            cbPoste.SelectedValue = pPosteId

            ' A workstation counts as taken only if it is assigned and is not this machine's
            ' current one. Example: with caisseOptMgr.PosteId = 3, choosing 3 passes silently,
            ' while choosing an assigned 5 prompts a master and is refused for others.
            If CBool(dvPoste(dvPoste.Find(pPosteId))("assigned")) = True _
            AndAlso pPosteId <> caisseOptMgr.PosteId Then

                'si le master change le poste d'un autre poste deja attribué.
                If gMasterMode Then

                    If (SyvozaMessage.Show(My.Resources.ErrorCePosteDeTravailEstDejaAssigneAUneAutreMachine, My.Resources.TxtConfirmezLAttribution, _
                                           My.Resources.TitleAttention, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
                        ' Answering No keeps the dialog open with nothing changed.
                        DialogResult = Windows.Forms.DialogResult.None
                        Exit Sub
                    End If

                Else 'pas de dégagement pour les utilisateurs qui ne sont pas master
                    SyvozaMessage.Show(My.Resources.ErrorCePosteDeTravailEstDejaAssigneAUneAutreMachine, My.Resources.TxtSelectionnezUnAutrePoste, My.Resources.TitleErreurDeSelection)
                    DialogResult = Windows.Forms.DialogResult.None
                    Exit Sub
                End If

            End If

            'si c'est nouveau poste.
            If caisseOptMgr.PosteId <> pPosteId Then

                'on degage le vieux poste
                If caisseOptMgr.PosteId <> 0 Then
                    ' Find returns -1 when the old id is not in the view, and indexing with -1
                    ' throws. The empty Catch lets the new assignment go ahead anyway.
                    Try
                        dvPoste(dvPoste.Find(caisseOptMgr.PosteId))("assigned") = False
                    Catch ex As Exception
                    End Try
                End If

                'on mets les nouvelles infos.
                caisseOptMgr.PosteId = pPosteId
                ' The new row is flagged, EndCurrentEdit commits the pending row edit through the
                ' form's binding manager, and DSPoste.Update then writes it out. mustReboot makes
                ' the method exit the application further down.
                dvPoste(dvPoste.Find(pPosteId))("assigned") = True
                Me.BindingContext(dvPoste).EndCurrentEdit()
                DSPoste.Update()

                'et flag donc pour reboot.
                mustReboot = True

            End If

        Else

            ' Checked before any option is copied, so a bad ticket port leaves every setting
            ' unchanged.
            If Not Me.ucTicketPrintPort.CheckPort() Then
                DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If
            'format d'inventaire
            If (gGlobalOptions.FormatInventaire <> UcFormatInventaire1.Data) Then
                MyPoste.FormatInventaire = UcFormatInventaire1.Data
            End If

            'aperçu avant impression
            MyPoste.DispPrintPrev = chkPrintPreview.Checked

            'Papier préformaté
            MyPoste.UsePreformatedPaper = chkUsePreformatedPaper.Checked

            'Impression retro
            MyPoste.PrintRetroTicket = chkPrintRetroTicket.Checked

            'Impression automatique des recap lors de la clotures
            MyPoste.AutoPrintRecap = chkAutoPrintRecap.Checked

            'Aide à la vente
            MyPoste.ShowAssistVente = chkVenteAssist.Checked

            'Email du poste
            MyPoste.MailSender = tbEmail.Text
            MyPoste.SMTPServer = tbSMTP.Text

            'Paiement simplifié
            pPassageMgr = New cCaissePassageMgr()
            ' The passage settings are saved by their own manager straight away, separately from
            ' caisseOptMgr.
            pPassageMgr.UsePassage = chkPassage.Checked
            pPassageMgr.PassageDirectory = tbPassageDir.Text
            pPassageMgr.SaveOptions()

            'CB Optionel
            Dim pOptMgr As New cCBOptMgr
            ' ComPort comes from the port control's number.
            pOptMgr.UseTerminal = chkUseCBTerminal.Checked
            pOptMgr.ComPort = UcCBTerminalPort.PortNumber
            pOptMgr.SaveOptions()

            'Couleur de fond personnalisé
            MyPoste.MainWindowBackColor = (lblBackColor.BackColor.ToArgb)

            'Valider le paramètre de filtre simple
            MyPoste.LoadSimpleProductFilter = rbFilterDoNotLoad.Checked

            'options du ticket.
            ApplyTicketOpt()
            ' ApplyTicketOpt only fills gTicketOptMgr in memory; this SaveOptions call is what
            ' persists it, so the order matters.
            gTicketOptMgr.SaveOptions()

            'options du display.
            ApplyDisplayOpt()
            ' ApplyDisplayOpt also tests the display hardware. A failed test only shows a message,
            ' and the options are still saved here.
            gAfficheurOptMgr.SaveOptions()

            'Code specific.
            If Me.chkInterfaceNoDescription.Checked Then
                ' The chosen interface is stored in caisseOptMgr and in the global variable, and
                ' the current thread's UI culture is switched to match.
                caisseOptMgr.CurrentInterface = Syvoza.slBase.InterfaceLanguage.NoDescription
                gInterfaceLanguage = Syvoza.slBase.InterfaceLanguage.NoDescription
                System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("sr")
            Else
                caisseOptMgr.CurrentInterface = Syvoza.slBase.InterfaceLanguage.Normal
                gInterfaceLanguage = Syvoza.slBase.InterfaceLanguage.Normal
                ' The Normal interface resets the UI culture to the name of the current culture.
                System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.Name)
            End If
        End If

        'on sauvegarde les options de la caisse.
        caisseOptMgr.SaveOptions()

        'on charge un autre fichier de config, la config normale.
        Try
            ' Runs after caisseOptMgr.SaveOptions on both paths. Any exception from the reload or
            ' from the backup copy below reaches the Catch; the copy overwrites any previous
            ' backup.
            Read("CaisseConfig2")

            'sauvegarde des options
            My.Computer.FileSystem.CopyFile(Application.StartupPath + "\CaisseConfig.xml", Application.StartupPath + "\CaisseConfig.backup.xml", True)

        Catch ex As Exception
            ' On a save or reload failure the application disconnects and exits, and Abort tells
            ' the caller the dialog did not complete.
            SyvozaMessage.Show(My.Resources.ErrorErreurDeSauvegardeDeLaConfiguration, My.Resources.ErrorLApplicationDoitEtreRelanceeAfinDeRecupererLesDonnees, ex.Message, My.Resources.TitleSyvozaCaisse)
            gTxMgr.Disconnect()
            Application.Exit()
            DialogResult = Windows.Forms.DialogResult.Abort
            Exit Sub
        End Try

        'affichage des messages
        If mustReboot Then 'si c'est nouveau poste.
            ' mustReboot is set when a workstation was newly assigned above. The same
            ' disconnect-and-exit sequence follows, ending with Abort instead of OK.
            SyvozaMessage.Show(My.Resources.TxtLApplicationDoitEtreRelanceePourPrendreEnCompteVosModifications, My.Resources.TitleSyvozaCaisse)
            gTxMgr.Disconnect()
            Application.Exit()
            DialogResult = Windows.Forms.DialogResult.Abort
        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Copies the ticket controls into gTicketOptMgr without saving; ValidateForm calls SaveOptions
    ''' right after.
    ''' </summary>
    Private Sub ApplyTicketOpt()
        'ticket.
        gTicketOptMgr.PortName = Me.ucTicketPrintPort.PortName
        gTicketOptMgr.PortConfig = Me.ucTicketPrintPort.PortConfig

        'Imprimante USB.
        gTicketOptMgr.UseUSBPrinter = rbUSB.Checked
        ' The printer name is taken from the combo text even when USB mode is off, so it is kept
        ' for later.
        gTicketOptMgr.USBPrinterName = cbPrinterList.Text

        'textes des tickets.
        gTicketOptMgr.LblTicket(1) = tbHeader1.Text
        gTicketOptMgr.LblTicket(2) = tbHeader2.Text
        gTicketOptMgr.LblTicket(3) = tbHeader3.Text
        gTicketOptMgr.LblTicket(4) = tbHeader4.Text
        gTicketOptMgr.LblTicket(5) = tbHeader5.Text
        gTicketOptMgr.LblTicket(6) = tbFooter1.Text
        gTicketOptMgr.LblTicket(7) = tbFooter2.Text
        gTicketOptMgr.LblTicket(8) = tbFooter3.Text
        gTicketOptMgr.LblTicket(9) = tbFooter4.Text
        gTicketOptMgr.LblTicket(10) = tbFooter5.Text
        gTicketOptMgr.LblTicket(11) = tbAvoir.Text
        gTicketOptMgr.LblTicket(12) = tbAcompte.Text

        'textes des factures.
        gTicketOptMgr.LblFacture(1) = tbHeaderFacture1.Text
        gTicketOptMgr.LblFacture(2) = tbHeaderFacture2.Text
        gTicketOptMgr.LblFacture(3) = tbHeaderFacture3.Text
        gTicketOptMgr.LblFacture(4) = tbHeaderFacture4.Text
        gTicketOptMgr.LblFacture(5) = tbHeaderFacture5.Text
        gTicketOptMgr.LblFacture(6) = tbFooterFacture1.Text
        gTicketOptMgr.LblFacture(7) = tbFooterFacture2.Text
        gTicketOptMgr.LblFacture(8) = tbFooterFacture3.Text
        gTicketOptMgr.LblFacture(9) = tbFooterFacture4.Text
        gTicketOptMgr.LblFacture(10) = tbFooterFacture5.Text

        'autres valeurs
        gTicketOptMgr.NoTicket = chkNoTicket.Checked
        gTicketOptMgr.NoOpenDrawer = chkNoOpenDrawer.Checked
        gTicketOptMgr.Vendeur = chkVendeur.Checked
        gTicketOptMgr.Regl = ChkReglement.Checked
        gTicketOptMgr.Rendu = chkRendu.Checked
        gTicketOptMgr.Numero = chkNumTicket.Checked
        gTicketOptMgr.Heure = chkHeure.Checked
        gTicketOptMgr.TVA = chkTVA.Checked
        gTicketOptMgr.Remise = chkRemise.Checked
        gTicketOptMgr.RemiseDetail = chkRemiseDetail.Checked
        gTicketOptMgr.DoubleTicket = chkDouble.Checked
        gTicketOptMgr.DoubleAcompte = chkDoubleAcompte.Checked
        gTicketOptMgr.Francs = chkFrancs.Checked
        gTicketOptMgr.Fidelite = chkFidelite.Checked
        gTicketOptMgr.ReglFact = chkReglementFacture.Checked
        ' CInt converts the line-feed control's Value to the Integer the manager stores.
        gTicketOptMgr.LineFeed = CInt(tbLineFeed.Value)
        gTicketOptMgr.Thermique = chkThermique.Checked
        gTicketOptMgr.ForceASCIIPrinter = chkForceASCII.Checked

        'chèque
        gTicketOptMgr.PrintCheque = chkUseChequePrinter.Checked
        gTicketOptMgr.OrdreCheque = tbOrdreChq.Text
        gTicketOptMgr.VilleCheque = tbVilleChq.Text

        ' The Tag holds the raw line format, never the readable label text.
        gTicketOptMgr.LineLabelFormat(False) = CStr(lblTicketLineContent.Tag)
        gTicketOptMgr.LineLabelFormat(True) = CStr(lblFactureLineContent.Tag)
    End Sub

    ''' <summary>
    ''' Copies the customer-display controls into gAfficheurOptMgr. When the display is enabled, it
    ''' then opens it once to check the port and show the configured messages.
    ''' </summary>
    Private Sub ApplyDisplayOpt()
        'display.
        gAfficheurOptMgr.UseDisplay = chkUseDisplay.Checked
        gAfficheurOptMgr.ComPort = ucDisplayPort.PortNumber
        gAfficheurOptMgr.ComPortConfig = ucDisplayPort.PortConfig

        gAfficheurOptMgr.Msg1Line1 = tbMsg1Line1.Text
        gAfficheurOptMgr.Msg1Line2 = tbMsg1Line2.Text
        gAfficheurOptMgr.UseMsg1 = chkMsg1.Checked

        gAfficheurOptMgr.Msg2Line1 = tbMsg2Line1.Text
        gAfficheurOptMgr.Msg2Line2 = tbMsg2Line2.Text
        gAfficheurOptMgr.UseMsg2 = chkMsg2.Checked

        gAfficheurOptMgr.Msg3Line1 = tbMsg3Line1.Text
        gAfficheurOptMgr.Msg3Line2 = tbMsg3Line2.Text
        gAfficheurOptMgr.UseMsg3 = chkMsg3.Checked

        ' Alterne is the fallback whenever neither of the other two radios is checked.
        If rbDefile.Checked Then
            gAfficheurOptMgr.ModeAffichage = AffDisplayMethod.Defile
        ElseIf rbTourne.Checked Then
            gAfficheurOptMgr.ModeAffichage = AffDisplayMethod.Tourne
        Else
            gAfficheurOptMgr.ModeAffichage = AffDisplayMethod.Alterne
        End If

        'on teste l'affichage
        If gAfficheurOptMgr.UseDisplay Then
            ' The test uses the values just applied. The Using block releases the display
            ' connection when the test ends.
            Using f As New cAfficheur
                If Not f.IsOpen Then
                    ' The error names the configured COM port number so the user can check the
                    ' cabling.
                    SyvozaMessage.Show(My.Resources.ErrorInitialisationDeLAfficheurErreurDeConnexion, String.Format(My.Resources.ErrorFormatingVerifiezQueLAfficheurEstBrancheeSurLePortCOM0EtQuIl, _
                                                                                                                    gAfficheurOptMgr.ComPort), My.Resources.ErrorErreurDAcces, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Clears the display, loads the three two-line messages into slots 1–3, then
                    ' starts them with the enabled flags and the chosen mode.
                    f.Clear()
                    f.SetMessage(1, gAfficheurOptMgr.Msg1Line1, gAfficheurOptMgr.Msg1Line2)
                    f.SetMessage(2, gAfficheurOptMgr.Msg2Line1, gAfficheurOptMgr.Msg2Line2)
                    f.SetMessage(3, gAfficheurOptMgr.Msg3Line1, gAfficheurOptMgr.Msg3Line2)
                    f.DisplayMessage(gAfficheurOptMgr.UseMsg1, gAfficheurOptMgr.UseMsg2, gAfficheurOptMgr.UseMsg3, gAfficheurOptMgr.ModeAffichage)
                End If
            End Using
        End If

    End Sub
#End Region

#Region "Format des lignes"

    ''' <summary>
    ''' i is 1–10, matching the LblTicket header and footer indices. The edited format replaces
    ''' gTicketOptMgr.FmtTicket(i) only when the editor returns OK. It then stays in memory until
    ''' gTicketOptMgr.SaveOptions runs.
    ''' </summary>
    Private Sub SetFormatOpt(ByVal i As Integer)
        Using f As New frmTicketLineFormat
            f.Init(gTicketOptMgr.FmtTicket(i))
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                gTicketOptMgr.FmtTicket(i) = f.Result
            End If
        End Using
    End Sub

    Private Sub btFmtHeader1_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtHeader1.Click
        ' Header buttons 1–5 map to format indices 1–5.
        SetFormatOpt(1)
    End Sub

    Private Sub btFmtHeader2_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtHeader2.Click
        SetFormatOpt(2)
    End Sub

    Private Sub btFmtHeader3_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtHeader3.Click
        SetFormatOpt(3)
    End Sub

    Private Sub btFmtHeader4_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtHeader4.Click
        SetFormatOpt(4)
    End Sub

    Private Sub btFmtHeader5_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtHeader5.Click
        SetFormatOpt(5)
    End Sub

    Private Sub btFmtFooter1_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtFooter1.Click
        ' Footer buttons 1–5 map to format indices 6–10, after the five headers.
        SetFormatOpt(6)
    End Sub

    Private Sub btFmtFooter2_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtFooter2.Click
        SetFormatOpt(7)
    End Sub

    Private Sub btFmtFooter3_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtFooter3.Click
        SetFormatOpt(8)
    End Sub

    Private Sub btFmtFooter4_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtFooter4.Click
        SetFormatOpt(9)
    End Sub

    Private Sub btFmtFooter5_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btFmtFooter5.Click
        SetFormatOpt(10)
    End Sub

#End Region

End Class
