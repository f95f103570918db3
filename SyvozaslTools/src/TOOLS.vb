Imports System.Text
Imports System.Text.RegularExpressions
Imports C1.Win.C1Input

''' <summary>
''' Diverse petites fonctions de tous les jours (mais utilisées entre projets)
''' </summary>
''' <remarks></remarks>
Public Module defs
    Public gPosteName As String = ""
    Public gPosteMailSender As String = ""
    Public gDialogsBackColor As System.Drawing.Color = System.Drawing.SystemColors.Control
    ''' <summary>Code de la société, repris dans le code barre des vendeurs</summary>
    Public gCompanyCode As String = ""

    Public trReal As New CTrace
    Public trDummy As New CDummyTrace
    ''' <summary>
    ''' The path is fixed from the startup folder when the module is first used.
    ''' </summary>
    Public gTraceFileName As String = Application.StartupPath & "\Trace.Config.xml"

    Public Const MULTILIST_FULLSELECTION As Integer = -1

    Public Enum ConnectionStatus
        NoError
        ClientComputerDisconnected
        ServerComputerDisconnected
        SQLServerDisconnected
        SqlServerIncohrence
        Ok = NoError
        ConnectionOK = NoError
        Connected = NoError
    End Enum

    Public Enum FWVersion
        v35SP1
        v40
        FW35 = v35SP1
    End Enum

End Module

Public NotInheritable Class cTools
    Private Sub New()
    End Sub
#Region "Fonctions de manipulation de chaines"
    Public Shared Function SubstringAfter(ByVal lookIn As String, ByVal value As String) As String
        Dim i As Integer
        ' The last match is used: SubstringAfter("a.b.c", ".") is "c". With no match, the
        ' input comes back unchanged.
        i = lookIn.LastIndexOf(value)
        If i >= 0 Then
            Return lookIn.Substring(i + value.Length)
        Else
            Return lookIn
        End If
    End Function

    Public Shared Function SubstringAfterFirst(ByVal lookIn As String, ByVal value As String) As String
        Dim i As Integer
        ' The first match is used: "a.b.c" gives "b.c". A match at the very end gives "".
        i = lookIn.IndexOf(value)
        If i >= 0 Then
            If i + value.Length = lookIn.Length Then
                Return ""
            Else
                Return lookIn.Substring(i + value.Length)
            End If
        Else
            Return lookIn
        End If
    End Function

    Public Shared Function SubstringBefore(ByVal lookIn As String, ByVal value As String) As String
        Dim i As Integer
        ' The last match is used: "a.b.c" gives "a.b". With no match, the input comes back
        ' unchanged.
        i = lookIn.LastIndexOf(value)
        If i >= 0 Then
            Return lookIn.Substring(0, i)
        Else
            Return lookIn
        End If
    End Function

    Public Shared Function SubstringBeforeFirst(ByVal lookIn As String, ByVal value As String) As String
        Dim i As Integer
        ' The first match is used: "a.b.c" gives "a".
        i = lookIn.IndexOf(value)
        If i >= 0 Then
            Return lookIn.Substring(0, i)
        Else
            Return lookIn
        End If
    End Function

    Public Shared Function PrepareStr(ByVal strValue As String) As String
        Dim tmpStr As String
        tmpStr = strValue.Trim
        If tmpStr.Length = 0 Then
            Return "NULL"
        End If
        ' Single quotes are doubled for an SQL string literal. Example: " l'eau " gives
        ' 'l''eau'. Blank or all-space input gives the unquoted keyword NULL.
        tmpStr = tmpStr.Replace("'", "''")
        Return "'" & tmpStr & "'"
    End Function
#End Region
#Region "Fonctions de manipulation de date"
    Public Shared Function FirstDayOfMonth(ByVal initialDate As DateTime) As DateTime
        ' The date text is read by CDate using the current culture, so this relies on the
        ' culture reading the day first. The time of day is dropped.
        Return CDate("01/" & initialDate.Month & "/" & initialDate.Year)
    End Function

    Public Shared Function LastDayOfMonth(ByVal initialDate As DateTime) As DateTime
        ' DaysInMonth gives 28 to 31, leap years included, and the date text follows the same
        ' day-first rule as FirstDayOfMonth.
        Return CDate(DateTime.DaysInMonth(initialDate.Year, initialDate.Month) & "/" & initialDate.Month & "/" & initialDate.Year)
    End Function

    Public Shared Function FirstDayOfWeekDate(ByVal initialDate As DateTime) As DateTime
        Dim dayNumber As Integer
        ' With Monday as the first day, Weekday returns 1 for Monday up to 7 for Sunday.
        ' Subtracting it lands on the Sunday before that week: a Wednesday (3) gives the
        ' previous Sunday, and a Monday (1) gives the day before. The time of day is kept.
        dayNumber = Weekday(initialDate, FirstDayOfWeek.Monday)
        Return initialDate.AddDays(-dayNumber)
    End Function

    Public Shared Function LastDayOfWeekDate(ByVal initialDate As DateTime) As DateTime
        ' Seven days after that Sunday is the Sunday that ends the Monday-based week. For a
        ' Wednesday, this is the coming Sunday.
        Return FirstDayOfWeekDate(initialDate).AddDays(7)
    End Function
