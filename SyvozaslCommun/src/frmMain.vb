Option Explicit On

Imports System.ComponentModel
Imports C1.Win.C1Ribbon

Imports System.IO
Imports System.Reflection

Imports System.Data

Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports Syvoza.slConnect
Imports Syvoza.slConnect.defs
Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slBase.extDefs

Public Class frmMain

   Public WithEvents myTransferMgr As cTransferMgr

   Private tr As CBaseTrace = CBaseTrace.GetTracePtr
   Protected commandLineServerName As String
   Protected commandLineDatabaseName As String

   Private dataSyncInProgress As Boolean

   Protected Property IsDataSyncInProgress() As Boolean
      Get
         Return dataSyncInProgress
      End Get
      Set(ByVal Value As Boolean)
         dataSyncInProgress = Value
      End Set
   End Property

   Protected WithEvents tbNotifier As TaskBarNotifier = New TaskBarNotifier

   Private transferThread As System.Threading.Thread

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call
      ClearStatusText()

      ' formatage de la notification
      With tbNotifier
         .SetBackgroundBitmap(My.Resources.TaskBarSkin, Color.FromArgb(255, 0, 255))
         .SetCloseBitmap(My.Resources.TaskBarClose, Color.FromArgb(255, 0, 255), New Point(216, 9))
         .TitleRectangle = New Rectangle(48, 13, 158, 22)
         .TextRectangle = New Rectangle(16, 53, 204, 40)
         .NormalTitleColor = Color.Black
         .HoverTitleColor = Color.Black
         .NormalContentColor = Color.Black
         .HoverContentColor = Color.White
         .CloseButtonClickEnabled = True
         .TitleClickEnabled = False
         .TextClickEnabled = True
         .DrawTextFocusRect = True
         .KeepVisibleOnMouseOver = True
         .ReShowOnMouseOver = True
      End With

   End Sub

   Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' ceci permet de charger les composantes C1 au besoin
      Dim tmpComp As New C1.Win.C1List.C1List
      tmpComp.Dispose()
      tmpComp = Nothing
   End Sub

