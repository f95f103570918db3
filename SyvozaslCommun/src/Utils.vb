' Shared helpers that sit between the forms and the database for common cross-cutting jobs. Most
' methods wrap one stored procedure through cProcExec or SqlUtils: they add named input and output
' parameters, execute, and read the outputs back. Some methods read station and option globals to
' decide access rights, printer mode, demo mode or rounding. Others drive small dialogs, style C1
' grids and tabs to match the ribbon's visual style, or export grid rows to an inventory file.
' LoadAccessRights fills the shared gAccessRights tables that the HasAccess checks in the rights
' helpers use.
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Ribbon
Imports Syvoza.slConnect
Imports Syvoza.slBase
Imports Syvoza.slTools.cTools
Imports Syvoza.slTools
Imports Syvoza.slConnect.SqlUtils

''' <summary>
''' Holds only shared members; the private constructor keeps it from being instantiated.
''' </summary>
Public NotInheritable Class Utils
    Private Sub New()
        'Can never be instanciated
    End Sub

    ''' <summary>
    ''' Fills gAccessRights from the GetAccess procedure. The Admin level is queried first, and only
    ''' its password is kept. The same procedure object is then re-executed once per level from
    ''' RESPBOUT to RESPMAG, with only the level parameter changed each time. Each of those levels
    ''' gets both its rights mask and its password, with a null password stored as an empty string.
    ''' When disconnected, only the Admin fallback password is set.
    ''' </summary>
    Public Shared Sub LoadAccessRights()
        If gTxMgr.isConnected Then
            Dim myMotDePasse As String
            Using Proc As New cProcExec("GetAccess")
                Proc.AddParam("level", AccessLevel.Admin)
                ' Output parameter sized 8, so passwords returned by the procedure are read
                ' through an 8-character parameter.
                Proc.AddParam("password", "", 8, ParameterDirection.Output)
                Proc.AddParam("rights", 0, ParameterDirection.Output)
                Proc.Exec()
                myMotDePasse = Proc.StrParamValue("password")
                If myMotDePasse Is Nothing Then
                    'Clé de sécurité qui évite de se bloquer complètement
                    gAccessRights.PassTable.Add(AccessLevel.Admin, "Admin")
                Else
                    gAccessRights.PassTable.Add(AccessLevel.Admin, myMotDePasse)
                End If
                Dim myAccessLevel As AccessLevel
                ' Relies on the enum values between RESPBOUT and RESPMAG being contiguous. Every
                ' value in that range is queried, including any that lie between the two named
                ' ends.
                For myAccessLevel = AccessLevel.RESPBOUT To AccessLevel.RESPMAG
                    Proc.ChangeParamValue("level", myAccessLevel)
                    Proc.Exec()
                    gAccessRights.RightsTable.Add(myAccessLevel, Proc.IntParamValue("rights"))
                    myMotDePasse = Proc.StrParamValue("password")
                    If myMotDePasse Is Nothing Then
                        myMotDePasse = ""
                    End If
                    gAccessRights.PassTable.Add(myAccessLevel, myMotDePasse)
                Next
                ' A connected cash station saves the recap rights, and a disconnected one loads
                ' them on the other branch. Offline rights therefore come from what an earlier
                ' connected run saved.
                If Not MyPoste Is Nothing AndAlso MyPoste.IsCaisse Then
                    gAccessRights.SaveCaisseRecapAccessRights()
                End If
            End Using
        Else
            'Clé de sécurité qui évite de se bloquer complètement
            gAccessRights.PassTable.Add(AccessLevel.Admin, "Admin")
            If Not MyPoste Is Nothing AndAlso MyPoste.IsCaisse Then
                gAccessRights.LoadCaisseRecapAccessRights()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Distant stations, and stations with no configured folder, use an Images subfolder next to
    ''' the executable. That folder is created on first use. Any other station gets its configured
    ''' path as is, without checking that it exists.
    ''' </summary>
    Public Shared ReadOnly Property ImageDirectory() As String
        Get
            If (MyPoste.IsDistant OrElse (MyPoste.ImageDirectory Is Nothing OrElse MyPoste.ImageDirectory.Length = 0)) Then
                'Dossier par défaut
                If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Images") Then
                    My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Images")
                End If
                Return Application.StartupPath & "\Images"
            Else
                'Chemin spécifié
                Return MyPoste.ImageDirectory
            End If
        End Get
    End Property

    ''' <summary>
    ''' Before loading, a pending logo.jpg.new in the image folder replaces logo.jpg: the old file
    ''' is deleted and the new one is renamed. A logo dropped in as .new therefore takes effect on
    ''' the next call. Returns Nothing when no logo file exists.
    ''' </summary>
    Public Shared Function GetLogoImage() As Image
        Dim filename As String = ImageDirectory + "\logo.jpg"

        'Utilisation d'un nouveau logo
        Dim filenameNew As String = ImageDirectory + "\logo.jpg.new"
        If File.Exists(filenameNew) Then
            If File.Exists(filename) Then
                My.Computer.FileSystem.DeleteFile(filename)
            End If
            My.Computer.FileSystem.RenameFile(filenameNew, "logo.jpg")
        End If

        'Chargement de l'image
        If File.Exists(filename) Then
            Return Image.FromFile(filename)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Purchase prices are visible only when option rights are loaded, the station has the ENTREE
    ''' right, and the user has DROITPA.
    ''' </summary>
    Public Shared Function CanViewPA() As Boolean
        If gAdminOptMgr Is Nothing Then Return False
        If Not gAdminOptMgr.HasRight(PosteAccess.ENTREE) OrElse Not gAccessRights.HasAccess(UserAccess.DROITPA) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Succeeds whenever CanViewPA does. Otherwise the DROITPAM user right grants access, but only
    ''' on a cash station that also has the ENTREE right.
    ''' </summary>
    Public Shared Function CanViewPAMCaisse() As Boolean
        If gAdminOptMgr Is Nothing Then Return False
        If Not CanViewPA() Then
            If Not MyPoste.IsCaisse OrElse Not gAdminOptMgr.HasRight(PosteAccess.ENTREE) OrElse Not gAccessRights.HasAccess(UserAccess.DROITPAM) Then Return False
        End If
        Return True
    End Function

    Public Shared Function CanCreateArticlePrice() As Boolean
        ' CanViewPA returns False when gAdminOptMgr is Nothing, so the short-circuit OrElse
        ' prevents HasRight from being reached on a null manager.
        If Not CanViewPA() OrElse Not gAdminOptMgr.HasRight(PosteAccess.PVARTICLE) Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Shared Function CanShowFourn() As Boolean
        ' On a central station the result is True when the station does not hold the FOURN right.
        ' On a cash station the ShowFourn global option decides instead.
        If MyPoste.IsCentral AndAlso Not gAdminOptMgr.HasRight(PosteAccess.FOURN) Then
            Return True
        End If
        If MyPoste.IsCaisse AndAlso gGlobalOptions.ShowFourn Then Return True
        Return False
    End Function

    'Opérations de log
    Public Shared Sub LogOperation(ByVal idMag As Integer, ByVal operation As String, ByVal montant As Double, ByVal qtt As Integer, ByVal typeOp As TypeOperation, ByVal idInterne As Integer, ByVal modifStock As Boolean, ByVal modifStat As Boolean)
        ' Writes one journal row through LogOperation. The location flag is True on central
        ' stations, and the station name is recorded alongside the store id and amounts.
        Using Proc As New cProcExec("LogOperation")
            Proc.AddParam("idMag", idMag)
            Proc.AddParam("lieu", MyPoste.IsCentral)
            Proc.AddParam("operation", operation)
            Proc.AddParam("montant", montant)
            Proc.AddParam("qtt", qtt)
            Proc.AddParam("idInterne", idInterne)
            Proc.AddParam("typeOp", typeOp)
            Proc.AddParam("nomLieu", MyPoste.PosteName)
            Proc.AddParam("modifStock", modifStock)
            Proc.AddParam("modifStat", modifStat)
            Proc.Exec()
        End Using
    End Sub


    Public Shared Function GetModCrit(ByVal idMod As Integer) As String
        ' Returns the criterion text of a model, read from the "crit" output parameter with a size
        ' of 255.
        Return SqlUtils.ExecReturnProc("GetModCrit", "idMod", idMod, "crit", "", 255)
    End Function

    ''' <summary>
    ''' Makes sure TVATable holds one key per VAT rate, each with a zero value, so totals can be
    ''' accumulated per rate. On the first call the keys are read from the second column of GetTVA,
    ''' converted from a percentage to a fraction. For example, 20.00 becomes the key 0.2, and
    ''' duplicate rates collapse into one key. Later calls keep the existing keys and reset every
    ''' value to 0.
    ''' </summary>
    Public Shared Sub InitHashTVA()
        Dim lastTVA As Double
        If TVATable.Count = 0 Then
            Using Proc As New cProcExec("GetTVA")
                Dim reader As SqlClient.SqlDataReader = Proc.ExecReader()
                While reader.Read
                    TVATable.Item(Convert.ToDouble(reader.GetDecimal(1) / 100)) = 0
                End While
                reader.Close()
            End Using
        Else
            For Each lastTVA In TVATable.Keys
                TVATable.Item(lastTVA) = 0
            Next
        End If
    End Sub

    ''' <summary>
    ''' Maps the filter type to its Empty... procedure and runs it for the current user id. Any
    ''' other enum value throws before the database is touched.
    ''' </summary>
    Public Shared Sub EmptyFilter(ByVal filter As FilterTableType)
        Dim sp As String = Nothing
        Select Case filter
            Case FilterTableType.FLTMAG
                sp = "EmptyMagFilter"
            Case FilterTableType.FLTCLI
                sp = "EmptyClientFilter"
            Case FilterTableType.FLTCRIT
                sp = "EmptyCritFilter"
            Case FilterTableType.FLTDATE
                sp = "EmptyDateFilter"
            Case FilterTableType.FLTCLIMAG
                sp = "EmptyCliMagFilter"
            Case Else
                Throw New SyvozaException("Filtre " & CStr(CInt(filter)) & " non reconnu")
        End Select
        SqlUtils.ExecSimpleProc(sp, "uId", gDBConfigMgr.userId)
    End Sub

    Public Shared Sub SaveTimeFilter(ByVal heureDebut As Date, ByVal heureFin As Date)
        ' Stores the hour range for the current user through SetTimeFilter.
        Using Proc As New cProcExec("SetTimeFilter")
            Proc.AddParam("uid", gDBConfigMgr.userId)
            Proc.AddParam("fromD", heureDebut)
            Proc.AddParam("toD", heureFin)
            Proc.Exec()
        End Using
    End Sub


    ''' <summary>
    ''' Builds a date-range control only to reuse its Store logic with the given bounds. The control
    ''' is disposed straight afterwards.
    ''' </summary>
    Public Shared Sub StoreDateRange(ByVal dateDeb As Date, ByVal dateFin As Date)
        Using ucDate As New ucDateRange
            ucDate.StartDate(dateDeb)
            ucDate.EndDate(dateFin)
            ucDate.Store()
        End Using
    End Sub

    ''' <summary>
    ''' Linear search of listIntitules for the first entry with the given ID. Returns Nothing when
    ''' no entry matches.
    ''' </summary>
    Public Shared Function GetIntitule(ByVal num As Integer) As String
        Dim myInt As Integer
        For myInt = 0 To listIntitules.Length - 1
            If listIntitules(myInt).ID = num Then
                Return listIntitules(myInt).Value
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The ticket printer is an Epson fiscal printer: the USB ticket printer chosen in the ticket
    ''' options is named as one (EPSON FP-..., or a name holding FISCAL). Such a printer prints
    ''' only fiscal tickets, no cheques or documents.
    ''' </summary>
    Public Shared Function UseFiscalPrinter() As Boolean
        ' Any missing piece (no ticket options, USB printer not in use, no printer name) means a
        ' normal printer. The name match is case-insensitive because the name is upper-cased
        ' first.
        If gTicketOptMgr Is Nothing OrElse Not gTicketOptMgr.UseUSBPrinter OrElse gTicketOptMgr.USBPrinterName Is Nothing Then Return False
        Dim name As String = gTicketOptMgr.USBPrinterName.ToUpper()
        Return name.StartsWith("EPSON FP") OrElse name.Contains("FISCAL")
    End Function

    ''' <summary>City of a postal code (procedure GetVille), Nothing when it is unknown.</summary>
    Public Shared Function GetCity(ByVal codePostal As String) As String
        Using p As New cProcExec("GetVille")
            p.AddParam("codePostal", codePostal)
            ' Output size 32 caps the city name length read back from GetVille.
            p.AddParam("ville", "", 32, ParameterDirection.Output)
            p.Exec()
            Return p.StrParamValue("ville", True)
        End Using
    End Function

    Public Shared Function HasPrinterInstalled() As Boolean
        ' True as soon as Windows reports at least one installed printer.
        If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then Return False
        Return True
    End Function

    Public Shared Function IsDemoMode() As Boolean
        ' Cash stations are matched on CleanPosteName and central stations on the raw PosteName.
        ' Any other station type is never in demo mode.
        If MyPoste.IsCaisse AndAlso MyPoste.CleanPosteName = "DEMO_CAISSE" Then Return True
        If MyPoste.IsCentral AndAlso MyPoste.PosteName = "DEMO_DETAIL" Then Return True
        Return False
    End Function

    Public Shared Sub DetectFramework()
        ' Only acts when the framework check fails. The user is asked first, and answering No
        ' leaves without downloading anything.
        If Not HasFrameworkInstalled(FWVersion.FW35) Then
            If SyvozaMessage.Show("La prochaine version des applications Syvoza s'appuiera sur un composant Microsoft qui n'est pas installé sur votre machine.", "Voulez-vous procéder au téléchargement et à l'installation automatique de ce composant ?", "(Vous avez aussi la possibilité de l'installer via Windows Update).", "Attention", SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            Dim setupPath As String = Path.Combine(Path.GetTempPath(), "dotnetfx35setup.exe")
            Try
                ' Downloads into the temp folder with a progress dialog, a 1000 ms connection
                ' timeout and overwrite allowed. A user cancel throws, so it lands in the Catch,
                ' which shows the error and stops.
                My.Computer.Network.DownloadFile("https://download.microsoft.com/download/0/6/1/061F001C-8752-4600-A198-53214C69B51F/dotnetfx35setup.exe", setupPath, "", "", True, 1000, True, FileIO.UICancelOption.ThrowException)
            Catch ex As Exception
                SyvozaMessage.Show("Erreur de téléchargement de .NET Framework 3.5 SP1!", "Réessayez plus tard ou utilisez Windows Update.", ex.ToString, "Erreur")
                Exit Sub
            End Try
            Try
                ' The quoted path keeps spaces in the temp folder path intact. Wait=True blocks
                ' until the installer process ends.
                Shell("""" & setupPath & """", AppWinStyle.NormalFocus, True)
            Catch ex As Exception
                SyvozaMessage.Show("Erreur d'installation de .NET Framework 3.5 SP1!", "Réessayez plus tard ou utilisez Windows Update.", ex.ToString, "Erreur")
            End Try
        End If
    End Sub

    Public Shared Function CanCreateCommandeInterne(ByVal idmag As Integer) As Boolean
        ' Blocks an internal order for a store that is in the blocked list, after showing the
        ' contact message.
        If gLstMagBloquesEnCommandeInterne.Contains(idmag) Then
            SyvozaMessage.Show("Votre commande ne peut être honorée.", _
                "Veuillez prendre contact en urgence avec Martine au 01-00-00-00-00.", "Message Central Fenbero")
            Return False
        End If
        Return True
    End Function

    Public Shared Function CanCreateCommandeInterne(ByVal dv As C1.Data.C1DataView) As Boolean
        ' With no blocked store the answer is True without looking at the selection. Otherwise the
        ' loop runs once per row of dv and reads the store id at that index from gMagSelector's
        ' selected list. It stops with False at the first blocked id.
        If gLstMagBloquesEnCommandeInterne.Count = 0 Then Return True
        Dim ind As Integer
        For ind = 0 To dv.Count - 1
            If gLstMagBloquesEnCommandeInterne.Contains(CInt(gMagSelector.SelectedElemList()(ind)("id"))) Then
                SyvozaMessage.Show("Votre commande ne peut être honorée.", _
                "Veuillez prendre contact en urgence avec Martine au 01-00-00-00-00.", "Message Central Fenbero")
                Return False
            End If
        Next
        Return True
    End Function

    Public Shared Function CalculateNumBon(ByVal type As TypeNumerotationBon, ByVal idSrc As Integer) As Integer
        ' A bon number without a destination passes 0 as idDest.
        Return CalculateNumBon(type, idSrc, 0)
    End Function

    Public Shared Function CalculateNumBon(ByVal type As TypeNumerotationBon, ByVal idSrc As Integer, ByVal idDest As Integer) As Integer
        ' GetNumBon computes the next number for the type, source and destination, and returns it
        ' in the "num" output.
        Using Proc As New cProcExec("GetNumBon")
            Proc.AddParam("type", type)
            Proc.AddParam("idSrc", idSrc)
            Proc.AddParam("idDest", idDest)
            Proc.AddParam("num", 0, ParameterDirection.Output)
            Proc.Exec()
            Return Proc.IntParamValue("num")
        End Using
    End Function

    ''' <summary>
    ''' Keeps re-showing the name dialog until the trimmed entry is not found in dv, then returns
    ''' that entry. When the name is already taken, the error text is shown as a tip and the
    ''' rejected name stays prefilled. Cancel returns Nothing. The dialog is created once and reused
    ''' on every pass.
    ''' </summary>
    Public Shared Function GetInputCheck(ByVal title As String, ByVal maxSize As Integer, ByVal dv As C1.Data.C1DataView, ByVal defaultValue As String) As String
        Dim myName As String = defaultValue
        Dim tips As String = ""
        Using frmNew As New frmEnterName
            frmNew.MaxSize = maxSize
            While True
                If frmNew.ShowDialog(title, tips, myName) = Windows.Forms.DialogResult.OK Then
                    myName = frmNew.Result.Trim
                    ' Vérification 
                    If dv.Find(myName) < 0 Then
                        Exit While
                    Else
                        tips = My.Resources.TxtError
                    End If
                Else
                    myName = Nothing
                    Exit While
                End If
            End While
        End Using
        Return myName
    End Function

    Public Shared Function GetInputCheck(ByVal title As String, ByVal maxSize As Integer, ByVal dv As C1.Data.C1DataView) As String
        ' Same check with an empty starting value.
        Return GetInputCheck(title, maxSize, dv, "")
    End Function


    ''' <summary>
    ''' Ouvre une fenêtre demandant de saisir un EAN
    ''' </summary>
    ''' <returns>Le EAN, ou bien Nothing si annulé</returns>
    Public Shared Function EnterEAN(ByVal color As String, ByVal size As String, ByVal extendedDuplicateList As ArrayList) As String
        ' New code: no current EAN is prefilled.
        Return EnterEAN(color, size, "", extendedDuplicateList)
    End Function

    Public Shared Function EnterEAN(ByVal color As String, ByVal size As String, ByVal currentCode As String) As String
        ' Editing an existing code: no extended duplicate list is given.
        Return EnterEAN(color, size, currentCode, Nothing)
    End Function

    Public Shared Function EnterEAN(ByVal color As String, ByVal size As String, ByVal currentCode As String, ByVal extendedDuplicateList As ArrayList) As String
        Using fEan As New frmEnterEAN
            ' The extra duplicate list is set before the dialog opens, so the dialog can use it
            ' while the user types. Only OK returns a code; any other result falls through to
            ' Nothing.
            fEan.ExtendedDuplicateList = extendedDuplicateList
            If fEan.ShowDialog(color, size, currentCode) = Windows.Forms.DialogResult.OK Then
                Return fEan.Result
            End If
        End Using
        Return Nothing
    End Function

    Public Shared Function BuildEAN(ByVal id As Long) As String
        ' Builds the EAN from the id together with the global EAN prefix option.
        Return cTools.BuildEAN(id, gGlobalOptions.IdEAN)
    End Function

    Public Shared Function CheckDuplicateEAN(ByVal EAN As String) As Long
        ' Asks the database which article already carries this EAN and returns that article id
        ' from the "idArt" output.
        Using Proc As New cProcExec("CheckDuplicateEAN")
            Proc.AddParam("codeEAN", EAN)
            Proc.AddParam("idArt", CType(0, Long), ParameterDirection.Output)
            Proc.Exec()
            Return Proc.LngParamValue("idArt")
        End Using
    End Function

    ''' <summary>
    ''' Rounds a price by the given step and direction. _unite is used only by DIXEURO, as the last
    ''' digit that results must end with. Math.Round here uses the default to-even rule, so an exact
    ''' half such as 2.5 to the unit gives 2, not 3.
    ''' </summary>
    Public Shared Function ComputeArrondiValue(ByVal val As Double, ByVal _type As TypeArrondi, ByVal _sens As SensArrondi, ByVal _unite As Integer) As Double
        Select Case _type
            Case TypeArrondi.CENT
                ' CENT: two decimals, for example 12.345 gives 12.34 because of to-even rounding.
                Return Math.Round(val, 2)

            Case TypeArrondi.BILLET
                'Le fonctionnement entre étapes est: On arrondit à 50 centimes. Ensuite, les tranches 0.75 à 0.99 deviennent des unités
                Select Case _sens
                    Case SensArrondi.PROCHE
                        ' The cents are taken from the fractional part. Up to 25 goes down, 75 and
                        ' above goes up, and anything between lands on .50. For example 12.30
                        ' gives 12.5, 12.20 gives 12 and 12.80 gives 13.
                        Dim centime As Double = Math.Round(((val Mod 1) * 100))
                        If centime <= 25 Then
                            Return Math.Floor(val)
                        ElseIf centime >= 75 Then
                            Return Math.Ceiling(val)
                        Else
                            Return Math.Floor(val) + 0.5
                        End If

                    Case SensArrondi.PLUSBAS
                        ' Cents are floored, so 12.49 gives 12 and 12.60 gives 12.5. A whole value
                        ' is returned unchanged.
                        Dim centime As Double = Math.Floor(((val Mod 1) * 100))
                        If centime = 0 Then
                            Return val
                        Else
                            If centime < 50 Then Return (Math.Floor(val))     '0.01--0.49
                            Return Math.Floor(val) + 0.5                       '0.5--0.99
                        End If

                    Case SensArrondi.PLUSHAUT
                        ' Cents are rounded up, so 12.01 gives 12.5, 12.50 stays 12.5, and 12.51
                        ' gives 13. A whole value is returned unchanged.
                        Dim centime As Double = Math.Ceiling(((val Mod 1) * 100))
                        If centime = 0 Then Return val
                        If centime <= 50 Then Return (Math.Floor(val) + 0.5)
                        Return (Math.Floor(val) + 1)

                End Select

            Case TypeArrondi.DIXCENT
                Select Case _sens
                    Case SensArrondi.PROCHE
                        ' DIXCENT works on tenths. For example 12.34 gives 12.3 when nearest or
                        ' lower, and 12.4 when higher.
                        Return Math.Round(val, 1)
                    Case SensArrondi.PLUSBAS
                        Return Math.Floor(val * 10) / 10
                    Case SensArrondi.PLUSHAUT
                        Return Math.Ceiling(val * 10) / 10
                End Select

            Case TypeArrondi.EURO
                Select Case _sens
                    Case SensArrondi.PROCHE
                        ' EURO rounds to whole units in the chosen direction.
                        Return Math.Round(val, 0)
                    Case SensArrondi.PLUSBAS
                        Return Math.Floor(val)
                    Case SensArrondi.PLUSHAUT
                        Return Math.Ceiling(val)
                End Select

            Case TypeArrondi.DIXEURO
                Select Case _sens
                    Case SensArrondi.PROCHE
                        ' The value is shifted by _unite before rounding to tens, then shifted
                        ' back, so every result ends in that digit. With val 123 and _unite 9,
                        ' (123-9)/10 is 11.4. Nearest and lower both give 119, while higher gives
                        ' 129.
                        Return Math.Round((val - _unite) / 10, 0) * 10 + _unite
                    Case SensArrondi.PLUSBAS
                        Return Math.Floor((val - _unite) / 10) * 10 + _unite
                    Case SensArrondi.PLUSHAUT
                        Return Math.Ceiling((val - _unite) / 10) * 10 + _unite
                End Select

            Case TypeArrondi.CINQEURO
                Select Case _sens
                    Case SensArrondi.PROCHE
                        ' CINQEURO works on the position within the current ten. Up to 2.5 goes
                        ' down to the ten, 7.5 and above goes up to the next ten, and anything
                        ' between gives the five. For example 122 gives 120, 123 gives 125 and 128
                        ' gives 130.
                        Dim euro As Double = val Mod 10
                        If euro <= 2.5 Then
                            Return Math.Floor(val / 10) * 10
                        ElseIf euro >= 7.5 Then
                            Return Math.Ceiling(val / 10) * 10
                        Else
                            Return Math.Floor(val / 10) * 10 + 5
                        End If
                    Case SensArrondi.PLUSBAS
                        ' The units digit is floored, so 124.9 gives 120 and 127 gives 125.
                        Dim euro As Double = Math.Floor(val Mod 10)
                        If euro < 5 Then
                            Return Math.Floor(val / 10) * 10
                        Else
                            Return Math.Floor(val / 10) * 10 + 5
                        End If
                    Case SensArrondi.PLUSHAUT
                        ' The units digit is rounded up, so 121 gives 125 and 126 gives 130.
                        Dim euro As Double = Math.Ceiling(val Mod 10)
                        If euro <= 5 Then
                            Return Math.Floor(val / 10) * 10 + 5
                        Else
                            Return Math.Ceiling(val / 10) * 10
                        End If
                End Select
        End Select


    End Function


    ''' <summary>
    ''' Compares two three-part version strings, with dot or comma accepted as separators. The
    ''' result is negative when v1 is lower, 0 when the versions are equal, and positive when v1 is
    ''' higher. For example "2.3.15" versus "2.10.0" gives 20315 - 21000 = -685. A malformed string
    ''' shows an error and returns 0, so it counts as equal.
    ''' </summary>
    Public Shared Function CompareVersion(ByVal v1 As String, ByVal v2 As String) As Integer
        Dim V1Table() As String = v1.Split("."c, ","c)
        Dim V2Table() As String = v2.Split("."c, ","c)

        Dim ver1 As Integer = GetVersion(V1Table)
        If ver1 = -1 Then
            SyvozaMessage.Show("Format de numéro de version 1 invalide: " + v1 + ". Contactez Syvoza!", _
             "Attention", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
        Dim ver2 As Integer = GetVersion(V2Table)
        If ver2 = -1 Then
            SyvozaMessage.Show("Format de numéro de version 2 invalide: " + v2 + ". Contactez Syvoza!", _
             "Attention", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        Return (ver1 - ver2)
    End Function

    ''' <summary>
    ''' Packs exactly three integer parts as major*10000 + minor*100 + build. Returns -1 when the
    ''' count is wrong or a part is not an integer, which the caller treats as invalid.
    ''' </summary>
    Private Shared Function GetVersion(ByVal verTable() As String) As Integer
        If verTable.Length <> 3 Then Return -1
        Dim i As Integer
        For i = 0 To 2
            If Not IsInteger(verTable(i)) Then Return -1
        Next i
        Dim ver As Integer
        ver = CInt(verTable(0)) * 10000 + CInt(verTable(1)) * 100 + CInt(verTable(2))
        Return ver
    End Function

    ''' <summary>
    ''' Reads the schema version from GetDBVersion. Any failure is treated as an uninitialised
    ''' database: the user is told, application exit is requested, and the getter still returns 0.
    ''' </summary>
    Public Shared ReadOnly Property DBVersion() As Integer
        Get
            Try
                Using Proc As New cProcExec("GetDBVersion")
                    Proc.AddParam("version", 0, ParameterDirection.Output)
                    Proc.Exec()
                    Return Proc.IntParamValue("version")
                End Using
            Catch ex As Exception
                SyvozaMessage.Show("La base de données n'est pas correctement initialisée.", "Utilisez l'outil d'administration pour la configurer", "Erreur fatale", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Writes grid rows firstRow through lastRow inclusive to an inventory file, one formatted line
    ''' per article and quantity. The format comes from the station when it sets one, otherwise from
    ''' the global options. When no file name is passed, the formatter asks for one, and if none is
    ''' chosen nothing is written.
    ''' </summary>
    Public Shared Sub ExportToPHL(ByVal fg As C1FlexGrid, _
                            ByVal firstRow As Integer, _
                            ByVal lastRow As Integer, _
                            ByVal colArt As Integer, _
                            ByVal colQtt As Integer, _
                            Optional ByVal fileName As String = Nothing, _
                            Optional ByVal selCol As Integer = -1, _
                            Optional ByVal OnlyQttPos As Boolean = False, _
                            Optional ByVal SkipDivers As Boolean = False)
        Dim myInt As Integer
        Dim inventLine As String
        ' Permet de formater les données à exporter
        ' ATTENTION : ne pas oublier d'appeler les méthodes Initialize et Terminate.
        Using formatPHL As New cFormatInventaire
            If MyPoste.FormatInventaire = "" Then
                formatPHL.Initialize(gGlobalOptions.FormatInventaire)
            Else
                formatPHL.Initialize(MyPoste.FormatInventaire)
            End If
            If fileName Is Nothing Then
                fileName = formatPHL.SelectSaveFile()
            End If
            If Not fileName Is Nothing Then

                ' Boucle sur les lignes du tableau
                Try
                    '-------------------------------
                    ' Création du fichier
                    '-------------------------------

                    Using sw As StreamWriter = New StreamWriter(fileName, False)
                        For myInt = firstRow To lastRow

                            ' A selCol of -1 exports every row; otherwise only rows whose
                            ' selection cell is true are exported. OnlyQttPos drops rows with a
                            ' quantity of 0 or less, and SkipDivers drops rows whose article id is
                            ' 0.
                            If selCol = -1 OrElse CBool(fg(myInt, selCol)) Then
                                If Not OnlyQttPos OrElse CInt(fg(myInt, colQtt)) > 0 Then
                                    If Not SkipDivers OrElse CLng(fg(myInt, colArt)) <> 0 Then
                                        inventLine = formatPHL.FormatLine(CLng(fg(myInt, colArt)), CInt(fg(myInt, colQtt)))
                                        sw.WriteLine(inventLine)
                                    End If
                                End If
                            End If
                        Next
                    End Using

                Catch ex As Exception
                    SyvozaMessage.Show("Erreur d'écriture du fichier. Vérifiez que le fichier n'est pas ouvert dans une autre application.", _
                    ex.Message, "Exportation", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Maps the ribbon's Office 2007 style to a custom grid palette: empty area, highlight, focus,
    ''' and the GrandTotal and Subtotal0 to Subtotal2 styles used by subtotal rows. For other ribbon
    ''' styles the grid's style is left as it is. Only the Fixed text colour is set in every case.
    ''' </summary>
    Public Shared Sub SetGridVisualStyle(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Select Case gVisualStyle
            Case C1.Win.C1Ribbon.VisualStyle.Office2007Black
                fg.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Custom
                fg.Styles.EmptyArea.BackColor = Color.Gray
                fg.Styles.Highlight.BackColor = Color.DimGray
                fg.Styles.Focus.BackColor = Color.DimGray
                fg.Styles.Item("GrandTotal").BackColor = Color.FromArgb(64, 64, 64)
                fg.Styles.Item("GrandTotal").ForeColor = Color.White
                fg.Styles.Item("Subtotal0").BackColor = Color.Gray
                fg.Styles.Item("Subtotal0").ForeColor = Color.White
                fg.Styles.Item("Subtotal1").BackColor = Color.Silver
                fg.Styles.Item("Subtotal2").BackColor = Color.Gainsboro
            Case C1.Win.C1Ribbon.VisualStyle.Office2007Blue
                fg.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Custom
                fg.Styles.EmptyArea.BackColor = Color.FromArgb(122, 150, 223)
                fg.Styles.Highlight.BackColor = Color.CornflowerBlue
                fg.Styles.Focus.BackColor = Color.CornflowerBlue
                fg.Styles.Item("GrandTotal").BackColor = Color.RoyalBlue
                fg.Styles.Item("Subtotal0").BackColor = Color.SkyBlue
                fg.Styles.Item("Subtotal1").BackColor = Color.LightBlue
                fg.Styles.Item("Subtotal2").BackColor = Color.LightCyan
            Case C1.Win.C1Ribbon.VisualStyle.Office2007Silver
                fg.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Custom
                fg.Styles.EmptyArea.BackColor = Color.LightGray
                fg.Styles.Highlight.BackColor = Color.Silver
                fg.Styles.Highlight.ForeColor = Color.Black
                fg.Styles.Focus.BackColor = Color.Silver
                fg.Styles.Item("GrandTotal").BackColor = Color.Gray
                fg.Styles.Item("Subtotal0").BackColor = Color.DarkGray
                fg.Styles.Item("Subtotal1").BackColor = Color.LightGray
                fg.Styles.Item("Subtotal2").BackColor = Color.Gainsboro
        End Select
        fg.Styles.Item("Fixed").ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Applies the C1Command style that matches the current ribbon style, plus a matching tab
    ''' background. Other ribbon styles leave the tab untouched.
    ''' </summary>
    Public Shared Sub SetTabVisualStyle(ByVal tab As C1.Win.C1Command.C1DockingTab)
        Select Case gVisualStyle
            Case C1.Win.C1Ribbon.VisualStyle.Office2007Black
                tab.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Black
                tab.BackColor = Color.DarkGray
            Case C1.Win.C1Ribbon.VisualStyle.Office2007Blue
                tab.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Blue
                tab.BackColor = Color.FromArgb(192, 192, 255)
            Case C1.Win.C1Ribbon.VisualStyle.Office2007Silver
                tab.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Silver
                tab.BackColor = Color.WhiteSmoke
        End Select
    End Sub

    ''' <summary>
    ''' Queues labels for a document by picking the label procedure that fits its type. Purchase
    ''' invoices and both credit-note types share the receipt procedure. Unlisted types throw.
    ''' Returns the number of labels added, taken from the "cnt" output, and optionally reports it.
    ''' </summary>
    Public Shared Function PrintEtiquette(ByVal typeDeBon As TypeBon, ByVal idBon As Integer, ByVal displayMessage As Boolean) As Integer
        Dim strSP As String

        Select Case typeDeBon
            Case TypeBon.BondeCommande, TypeBon.BondeCommandeInterne
                strSP = "PrintBCEtiq"
            Case TypeBon.BondeReception, TypeBon.FactureAchat, TypeBon.AvoirAvecFacture, TypeBon.AvoirSansFacture
                strSP = "PrintBLEtiq"
            Case TypeBon.BondeRetour
                strSP = "PrintRetroEtiq"
            Case Else
                Throw New SyvozaException(String.Format("Type de bon non traité pour les etiquettes: {0} ({1}).", CInt(typeDeBon), typeDeBon))
        End Select

        Dim myCount As Integer = SqlUtils.ExecReturnProc(strSP, "idBon", idBon, "cnt", 0)

        If displayMessage Then
            SyvozaMessage.Show(CStr(myCount) & " étiquettes ont été ajoutées à la liste des étiquettes à imprimer", "Gestion des étiquettes", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return myCount
    End Function

    ''' <summary>
    ''' Sizes the grid to its content, then widens or narrows one column so the visible columns fill
    ''' the grid exactly. For example, visible columns totalling 900 in an 800-wide grid take 100
    ''' off column col.
    ''' </summary>
    Public Shared Sub AdjustGridOnCol(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer)
        fg.AutoSizeCols()
        fg.AutoSizeRows()
        Dim TotalWith As Integer
        For myInt As Integer = 0 To fg.Cols.Count - 1
            If fg.Cols(myInt).Visible Then TotalWith += fg.Cols(myInt).WidthDisplay
        Next
        fg.Cols(col).Width -= (TotalWith - fg.Bounds.Width)
    End Sub

    ''' <summary>
    ''' Adds factor points to the font size of every grid style, keeping each font's name and style,
    ''' then resizes the grid to fit the new text. A negative factor shrinks the text.
    ''' </summary>
    Private Shared Sub ChangeGridFont(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal factor As Integer)
        Dim myStyle As CellStyle
        For Each myStyle In fg.Styles
            myStyle.Font = New Font(myStyle.Font.Name, myStyle.Font.Size + factor, myStyle.Font.Style)
        Next
        fg.AutoSizeCols()
        fg.AutoSizeRows()
    End Sub

    Public Shared Sub WriteCryptedXML(ByVal DS As C1.Data.C1DataSet, ByVal fileName As String)
        ' Writes the XML in plain form first, then encrypts that same file in place.
        DS.WriteXml(fileName)
        slBase.Utils.EncryptFile(fileName)
    End Sub

    Public Shared Sub ReadCryptedXML(ByVal DS As C1.Data.C1DataSet, ByVal fileName As String)
        ' Decrypts in place so ReadXml can parse the file, then encrypts it again so the file is
        ' left encrypted on disk after loading.
        slBase.Utils.DecryptFile(fileName)
        DS.ReadXml(fileName)
        slBase.Utils.EncryptFile(fileName)
    End Sub

End Class
