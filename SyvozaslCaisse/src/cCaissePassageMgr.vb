' Imports visitor-count ("passage") files for a store's daily register into the Passages table, in
' one of three formats. Settings are loaded from configuration into a single structure when the
' object is built; the properties edit that structure in memory, and SaveOptions writes it back. A
' public RecordFile overload finds the file and the register's date, either from the configured
' directory, from a file picked by the user, or by FTP download for Tandem. It then resolves the
' register id and calls the private RecordFile, which opens a delimited parser and hands it to the
' reader for the current format. Each reader queues rows, deletes the old rows for that register,
' then submits the new ones.
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports Syvoza.slConfigMgr
Imports Syvoza.slCaisse.ECaisse
Imports Microsoft.VisualBasic.FileIO
Imports System.IO

''' <summary>
''' Holds no unmanaged resources; the IDisposable pattern only records that Dispose was called.
''' </summary>
Public Class cCaissePassageMgr
    Implements IDisposable

    Private tr As CBaseTrace
    ''' <summary>
    ''' The settings behind every property below; edits stay in memory until SaveOptions is called.
    ''' </summary>
    Private passageOptions As csPassageOpt

    Public Sub New()
        tr = CBaseTrace.GetTracePtr
        LoadOptions()
    End Sub

    Private Sub LoadOptions()
        tr.TraceFunctionEntry(False)
        ' Runs once from the constructor, so a change made to the stored settings elsewhere is not
        ' seen by an existing instance.
        passageOptions = ConfigurationManager.Read("PassageOpt")
        tr.TraceFunctionExit()
    End Sub

    Public Sub SaveOptions()
        ConfigurationManager.Write("PassageOpt", passageOptions)
    End Sub

    Public Enum passageFileType
        ShopLine
        Tyco
        Tandem
    End Enum
    ''' <summary>
    ''' Display list for a format picker; each item pairs a label with the enum value that
    ''' PassageFileFormat expects.
    ''' </summary>
    Public Shared ListFormatsFichiersPassage() As ListItem = {New ListItem("Shopline", passageFileType.ShopLine), New ListItem("Tyco", passageFileType.Tyco), New ListItem("Tandem", passageFileType.Tandem)}

    ''' <summary>
    ''' The shape persisted under the "PassageOpt" key; passageFileFormat is kept as an Integer and
    ''' converted to passageFileType by the property.
    ''' </summary>
    Public Structure csPassageOpt
        Dim usePassage As Boolean
        Dim passageDir As String
        Dim passageFileFormat As Integer
        Dim FTPAddress As String
        Dim FTPPort As Integer
        Dim FTPDirectory As String
        Dim FTPUser As String
        Dim FTPPassword As String
    End Structure
    Public Property UsePassage() As Boolean
        Get
            Return passageOptions.usePassage
        End Get
        Set(ByVal value As Boolean)
            passageOptions.usePassage = value
        End Set
    End Property

    Public Property PassageDirectory() As String
        Get
            ' Falls back to the root of drive C when no directory has been configured, so the file
            ' dialog and BuildFileName always get a path.
            Return If(passageOptions.passageDir Is Nothing, "c:\", passageOptions.passageDir)
        End Get
        Set(ByVal value As String)
            passageOptions.passageDir = value
        End Set
    End Property

    Public Property PassageFileFormat() As passageFileType
        Get
            Return passageOptions.passageFileFormat
        End Get
        Set(ByVal value As passageFileType)
            passageOptions.passageFileFormat = value
        End Set
    End Property

    Public Property PassageFTPAddress() As String
        Get
            Return passageOptions.FTPAddress
        End Get
        Set(ByVal value As String)
            passageOptions.FTPAddress = value
        End Set
    End Property
    Public Property PassageFTPPort() As Integer
        Get
            Return passageOptions.FTPPort
        End Get
        Set(ByVal value As Integer)
            passageOptions.FTPPort = value
        End Set
    End Property
    Public Property PassageFTPUser() As String
        Get
            Return passageOptions.FTPUser
        End Get
        Set(ByVal value As String)
            passageOptions.FTPUser = value
        End Set
    End Property
    Public Property PassageFTPPassword() As String
        Get
            Return passageOptions.FTPPassword
        End Get
        Set(ByVal value As String)
            passageOptions.FTPPassword = value
        End Set
    End Property
    Public Property PassageFTPDirectory() As String
        Get
            Return passageOptions.FTPDirectory
        End Get
        Set(ByVal value As String)
            passageOptions.FTPDirectory = value
        End Set
    End Property

    ''' <summary>
    ''' When today is True, the file is the one named after the current date. Otherwise ShopLine and
    ''' Tyco let the user pick a file and take the date from its name, while Tandem asks for a date
    ''' and downloads that day's file. The register for idMag on that date must exist, or the import
    ''' is abandoned with a message.
    ''' </summary>
    Public Sub RecordFile(ByVal idMag As Integer, ByVal today As Boolean)
        Dim fileName As String
        Dim jm As Date

        If today Then
            jm = Now.Date
            fileName = BuildFileName(jm)
            If fileName Is Nothing Then Exit Sub
        Else
            Select Case PassageFileFormat
                Case passageFileType.ShopLine, passageFileType.Tyco
                    Using fileDlg As New OpenFileDialog
                        fileDlg.InitialDirectory = PassageDirectory
                        fileDlg.Title = "Sélection du fichier de passage"
                        fileDlg.RestoreDirectory = True
                        ' The wildcard pattern from GetFileNameFormat serves both as default
                        ' extension and as the filter, e.g. "Fichier de
                        ' compteurs|comptage_*.txt|Tous les fichiers|*.*" for Tyco.
                        fileDlg.DefaultExt = GetFileNameFormat()
                        fileDlg.Filter = "Fichier de compteurs|" & fileDlg.DefaultExt & "|Tous les fichiers|*.*"
                        If fileDlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                        fileName = fileDlg.FileName
                    End Using
                    ' A name that does not follow the expected pattern makes GetDateFromFile
                    ' throw; it is mapped to MinValue so the import stops silently instead of
                    ' failing.
                    Try
                        jm = GetDateFromFile(fileName)
                    Catch ex As Exception
                        jm = Date.MinValue
                    End Try
                    If jm = Date.MinValue Then Exit Sub
                ' Tandem file names are not parsed for a date; the date typed by the user drives
                ' both the download and the register lookup.
                Case passageFileType.Tandem
                    jm = Now.Date
                    If Not cTools.EnterDate("Date de la caisse", jm) Then Exit Sub
                    fileName = BuildFileName(jm)
                    If fileName Is Nothing Then Exit Sub
                Case Else
                    Throw New cTools.SyvozaException(My.Resources.TypeDeFichierDePassageNonPrisEnCharge)
            End Select
        End If
        Dim idCaisse As Integer
        Using cx As New dcCaisseDataContext(gDBConfigMgr.cxString)
            With cx
                ' Matches on both store and date, so the same date in another store is never
                ' picked; the first match is used if several exist.
                Dim c As Caisse = (From o In .Caisses Where o.idMag = idMag And o.date = jm).FirstOrDefault
                If c Is Nothing Then
                    SyvozaMessage.Show(String.Format(My.Resources.LaCaisseDu0DNExistePasLesInformationsDePassageNOntPasÉtéCréées, jm), My.Resources.GestionDesPassages)
                    Exit Sub
                End If
                idCaisse = c.id
            End With
        End Using
        RecordFile(idCaisse, jm, fileName)
    End Sub


    ''' <summary>
    ''' Used when the register id and date are already known, e.g. right after a register is
    ''' created; the file must be found, or downloaded for Tandem.
    ''' </summary>
    Public Sub RecordFile(ByVal idCaisse As Integer, ByVal dateCaisse As Date)
        Dim fileName As String = BuildFileName(dateCaisse)
        If fileName Is Nothing Then Exit Sub
        RecordFile(idCaisse, dateCaisse, fileName)
    End Sub

    ''' <summary>
    ''' Any exception from opening or parsing the file, or from the database, is caught here and
    ''' reported with the file name, so callers never see it.
    ''' </summary>
    Private Sub RecordFile(ByVal idCaisse As Integer, ByVal dateCaisse As Date, ByVal fileName As String)
        ' Every stored count for this caisse is deleted once the file has been read, so an import
        ' replaces the earlier rows instead of adding to them.
        Try
            ' Whitespace around each field is trimmed before the format readers convert fields to
            ' numbers or times.
            Using ps As TextFieldParser = New TextFieldParser(fileName)
                ps.TextFieldType = FieldType.Delimited
                ps.TrimWhiteSpace = True
                Select Case PassageFileFormat
                    Case passageFileType.ShopLine
                        ' A False result means a line carried another date than the register's;
                        ' the user is told and nothing is stored.
                        If Not RecordFileShopLine(idCaisse, dateCaisse, ps) Then SyvozaMessage.Show(String.Format(My.Resources.LeFichier0ContientDesInformationsDUneAutreDateQueLe1D, fileName, dateCaisse), My.Resources.LaProcédureEstInterrompue, My.Resources.GestionDesPassages)
                    Case passageFileType.Tyco
                        RecordFileTyco(idCaisse, ps)
                    Case passageFileType.Tandem
                        RecordFileTandem(idCaisse, ps)
                    Case Else
                        Throw New cTools.SyvozaException(My.Resources.TypeDeFichierDePassageNonPrisEnCharge)
                End Select
            End Using
        Catch ex As Exception
            SyvozaMessage.Show(My.Resources.ErreurLorsDeLaLectureDuFichierDePassages & fileName, My.Resources.ContactezSyvozaPourPlusDInformations, My.Resources.GestionDesPassages)
        End Try
    End Sub

    ''' <summary>
    ''' Tab-separated; column 1 is the date, column 2 the time as HH:mm, and every column from index
    ''' 3 on is a count summed into one row. Returns False as soon as a line's date differs from
    ''' dateCaisse, before any delete or submit, so the existing rows are kept.
    ''' </summary>
    Private Function RecordFileShopLine(ByVal idCaisse As Integer, ByVal dateCaisse As Date, ByVal ps As Microsoft.VisualBasic.FileIO.TextFieldParser) As Boolean
        Dim tCnt As Integer

        ps.Delimiters = New String() {vbTab}

        ' Reads until the first line not starting with "#", then reads and discards one more line;
        ' data parsing starts on the line after that.
        While Not ps.EndOfData
            If Not ps.ReadLine.StartsWith("#") Then
                ps.ReadLine()
                Exit While
            End If
        End While
        Using cx As New dcCaisseDataContext(gDBConfigMgr.cxString)
            While Not ps.EndOfData
                Dim f As String() = ps.ReadFields()
                Dim cnt As Integer = 0
                ' Example: a line with fields date, time and counts 4, 0 and 7 stores cnt 11.
                For i = 3 To f.GetLength(0) - 1
                    cnt += CInt(f(i))
                Next
                ' Compares against the date formatted with the current culture's short date
                ' pattern, so the file's date text must match that pattern exactly.
                If f(1) = dateCaisse.ToShortDateString() Then
                    cx.Passages.InsertOnSubmit(New Passage With {.idCaisse = idCaisse, .heure = Date.ParseExact(f(2), "HH:mm", Nothing), .cnt = cnt})
                Else
                    RecordFileShopLine = False
                    Exit Function
                End If
                tCnt += cnt
            End While
            ' Runs only after every line has been read and checked, so an interrupted or rejected
            ' file leaves the earlier rows in place.
            CleanPassage(idCaisse)
            cx.SubmitChanges()
        End Using
        RecordFileShopLine = True
    End Function

    ''' <summary>
    ''' Semicolon-separated; only lines with exactly five fields are kept, taking the time from
    ''' field 1 and the count from field 3. Other lines, such as headers or totals, are skipped.
    ''' </summary>
    Private Sub RecordFileTyco(ByVal idCaisse As Integer, ByVal ps As Microsoft.VisualBasic.FileIO.TextFieldParser)
        Dim tCnt As Integer

        ps.Delimiters = New String() {";"}
        Using cx As New dcCaisseDataContext(gDBConfigMgr.cxString)
            While Not ps.EndOfData
                Dim f As String() = ps.ReadFields()
                If f.Count = 5 Then
                    cx.Passages.InsertOnSubmit(New Passage With {.idCaisse = idCaisse, .heure = Date.ParseExact(f(1), "HH:mm", Nothing), .cnt = f(3)})
                    tCnt += CInt(f(3))
                End If
            End While
            CleanPassage(idCaisse)
            cx.SubmitChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Skips every line up to and including the one starting with "Date", then reads
    ''' comma-separated lines. Field 0 is the day, field 1 the time, and the counts sit at even
    ''' indexes from 2 on.
    ''' </summary>
    Private Sub RecordFileTandem(ByVal idCaisse As Integer, ByVal ps As Microsoft.VisualBasic.FileIO.TextFieldParser)
        Dim tCnt As Integer

        While Not ps.ReadLine.StartsWith("Date")
        End While
        ps.Delimiters = New String() {","}
        Using cx As New dcCaisseDataContext(gDBConfigMgr.cxString)
            While Not ps.EndOfData
                Dim f As String() = ps.ReadFields()
                Dim cnt As Integer = 0
                ' Step 2 takes fields 2, 4, 6 and so on; a line with six fields sums f(2) and f(4)
                ' and ignores the odd columns.
                For i = 2 To f.GetLength(0) - 1 Step 2
                    cnt += CInt(f(i))
                Next
                ' Lines whose counts add up to zero produce no row.
                If cnt Then
                    ' Joins the day with the first five characters of the time, so a time of
                    ' "08:15:00" becomes "08:15" and parses with the pattern "dd/MM/yyyyHH:mm".
                    cx.Passages.InsertOnSubmit(New Passage With {.idCaisse = idCaisse, .heure = Date.ParseExact(f(0) & f(1).Substring(0, 5), "dd/MM/yyyyHH:mm", Nothing), .cnt = cnt})
                    tCnt += cnt
                End If
            End While
            CleanPassage(idCaisse)
            cx.SubmitChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Removes every stored row for the register through a separate command, not through the
    ''' readers' data context, before those readers submit their queued inserts.
    ''' </summary>
    Private Sub CleanPassage(ByVal idCaisse As Integer)
        SqlUtils.ExecuteCommand("DELETE FROM passage WHERE idCaisse = " & idCaisse)
    End Sub

    ''' <summary>
    ''' The wildcard pattern used as the file-dialog filter; it mirrors the names that BuildFileName
    ''' produces.
    ''' </summary>
    Private Function GetFileNameFormat() As String
        Select Case PassageFileFormat
            Case passageFileType.ShopLine
                Return "*.scb"
            Case passageFileType.Tyco
                Return "comptage_*.txt"
            Case passageFileType.Tandem
                Return "*.csv"
            Case Else
                Throw New cTools.SyvozaException("Type de fichier de passage non pris en charge")
        End Select
    End Function

    ''' <summary>
    ''' Returns the full local path for the date, or Nothing after telling the user why the file is
    ''' missing. For Tandem the file is first downloaded into the local directory under the same
    ''' name.
    ''' </summary>
    Private Function BuildFileName(ByVal theDate As Date) As String
        Dim fileName As String

        Select Case PassageFileFormat
            Case passageFileType.ShopLine
                ' ShopLine uses a two-digit year, month and day, which GetDateFromFile reads back
                ' by adding 2000 to the first two digits.
                fileName = String.Format("{0}\{1:yyMMdd}.scb", PassageDirectory, theDate)
            Case passageFileType.Tyco
                fileName = String.Format("{0}\comptage_{1:yyyyMMdd}.txt", PassageDirectory, theDate)
            Case passageFileType.Tandem
                fileName = String.Format("{0}\{1:yyyyMMdd}.csv", PassageDirectory, theDate)
                ' If the download fails, the user is told and the File.Exists check is not
                ' reached.
                If Not GetFTPFile(System.IO.Path.GetFileName(fileName)) Then
                    SyvozaMessage.Show(String.Format(My.Resources.LeFichierDePassage0NAPasPuÊtreTéléchargé, System.IO.Path.GetFileName(fileName)), My.Resources.GestionDesPassages)
                    Return Nothing
                End If
            Case Else
                Throw New cTools.SyvozaException(My.Resources.TypeDeFichierDePassageNonPrisEnCharge)
        End Select
        If File.Exists(fileName) Then
            Return fileName
        Else
            SyvozaMessage.Show(String.Format(My.Resources.LeFichierDePassage0NExistePas, fileName), My.Resources.GestionDesPassages)
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Inverts the naming used by BuildFileName; a name that is too short or not numeric makes the
    ''' conversion throw, which the caller turns into MinValue.
    ''' </summary>
    Private Function GetDateFromFile(ByVal fileName As String) As Date
        Dim rv As Date
        Select Case PassageFileFormat
            Case passageFileType.ShopLine
                Dim fn As String = System.IO.Path.GetFileNameWithoutExtension(fileName)
                rv = New Date(2000 + CInt(fn.Substring(0, 2)), fn.Substring(2, 2), fn.Substring(4, 2))
            Case passageFileType.Tyco
                Dim fn As String = System.IO.Path.GetFileNameWithoutExtension(fileName)
                ' "comptage_" is nine characters long, so the year starts at index 9, the month at
                ' 13 and the day at 15.
                rv = New Date(fn.Substring(9, 4), fn.Substring(13, 2), fn.Substring(15, 2))
            Case passageFileType.Tandem
                Dim fn As String = System.IO.Path.GetFileNameWithoutExtension(fileName)
                rv = New Date(fn.Substring(0, 4), fn.Substring(4, 2), fn.Substring(6, 2))
            Case Else
                Throw New cTools.SyvozaException(My.Resources.TypeDeFichierDePassageNonPrisEnCharge)
        End Select
        Return rv
    End Function

    ''' <summary>
    ''' Reports whether a connection can be opened and the given directory listed; any failure,
    ''' including the timeout of 10000, gives False.
    ''' </summary>
    Public Shared Function TestFTP(ByVal address As String, ByVal port As Integer, ByVal user As String, ByVal password As String, ByVal directory As String) As Boolean
        Using ftp As New EnterpriseDT.Net.Ftp.ExFTPConnection
            ftp.ServerAddress = address
            ftp.ServerPort = port
            ftp.UserName = user
            ftp.Password = password
            ftp.Timeout = 10000
            ftp.LicenseOwner = "SyvozaInformatique"
            ftp.LicenseKey = "YOUR-LICENSE-KEY"
            Try
                ftp.Connect()
                ftp.GetFiles(directory)
                TestFTP = True
            Catch ex As Exception
                TestFTP = False
            Finally
                ' Closes only an open connection, so a failed Connect does not raise a second
                ' error here.
                If ftp.IsConnected Then ftp.Close()
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Downloads from FTPDirectory/store id/fileName into passageDir with the same name; any
    ''' exception gives False. It reads passageDir directly, so the "c:\" fallback of
    ''' PassageDirectory does not apply.
    ''' </summary>
    Private Function GetFTPFile(ByVal fileName As String) As Boolean
        Using FTP As New EnterpriseDT.Net.Ftp.ExFTPConnection
            FTP.ServerAddress = passageOptions.FTPAddress
            FTP.ServerPort = passageOptions.FTPPort
            FTP.UserName = passageOptions.FTPUser
            FTP.Password = passageOptions.FTPPassword
            FTP.Timeout = 10000
            FTP.LicenseOwner = "SyvozaInformatique"
            FTP.LicenseKey = "YOUR-LICENSE-KEY"

            Try
                FTP.Connect()
                FTP.DownloadFile(passageOptions.passageDir & "\" & fileName, String.Format("{0}/{1}/{2}", passageOptions.FTPDirectory, MyPoste.IdMag, fileName))
                Return True
            Catch ex As Exception
                Return False
            Finally
                If FTP.IsConnected Then FTP.Close()
            End Try
        End Using
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Pour détecter les appels redondants

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Nothing is released here; only the flag is set.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ne modifiez pas ce code. Placez le code de nettoyage dans Dispose(disposing As Boolean).
        Dispose(True)
        ' No finalizer is declared in this class, so this call has nothing to suppress.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