#End Region

#Region "Get Input pour une chaine"
    Public Shared Function GetInput(ByVal title As String, ByVal maxSize As Integer, ByVal defaultValue As String) As String
        Using frm As New frmEnterName
            frm.MaxSize = maxSize
            ' Cancel returns Nothing and OK returns the trimmed text, so callers can tell a
            ' cancel from an empty entry.
            If frm.ShowDialog(title, "", defaultValue) = DialogResult.OK Then
                Return frm.Result.Trim
            Else
                Return Nothing
            End If
        End Using
    End Function

    Public Shared Function GetInput(ByVal title As String, ByVal maxSize As Integer) As String
        Return GetInput(title, maxSize, "")
    End Function

    Public Shared Function GetMultilineInput(ByVal title As String, ByVal defaultValue As String) As String
        Using frm As New frmEnterMultiline
            If frm.ShowDialog(title, "", defaultValue) = DialogResult.OK Then
                Return frm.Result.Trim
            Else
                Return Nothing
            End If
        End Using
    End Function

    Public Shared Function GetMultilineInput(ByVal title As String) As String
        Return GetMultilineInput(title, "")
    End Function

#End Region

#Region "Fonctions d'aide RegEx"
    Public Shared Function IsEmail(ByVal inputEmail As String) As Boolean
        ' The local part allows letters, digits, "_", "-" and ".". The domain is either dotted
        ' labels or a bracketed numeric form, ending in 2 to 4 letters or 1 to 3 digits.
        ' Nothing as input throws.
        Dim strPattern As String = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\." & _
         "[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4" & _
         "}|[0-9]{1,3})(\]?)$"
        Dim matcher As New Regex(strPattern)
        If matcher.IsMatch(inputEmail) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function IsTel(ByVal inputTel As String) As Boolean
        ' Only digits, "_", "-" and "." are accepted, at least one of them. Spaces, "+" and
        ' parentheses fail.
        Dim strPattern As String = "^([0-9_\-\.]+)$"
        Dim matcher As New Regex(strPattern)
        If matcher.IsMatch(inputTel) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function IsInteger(ByVal inputNumber As String) As Boolean
        ' The "*" lets the empty string pass as an integer. Signs and separators fail.
        Dim strPattern As String = "^[0-9]*$"
        Dim matcher As New Regex(strPattern)
        If matcher.IsMatch(inputNumber) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region
#Region "Autres fonctions de saisie"
    ''' <summary>
    ''' Détermine si un char peut être considéré comme numérique dans le cadre d'une cellule
    ''' de grille ; c'est à dire qu'il est accepté comme un digit ou comme point et virgule
    ''' </summary>
    ''' <param name="inputChar">Char à tester</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsGridCharNumeric(ByVal inputChar As Char) As Boolean
        If Not Char.IsNumber(inputChar) AndAlso inputChar <> "." AndAlso inputChar <> "," Then
            ' Control characters such as Backspace are accepted, so editing keys still pass
            ' through a key filter.
            If Not Char.IsControl(inputChar) Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Vérifie si la fenêtre/Controle en argument est en cours d'exécution (vrai)
    ''' ou de création (ie non disponible)  (faux)
    ''' </summary>
    ''' <param name="frm">Fenêtre à  vérifier</param>
    ''' <returns></returns>
    ''' <remarks>Sert principalement à détecter son absence en mode concepteur</remarks>
    Public Shared Function IsRuntimeMode(ByVal frm As Control) As Boolean
        ' A control with no Site, which is the usual case at run time, counts as running.
        Return Not (frm.Site IsNot Nothing AndAlso frm.Site.DesignMode)
    End Function
#End Region
#Region "Fonctions de lancement de l'application par défaut"
    Public Shared Sub OpenSyvozaWebpage(ByVal page As String)
        Dim psi As New ProcessStartInfo
        psi.UseShellExecute = True
        ' page is appended as is, and the default base URL has no trailing "/", so page should
        ' begin with "/".
        psi.FileName = SyvozaInfoURL() & page
        Process.Start(psi)
    End Sub

    Public Shared Sub SendEmail(ByVal adress As String)
        Dim psi As New ProcessStartInfo
        psi.UseShellExecute = True
        psi.FileName = "mailto:" & adress
        Process.Start(psi)
    End Sub

    Public Shared Function SyvozaInfoURL() As String
        Dim tmp As String = Environment.GetEnvironmentVariable("SOLSYSINFOURL")
        ' The SOLSYSINFOURL environment variable, when defined, replaces the default base URL
        ' for every link built here.
        If tmp Is Nothing Then
            Return "http://www.tools-editor.example"
        Else
            Return tmp
        End If
    End Function

    Public Shared Function Detail2DownloadURL(ByVal version As String) As String
        Dim tmp As String = Environment.GetEnvironmentVariable("DETAIL2DOWNLOADURL")
        If tmp Is Nothing Then
            ' SubstringBefore cuts at the last dot. "2.1" gives ".../detail2/download/v2/",
            ' but "2.1.3" gives "v2.1". A version with no dot is used whole.
            Return String.Format("{0}/detail2/download/v{1}/", SyvozaInfoURL(), cTools.SubstringBefore(version, "."))
        Else
            If Not tmp.EndsWith("/") Then ' Terminer autant que nécessaire par "/"
                tmp &= "/"
            End If
            Return String.Format("{0}v{1}/", tmp, cTools.SubstringBefore(version, "."))
        End If
    End Function

    Public Shared Function TeamViewerDownloadURL() As String
        Return String.Format("{0}/transfer/TeamViewer/", SyvozaInfoURL())
    End Function
