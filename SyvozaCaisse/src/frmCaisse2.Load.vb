' Startup logic for the point-of-sale main window. On load it reads local options and picks the
' interface culture, connects to the database, replays data saved while offline, checks for
' updates, and loads the option managers and ribbon state. It then decides from GetIdCaisse which
' till mode applies (new day, existing, closed or disconnected) before setting the title, the
' status pictures and the extension modules. The other routines here handle the ribbon visual
' style, the options dialog, the sales entry loop and the till recap. Several of them feed the
' same shared globals (MyPoste, gTxMgr, idCaisse) that Load sets up.
Imports System.Threading
Imports System.Data.SqlClient
Imports Syvoza.slConnect
Imports C1.Win.C1Ribbon

Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slCaisse
Imports Syvoza.slTools
Imports Syvoza.slStock
Imports Syvoza.slEtiq
Imports Syvoza.slBons
Imports Syvoza.slBaseGrid

Imports System.Globalization

Partial Public Class frmCaisse2
    Inherits frmMain

    ''' <summary>
    ''' Step order matters here. The local till options must be loaded before the interface language
    ''' is chosen, and Connect must succeed before any manager that reads MyPoste or the database is
    ''' created.
    ''' </summary>
    Private Sub frmCaisse_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tr.TraceFunctionEntry(False)

        ' These options are loaded before connecting because they supply the poste id for Connect
        ' and the interface language below.
        defs.caisseOptMgr = New cCaisseOptMgr
        defs.caisseOptMgr.LoadOptions()

        slCommun.defs.gDateShortcutMgr.Initialize()

        mnuClotureServiceHC.Visible = False

        ' The language is only set when still unknown. A value other than English, Afrikaans or
        ' Serbian falls back to French, and the UI culture is left unchanged in that case.
        If gInterfaceLanguage = InterfaceLanguage.Unknown Then
            gInterfaceLanguage = defs.caisseOptMgr.CurrentInterface
            Select Case gInterfaceLanguage
                Case InterfaceLanguage.English
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
                Case InterfaceLanguage.Africans
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("af")
                Case InterfaceLanguage.Serbian
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("sr")
                Case Else
                    gInterfaceLanguage = InterfaceLanguage.Francais
            End Select
        End If

        gHelpFileName = "SyvozaCaisse.chm"

        '--------------------------------------------------------
        'Master Mode
        If My.Application.CommandLineArgs.Contains("-x") Then
            gMasterMode = True
        End If
        'Serveur et base de données passés en ligne de commande
        If My.Application.CommandLineArgs.Contains("-S") AndAlso My.Application.CommandLineArgs.Contains("-d") Then
            slConnect.defs.gDBConfigMgr.saveOptionsToFile = False
            Dim index As Integer = My.Application.CommandLineArgs.IndexOf("-S")
            commandLineServerName = My.Application.CommandLineArgs.Item(index + 1)
            index = My.Application.CommandLineArgs.IndexOf("-d")
            commandLineDatabaseName = My.Application.CommandLineArgs.Item(index + 1)
        End If
        '--------------------------------------------------------

        CType(My.Application.SplashScreen, SplashScreen).Connecting(True)

        ' Application.Exit does not end this method by itself. The Return stops the rest of Load
        ' from running without a connection.
        If Not Connect(caisseOptMgr.PosteId, True) Then
            HideSplashScreen()
            Application.Exit()
            tr.TraceFunctionExit()
            Return
        End If


        SetSplashScreenMessage(My.Resources.Resources.StartupChargementDesOptions)

        slCommun.Utils.LoadAccessRights()

        ' The callback is registered before ForceUserLevel so that any level change it triggers
        ' reaches LevelChangesHandler.
        gAccessRights.LevelChangesCallback = New LevelChanges(AddressOf LevelChangesHandler)
        gAccessRights.ForceUserLevel()

        gAdminOptMgr = New cCaisseAdminOptMgr(MyPoste.IdMag)
        gGlobalOptions = New cGlobalOptions()
        gPrixReventeMgr = New cPrixReventeMgr()

        gImageViewer = New cModelImageViewer()

        gModInfo = New cModInfo

        gArtSpecialDataMgr = New cArticleSpecialMgr

        'Vérifie la présence de données déconnectées
        If gTxMgr.isConnected Then
            ' A missing Data folder is simply created, since there is then nothing left offline to
            ' replay. Otherwise each kind of offline file is pushed to the database.
            If Not IO.Directory.Exists(Application.StartupPath & "\Data") Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\Data")
            Else
                ' A non-zero file count converts to True, so the sync only runs when at least one
                ' vt*.dat file exists.
                If IO.Directory.GetFiles(Application.StartupPath & "\Data", "vt*.dat").Length Then
                    CheckVtDisconnectedFiles()
                End If

                If IO.Directory.GetFiles(Application.StartupPath & "\Data", "Dep*.dat").Length Then
                    CheckDepDisconnectedFiles()
                End If

                If My.Computer.FileSystem.FileExists(Application.StartupPath & "\Data\VentesDiff.xml") Then
                    Using venteDiffMgr As New cVenteDiffOld()
                        venteDiffMgr.SaveToDB()
                    End Using
                    ' The file is renamed (overwriting any earlier .old copy) so the same deferred
                    ' sales are not saved again on the next start.
                    My.Computer.FileSystem.MoveFile(Application.StartupPath & "\Data\VentesDiff.xml", Application.StartupPath & "\Data\AnciennesVentesDiff.xml.old", True)
                End If

                cVendeurMgr.SaveLocaDataToDB()
                cArticleSpecialMgr.SaveLocalClotureDataToDB()
            End If

            SetSplashScreenMessage(My.Resources.Resources.StartupVerificationDeMiseAJour)
            myTransferMgr = New cTransferMgr(gGlobalOptions.ServerName, slCommun.Utils.ImageDirectory)
            ' When an update is found the application exits before the interface is loaded.
            If CheckForUpdate() Then
                Application.Exit()
                tr.TraceFunctionExit("Mise à jour")
                Return
            End If

            SetSplashScreenMessage(My.Resources.Resources.StartupChargementDeLInterface)
            gMagSelector = New cMagSel()
            ' With a single shop in the selector, internal deliveries between shops are hidden.
            If gMagSelector.ElemCount = 1 Then
                rbGrpLivraisonsInternes.Visible = False
            End If


            If Not slCommun.Utils.CanShowFourn Then
                rbTabBons.Enabled = False
                mnuStockCreaMod.Enabled = False
                mnuStockSortieMod.Enabled = False
                cmd_SaisieCommandeRetroManuel.Enabled = False
            End If

            Try
                ' When CountFournCat returns 0, the documents, stocks and labels areas are
                ' disabled. An exception from the call is swallowed, which leaves them enabled.
                If SqlUtils.ExecReturnProc("CountFournCat", "count", 0) = 0 Then
                    rbTabBons.Enabled = False
                    rbTabStocks.Enabled = False
                    rbGrpEtiq.Enabled = False
                End If
            Catch ex As Exception
            End Try
            ' The control is created only to run InitStore and is disposed straight away.
            Using rangeSel As New ucDateRange
                rangeSel.InitStore()
            End Using
        End If

        gVendeurMgr = New cVendeurMgr
        caisseDataMgr = New cCaisseDataMgr(MyPoste.IdMag)

        slCaisse.Utils.InitLocalTVA()

        gTicketOptMgr = New cTicketOptMgr
        gTicketOptMgr.LoadOptions()

        gAfficheurOptMgr = New cAfficheurOptMgr
        gAfficheurOptMgr.LoadOptions()
        ' The customer display is opened only when enabled in options. The messages are sent only
        ' if the port actually opened.
        If gAfficheurOptMgr.UseDisplay Then
            Using afficheur As New cAfficheur()
                If afficheur.IsOpen Then
                    afficheur.DisplayMessage(gAfficheurOptMgr.UseMsg1, gAfficheurOptMgr.UseMsg2, gAfficheurOptMgr.UseMsg3, gAfficheurOptMgr.ModeAffichage)
                End If
            End Using
        End If

        gDialogOptMgr.LoadOptions()
        LoadDialogState()
        LoadDialogOptions()

        SetVisualStyle()
        BackgroundPicture.BackColor = Color.FromArgb(MyPoste.MainWindowBackColor)

        'This init procedure could disable some menu, so it must be called before disableMenus()
        If gTxMgr.isConnected Then
            gEtiqPageMgr = New cEtiqPageManager
            gEtiqPageMgr.Load()

            InitListMagBloques()

            mnuEtiqPrint.Enabled = slEtiq.Utils.HasDefaultEtiq(typeEtiqEnum.product)

            SetStatusMessage(cTransferMgr.CheckMessage)

            'Assure la compatibilité des versions
            Dim dbVersion As Integer = slCommun.Utils.DBVersion
            ' The database version is compared with 99, the compatible version named in the trace.
            ' A mismatch warns the user but startup continues.
            If dbVersion <> 99 Then
                tr.TraceVar("dbVersion", dbVersion, TraceLevel.Verbose)
                tr.TraceVar("COMPATIBLE_DATABASE_VERSION", 99, TraceLevel.Verbose)
                SyvozaMessage.Show(My.Resources.Resources.ErrorAttentionProblemeDeVersionDeLaBase,
                                   My.Resources.Resources.TxtLaVersionDeLaBaseDeDonneesRisqueDeNePasEtreCompatible,
                                   My.Resources.Resources.ErrorContactezLeCentralPourQuIlEffectueUneNotificationDe, "Syvoza Caisse")
                DisplayStatusText(My.Resources.Resources.ErrorAttentionProblemeDeVersionDeLaBase,
                                  String.Format(My.Resources.Resources.TxtFormatLaVersionDeLaBaseDeDonneesRisqueDeNePasEtreCompatibleAvecCetteApplication0VersionDeLaBase10VersionAttendue2,
                                                vbCrLf, dbVersion, 99))
            End If
        Else
            ' Disconnected start: menus needing the server are disabled, global options come from
            ' the local till options, and local backup data is loaded.
            DisableMenus()

            gGlobalOptions.SetOptions(caisseOptMgr.GlobalOpt)

            caisseBackup = New cCaisseBackup()
            CType(caisseBackup, cCaisseBackup).LoadLocalData()
            ' The handler for cxTimer's tick is not in this file. It is only started in
            ' disconnected mode.
            cxTimer.Interval = 300000 ' 5 min
            cxTimer.Start()
        End If


        If MyPoste.PassageSolde Then
            HideSplashScreen()
            SyvozaMessage.Show(My.Resources.Resources.TxtDebutDeLaPeriodeDesSoldes, My.Resources.Resources.TxtPeriodeDeSolde)
        End If

        ' The returned value selects the mode. 0 means no till yet for today, -2 a closed till, -1
        ' disconnected, and a positive value an open till id. Any other value (below -2) throws.
        idCaisse = slCaisse.Utils.GetIdCaisse(Nothing)

        Select Case idCaisse
            Case 0
                'Nouvelle journée
                tr.TraceMsg("Nouvelle journée", TraceLevel.Verbose)
                ' A till is created for today. Data sync is skipped when entering the sales
                ' period, and framework detection runs on a background thread that is never
                ' joined.
                idCaisse = AddIdCaisse(0, Nothing)
                gCaisseRecap = New cCaisseRecap(idCaisse)
                If Not MyPoste.PassageSolde Then
                    tr.TraceMsg("Synchro des données", TraceLevel.Verbose)
                    SyncData()
                End If
                InitPointeuse()

                Dim myThread As New System.Threading.Thread(AddressOf slCommun.Utils.DetectFramework)
                myThread.Start()

            Case -2
                tr.TraceMsg("Caisse cloturée", TraceLevel.Verbose)
                gCaisseRecap = New cCaisseRecap(-1)
                HideSplashScreen()
                ModeCaisseCloturee()
                fgPointeuse.Visible = False

            Case -1
                'Mode deconnecté
                tr.TraceMsg("Mode déconnecté", TraceLevel.Verbose)
                gCaisseRecap = New cCaisseRecap(-1)
                InitPointeuse()

            Case Is > 0
                'Caisse existante
                tr.TraceMsg("Caisse existante", TraceLevel.Verbose)
                gCaisseRecap = New cCaisseRecap(idCaisse)

                If MyPoste.PassageSolde Then
                    tr.TraceMsg("Passage mode solde. Synchro", TraceLevel.Verbose)
                    SyncData()
                Else

                    ' A missing product filter file is treated as an incomplete earlier sync, so a
                    ' sync is forced.
                    If Not My.Computer.FileSystem.FileExists(ucModelFilter2.prodBonFilterFileName) Then
                        tr.TraceMsg("Synchro incomplete. Synchro", TraceLevel.Verbose)
                        SyncData()
                    End If

                End If

                InitPointeuse()
            Case Else
                Throw New cTools.SyvozaException(String.Format(My.Resources.Resources.TxtFormatNumeroDeCaisseInvalide0, idCaisse))
        End Select


        ' Status pictures show OK only when connected, no sync is running and the full-transfer
        ' check passes.
        If gTxMgr.isConnected AndAlso Not isDataSyncInProgress Then
            If cTransferMgr.CheckFileTransfer(cTransferMgr.transferType.fullTransfer) Then
                SetStatusPictures(True)
            Else
                SetStatusPictures(False)
            End If
        Else
            SetStatusPictures(False)
        End If

        SetTitle()

        UpdateTabs()

        mainForm = Me

        C1Ribbon1.Qat.Visible = False
        C1Ribbon1.ApplicationMenu.DropDownWidth = 0


        LoadExtendedModules(C1Ribbon1)

        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Returns without applying anything while MyPoste is Nothing. Otherwise it applies the base
    ''' style and then the logo, if GetLogoImage returns one.
    ''' </summary>
    Protected Overrides Sub SetVisualStyle()
        If MyPoste Is Nothing Then Exit Sub
        MyBase.SetVisualStyle()


        Dim logoImage As Image = slCommun.Utils.GetLogoImage()
        If logoImage IsNot Nothing Then
            BackgroundPicture.Image = logoImage
        End If
    End Sub

    ''' <summary>
    ''' Builds the title as the version and poste name, then " - " and the long date, then optional
    ''' suffixes for offline mode, sales viewing rights and master mode, in that order.
    ''' </summary>
    Private Sub SetTitle()
        Dim myVersion As New AssemblyInfo
        Text = String.Format(My.Resources.Resources.TitleSyvozaCaisseVersion, myVersion.ShortVersion, MyPoste.CleanPosteName)
        Text &= " - " & Now.ToString("D")

        If Not gTxMgr.isConnected Then
            Text &= My.Resources.Resources.TxtNonConnecteALaBaseDeDonnees
            DisplayConnectionStatus(False)
        Else
            DisplayConnectionStatus(True)
        End If
        If gAdminOptMgr.HasRight(PosteAccess.VisualiseSolde) Then
            Text &= My.Resources.Resources.TxtSoldes
        End If

        If gMasterMode Then
            Text &= " ---- MASTER MODE ---- "
        End If

        ' The visitor counter menu is hidden when the passage manager reports that it is not used.
        Dim passageMgr As New cCaissePassageMgr()
        If Not passageMgr.UsePassage Then
            mnuCaisseCompteurPassage.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Each ribbon tab caption gets its function-key hint (F2 to F7) on a second line.
    ''' </summary>
    Private Sub UpdateTabs()
        rbTabCaisse.Text = My.Resources.Resources.TxtTabCaisse & vbCrLf & "(F2)"
        rbTabBons.Text = My.Resources.Resources.TxtTabPieces & vbCrLf & "(F3)"
        rbTabInterne.Text = My.Resources.Resources.TxtTabInternes & vbCrLf & "(F4)"
        rbTabStocks.Text = My.Resources.Resources.TxtTabStocks & vbCrLf & "(F5)"
        rbTabGestion.Text = My.Resources.Resources.TxtTabGestion & vbCrLf & "(F6)"
        rbTabTools.Text = My.Resources.Resources.TxtTabOutils & vbCrLf & "(F7)"
    End Sub

    ''' <summary>
    ''' Used only in disconnected mode. It also shows mnuClotureServiceHC, which Load hid earlier.
    ''' </summary>
    Private Sub DisableMenus()
        rbTabBons.Enabled = False   'pour ne pas montrer accès module retro
        rbTabStocks.Enabled = False
        rbTabGestion.Enabled = False
        rbTabInterne.Enabled = False
        rbGrpMessage.Enabled = False
        rbGrpCaisseRecherche.Enabled = False
        mnuOptExt.Enabled = False

        mnuOptLevel.Enabled = False
        mnuOptSync.Enabled = False
        mnuCaisseRecap.Enabled = False
        mnuClotureServiceHC.Visible = True
        mnuCaisseArticlesVendus.Enabled = False
    End Sub

    ''' <summary>
    ''' Replays offline sales files into the till matching each file's date. Only successfully saved
    ''' files are deleted, after the loop, so failed files and files of closed tills stay on disk
    ''' for the next start.
    ''' </summary>
    Private Sub CheckVtDisconnectedFiles()

        SetSplashScreenMessage(My.Resources.Resources.StartupSynchronisationDesVentesEnCours)

        Dim processedFiles As New ArrayList

        For Each f As String In IO.Directory.GetFiles(Application.StartupPath & "\Data", "vt*.dat")

            Dim fileName As String = My.Computer.FileSystem.GetName(f)

            ' The date comes from fixed positions in the file name: year at characters 2–3, month
            ' at 4–5, day at 6–7. For example, "vt240315.dat" gives "15/03/2024" in the 2000s.
            Dim dateString As String = String.Format("{0}/{1}/{2}{3}",
                                                     fileName.Substring(6, 2),
                                                     fileName.Substring(4, 2),
                                                     Now.Year \ 100,
                                                     fileName.Substring(2, 2))

            Dim id As Integer = slCaisse.Utils.GetIdCaisse(dateString)

            If id = -2 Then
                'Caisse cloturee
                HideSplashScreen()
                SyvozaMessage.Show(String.Format(My.Resources.Resources.TxtFormatLaCaisseDu0AEteClotureeImpossibleDeSynchroniserLesVentesAvecLeCentral, dateString),
                My.Resources.Resources.TxtDemandezAuCentralDOuvrirLaCaisseEtRelancezLeProgramme, My.Resources.Resources.TitleAttention)


            Else

                ' When no till exists for that date, one is created so the sales have a till to
                ' attach to.
                If id = 0 Then
                    'Aucun ID : creation caisse
                    id = AddIdCaisse(0, dateString)
                End If

                Using v As New frmVente(MyPoste.IdMag, id)

                    If v.SaveLocaDataToDB(f) Then
                        processedFiles.Add(f)
                        slCommun.Utils.LogOperation(MyPoste.IdMag, "Synchro des ventes du " & dateString & " effectuée.", 0, 0, TypeOperation.SyncVente, id, False, False)
                    End If

                End Using

            End If
        Next

        For Each file As String In processedFiles
            My.Computer.FileSystem.DeleteFile(file)
        Next

    End Sub

    ''' <summary>
    ''' Does the same as CheckVtDisconnectedFiles for expense files. This method deletes no files
    ''' and ignores the save result.
    ''' </summary>
    Private Sub CheckDepDisconnectedFiles()

        SetSplashScreenMessage(My.Resources.Resources.StartupSynchronisationDesDepensesEnCours)

        For Each f As String In IO.Directory.GetFiles(Application.StartupPath & "\Data", "Dep*.dat")

            Dim fileName As String = My.Computer.FileSystem.GetName(f)

            ' The "Dep" prefix is one character longer, so each position is shifted by one. For
            ' example, "Dep240315.dat" gives "15/03/2024".
            Dim dateString As String = String.Format("{0}/{1}/{2}{3}",
                                                     fileName.Substring(7, 2),
                                                     fileName.Substring(5, 2),
                                                     Now.Year \ 100,
                                                     fileName.Substring(3, 2))

            Dim id As Integer = slCaisse.Utils.GetIdCaisse(dateString)

            If id = -2 Then
                'Caisse cloturee
                HideSplashScreen()
                SyvozaMessage.Show(String.Format(My.Resources.Resources.TxtFormatLaCaisseDu0AEteClotureeImpossibleDeSynchroniserLesDepensesAvecLeCentral, dateString),
                My.Resources.Resources.TxtDemandezAuCentralDOuvrirLaCaisseEtRelancezLeProgramme, My.Resources.Resources.TitleAttention)


            Else

                frmDepense.SaveLocaDataToDB(f)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only the sales entry group is disabled. Other ribbon areas stay usable once the till is
    ''' closed.
    ''' </summary>
    Private Sub ModeCaisseCloturee()
        SyvozaMessage.Show(My.Resources.Resources.TxtLaCaisseDuJourAEteClotureeVousNePouvezPlusEffectuerAucuneOperationDeVente, My.Resources.Resources.TitleAttention)
        rbGrpCaisseSaisie.Enabled = False
    End Sub

    Private Sub frmCaisse_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        HideSplashScreen()
    End Sub

    ''' <summary>
    ''' The clicked button's ID selects the style. The choice is stored on the poste and in the
    ''' global style, then reapplied through SetVisualStyle.
    ''' </summary>
    Private Sub StyleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Office2007BlueStyleButton.Click, Office2007SilverStyleButton.Click, Office2007BlackStyleButton.Click
        Dim styleButton As RibbonToggleButton = CType(sender, RibbonToggleButton)
        If styleButton.ID = "Office2007BlueStyleButton" Then
            Me.VisualStyle = VisualStyle.Office2007Blue

        ElseIf styleButton.ID = "Office2007SilverStyleButton" Then
            Me.VisualStyle = VisualStyle.Office2007Silver

        ElseIf styleButton.ID = "Office2007BlackStyleButton" Then
            Me.VisualStyle = VisualStyle.Office2007Black

        End If
        MyPoste.GlobalVisualStyle = Me.VisualStyle
        slBase.defs.gVisualStyle = Me.VisualStyle
        Me.SetVisualStyle()
    End Sub

    ''' <summary>
    ''' Keeps the pressed state of the three style buttons in line with the current style, whatever
    ''' changed it.
    ''' </summary>
    Private Sub c1Ribbon1_VisualStyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1Ribbon1.VisualStyleChanged
        Me.UpdateRibbonStyleMenuCheckMark()
    End Sub

    Private Sub UpdateRibbonStyleMenuCheckMark()
        Select Case Me.VisualStyle
            Case VisualStyle.Office2007Blue
                Office2007BlueStyleButton.Pressed = True
            Case VisualStyle.Office2007Silver
                Office2007SilverStyleButton.Pressed = True
            Case VisualStyle.Office2007Black
                Office2007BlackStyleButton.Pressed = True
        End Select
    End Sub

    ''' <summary>
    ''' incrementalStockUpdate is cleared before SyncData so that a complete update is requested.
    ''' After OK, background colours are refreshed from MyPoste.
    ''' </summary>
    Protected Overrides Function ShowOptions() As DialogResult
        Using myFrmOptions As New frmOptions
            Dim result As DialogResult = myFrmOptions.ShowDialog
            If result = System.Windows.Forms.DialogResult.OK Then
                If myFrmOptions.MustUpdateData Then
                    If myFrmOptions.CompleteDataUpdate Then
                        incrementalStockUpdate = False
                    End If
                    SyncData()
                End If

                If myFrmOptions.MustUpdateImages Then
                    StartImageFileTransfer()
                End If

                BackgroundPicture.BackColor = Color.FromArgb(MyPoste.MainWindowBackColor)
                fgPointeuse.BackColor = Color.FromArgb(MyPoste.MainWindowBackColor)

                Return DialogResult.OK
            Else
                Return result
            End If
        End Using
    End Function

    ''' <summary>
    ''' The sales form is recreated and shown again for as long as it returns Retry.
    ''' </summary>
    Private Sub SaisieVente()
        Dim oldVendCount = gVendeurMgr.VendeursCount

        Dim venteResult As DialogResult = Windows.Forms.DialogResult.Retry

        While venteResult = Windows.Forms.DialogResult.Retry
            Using frm As New frmVente(MyPoste.IdMag, idCaisse)
                venteResult = frm.ShowDialog
            End Using
        End While


        ' A change in the number of salespeople during the sales entry refreshes the time-clock
        ' list.
        If gVendeurMgr.VendeursCount <> oldVendCount Then
            FillListePointeuse()
        End If
    End Sub
#Region "Récapitulatif de caisse"
    ''' <summary>
    ''' The caller's access level is saved first. If it lacks both recap and till editing rights,
    ''' ChangeLevel is called and the rights are checked again. On refusal the saved level is
    ''' restored before returning.
    ''' </summary>
    Private Sub RecapCaisse()

        tr.TraceFunctionEntry(False)
        Dim level As AccessLevel

        level = gAccessRights.GetLevel()

        If Not gAccessRights.HasAccess(UserAccess.RecapCloture) AndAlso Not gAccessRights.HasAccess(UserAccess.EditCaisse) Then
            gAccessRights.ChangeLevel()
            If Not gAccessRights.HasAccess(UserAccess.RecapCloture) AndAlso Not gAccessRights.HasAccess(UserAccess.EditCaisse) Then
                SyvozaMessage.Show(My.Resources.Resources.TxtDroitsDAccesInsuffisants, My.Resources.Resources.ErrorErreurDAcces, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                gAccessRights.ChangeLevel(level)
                tr.TraceFunctionExit("pas de droits")
                Return
            End If
        End If

        Try
        Dim caisseList As New ArrayList
        Dim count As Integer = 0
        Dim todayId As Integer = -1
        ' Each open till date is numbered by its position in the reader. todayId holds the
        ' position whose short date string equals today's, or stays -1.
        Using proc As New cProcExec("GetCaissesMag")
            proc.AddParam("idMag", MyPoste.IdMag)

            Dim reader As SqlDataReader = proc.ExecReader()
            While reader.Read()
                Dim currentDate As String = reader.GetDateTime(0).ToShortDateString()
                caisseList.Add(New cListItem(currentDate, count))
                If currentDate = Now.ToShortDateString() Then
                    todayId = count
                End If
                count += 1
            End While
            reader.Close()
        End Using

        ' With one open till that is today's, the editor opens directly. Otherwise a selector
        ' opens on today's entry, or on the first entry when today has no open till.
        If count = 0 Then
            SyvozaMessage.Show(My.Resources.Resources.TxtToutesLesCaissesSontCloturees, My.Resources.Resources.TxtOperationImpossible)
        ElseIf count = 1 AndAlso todayId = 0 Then
            'Une seule caisse, et c'est celle du jour => pas de selecteur
            Using f As New frmCaisseEdit
                f.ShowDialog(MyPoste.IdMag, CType(caisseList(0), cListItem).Value)
                ' If the edited till was closed and it is the current one, the form switches to
                ' closed-till mode.
                If f.idCaisseCloture = idCaisse Then
                    ModeCaisseCloturee()
                End If
            End Using
        Else
            'Au moins 2 caisses (ou 1 caisse d'un autre jour) => Selecteur
            Using selFrm As New frmList
                selFrm.DefaultSelection = CInt(IIf(todayId = -1, 0, todayId))
                selFrm.StartPosition = FormStartPosition.CenterParent
                Dim listResult As DialogResult = selFrm.ShowDialog(My.Resources.Resources.TxtCaissesNonCloturees, caisseList, "Value", "ID")
                If listResult = Windows.Forms.DialogResult.OK Then
                    Using f As New frmCaisseEdit
                        f.ShowDialog(MyPoste.IdMag, selFrm.Result)
                        If f.idCaisseCloture = idCaisse Then
                            ModeCaisseCloturee()
                        End If
                    End Using
                End If
            End Using
        End If

        caisseList.Clear()
        caisseList = Nothing

        Finally
        ' The saved level is restored even when loading or editing the tills throws.
        gAccessRights.ChangeLevel(level)
        End Try
        tr.TraceFunctionExit()
    End Sub
#End Region
End Class