#Region "Connection central"
   ' ces fonctions peuvent être appelées avant l'affichage de la 
   ' fiche principale. L'affichage d'un splashscreen avec barre de progression, 
   ' par exemple, doit s'effectuer par ailleurs
   Protected Function Connect(ByVal posteId As Integer, allowDisconnected As Boolean) As Boolean
      tr.TraceFunctionEntry()

      ' connexion avec le central
      If commandLineServerName Is Nothing Then
         ' pas de ligne de commandes: chargement des options standard
         gDBConfigMgr.LoadOptions()
      Else
         ' on a des paramètres de ligne de commandes: on écrase l'emplacement
         ' du serveur de BD à partir de celles-ci
         gDBConfigMgr.server = commandLineServerName
         gDBConfigMgr.database = commandLineDatabaseName
      End If
      If gDBConfigMgr.database Is Nothing Then
         ' on n'a pas encore de connexion avec le serveur; on force le dialogue
         ' de configuration de la connexion à la BD
         If Not ConfigureDatabase(posteId) Then
            tr.TraceFunctionExit("Base non configurée")
            Return False
         End If
      Else
         ' on a des options de BD mais on vérifie tout de môme la connexion
         Dim status As Syvoza.slTools.defs.ConnectionStatus
         status = gTxMgr.CheckSQLConnection()
         If status <> Syvoza.slTools.defs.ConnectionStatus.OK Then
            ' on n'a pas pu se connecter au serveur; alerte
            tr.TraceMsg(My.Resources.TxtErreurDeConnexion)
            Dim connectionError As New frmConnectionError
            ' le résultat du dialogue détermine la suite
            Select Case connectionError.ShowDialog(allowDisconnected, status)
               Case DialogResult.Ignore            ' continue hors connexion
                  MyPoste = New cPoste(posteId)
                  CType(MyPoste, cPoste).Initialize(False)
                  tr.TraceMsg("Mode Hors connexion")

               Case DialogResult.Abort             ' abandon: on quitte l'application
                  tr.TraceFunctionExit("Annulation")
                  Application.Exit()
                  Return False

               Case DialogResult.Retry             ' on tente de configurer le serveur via le dialogue existant
                  If Not ConfigureDatabase(posteId) Then
                     tr.TraceFunctionExit("Annulation")
                     Return False
                  End If
            End Select
            connectionError.Dispose()
            connectionError = Nothing
         Else
            ' on a une connexion a la BD
            MyPoste = New cPoste(posteId)
            CType(MyPoste, cPoste).Initialize(True)
         End If
      End If

      ' on gère le mode "Pas de connexion"
      If Not MyPoste.isValid Then
         SelectPoste()
         tr.TraceFunctionExit("Fin de sélection de poste")
         Return False
      End If
      If Not MyPoste.NoConnection Then
         ' récupère et met à jour les données d'options et de
         If Not gTxMgr.Login(MyPoste.PosteName) Then
            tr.TraceFunctionExit("Erreur de login")
            Application.Exit()
            Return False
         End If
      End If

      tr.TraceFunctionExit(True)
      Return True
   End Function

   Protected Shared Function ConfigureDatabase(ByVal posteId As Integer) As Boolean
      Using dBDialog As New frmDBMgr
         If dBDialog.ShowDialog() = DialogResult.Cancel Then
            Application.Exit()
            Return False
         End If
      End Using
      MyPoste = New cPoste(posteId)
      Return CType(MyPoste, cPoste).Initialize(True)
   End Function

   Protected Sub SelectPoste()
      ' se logger explicitement: seul l'administrateur peut choisir le poste
      If Not gTxMgr.Login("Admin") Then
         Application.Exit()
      Else
         ' on choisit le poste
         HideSplashScreen()
         If ShowOptions() = DialogResult.Cancel Then
            Application.Exit()
         End If
      End If

   End Sub

   Protected Overridable Function ShowOptions() As DialogResult
      Throw New SyvozaException("ShowOptions() doit être défini dans les classes dérivées")
   End Function

   Protected Overridable Sub HideSplashScreen()
      Throw New SyvozaException("HideSplashScreen() doit être défini dans les classes dérivées")
   End Sub

   Protected Sub InitListMagBloques()
      ' si on est au siège; liste des magasins bloqués en commande interne
      Try
         SqlUtils.FillListElemInt(gLstMagBloquesEnCommandeInterne, "Select id from fournmag where magOptions & 1 <> 0")
      Catch ex As Exception
         ' erreur non trappée: on sort
      End Try
   End Sub
#End Region