#End Region

#Region "Tests sur les ressources exploitées par les applications"
    Public Shared Function CheckNetworkConnection(ByVal server As String) As ConnectionStatus
        ' Only NoError or ClientComputerDisconnected can come back from this check.
        If Not My.Computer.Network.IsAvailable Then
            Return ConnectionStatus.ClientComputerDisconnected
        End If
        Return ConnectionStatus.NoError
    End Function

    Public Shared Function GetConnexionErrorStr(ByVal errorType As ConnectionStatus) As String
        Select Case errorType
            Case ConnectionStatus.ClientComputerDisconnected
                Return My.Resources.ErrorVotreOrdinateurSembleNePasEtreConnecteAInternetVerifiez
            Case ConnectionStatus.ServerComputerDisconnected
                Return My.Resources.ErrorLOrdinateurServeurSembleNePasEtreActifContactezVotre
            Case ConnectionStatus.SQLServerDisconnected, ConnectionStatus.SqlServerIncohrence
                Return My.Resources.ErrorLaBaseDeDonneesEstInnaccessibleContactezVotreAdministrateur
            Case Else
                Return My.Resources.TxtAucuneErreur
        End Select
    End Function
#End Region

#Region "Accès au contenu d'un objet"
    ''' <summary>
    '''  Renvoie l'indice d'un champ dans une ListBox dont le texte et celui en argument
    '''  Renvoie -1 si non trouvé. La comparaison ne distingue pas les majuscule des minuscules
    ''' </summary>
    ''' <param name="lst">ListBox dans laquelle effectuer la recherche</param>
    ''' <param name="searchStr">Chaine à rechercher</param>
    ''' <returns></returns>
    Public Shared Function FindStringInListBox(ByVal lst As ListBox, ByVal searchStr As String) As Integer
        Dim index As Integer
        For index = 0 To lst.Items.Count - 1
            ' Comparison uses the displayed item text, which honours DisplayMember, lowercased
            ' in the current culture. A Nothing search string throws.
            If lst.GetItemText(lst.Items(index)).ToLower = searchStr.ToLower Then
                Return index
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Vérifie si la chaine item est contenue sous la forme d'une clé dans une hashtable (avec ou sans majuscules).
    ''' </summary>
    ''' <param name="hash">Hastable dans laquelle rechercher</param>
    ''' <param name="searchstr">Chaine à rechercher</param>
    ''' <returns></returns>
    Public Shared Function FindStringInHashTableKeys(ByVal hash As Hashtable, ByVal searchstr As String) As Boolean
        Dim str As String
        If hash.Keys.Count = 0 Then
            Return False
        End If

        ' Each key is read as a String in a linear, case-insensitive scan.
        For Each str In hash.Keys
            If str.ToLower() = searchstr.ToLower Then Return True
        Next
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Permet de convertir une image en icone (renvoie alors un icone contenant
    ''' la seule image). Utile pour avoir une ressource image unique par projet et
    ''' la rendre disponible (en .png 32bits par exemple) en tant que <see cref="Icon">Icône</see>.
    ''' </summary>
    ''' <param name="img">Image contenant les pixels à convertir</param>
    ''' <returns>Icône contenant la seule image</returns>
    ''' <remarks>Retourne alors un icone à un seul format (32bits ici), ce qui doit agrandir
    ''' sa hauteur. Par exemple, un fichier .ico de 32x32 pixels contient 3 formats (16x16,
    ''' 24 bits, 32x32 24 bits et 32x32 32 bits, ce qui donne une taille d'environ 15k. Une
    ''' image de 32x32, 32bits (en .png par exemple) fera moins de un kilooctet.
    ''' </remarks>
    Public Shared Function GetIcon(ByVal img As Drawing.Bitmap) As Icon
        ' The handle comes from GetHicon, and Icon.FromHandle does not take ownership of it,
        ' so the returned Icon is an owning copy and the original handle is destroyed here.
        Dim hIcon As IntPtr = img.GetHicon
        Try
            Using tmp As Icon = Drawing.Icon.FromHandle(hIcon)
                Return CType(tmp.Clone, Icon)
            End Using
        Finally
            ' Under Mono the handle is not a user32 one, and there is no user32 to release it.
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        End Try
    End Function

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Public Shared Function HasFrameworkInstalled(ByVal requestedVersion As FWVersion) As Boolean
        Select Case requestedVersion
            Case FWVersion.v35SP1
                ' A missing key or value reads as 0, so the result is then False.
                Return CInt(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\NET Framework Setup\NDP\v3.5", "SP", 0)) > 0
            Case Else
                ' Every other enum value, v40 included, throws.
                Throw New Exception("Test non implémenté")
        End Select
    End Function

    Public Shared Function GetProgramFilesDir() As String
        ' The variable ProgramFiles(x86) is only defined on 64-bit Windows. The path returned
        ' always ends with a backslash.
        If (Environment.GetEnvironmentVariable("ProgramFiles(x86)") Is Nothing) Then ' 32bits
            Return Environment.GetEnvironmentVariable("ProgramFiles") & "\"
        Else ' 64bits
            Return Environment.GetEnvironmentVariable("ProgramFiles(x86)") & "\"
        End If
    End Function


    ''' <summary>
    ''' Permet de récupérer des informations sur les différentes couches exceptionnelles
    ''' remontées par le système.
    ''' </summary>
    ''' <param name="e">Exception à analyser</param>
    ''' <param name="opt">Options sur les informations à afficher</param>
    ''' <returns>Cette fonction retourne une chaine de caractères contenant 
    ''' des informations sur la sous-routine ayant levé l'exception ainsi que 
    ''' sur les routines l'ayant appellée.</returns>
    ''' <remarks>Les parties des routines du framework ou des dll de la solution
    ''' y sont filtrée. Cette fonction permet principalement d'avoir une analyse sur
    ''' la source d'un problème dans le cadre de rapports d'erreur.</remarks>
    Public Shared Function GetExceptionInfo(ByVal e As System.Exception, ByVal opt As Integer) As String
        Dim stackFrames As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(e, True)
        Dim result As StringBuilder
        Dim i As Integer
        result = New StringBuilder
        Dim hadOnlySyvozaLines As Boolean = False
        result.AppendLine(e.Message)
        result.AppendLine()
        For i = 0 To stackFrames.FrameCount - 1
            Dim builder As StringBuilder
            Dim frame As StackFrame
            builder = New StringBuilder
            frame = stackFrames.GetFrame(i)
            Dim method As System.Reflection.MemberInfo = frame.GetMethod
            If method Is Nothing Then ' Non inclus, on boucle sur la ligne suivante
                Continue For
            End If
            ' The trailing "." means IndexOf always finds a dot, so the Substring below cannot
            ' fail. A type with no namespace yields an empty root name.
            Dim fullName As String = method.DeclaringType.Namespace & "."
            Dim syvozaName As String = fullName.Substring(0, fullName.IndexOf("."c))
            ' Frames are kept in three cases: ExcSystem is set, the frame's root namespace is
            ' "Syvoza", or no Syvoza frame has been written yet. Without ExcSystem, the
            ' framework frames where the exception was raised are therefore kept up to the
            ' first Syvoza frame, and only Syvoza frames are kept after it.
            If (opt And ExceptionOptions.ExcSystem) <> 0 Or syvozaName = "Syvoza" Or Not hadOnlySyvozaLines Then
                ' The flag is only raised when ExcSystem is off. With ExcSystem on, every
                ' frame is written anyway.
                If (opt And ExceptionOptions.ExcSystem) = 0 And syvozaName = "Syvoza" Then
                    hadOnlySyvozaLines = True
                End If
                builder.Append(fullName)
                builder.Append(method.DeclaringType.Name & ".")
                builder.Append(method.Name)
                Dim pii As System.Reflection.ParameterInfo() = frame.GetMethod.GetParameters
                Dim pi As System.Reflection.ParameterInfo
                Dim paramBuilder As StringBuilder
                paramBuilder = New StringBuilder
                paramBuilder.Append("(")
                For Each pi In pii
                    ' The length is 1 only while the builder holds just "(". This keeps the
                    ' comma away from the first parameter, so the output reads "(a As String,
                    ' b As Int32)".
                    If paramBuilder.Length <> 1 Then
                        paramBuilder.Append(", ")
                    End If
                    paramBuilder.Append(pi.Name & " As " & pi.ParameterType.Name)
                Next
                paramBuilder.Append(")"c)
                builder.Append(paramBuilder.ToString)
                ' The "(" opened here is closed by the matching test further down, and the
                ' offsets are written between them. Both tests must stay the same. In Visual
                ' Basic a Nothing file name equals "", so frames without symbol files get no
                ' location part.
                If frame.GetFileName <> "" Then
                    builder.AppendLine()
                    builder.Append(vbTab & "(" & frame.GetFileName.Substring(frame.GetFileName.LastIndexOf(CChar("\")) + 1) & _
                        ", Line " & frame.GetFileLineNumber & ", Col " & frame.GetFileColumnNumber)
                End If
                ' Nonzero And results count as True, so this is true whenever the ExcOffset
                ' bit is present in opt.
                If (opt And ExceptionOptions.ExcOffset) Then
                    If frame.GetILOffset() <> StackFrame.OFFSET_UNKNOWN Then
                        builder.Append(", IL offset " & frame.GetILOffset().ToString())
                    End If
                    builder.Append(", native offset " & frame.GetNativeOffset())
                End If
                If frame.GetFileName <> "" Then
                    builder.Append(")")
                End If
                result.AppendLine(builder.ToString)
            End If
        Next
        Return result.ToString
    End Function

    ''' <summary>
    ''' Retourne la pile d'exécution avec toutes les options
    ''' </summary>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetExceptionInfo(ByVal e As System.Exception) As String
        Return GetExceptionInfo(e, ExceptionOptions.ExcAll)
    End Function

    Public Shared Function ExceptionContains(ByVal ex As System.Exception, ByVal str As String) As Boolean
        Dim e As System.Exception = ex
        While Not e Is Nothing
            ' Messages and full type names, namespace included, are both searched along the
            ' whole inner chain, case-sensitively.
            If e.Message.Contains(str) Then Return True
            If e.GetType.ToString.Contains(str) Then Return True
            e = e.InnerException
        End While
        Return False
    End Function

    Public Shared Function GetFullExceptionText(ByVal ex As System.Exception) As String
        Dim result As New StringBuilder
        Dim e As Exception
        e = ex
        While Not e Is Nothing
            ' One block is written per exception, outermost first, each with the full stack
            ' and offsets.
            result.Append(String.Format("--- Exception: {1} ---{0}{2}{0}", ControlChars.NewLine, e.GetType.Name, GetExceptionInfo(e)))
            e = e.InnerException
        End While
        Return result.ToString
    End Function

    Public Shared Function GetSaveFileName(ByVal filter As String, ByVal title As String) As String
        Using dlg As New SaveFileDialog
            ' The dialog starts in the application folder. Cancel returns Nothing.
            dlg.InitialDirectory = Application.StartupPath
            dlg.Filter = filter
            dlg.Title = title
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return dlg.FileName
            End If
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' The dialog starts in initialDir (the application folder when empty) with fileName proposed.
    ''' </summary>
    Public Shared Function GetSaveFileName(ByVal filter As String, ByVal title As String, ByVal initialDir As String, ByVal fileName As String) As String
        Using dlg As New SaveFileDialog
            dlg.InitialDirectory = If(String.IsNullOrEmpty(initialDir), Application.StartupPath, initialDir)
            dlg.Filter = filter
            dlg.Title = title
            dlg.FileName = fileName
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return dlg.FileName
            End If
        End Using
        Return Nothing
    End Function

    Public Shared Function GetSaveFileName(ByVal title As String) As String
        Return GetSaveFileName("Tous les fichiers|*.*", title)
    End Function

#Region "Saisie de nombre"
    Public Shared Function EnterInteger(ByVal title As String, ByRef result As Integer, ByVal min As Integer, ByVal max As Integer) As Boolean
        Using frm As New frmEnterNumber
            ' The current value is shown as the starting value. On Cancel, result is left
            ' untouched and False is returned.
            frm.Result = result
            If frm.ShowDialog(title, FormatTypeEnum.Integer, min, max) = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            result = CInt(frm.Result)
            Return True
        End Using
    End Function

    Public Shared Function EnterInteger(ByVal title As String, ByRef result As Integer) As Boolean
        Using frm As New frmEnterNumber
            frm.Result = result
            If frm.ShowDialog(title, FormatTypeEnum.Integer, Nothing, Nothing) = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            result = CInt(frm.Result)
            Return True
        End Using
    End Function

    Public Shared Function EnterDecimalNumber(ByVal title As String, ByRef result As Double) As Boolean
        Using frm As New frmEnterNumber
            frm.Result = result
            If frm.ShowDialog(title, FormatTypeEnum.GeneralNumber, Nothing, Nothing) = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            result = CDbl(frm.Result)
            Return True
        End Using
    End Function

    Public Shared Function EnterDecimalNumber(ByVal title As String, ByRef result As Double, ByVal min As Double, ByVal max As Double) As Boolean
        Using frm As New frmEnterNumber
            frm.Result = result
            If frm.ShowDialog(title, FormatTypeEnum.GeneralNumber, min, max) = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            result = CDbl(frm.Result)
            Return True
        End Using
    End Function

    Public Shared Function EnterPercent(ByVal title As String, ByRef result As Double) As Boolean
        Using frm As New frmEnterNumber
            frm.Result = result
            ' The range 0 to 1 means 1 stands for 100 %. The result is rounded to 4 decimals,
            ' so 0.123456 becomes 0.1235. Math.Round sends midpoints to the even digit.
            If frm.ShowDialog(title, FormatTypeEnum.Percent, 0, 1) = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            result = Math.Round(CDbl(frm.Result), 4)
            Return True
        End Using
    End Function

    Public Shared Function EnterCurrency(ByVal title As String, ByRef result As Double) As Boolean
        Using frm As New frmEnterNumber
            frm.Result = result
            If frm.ShowDialog(title, FormatTypeEnum.Currency) = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            ' The result is rounded to 2 decimals, with midpoints going to the even digit.
            result = Math.Round(CDbl(frm.Result), 2)
            Return True
        End Using
    End Function
#End Region

#Region "Recherche, saisie de date, IP, journal"
    ''' <summary>Forme d'une recherche LIKE: la valeur commence par le texte, ou le contient.</summary>
    Public Enum SearchMode
        smBegins
        smContains
        LIKE_ANY = smContains
        containing = smContains
        ' The names that 006 gives these modes
        Contains = smContains
        BeginContains = smContains
        LeadingWildcard = smContains
        smAll = smContains
    End Enum

    ''' <summary>
    ''' Filtre de DataView "champ LIKE 'texte*'" (ou '*texte*'): les quotes du texte saisi sont doublées et
    ''' les caractères spéciaux du LIKE ([, ], *, %) mis entre crochets.
    ''' </summary>
    Public Shared Function PrepareDataviewLikeSearch(ByVal field As String, ByVal mode As SearchMode, ByVal value As String) As String
        Dim v As String = Regex.Replace(value, "[\[\]\*%]", "[$0]").Replace("'", "''")
        Return String.Format("{0} LIKE '{1}{2}*'", field, If(mode = SearchMode.smContains, "*", ""), v)
    End Function

    ''' <summary>
    ''' Filtre SQL "champ LIKE 'texte%'" (ou '%texte%'): les quotes du texte saisi sont doublées et
    ''' les caractères spéciaux du LIKE ([, %, _) mis entre crochets.
    ''' </summary>
    Public Shared Function PrepareSQLLikeSearch(ByVal field As String, ByVal mode As SearchMode, ByVal value As String) As String
        Dim v As String = Regex.Replace(value, "[\[%_]", "[$0]").Replace("'", "''")
        Return String.Format("{0} LIKE '{1}{2}%'", field, If(mode = SearchMode.smContains, "%", ""), v)
    End Function

    ''' <summary>Saisie d'une date (frmEnterDate): Faux si l'utilisateur annule, result inchangé.</summary>
    Public Shared Function EnterDate(ByVal title As String, ByRef result As Date) As Boolean
        Using frm As New frmEnterDate
            frm.Text = title
            If frm.ShowDialog(result) <> Windows.Forms.DialogResult.OK Then Return False
            result = frm.Result
            Return True
        End Using
    End Function

    ''' <summary>Adresse IPv4 écrite en quatre nombres de 0 à 255 séparés par des points.</summary>
    Public Shared Function ISValidIP(ByVal ip As String) As Boolean
        Dim addr As System.Net.IPAddress = Nothing
        Return ip IsNot Nothing AndAlso ip.Split("."c).Length = 4 AndAlso System.Net.IPAddress.TryParse(ip, addr)
    End Function

    ''' <summary>Ajoute le message et l'exception, datés, au fichier journal fileName du dossier du programme.</summary>
    Public Shared Sub LogSyvozaException(ByVal message As String, ByVal ex As Exception, ByVal fileName As String)
        Try
            IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, fileName), String.Format("{0:G} {1}{2}{3}{2}", Now, message, Environment.NewLine, GetExceptionInfo(ex)))
        Catch
            ' Le journal ne doit pas masquer l'erreur que l'appelant traite.
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Retourne la clé EAN 13 complète à partir des 12 premiers caractères de la clé EAN.
    ''' La clé EAN est évaluée et le résultat est concaténé.
    ''' </summary>
    ''' <param name="id">Identifiant numérique définissant la première partie de l'EAN dont le résultat sera concaténé (sur 12 positions)</param>
    ''' <param name="prefix">Première parties de l'EAN fournie par l'utilisateur ou le programme appelant</param>
    ''' <returns>Retourne l'EAN objet de l'appel de fonction.</returns>
    ''' <remarks>Le résultat est concaténé par rapport à Id, la partie hors concaténation est initialisée à zéro.</remarks>
    Public Shared Function BuildEAN(ByVal id As Long, ByVal prefix As String) As String
        Dim result As String
        ' The id is left-padded with zeros so that prefix and id together make 12 digits.
        ' Example: prefix "200" and id 45 give "200000000045". A prefix longer than 12
        ' characters makes PadLeft throw. An id with too many digits is not cut, and the check
        ' digit then covers only the first 12 characters.
        result = prefix & id.ToString.PadLeft(12 - prefix.Length, "0"c)
        Return result & CStr(ComputeEANCheck(result))
    End Function

    ''' <summary>
    ''' Only the first 12 characters are read. A shorter string throws, and a non-digit counts
    ''' as 0 through Val.
    ''' </summary>
    Public Shared Function ComputeEANCheck(ByVal EAN As String) As Integer
        Dim CheckSum As Integer
        Dim T1 As Integer
        Dim T2 As Integer
        T1 = 0
        CheckSum = T1
        ' Characters at odd indexes (the 2nd, 4th, … 12th) are weighted 3, and those at even
        ' indexes are weighted 1. For "200000000045": odd sum 5, even sum 6, total 3*5+6=21,
        ' check digit 10-1=9, which gives "2000000000459".
        For T2 = 1 To 11 Step 2
            T1 = T1 + Val(EAN.Chars(T2))
        Next
        For T2 = 0 To 11 Step 2
            CheckSum = CheckSum + Val(EAN.Chars(T2))
        Next
        CheckSum = 3 * T1 + CheckSum
        If (CheckSum Mod 10) = 0 Then
            CheckSum = 0
        Else
            CheckSum = 10 - (CheckSum Mod 10)
        End If
        Return CheckSum
    End Function

    Public Shared Function CheckEAN(ByVal EAN As String) As Boolean
        ' A 13-character code is required. The 13th character is compared with the digit
        ' recomputed from the first 12.
        If EAN.Length <> 13 Then
            Return False
        End If
        Return ComputeEANCheck(EAN.Substring(0, 12)) = Val(EAN.Chars(12))
    End Function

    ''' <summary>
    ''' Internment privée par défaut, tout comme les options ExcOffset et ExcSystem, seules
    '''  les informations sur Syvoza seront accessibles.
    ''' </summary>
    ''' <remarks></remarks>
    <Flags()> _
    Friend Enum ExceptionOptions
        ''' <summary>
        ''' This is a flags enum. ExcSyvoza (0) sets no bit, and ExcAll is ExcOffset Or
        ''' ExcSystem.
        ''' </summary>
        ExcSyvoza = 0 ' Aucun Offset ni trace du système
        ExcOffset = 2 ' Inclut les Offsets
        ExcSystem = 4 ' Inclut les appels systèmes
        ExcAll = 6 ' Combinaison de ExcOffset et ExcSystem
    End Enum

    Public Class GlobalExceptionHandler
        Private tr As CBaseTrace = defs.trReal

        ' Ici erreur bloquante
        Public Sub OnThreadException(ByVal thrdExcInfo As Threading.ThreadExceptionEventArgs)
            If tr IsNot Nothing Then
                Try
                    Dim e As Exception = thrdExcInfo.Exception
                    Dim entries As String = Nothing
                    Dim msg As String
                    ' Each exception in the inner chain is traced as its own block, outermost
                    ' first, and always with all options.
                    While Not e Is Nothing
                        entries = GetExceptionInfo(e, ExceptionOptions.ExcAll)
                        msg = "---------- EXCEPTION -----------" & ControlChars.NewLine & _
                            entries & ControlChars.NewLine & _
                            "----------------------------------"
                        tr.TraceMsg(msg, TraceLevel.Error)
                        e = e.InnerException
                    End While
                Catch ex As Exception
                    ' Trace pas encore initialisé
                End Try
            End If

            ' Only the exception itself and its direct inner exception are checked for
            ' SqlException. A SqlException nested deeper gets the mail dialog.
            If thrdExcInfo.Exception.GetType Is GetType(Data.SqlClient.SqlException) OrElse _
                (thrdExcInfo.Exception.InnerException IsNot Nothing AndAlso _
                thrdExcInfo.Exception.InnerException.GetType Is GetType(Data.SqlClient.SqlException)) Then
                Using dlg As New ExceptionSQL
                    ' Abort from the dialog ends the application. Any other result lets it
                    ' carry on after the unhandled exception.
                    If dlg.ShowDialog(thrdExcInfo.Exception) = DialogResult.Abort Then
                        Application.Exit()
                    End If
                End Using
            Else
                Using dlg As New ExceptionMail
                    If dlg.ShowDialog(thrdExcInfo.Exception) = DialogResult.Abort Then
                        Application.Exit()
                    End If
                End Using
            End If
        End Sub

#Region "Gestion des hints via configuration"
#Region "Ouverture du fichier de référence Hint"
        Private mxmlHints As Xml.XmlDocument
        Private noHints As Boolean

        Private ReadOnly Property xmlHints() As Xml.XmlDocument
            Get
                ' Once a lookup finds no file, noHints stays set, so the disk is probed only
                ' once per handler instance.
                If noHints Then Return Nothing ' déjà essayé, abandonné sans fichier
                If mxmlHints Is Nothing Then
                    OpenXMLHintFile()
                    If mxmlHints Is Nothing Then noHints = True ' échec à charger le fichier, inutile de réessayer
                End If
                Return mxmlHints
            End Get
        End Property

        Private Sub OpenXMLHintFile()
            ' Récupération du fichier de hint par défaut : <exename>_Hints.xml dans le
            '   répertoire de l'exécutable, sinon dans son répertoire parent
            Dim fullPath As String
            Dim exeName As String
            Dim xmlHint As String

            fullPath = IO.Path.GetDirectoryName(Application.ExecutablePath)
            exeName = IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            xmlHint = IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            xmlHint = IO.Path.Combine(fullPath, exeName) & "_Hints.xml"

            ' The hints file is looked for as <exe name>_Hints.xml, first in the executable's
            ' directory and then in its parent directory.
            If Not IO.File.Exists(xmlHint) Then
                fullPath = IO.Path.GetDirectoryName(fullPath)
                xmlHint = IO.Path.Combine(fullPath, exeName) & "_Hints.xml"
            End If
            If Not IO.File.Exists(xmlHint) Then
                Exit Sub
            End If
            mxmlHints = New Xml.XmlDocument
            ' With no resolver, external resources such as DTDs named in the hints file are
            ' not fetched.
            mxmlHints.XmlResolver = Nothing
            mxmlHints.Load(xmlHint)
        End Sub
#End Region
#End Region
    End Class


    <Serializable()> _
    Public Class SyvozaException
        Inherits System.Exception
        Dim msg As String = ""
        Public Overrides ReadOnly Property Message() As String
            Get
                ' Message is always the base text followed by a newline and then the parameter
                ' lines, one "<tab>name=value" per AddParam call.
                Return MyBase.Message & ControlChars.NewLine & msg
            End Get
        End Property
        ' Passage d'un exception existant
        Public Sub New()
        End Sub
        ' Passage d'un exception existant Avec son texte
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        ' Passage d'un exception existant, avec son texte et une erreur parent
        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
        ' Permet le passage par remoting (WCF inclus)
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
            ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' The "msg" key must match the one written in GetObjectData, or the parameters are
            ' lost when the exception is carried across a serialization boundary.
            msg = info.GetString("msg")
        End Sub
        <Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.Demand, SerializationFormatter:=True)> _
        Public Overrides Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            info.AddValue("msg", msg)
            MyBase.GetObjectData(info, context)
        End Sub
        Public Sub AddParam(ByVal param As String, ByVal value As String)
            msg &= vbTab & param & "=" & value & ControlChars.NewLine
        End Sub
        Public Sub AddParam(ByVal param As String, ByVal value As Integer)
            msg &= vbTab & param & "=" & value & ControlChars.NewLine
        End Sub
        Public Sub AddParam(ByVal param As String, ByVal value As Long)
            msg &= vbTab & param & "=" & value & ControlChars.NewLine
        End Sub
    End Class
