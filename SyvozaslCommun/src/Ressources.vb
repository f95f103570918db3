Imports Syvoza.slTools
Imports Syvoza.slConnect
Public Module defs
  ''' <summary>
  ''' Only three distinct values exist. Every later member is an alias of one of them, so
  ''' comparisons by value treat, for example, paysage and ModeLandscape as the same mode.
  ''' </summary>
  Public Enum EPrintMode
    ModePortrait
    ModeLandscape
    ModeAuto
    ' The other names the callers give these three modes.
    Portrait = ModePortrait
    PrintPortrait = ModePortrait
    IsA4 = ModePortrait
    Landscape = ModeLandscape
    PrintLandscape = ModeLandscape
    paysage = ModeLandscape
    printModeL = ModeLandscape
    Auto = ModeAuto
    PrintAuto = ModeAuto
    pmRowFirst = ModeAuto
    BMPProgLC3J = ModeAuto
  End Enum
  Class CPrintOpt
    ''' <summary>
    ''' Left unset, this holds ModePortrait, because that member has the value 0.
    ''' </summary>
    Public orientation As EPrintMode
    ''' <summary>
    ''' Starts True, unlike expandCTL, which starts False.
    ''' </summary>
    Public singleCTL As Boolean = True
    Public expandCTL As Boolean
    Public docTitle As String
  End Class

  ''' <summary>
  ''' Numbering starts at 1, so an unset field of this type (value 0) matches no named period.
  ''' </summary>
  Public Enum TypePeriodeEnum
    Day = 1
    Week = 2
    Month = 3
    Year = 4
    DateRange = 5
  End Enum

  ''' <summary>
  ''' Each base member is a single bit, so modes are combined with Or and tested with And. For
  ''' example, Bold Or CENTER gives &amp;H2 Or &amp;H8 = &amp;HA, and (&amp;HA And CENTER) &lt;&gt;
  ''' 0 detects the centring.
  ''' </summary>
  <Flags()>
  Public Enum TicketLineMode As Integer
    NORMAL = 0
    UNDERLINE = &H1
    EMPHASIZED = &H2
    FONTB = &H4
    CENTER = &H8
    RIGHT = &H10
    DBLWIDTH = &H20
    DBLHEIGHT = &H40
    InverseText = &H80
    IsRed = &H100
    AutoBreak = &H200
    WithStars = &H400
    ' The other names the callers give these modes.
    NormalText = NORMAL
    UnderlineText = UNDERLINE
    IsUnderline = UNDERLINE
    Bold = EMPHASIZED
    BoldText = EMPHASIZED
    IsBold = EMPHASIZED
    IsRightAlign = RIGHT
    DoubleWidthBit = DBLWIDTH
    IsDoubleWidth = DBLWIDTH
    LINEMODE_DOUBLEWIDTH = DBLWIDTH
    IsDoubleHigh = DBLHEIGHT
    ''' <summary>
    ''' This is the only alias that combines two bits: &amp;H20 Or &amp;H40 = &amp;H60. A test such
    ''' as (mode And DoubleSizeBit) &lt;&gt; 0 is therefore true when either doubling bit is set.
    ''' </summary>
    DoubleSizeBit = DBLWIDTH Or DBLHEIGHT
    Reversed = InverseText
  End Enum

  ' The form that cVentePrint invokes and that the sale screens hand in: no printer, and the
  ' supplier, colour and size labels with the TTC and HT totals of the line.
  Delegate Function GetTicketLine(line As Integer, _
                     ByRef idArt As Long, ByRef catStr As String, _
                     ByRef sCatStr As String, ByRef modStr As String, _
                     ByRef fournStr As String, ByRef coulStr As String, ByRef tailStr As String, _
                     ByRef qte As Double, ByRef pvTTC As Double, ByRef pvHT As Double, ByRef remise As Double, _
                     ByRef motifRemise As String, ByRef txTVA As Double) As Boolean

  Delegate Function GetTicketRegl(tp As cTicketPrinter, line As Integer, ByRef mode As String, ByRef montant As Double) As Integer
  Delegate Sub PrintRendu(tp As cTicketPrinter)

  Public Enum TicketType
    Normal
    Facture
    Cadeau
  End Enum

  ''' <summary>
  ''' The Byte base keeps every value in 0–255. The lower-case aliases are separate names with their
  ''' own spelling, but they carry the same values as STAT_ACHAT and STAT_VENTE.
  ''' </summary>
  Public Enum TypeStatEnum As Byte
    STAT_ACHAT = 1
    STAT_VENTE = 2
    STAT_AV = 3
    STAT_VA = 4
    Achat = STAT_ACHAT
    Vente = STAT_VENTE
    achats = STAT_ACHAT
    ventes = STAT_VENTE
  End Enum

  Public gGlobalOptions As cGlobalOptions
  Public gPrixReventeMgr As cPrixReventeMgr

  ''' <summary>
  ''' Both dates start at the moment the module is initialised, time of day included, so they are
  ''' equal until a caller stores a chosen range.
  ''' </summary>
  Public gLastStartDate As Date = Now
  Public gLastEndDate As Date = Now
  Public gMagSelector As cMagSel

  Public gDateShortcutMgr As New cDateShortcutMgr
  Public gClientSelector As cClientSel
  Public gCliMagSelector As cCliMagSel

  Public TVATable As New cKeyedList
  ' Loaded from the database on first use.
  Public gTVAMgr As New cTVAMgr
  Public gFournGroup As New cFournGroupMgr

  ' Sale units of a model; the IDs are the values stored in its unit field.
  Public listUnitesVente() As cListItem = {New cListItem("", 0), New cListItem("Kg", 1), New cListItem("L", 2), _
                                           New cListItem("M", 3), New cListItem("M²", 4), New cListItem("Pièce", 5)}

  ''' <summary>
  ''' As in listUnitesVente, each entry's position in the array equals its ID. Entry 0, with an
  ''' empty label, stands for no title.
  ''' </summary>
  Public listIntitules() As cListItem = {New cListItem("", 0), _
                                                New cListItem("Mr", 1), _
                                                New cListItem("Mme", 2), _
                                                New cListItem("Mlle", 3), _
                                                New cListItem("Société", 4)}

  Public gModInfo As cModInfo
  Public gAdminOptMgr As cBaseAdminOptMgr
  Public gMasterMode As Boolean

  ''' <summary>
  ''' These are bit values, so a column can carry several at once, combined with Or.
  ''' </summary>
  Public Const COL_HIDDEN As Integer = 1
  Public Const COL_TOTAL As Integer = 2
  Public Const COL_EDITABLE As Integer = 4
  Public Const COL_NOSORT As Integer = 8
  ''' <summary>
  ''' COL_TOTAL Or COL_EDITABLE = 2 Or 4 = 6, meaning a totalled column that can also be edited.
  ''' </summary>
  Public Const COL_TOTEDIT As Integer = COL_TOTAL Or COL_EDITABLE