#Region "Messages"

   '*************************************************************
   ' Description:
   '       Lance le process de chargement de la mise à jour de l'application
   ' See Also:
   '       Reference in Help-Index
   ' Info:
   '       Des questions sont posées pour gérer la mise à jour
   ' Conditions:
   '       Optional:
   '       Default:
   '       Constraint:
   ' Example:
   '       CheckForUpdate()
   ' Scope:
   '*************************************************************
   Protected Function CheckForUpdate() As Boolean
      tr.TraceFunctionEntry()
      Try
         ' en premier: il peut y avoir un téléchargement inachevé; on vérifie
         ' et on propose la reprise
         Using updateMgr As New cUpdateMgr(myTransferMgr, Nothing)
            If updateMgr.DownloadedFilesExists() Then
               ' le fichier existe déjà: on propose de le transférer
               tr.TraceMsg("Le fichier est déjà présent", TraceLevel.Verbose)
               If Not updateMgr.HasUpdate Then
                  Return False
               End If

               ' il y a une mise à jour
               tr.TraceMsg("Il y a une mise à jour", TraceLevel.Verbose)
               HideSplashScreen()

               Select Case SyvozaMessage.Show(
                  My.Resources.TxtUpdateLeTransferDUneMiseAJourDeLApplicationAEteInterrompuVoulezVousContinuerLeTransfer,
                  My.Resources.TxtUpdateCliquezSurOuiPourContinuerLeTransfer,
                  My.Resources.TxtUpdateCliquezSurNonPourRecommencerLeTransfer & vbCrLf &
                  My.Resources.TxtUpdateCliquezSurAnnulerPourNePasProcederALaMiseAJour,
                  My.Resources.TxtSyvozaMiseAJour, SyvozaMessageBoxButtons.YesNoCancelDetails, MessageBoxIcon.Question)

                  Case DialogResult.Yes
                     Me.Hide()
                     tr.TraceMsg("Continue ...", TraceLevel.Verbose)
                     Return updateMgr.ProcessUpdate()

                  Case DialogResult.No
                     Me.Hide()
                     tr.TraceMsg("Recommence ...", TraceLevel.Verbose)
                     cUpdateMgr.DeleteUpdateDirectory()
                     Return updateMgr.ProcessUpdate()

                  Case DialogResult.Cancel
                     tr.TraceMsg("Annule ...", TraceLevel.Verbose)
                     Return False
               End Select
               Return False
            End If

            ' on vérifie si on a une version; le message de confirmation se fait a l'intérieur
            If updateMgr.HasUpdate Then
               tr.TraceMsg("Il y a une mise à jour", TraceLevel.Verbose)
               HideSplashScreen()
               If SyvozaMessage.Show(My.Resources.TxtUpdateUneMiseAJourDeLApplicationEstDisponibleCliquezSurOKPourLaTelechargerEtLInstaller,
                                     My.Resources.TxtSyvozaMiseAJour, SyvozaMessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                  Me.Hide()
                  Return updateMgr.ProcessUpdate()
               End If
            End If
         End Using
      Finally
         tr.TraceFunctionExit()
      End Try
      Return False
   End Function

   Protected Function ProcessWebUpdate() As Boolean
      tr.TraceFunctionEntry()

      Try
         ' Télécharge le fichier latest.txt dans le répertoire de l'application
         Dim localLatestFile As String = System.Windows.Forms.Application.StartupPath & "\latest.txt"
         Dim assemblyVersion As String = String.Format("{0}.{1}.{2}", My.Application.Info.Version.Major, _
                                                       My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
         My.Computer.Network.DownloadFile(cTools.Detail2DownloadURL(assemblyVersion) + "latest.txt", localLatestFile, "", _
                                          "", False, 10000, True)
         Dim latestVersion As String = My.Computer.FileSystem.ReadAllText(localLatestFile).Trim
         tr.TraceVar("latestVersion", latestVersion)
         tr.TraceVar("assemblyVersion", assemblyVersion)

         Dim versionCompare As Integer = Utils.CompareVersion(latestVersion, assemblyVersion)
         If versionCompare <= 0 Then
            ' on a déjà la dernière version de l'application. Demande si l'utilisateur veut quand même 
            ' télécharger la dernière version présente.
            If SyvozaMessage.Show(String.Format(My.Resources.TxtFormatLaVersionDeVotreApplicationSembleEtreAJour0, assemblyVersion), _
               My.Resources.TxtConfirmezVousLeTelechargementEtLaReinstallationDeLa, My.Resources.TitleMiseAJour, _
               SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
               Return False
            End If
            latestVersion = assemblyVersion
         ElseIf versionCompare > 0 Then
            ' Nouvelle version disponible. Demande si l'utilisateur veut la charger.
            If SyvozaMessage.Show(String.Format(My.Resources.TxtFormatLaVersion0EstDisponibleEnTelechargement, latestVersion), _
               My.Resources.TxtConfirmezVousLeTelechargementEtLInstallationDeCette, My.Resources.TitleMiseAJour, _
               SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
               Return False
            End If
         End If

         Using updateMgr As New cUpdateMgr(myTransferMgr, latestVersion)
            ' Traite la version disponible sur le web.
            If updateMgr.ProcessWebUpdate() Then
               tr.TraceMsg("Sortie de l'application")
               System.Windows.Forms.Application.Exit()
               Return True
            End If
            Return False
         End Using
      Finally
         tr.TraceFunctionExit()
      End Try
   End Function


   '*************************************************************
   ' Description:
   '       Manage the availability of image files to transfer
   ' See Also:
   '       Reference in Help-Index
   ' Info:
   ' Conditions:
   '       Optional:
   '       Default:
   '       Constraint:
   ' Example:
   '       FileTransferEvent()
   ' Scope:
   '*************************************************************
   Private Sub FileTransferEvent(ByVal sender As System.Object, ByVal e As EventArgs) _
      Handles myTransferMgr.ImageFileTransferAvailable
      ' on a obtenu une réponse du serveur avec la présence d'images; on met à jour le statut
      SetStatusPictures(True)
   End Sub

   Protected Overridable Sub OpenMessages()
      ' met à jour le statut des messages
      SetStatusMessage(cTransferMgr.CheckMessage())
      myTransferMgr.RestartMessageTimer()
   End Sub

   Protected Shared Sub NewMessage()
      Using msg As New frmMessageCreate
         msg.ShowDialog()
      End Using
   End Sub

   Private Sub MessageTransfer(ByVal sender As System.Object, ByVal e As MessageAvailableEventArgs) _
      Handles myTransferMgr.MessageAvailable
      ' on a obtenu une réponse du serveur: on met à jour le statut
      SetStatusMessage(e.Count)
   End Sub

   Private Sub BackupTransfer(ByVal sender As System.Object, ByVal e As BackupTransferAvailableEventArgs) _
      Handles myTransferMgr.BackupTransferAvailable
      Dim backupDirectory As String = System.Windows.Forms.Application.StartupPath & "\Backup"
      Dim strFiles As String
      Dim lastBackupList As SortedDictionary(Of Date, String) = New SortedDictionary(Of Date, String)
      For Each strFiles In My.Computer.FileSystem.GetFiles(backupDirectory, FileIO.SearchOption.SearchTopLevelOnly, "*.zip")
         ' fichier existant: on place dans la liste triée
         lastBackupList(My.Computer.FileSystem.GetFileInfo(strFiles).LastWriteTime) = strFiles
      Next

      ' en fonction de la liste obtenue: ici, 2 fichiers maximum; on reste cependant prudent sur 
      ' l'effacement: fichier existant avant la première lecture
      Dim offset As Integer = lastBackupList.Count - 2      ' 2 fichiers maximum
      For Each strFiles In lastBackupList.Values
         If offset > 0 Then My.Computer.FileSystem.DeleteFile(strFiles)
         offset -= 1
      Next

      ' lance le transfert du prochain fichier
      myTransferMgr.StartBackupTransfer(e.FileName)
   End Sub

   Protected Sub SetStatusMessage(ByVal count As Integer)
      ' on a obtenu une réponse du serveur: on met à jour le statut
      If count = 0 Then
         sbpMessage.Visible = False
         sbpMessage.ToolTip = ""
      Else
         sbpMessage.Visible = True
         sbpMessage.ToolTip = String.Format(My.Resources.TxtVousAvez0MessageSEnAttenteCliquezIciPourLeSLireMaintenant, count)
         Try
            If MyPoste.IsCaisse Then
               tbNotifier.Show("Syvoza Caisse", String.Format(My.Resources.TxtVousAvez0MessageSEnAttenteCliquezIciPourLeSLireMaintenant, count), 500, 4000, 500)
            Else
               tbNotifier.Show("Syvoza Détail", String.Format(My.Resources.TxtVousAvez0MessageSEnAttenteCliquezIciPourLeSLireMaintenant, count), 500, 4000, 500)
            End If
         Catch ex As Exception
            ' ne fait rien si erreur
         End Try
      End If
   End Sub

   Protected Sub SetStatusPictures(ByVal hasPictures As Boolean)
      If hasPictures Then
         sbpImage.Visible = True
         sbpImage.ToolTip = My.Resources.TxtVousAvezDesImagesEnAttenteDeTransferCliquezIciPourLesTelechargerMaintenant
         Try
            If MyPoste.IsCaisse Then
               tbNotifier.Show("Syvoza Caisse", My.Resources.TxtVousAvezDesImagesEnAttenteDeTransferCliquezIciPourLesTelechargerMaintenant, 500, 4000, 500)
            Else
               tbNotifier.Show("Syvoza Détail", My.Resources.TxtVousAvezDesImagesEnAttenteDeTransferCliquezIciPourLesTelechargerMaintenant, 500, 4000, 500)
            End If
         Catch ex As Exception
            ' ne fait rien si erreur
         End Try
      Else
         sbpImage.Visible = False
         sbpImage.ToolTip = ""
      End If
   End Sub

   Protected Sub StartImageFileTransfer()
      ' les images en attente sont téléchargées; l'icône de statut disparaît
      SetStatusPictures(False)
      myTransferMgr.StartImageTransfer()
   End Sub

   Private Sub Notifier_TextClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNotifier.TextClick
      Dim notifier As TaskBarNotifier = CType(sender, TaskBarNotifier)
      If notifier.ContentText = My.Resources.TxtVousAvezDesImagesEnAttenteDeTransferCliquezIciPourLesTelechargerMaintenant Then
         StartImageFileTransfer()
         notifier.Close()
      Else
         OpenMessages()
         notifier.Close()
      End If
   End Sub

   Protected Sub LevelChangesHandler(ByVal newLevel As Integer)
      ' on a obtenu une réponse du serveur: on met à jour le statut
      Select Case newLevel
         Case 1
            sbpLevel.SmallImage = My.Resources.Level1_16
         Case 2
            sbpLevel.SmallImage = My.Resources.Level2_16
         Case 3
            sbpLevel.SmallImage = My.Resources.Level3_16
         Case 4
            sbpLevel.SmallImage = My.Resources.Level4_16
      End Select
      sbpLevel.ToolTip = String.Format(My.Resources.TxtNiveauUtilisateur0, newLevel)
   End Sub
#End Region

#Region "Status"
   Protected Sub DisplayConnectionStatus(ByVal isConnected As Boolean)
      Try
         If isConnected Then
            sbpConnection.SmallImage = My.Resources.online_16
            sbpConnection.ToolTip = My.Resources.TxtConnecteAuCentral
         Else
            sbpConnection.SmallImage = My.Resources.offline_16
            sbpConnection.ToolTip = My.Resources.TxtDeconnecteDuCentral
         End If
      Catch ex As Exception
         ' ce message de statut n'est pas capital; on ne le traite donc pas
      End Try
   End Sub

   Protected Sub DisplayStatusText(ByVal message As String)
      DisplayStatusText(message, Nothing)
   End Sub

   Protected Sub DisplayStatusText(ByVal message As String, ByVal tooltipMessage As String)
      sbpStatus.Text = message
      If tooltipMessage Is Nothing Then
         sbpStatus.ToolTip = message
      Else
         sbpStatus.ToolTip = tooltipMessage
      End If
   End Sub

   Protected Sub ClearStatusText()
      sbpStatus.Text = ""
      sbpStatus.ToolTip = ""
   End Sub

   Private Sub rebootTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles rebootTimer.Tick
      Static alterBmp As Integer = 0

      If alterBmp Mod 2 = 0 Then
         sbpConnection.SmallImage = My.Resources.offline_16
      Else
         sbpConnection.SmallImage = My.Resources.sync0_16
      End If
      alterBmp += 1
   End Sub

   Protected Overridable Sub SaveDBDataThread()
   End Sub

   Protected Sub SyncData()
      ' suspend le synchronization
      StartSync()

      Dim syncThread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf SaveDBDataThread))
      syncThread.Start()
   End Sub

   Protected Sub StartSync()
      IsDataSyncInProgress = True
      syncTimer.Start()
   End Sub

   Protected Sub StopSync()
      syncTimer.Stop()
      IsDataSyncInProgress = False
      DisplayConnectionStatus(gTxMgr.isConnected)
   End Sub

   Private Sub syncTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles syncTimer.Tick
      Static alterBmp As Integer = 0

      sbpConnection.ToolTip = "Synchronisation des données avec le central ..."

      Select Case alterBmp Mod 4
         Case 0
            sbpConnection.SmallImage = My.Resources.sync0_16
         Case 1
            sbpConnection.SmallImage = My.Resources.sync1_16
         Case 2
            sbpConnection.SmallImage = My.Resources.sync2_16
         Case 3
            sbpConnection.SmallImage = My.Resources.sync3_16
      End Select
      alterBmp += 1

   End Sub

#End Region

   Private Function AllowCloseForm() As Boolean
      ' empêche la double entrée dans cette fonction
      Static inClose As Boolean = False
      If inClose Then Return False

      ' vérifie si des transferts sont en cours
      If Not myTransferMgr Is Nothing AndAlso myTransferMgr.IsTransfering() Then
         ' on a une tentative de sortie alors que des transferts sont en cours; confirme auprès 
         ' de l'utilisateur avant de continuer
         If SyvozaMessage.Show(My.Resources.TxtDesTransfertsSontEnCoursVoulezVousQuitter,
                               My.Resources.TxtAttention, SyvozaMessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = DialogResult.Yes Then
            myTransferMgr.AbortTransfer()
         Else
            Return False
         End If
      End If

      ' résiste la sortie en attendant que la synchronisation soit terminée
      If syncTimer.Enabled Then
         inClose = True

         Using myStatusForm As New frmStatus
            myStatusForm.DisplayImage = 1
            myStatusForm.Show(My.Resources.TxtSynchronisationDesDonneesEnCours & vbCrLf & _
                              My.Resources.TxtLApplicationSeTermineraDesQueLaSynchronisationSeraTerminee)

            While syncTimer.Enabled
               System.Windows.Forms.Application.DoEvents()
               System.Threading.Thread.Sleep(10)
            End While
         End Using

         inClose = False
      End If

      Return True
   End Function

   Protected Overrides Sub CloseForm()
      ' appel de la fonction standard de sortie
      MyBase.CloseForm()

      gDialogOptMgr.SaveOptions()
      If gTxMgr.isConnected Then
         gTxMgr.Disconnect()
      End If
   End Sub

   Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
      Handles MyBase.Closing
      ' intervient avant fermeture du form; désactive si on poursuit l'arrêt de la fenêtre
      If Not AllowCloseForm() Then
         e.Cancel = True
      End If
   End Sub

#Region "Buttons"

   Private Sub sbpMessage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbpMessage.Click
      OpenMessages()
   End Sub

   Private Sub sbpImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbpImage.Click
      StartImageFileTransfer()
   End Sub
   Protected Overrides Sub DisplayHelp()
      If gHelpFileName IsNot Nothing Then
         System.Windows.Forms.Help.ShowHelp(Me, gHelpFileName, System.Windows.Forms.HelpNavigator.TableOfContents)
      End If
   End Sub

#End Region

#Region "Extended modules"
   ' permet de gérer un dossier d'extension dans le ruban de base. 
   ' À appeler, idéalement, dans une sous-classe dédiée
   Private extModuleAssociatedFiles As List(Of Syvoza.slBase.extDefs.cExtModuleAssociatedFile) = New List(Of Syvoza.slBase.extDefs.cExtModuleAssociatedFile)

   Protected Overridable Sub LoadExtendedModules(ByVal myRibbon As C1.Win.C1Ribbon.C1Ribbon)
      tr.TraceFunctionEntry()
      Dim strFiles As String
      For Each strFiles In My.Computer.FileSystem.GetFiles(Application.StartupPath, FileIO.SearchOption.SearchTopLevelOnly, "ext*.dll")
         tr.TraceMsg("Module d'extension trouvé: " & strFiles)
         ' vérifie s'il y a une mise à jour: une version .new (.new pour éviter une lecture automatique)
         Dim newVersion As String = Path.ChangeExtension(strFiles, ".new")
         If My.Computer.FileSystem.FileExists(newVersion) Then
            ' mise à jour trouvée: efface la version courante et remplace par la .new
            tr.TraceMsg("Mise à jour trouvée")
            My.Computer.FileSystem.DeleteFile(strFiles)
            My.Computer.FileSystem.RenameFile(newVersion, Path.GetFileName(strFiles))
         End If

         ' obtient le nom du module
         Dim nextModule As String = Path.GetFileNameWithoutExtension(strFiles)
         Try
            ' importe le module
            Dim newAssembly As Assembly = Assembly.LoadFile(strFiles)
            Dim extModuleForm As Type = newAssembly.GetType(nextModule & "." & Me.Name)
            If Not extModuleForm Is Nothing Then
               ' obtient les informations sur les boutons de menu associées
               tr.TraceMsg("point d'entrée trouvé: " & nextModule & "." & Me.Name)
               HandleExtendedModuleChanges(myRibbon, nextModule, extModuleForm)
            Else
               tr.TraceMsg("point d'entrée non trouvé: " & nextModule & "." & Me.Name)
            End If
         Catch ex As Exception
            SyvozaMessage.Show("Une erreur s'est produite durant le chargement du module " & strFiles, ex.ToString, My.Resources.TxtAttention)
         End Try
      Next
      tr.TraceFunctionExit()
   End Sub

   Private Sub HandleExtendedModuleChanges(ByVal myRibbon As C1.Win.C1Ribbon.C1Ribbon, ByVal moduleName As String, ByVal mytype As Type)
      tr.TraceFunctionEntry()
      Dim myMethod As MethodInfo

      ' initialisation du module
      myMethod = mytype.GetMethod("InitModule")
      If Not myMethod Is Nothing Then
         ' module trouvé: on l'initialise
         tr.TraceMsg("Processing InitModule", TraceLevel.Verbose)
         myMethod.Invoke(Nothing, Nothing)
      End If

      ' liste des fichiers associés au module d'extension
      myMethod = mytype.GetMethod("AddModuleAssociatedFiles")
      If Not myMethod Is Nothing Then
         ' module trouvé: on crée la liste d'extensions associées et permet l'appel
         tr.TraceMsg("Processing AddModuleAssociatedFiles", TraceLevel.Verbose)
         myMethod.Invoke(Nothing, New Object() {extModuleAssociatedFiles})
      End If

      ' Création des boutons d'extension
      myMethod = mytype.GetMethod("AddMenuItems")
      If Not myMethod Is Nothing Then
         ' module trouvé: on crée un bouton correspondant
         tr.TraceMsg("Processing AddMenuItems", TraceLevel.Verbose)
         Dim extMbuList As New ArrayList
         myMethod.Invoke(Nothing, New Object() {extMbuList})
         ' boucle et crée les boutons
         tr.TraceMsg("Nombre de nouveaux boutons: " & extMbuList.Count, TraceLevel.Verbose)
         For Each extMbu As cMenuDest In extMbuList
            Dim myTab As C1.Win.C1Ribbon.RibbonTab
            If myRibbon.Tabs.Contains(extMbu.tabName) Then
               myTab = myRibbon.Tabs(extMbu.tabName)
            Else
               myTab = myRibbon.Tabs.Add(extMbu.tabName)
               myTab.ID = extMbu.tabName
               If Not extMbu.tabImage Is Nothing Then
                  myTab.Image = extMbu.tabImage
               End If
            End If
            ' vérifie la présence du groupe dans le menu
            Dim myGroup As C1.Win.C1Ribbon.RibbonGroup
            If myTab.Groups.Contains(extMbu.groupName) Then
               myGroup = myTab.Groups(extMbu.groupName)
            Else
               myGroup = myTab.Groups.Add(extMbu.groupName)
               myGroup.ID = extMbu.groupName
            End If

            ' teste la présence du bouton dans la collection; s'il est déjà présent, on le récupère
            ' et on ajuste les informations qui font foi
            Dim myIndex As Integer = -1
            Dim myButton As RibbonItem
            If extMbu.buttonTitle = "" Then
               myButton = New C1.Win.C1Ribbon.RibbonSeparator
            Else
               If myGroup.Items.Contains(extMbu.buttonTitle) Then
                  myButton = myGroup.Items(extMbu.buttonTitle)
                  myIndex = myGroup.Items.IndexOf(myButton)
                  extMbu.buttonTitle = CType(myButton, C1.Win.C1Ribbon.RibbonButton).Text
                  extMbu.buttonBigImage = CType(myButton, C1.Win.C1Ribbon.RibbonButton).LargeImage
                  extMbu.buttonToolTip = CType(myButton, C1.Win.C1Ribbon.RibbonButton).ToolTip
                  myGroup.Items.Remove(myButton)
               End If
               myButton = New C1.Win.C1Ribbon.RibbonButton(extMbu.buttonTitle, extMbu.buttonSmallImage, extMbu.buttonBigImage)
               myButton.Tag = New cExtButtonHandlerDef(moduleName, Me.Name, extMbu.buttonHandlerName)
               If Not extMbu.buttonToolTip Is Nothing Then
                  myButton.ToolTip = extMbu.buttonToolTip
               End If
               AddHandler CType(myButton, RibbonButton).Click, AddressOf extButtonHandler
            End If

            If myIndex = -1 Then
               myGroup.Items.Add(myButton)
            Else
               myGroup.Items.Insert(myIndex, myButton)
            End If
         Next
      End If
      tr.TraceFunctionExit()
   End Sub

   Private Class cExtButtonHandlerDef
      Private _assemblyName As String
      Private _type As String
      Private _method As String

      Public ReadOnly Property AssemblyName() As String
         Get
            Return _assemblyName
         End Get
      End Property
      Public ReadOnly Property Type() As String
         Get
            Return _type
         End Get
      End Property
      Public ReadOnly Property Method() As String
         Get
            Return _method
         End Get
      End Property

      Public Sub New(ByVal assemblyStr As String, ByVal typeStr As String, ByVal methodStr As String)
         _assemblyName = assemblyStr
         _type = typeStr
         _method = methodStr
      End Sub
   End Class

   Protected Const kUpdateFunctionName As String = "UpdateExtModule"
   Protected Const kStopTimersFunctionName As String = "StopTimers"
   Private _extModDirectory As String = "transfer/ExtMod"
   Protected Property ExtModDirectory As String
      Get
         Return _extModDirectory
      End Get
      Set(value As String)
         _extModDirectory = value
      End Set
   End Property
   Private Sub extButtonHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim sourceButton As C1.Win.C1Ribbon.RibbonButton = CType(sender, RibbonButton)
      Dim hDef As cExtButtonHandlerDef = CType(sourceButton.Tag, cExtButtonHandlerDef)

      ' gère le cas particulier de la fonction de mise à jour et de journalisation, qui nécessitent un traitement distinct
      Select Case hDef.Method
         Case kUpdateFunctionName
            ' Remplace le module d'extension par sa dernière version. L'utilisateur n'est pas 
            ' averti qu'une mise à jour était disponible, les boutons ne sont pas 
            ' désactivés; on peut relancer. Comme l'assembly est déjà chargé (et verrouillé), on
            ' met le nouveau assembly avec une signature .NEW
            UpdateExtModule(hDef.AssemblyName)

         Case kStopTimersFunctionName
            ' interrompt le timer de notifications de l'application
            myTransferMgr.StopImageTimer()
            myTransferMgr.StopMessageTimer()

         Case Else
            Try
               ' fonction habituelle: appelle selon la définition de la table
               Dim newAssembly As Assembly = Assembly.LoadFile(String.Format("{0}\{1}.dll", Application.StartupPath, hDef.AssemblyName))
               Dim myModuleType As Type = newAssembly.GetType(String.Format("{0}.{1}", hDef.AssemblyName, hDef.Type))
               Dim handlerMethod As MethodInfo = myModuleType.GetMethod(hDef.Method)
               handlerMethod.Invoke(Nothing, Nothing)
            Catch ex As Exception
               Throw New SyvozaException("Erreur dans le module " & hDef.Method, ex)
            End Try

      End Select
   End Sub

   Private Sub UpdateExtModule(ByVal moduleName As String)
      Dim destFileName As String
      Dim sourceFileName As String = String.Format("{0}/{1}/{2}.dll", cTools.SyvozaInfoURL(), ExtModDirectory, moduleName)

      ' demande la mise à jour
      destFileName = String.Format("{0}\{1}.new", Application.StartupPath, moduleName)
      Try
         My.Computer.Network.DownloadFile(sourceFileName, destFileName, "", "", True, 10000, True)
         If My.Computer.FileSystem.FileExists(destFileName) Then
            If My.Computer.FileSystem.GetFileInfo(destFileName).Length = 0 Then
               My.Computer.FileSystem.DeleteFile(destFileName)
            Else
               ' vérifie aussi si on a des fichiers additionnels à télécharger
               UpdateExtModuleAssociatedFiles()
               SyvozaMessage.Show("La nouvelle version du module sera prise en compte lors du prochain lancement de l'application",
                                    "Mise à jour extension", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
         End If
      Catch ex As Exception
         SyvozaMessage.Show("Une erreur s'est produite durant le transfert du fichier:", ex.Message, "Mise à jour extension")
         If My.Computer.FileSystem.FileExists(destFileName) Then
            My.Computer.FileSystem.DeleteFile(destFileName)
         End If
      End Try
   End Sub

   Private Sub UpdateExtModuleAssociatedFiles()
      ' cette fonction tente de mettre à jour tous les fichiers associés aux modules
      ' d'extension, selon la déclaration dans ExtModuleAssociatedFiles, en abrégeant
      ' en cas d'erreur
      Dim destFileName As String
      Dim sourceFileName As String
      If extModuleAssociatedFiles.Count = 0 Then
         Return
      End If

      Try
         For Each modFile As cExtModuleAssociatedFile In extModuleAssociatedFiles
            sourceFileName = String.Format("{0}/{1}/{2}", cTools.SyvozaInfoURL(), ExtModDirectory, modFile.sourceFile)
            destFileName = String.Format("{0}\{1}", Application.StartupPath, modFile.destFile)
            My.Computer.Network.DownloadFile(sourceFileName, destFileName, "", "", True, 10000, True)
         Next
      Catch ex As Exception
         Throw
      End Try
   End Sub

#End Region

End Class