End Class

Public Class cXMLConfig
    ''' <summary>
    ''' Lit la sérialisation XML du fichier de configuration
    ''' </summary>
    ''' <param name="configFile">Fichier à ouvrir</param>
    ''' <param name="cfg">Config dans laquelle seront chargés les paramètres de l'export</param>
    ''' <returns>Retourne les paramètres de l'exports</returns>
    ''' <remarks>Permet de stocker une configuration sous une forme propre (facile, testable,
    ''' extensible et globalement maintenable) et réutilisable.</remarks>
    Public Shared Function LoadConfig(ByVal configFile As String, _
        ByVal cfg As Object) As Object
        If My.Computer.FileSystem.FileExists(configFile) Then
            ' The runtime type of cfg drives the serializer, so cfg must not be Nothing even
            ' when the file exists.
            Dim ser As New Xml.Serialization.XmlSerializer(cfg.GetType)
            ' FileMode.Open without an access argument opens for reading and writing, so the
            ' file must be writable.
            Using fs As New System.IO.FileStream(configFile, System.IO.FileMode.Open)
                ' A new instance replaces cfg, so callers must use the return value rather
                ' than the object they passed in.
                cfg = ser.Deserialize(fs)
            End Using
        Else
            ' On ecrit automatiquement un fichier par défaut vide.
            SaveConfig(configFile, cfg)
        End If
        Return cfg
    End Function

    ''' <summary>
    ''' Sérialise les paramètres de l'export en XML au sein du fichier de configuration
    ''' </summary>
    ''' <param name="configFile">Fichier dans lequel sérialiser la configuration de l'interface_Library</param>
    ''' <param name="cfg">Interface contenant les paramètres de l'interface_Library</param>
    ''' <remarks>Permet de stocker une configuration sous une forme propre (facile, testable,
    ''' extensible et globalement maintenable) et réutilisable.</remarks>
    Public Shared Sub SaveConfig(ByVal configFile As String, _
        ByVal cfg As Object)
        Dim ser As New Xml.Serialization.XmlSerializer(cfg.GetType)
        ' FileMode.Create replaces any existing file in full.
        Using fs As New System.IO.FileStream(configFile, System.IO.FileMode.Create)
            ser.Serialize(fs, cfg)
            fs.Close()
        End Using

    End Sub
End Class