#If Not WEBCAISSE Then
  ''' <summary>
  ''' These two managers exist only in builds compiled without the WEBCAISSE symbol.
  ''' </summary>
  Public gTicketOptMgr As cTicketOptMgr
  Public gAfficheurOptMgr As cAfficheurOptMgr
#End If

End Module

#If Not WEBCAISSE Then
''' <summary>
''' The constructor settles the running and required versions and picks the file to fetch.
''' ProcessUpdate then brings that file in through the transfer manager or from the web, backs up
''' the application, and hands over to InstallUpdate.
''' </summary>
Public Class cUpdateMgr
  Implements IDisposable

  Private _currentVersion As String
  Private _reqVersion As String
      Private updateFileName As String = ""
      Private destinationFileName As String = ""
      Private syvozaTransferMgr As cTransferMgr
      Private tr As cBaseTrace
      ''' <summary>
      ''' This is set only on the path where the constructor queries the database. When a version is
      ''' passed in, it keeps its default False.
      ''' </summary>
      Private _hasUpdate As Boolean
      Private disposed As Boolean

      Public Overloads Sub Dispose() Implements IDisposable.Dispose
          Dispose(True)
          GC.SuppressFinalize(Me)
      End Sub

      ''' <summary>
      ''' True when major and minor match and only the build part differs. For example, 3.2.14
      ''' against 3.2.15 gives "3" = "3" and "2" = "2", so the result is True. 3.2.14 against 3.3.0
      ''' differs in the minor part and gives False. The parts are compared as text.
      ''' </summary>
      Public ReadOnly Property IsBuildUpdate As Boolean
          Get
              If GetMajorVersion(_currentVersion) <> GetMajorVersion(_reqVersion) OrElse GetMinorVersion(_currentVersion) <> GetMinorVersion(_reqVersion) Then
                  Return False
              End If

              Return True
          End Get
      End Property

      Public ReadOnly Property HasUpdate As Boolean
          Get
              Return _hasUpdate
          End Get
      End Property

      Protected Overridable Overloads Sub Dispose(disposing As Boolean)
          If Not disposed Then
          End If
          disposed = True
      End Sub

      ''' <summary>
      ''' Passing Nothing for reqVersion asks the database what this station should run. Passing a
      ''' version forces an installer download for that version.
      ''' </summary>
      Sub New(transferMgr As cTransferMgr, reqVersion As String)
          tr = CBaseTrace.GetTracePtr
          tr.TraceFunctionEntry(False)
          tr.TraceVar("SyvozaInfoUrl", cTools.SyvozaInfoURL, TraceLevel.Verbose)

          syvozaTransferMgr = transferMgr

          Dim detailCurrentVersion As String
          ' The running version is built as Major.Minor.Build, leaving out the revision, so it can
          ' be compared as a string with the version stored for the station.
          detailCurrentVersion = String.Format("{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)

          tr.TraceVar("Detail2DownloadURL", detailCurrentVersion, TraceLevel.Verbose)

          If reqVersion Is Nothing Then
              Dim updateOption As Integer
              Using cmd As New cProcExec("GetPosteVersionInfo", True)
                  cmd.AddParam("idPoste", slBase.defs.MyPoste.PosteId)
                  ' The two version outputs are declared with a length of 10, so a longer version
                  ' string cannot come back in full.
                  cmd.AddParam("currentVersion", "", 10, ParameterDirection.Output)
                  cmd.AddParam("reqVersion", "", 10, ParameterDirection.Output)
                  cmd.AddParam("opt", 0, ParameterDirection.Output) '0 = don't care. 1 = Must upgrade now
                  cmd.Exec()
                  _currentVersion = cmd.StrParamValue("currentVersion")
                  _reqVersion = cmd.StrParamValue("reqVersion")
                  updateOption = cmd.IntParamValue("opt")

                  tr.TraceVar("_currentVersion", _currentVersion, TraceLevel.Verbose)
                  tr.TraceVar("_reqVersion", _reqVersion, TraceLevel.Verbose)
              End Using
              ' If the database holds no version, or a different one, for this station, it is
              ' replaced by the running version. From here on, _currentVersion is always the
              ' version actually running.
              If _currentVersion Is Nothing OrElse _currentVersion <> detailCurrentVersion Then
                  _currentVersion = detailCurrentVersion
                  Using cmd As New cProcExec("SetPosteVersion", True)
                      cmd.AddParam("idPoste", slBase.defs.MyPoste.PosteId)
                      cmd.AddParam("version", _currentVersion)
                      cmd.Exec()
                  End Using
              End If
              If _reqVersion Is Nothing Then
                  ' With no required version, the required version is taken to be the current one,
                  ' so IsBuildUpdate is True but no update is flagged.
                  _reqVersion = _currentVersion
                  _hasUpdate = False
              Else
                  ' Option 1 flags an update without comparing versions, so it also applies when
                  ' the required version is equal to or older than the current one.
                  If updateOption = 1 Then
                      _hasUpdate = True
                  Else
                      ' The update is flagged only when the required version compares as newer
                      ' than the running one.
                      _hasUpdate = Utils.CompareVersion(_reqVersion, _currentVersion) > 0
                  End If
                  tr.TraceVar("_hasUpdate", _hasUpdate, TraceLevel.Verbose)
              End If
              If _hasUpdate Then
                  ' When only the build differs, the smaller zip for the station type is used. A
                  ' major or minor change gets the full installer instead.
                  If IsBuildUpdate Then
                      If slBase.defs.MyPoste.IsCaisse Then
                          updateFileName = "CaisseMinor.zip"
                      Else
                          updateFileName = "DetailMinor.zip"
                      End If
                  Else
                      If slBase.defs.MyPoste.IsCaisse Then
                          updateFileName = "InstallCaisse.exe"
                      Else
                          updateFileName = "InstallDetail.exe"
                      End If
                  End If

                  ' destinationFileName stays empty when no update is flagged.
                  destinationFileName = slConnect.defs.ClientUpdateDirectory & "\" & updateFileName

                  tr.TraceVar("destinationFileName", destinationFileName, TraceLevel.Verbose)
              End If
          Else
              ' The forced path always takes the installer, whatever IsBuildUpdate later reports.
              If slBase.defs.MyPoste.IsCaisse Then
                  updateFileName = "InstallCaisse.exe"
              Else
                  updateFileName = "InstallDetail.exe"
              End If

              _currentVersion = detailCurrentVersion
              _reqVersion = reqVersion
              destinationFileName = slConnect.defs.ClientUpdateDirectory & "\" & updateFileName
              tr.TraceVar("Force update. DestinationFileName", destinationFileName, TraceLevel.Verbose)
          End If
          tr.TraceFunctionExit()
      End Sub

      ''' <summary>
      ''' This returns False on cancel or failure. Its return value on success comes from
      ''' InstallUpdate.
      ''' </summary>
      Function ProcessUpdate() As Boolean
          tr.TraceFunctionEntry(False)
          Try
              If IsBuildUpdate() = True Then
                  syvozaTransferMgr.StartUpdateTransfer(updateFileName)
                  ' A failed transfer clears the update directory before retrying from the web, so
                  ' a partial file cannot be installed.
                  If syvozaTransferMgr.TransferFailed = True Then
                      tr.TraceMsg("Transfer failed", TraceLevel.Verbose)
                      DeleteUpdateDirectory()
                      Return ProcessWebUpdate()
                  ElseIf syvozaTransferMgr.TransferCanceled = True Then
                      tr.TraceMsg("Transfer canceled", TraceLevel.Verbose)
                      Return False
                  End If

                  ' The backup runs before installation on every successful download path,
                  ' including the web path.
                  BackupApp()
                  Return InstallUpdate()
              Else
                  Return ProcessWebUpdate()
              End If
          Finally
              tr.TraceFunctionExit()
          End Try
      End Function

      ''' <summary>
      ''' The zip path launches slUpdate.exe and asks the application to exit. Anything else goes to
      ''' InstallWebUpdate, which launches the downloaded installer.
      ''' </summary>
      Private Function InstallUpdate() As Boolean
          tr.TraceFunctionEntry(False)
          Try
              ' A forced version always comes as the installer, even with the same major and minor
              ' version: only the minor build's zip is unpacked here.
              If Me.IsBuildUpdate() = True AndAlso updateFileName.EndsWith(".zip") Then
                  Dim myZip As New C1.C1Zip.C1ZipFile
                  Try
                      myZip.Open(Me.destinationFileName)
                      Dim myEntry As C1.C1Zip.C1ZipEntry
                      myEntry = myZip.Entries("slUpdate.exe")
                      If myEntry Is Nothing Then
                          SyvozaMessage.Show("impossible de trouver slUpdate.exe dans le fichier de mise à jour.", "Syvoza - mise à jour", SyvozaMessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                          myZip.Close()
                          Return False
                      End If
                      ' slUpdate.exe is extracted over any copy already in the startup folder.
                      myZip.Entries.Extract("slUpdate.exe", Application.StartupPath & "\slupdate.exe")
                      ' The archive is closed before slUpdate is launched, so the launched program
                      ' can open the same file.
                      myZip.Close()
                      ' Both the program path and its argument are wrapped in double quotes, so
                      ' paths containing spaces are passed as single tokens.
                      Shell("""" & Application.StartupPath & "\slupdate.exe"" """ & Me.destinationFileName & """", AppWinStyle.NormalFocus)
                  Catch ex As Exception
                      myZip.Close()
                      tr.TraceMsg("Erreur de mise à jour:" & vbNewLine & cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
                      SyvozaMessage.Show("Erreur de mise à jour:", cTools.GetFullExceptionText(ex), "Syvoza - mise à jour", SyvozaMessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                      Return False
                  End Try

                  ' Application.Exit only asks the message loops to close, so the method still
                  ' returns True to its caller.
                  Application.Exit()
                  Return True
              Else
                  Return InstallWebUpdate()
              End If
          Finally
              tr.TraceFunctionExit()
          End Try
      End Function

      ''' <summary>
      ''' The download URL is the version-specific base from Detail2DownloadURL with the file name
      ''' appended.
      ''' </summary>
      Function ProcessWebUpdate() As Boolean
          tr.TraceFunctionEntry(False)
          Try
              tr.TraceMsg("Download from web: " & cTools.Detail2DownloadURL(_reqVersion) & updateFileName, TraceLevel.Verbose)
              ' The arguments show the progress dialog, allow 10000 ms for the connection, and
              ' overwrite any existing file.
              My.Computer.Network.DownloadFile(cTools.Detail2DownloadURL(_reqVersion) & updateFileName, destinationFileName, "", "", True, 10000, True)
              If My.Computer.FileSystem.FileExists(destinationFileName) = True Then
                  BackupApp()
                  Return InstallUpdate()
              End If
          Catch ex As Exception
              tr.TraceMsg("Erreur: " & cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
              SyvozaMessage.Show("Le transfer de la mise à jour a échoué.", "Le fichier " & cTools.Detail2DownloadURL(_reqVersion) & updateFileName & " n'a pas pu être téléchargé.", ex.Message, "Erreur de transfer", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
              DeleteUpdateDirectory()
              Return False
          Finally
              tr.TraceFunctionExit()
          End Try
          ' This line is reached only when the download raised no error but no file is present,
          ' and it gives False without clearing the directory.
          Return False
      End Function

      ''' <summary>
      ''' Unlike the zip path, this method launches the installer without calling Application.Exit.
      ''' </summary>
      Private Function InstallWebUpdate() As Boolean
          tr.TraceFunctionEntry(False)

          Try
              ' Any failure while clearing and recreating the Data folder is only traced, and the
              ' installer is still launched.
              My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\Data", FileIO.DeleteDirectoryOption.DeleteAllContents)
              My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Data")
          Catch ex As Exception
              tr.TraceMsg("Erreur effacement " & Application.StartupPath & "\Data" & vbCrLf & ex.Message, TraceLevel.Verbose)
          End Try
          SyvozaMessage.Show("La nouvelle version est prête pour l'installation.", "L'application va maintenant se terminer afin de lancer l'installation.", "Mise à jour", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)

          Shell(Me.destinationFileName, AppWinStyle.NormalFocus)
          tr.TraceFunctionExit(True)
          Return True
      End Function

      Function DownloadedFilesExists() As Boolean
          Return IO.File.Exists(destinationFileName)

      End Function

      ''' <summary>
      ''' Removes the update directory with all its contents and creates it again empty. Any error
      ''' from either step is ignored.
      ''' </summary>
      Shared Sub DeleteUpdateDirectory()
          Try
              My.Computer.FileSystem.DeleteDirectory(slConnect.defs.ClientUpdateDirectory, FileIO.DeleteDirectoryOption.DeleteAllContents)
              My.Computer.FileSystem.CreateDirectory(slConnect.defs.ClientUpdateDirectory)
          Catch ex As Exception

          End Try
      End Sub

      ''' <summary>
      ''' The frmStatus window stays on screen while the copy runs and is hidden before the window
      ''' is disposed.
      ''' </summary>
      Private Sub BackupApp()
          tr.TraceFunctionEntry(False)
          Using status As New frmStatus
              Dim f As String

              status.DisplayImage = frmStatus.StatusImageEnum.nwPromoCode
              status.Show("Sauvegarde de la version courante en cours ...")
              Try
                  If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Backup") = False Then
                      My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Backup")
                  End If

                  ' Only files directly in the startup folder are copied, and earlier backups of
                  ' the same name are overwritten. Subfolders are not copied.
                  For Each f In My.Computer.FileSystem.GetFiles(Application.StartupPath, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                      My.Computer.FileSystem.CopyFile(f, Application.StartupPath & "\Backup\" & My.Computer.FileSystem.GetName(f), True)
                  Next
              Catch ex As Exception
                  ' A backup error only warns the user. The callers still go on to install.
                  tr.TraceMsg("Erreur de sauvegarde: " & cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
                  SyvozaMessage.Show("Une erreur s'est produite durant la sauvegarde de l'application.", cTools.GetFullExceptionText(ex), "Mise à jour", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Warning)
              End Try

              status.Hide()
          End Using
          tr.TraceFunctionExit()
      End Sub

      ''' <summary>
      ''' For "3.2.14" this gives "3".
      ''' </summary>
      Private Shared Function GetMajorVersion(version As String) As String
          Return cTools.SubstringBeforeFirst(version, ".")
      End Function

      ''' <summary>
      ''' The text after the first dot is cut at its next dot. For example, "3.2.14" becomes "2.14"
      ''' and then "2".
      ''' </summary>
      Private Shared Function GetMinorVersion(version As String) As String
          Dim tmp As String = cTools.SubstringAfterFirst(version, ".")
          Return cTools.SubstringBeforeFirst(tmp, ".")
      End Function


  End Class
#End If
