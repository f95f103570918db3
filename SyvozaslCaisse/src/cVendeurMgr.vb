Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports System.IO
Imports C1.Data
Imports Syvoza.slConnect
Imports System.Data.SqlClient

''' <summary>
''' Both views read the same VendeursCaisse table sorted by idvendeur, so Find can look up a seller
''' by id. dvVendeursCaisse has its RowFilter rewritten by MesVendeurs, AutresVendeurs and Transfer,
''' while dvTousVendeurs is never filtered and serves id lookups whatever the current store filter
''' is.
''' </summary>
Public Class cVendeurMgr
    ''' <summary>
    ''' Pointage events recorded while disconnected are appended to this file, which is kept
    ''' encrypted between writes and replayed to the database by SaveLocaDataToDB. It is shared so
    ''' that static method can reach it.
    ''' </summary>
    Private Shared pointageFileName As String = Application.StartupPath + "\Data\Pointeuse.dat"

    Private WithEvents DSVendeursCaisse As New C1DataSet
    Private dvVendeursCaisse As New C1DataView
    Private dvTousVendeurs As New C1DataView
    ''' <summary>
    ''' Encrypted XML copy of the data set, rewritten after each fill or pointage and read at
    ''' startup when there is no connection.
    ''' </summary>
    Private vdSaveFile As String = Application.StartupPath + "\Data\DBVendeurs.xml"

    Sub New()
        DSVendeursCaisse.CaseSensitive = False
        DSVendeursCaisse.DataLibrary = "slDataLibrary"
        DSVendeursCaisse.DataSetDef = "DSVendeursCaisse"
        DSVendeursCaisse.FillOnRequest = False
        DSVendeursCaisse.SchemaClassName = "Syvoza.slDataLibrary.DataClass"

        dvVendeursCaisse.DataSet = DSVendeursCaisse
        dvVendeursCaisse.TableViewName = "VendeursCaisse"
        dvVendeursCaisse.Sort = "idvendeur"

        dvTousVendeurs.DataSet = DSVendeursCaisse
        dvTousVendeurs.TableViewName = "VendeursCaisse"
        dvTousVendeurs.Sort = "idvendeur"

        ' When connected, the data set is filled and written to the local file right away, so a
        ' later offline start finds current data. Offline, the local file is the only source, and
        ' LocaLocalData ends the process if it cannot be read.
        If gTxMgr.isConnected Then
            DSVendeursCaisse.Fill()
            SaveDataLocally()
        Else
            LocaLocalData()
        End If
    End Sub

    Public ReadOnly Property MesVendeurs() As C1DataView
        Get
            ' Sellers with idMag 0 show in every store, and BloquerVendeurDivers also excludes
            ' seller 0. Example: store 5 gives "(idMag = 0 or idMag = 5) and idVendeur <> 0". The
            ' same view object is returned by AutresVendeurs, so setting this filter changes the
            ' rows seen by anyone holding it.
            If slCommun.Defs.gGlobalOptions.BloquerVendeurDivers Then
                dvVendeursCaisse.RowFilter = String.Format("(idMag = 0 or idMag = {0}) and idVendeur <> 0", MyPoste.IdMag)
            Else
                dvVendeursCaisse.RowFilter = String.Format("idMag = 0 or idMag = {0}", MyPoste.IdMag)
            End If
            Return dvVendeursCaisse
        End Get
    End Property

    Public ReadOnly Property VendeursCount() As Integer
        Get
            ' Reading MesVendeurs reapplies its filter first, so the count ignores whatever filter
            ' AutresVendeurs last set.
            Return MesVendeurs.Count()
        End Get
    End Property

    Public ReadOnly Property AutresVendeurs() As C1DataView
        Get
            ' Keeps sellers tied to another store and not shared across stores, which are the ones
            ' Transfer can bring here.
            dvVendeursCaisse.RowFilter = String.Format("idMag <> 0 and idMag <> {0}", MyPoste.IdMag)
            Return dvVendeursCaisse
        End Get
    End Property

    Default Public ReadOnly Property VendeurName(ByVal idVendeur As Integer) As String
        Get
            ' Searching the unfiltered view finds the seller even when the current store filter
            ' hides them.
            Dim v As Integer = dvTousVendeurs.Find(idVendeur)
            Return CStr(dvTousVendeurs(v)("nomcomplet"))
        End Get
    End Property

    Public ReadOnly Property VendeurTicketName(ByVal idVendeur As Integer) As String
        Get
            Dim v As Integer = dvTousVendeurs.Find(idVendeur)
            Return CStr(dvTousVendeurs(v)("nomcourt"))
        End Get
    End Property

    Public Enum typePointage
        Observation
        Arrivee
        Depart
    End Enum

    Public ReadOnly Property UsePointeuse() As Boolean
        Get
            Return gAdminOptMgr.HasRight(PosteAccess.AccDroitPointageVendeur)
        End Get
    End Property

    ''' <summary>
    ''' A seller counts as arrived only if the last event was an Arrivee, at the given store, dated
    ''' today. Every other case, including no event at all, reports Depart. Example: an Arrivee
    ''' recorded yesterday at store 5 returns Depart when asked today for store 5.
    ''' </summary>
    Public ReadOnly Property VendeurStatusPointage(ByVal idVendeur As Integer, ByVal idMag As Integer) As typePointage
        Get
            Dim i As Integer = dvTousVendeurs.Find(idVendeur)
            If dvTousVendeurs(i)("evtType") Is DBNull.Value Then
                Return typePointage.Depart
            End If
            If CInt(dvTousVendeurs(i)("lastEvtMag")) = idMag Then
                If CInt(dvTousVendeurs(i)("evtType")) = typePointage.Arrivee Then
                    ' Comparing short date strings compares calendar days only and ignores the
                    ' time of day.
                    If (dvTousVendeurs(i)("lastEvtDate") Is DBNull.Value) OrElse (CDate(dvTousVendeurs(i)("lastEvtDate")).ToShortDateString <> Now.ToShortDateString) Then
                        Return typePointage.Depart
                    End If
                    Return typePointage.Arrivee
                Else
                    Return typePointage.Depart
                End If
            Else
                Return typePointage.Depart
            End If
        End Get
    End Property

    Public ReadOnly Property VendeurLastPointage(ByVal idVendeur As Integer) As Date
        Get
            Dim i As Integer = dvTousVendeurs.Find(idVendeur)
            ' With no recorded event, the current time is returned.
            If dvTousVendeurs(i)("lastEvtDate") Is DBNull.Value Then
                Return Now
            End If
            Return CDate(dvTousVendeurs(i)("lastEvtDate"))
        End Get
    End Property

    Public ReadOnly Property IsValidPassword(ByVal idVendeur As Integer, ByVal pass As String) As Boolean
        Get
            Dim i As Integer = dvTousVendeurs.Find(idVendeur)
            ' A missing stored password or empty input fails, so a seller without a password can
            ' never validate.
            If dvTousVendeurs(i)("password") Is DBNull.Value OrElse pass Is Nothing OrElse pass.Length = 0 Then
                Return False
            End If
            ' Lowering both sides makes the comparison ignore case.
            Return CStr(dvTousVendeurs(i)("password")).ToLower() = pass.ToLower()
        End Get
    End Property

    Public Sub AddPointage(ByVal idVendeur As Integer, ByVal type As typePointage)
        Dim i As Integer = dvTousVendeurs.Find(idVendeur)

        ' The event is recorded first, then copied into the in-memory row and the local file, so
        ' VendeurStatusPointage reflects it without a reload.
        If i >= 0 Then
            ' Passing Nothing lets the private overload choose the date: the one the procedure
            ' returns when connected, or Now when offline. It comes back through the ByRef
            ' argument and is stored as lastEvtDate.
            Dim toto As Date = Nothing
            AddPointage(idVendeur, type, toto, "")
            dvTousVendeurs(i)("evtType") = CInt(type)
            dvTousVendeurs(i)("lastEvtDate") = toto
            dvTousVendeurs(i)("lastEvtMag") = MyPoste.IdMag
            SaveDataLocally()
        Else
            SyvozaMessage.Show(My.Resources.ErrorVendeurInconnu, My.Resources.TxtVeuillezRedemarrerLApplication, My.Resources.TitleErreurNonGeree)
        End If
    End Sub

    Public Sub AddPointageObs(ByVal idVendeur As Integer, ByVal evtDate As Date, ByVal obs As String)
        ' Observations carry an explicit date and text and, unlike AddPointage, leave the seller's
        ' last-event columns untouched.
        AddPointage(idVendeur, typePointage.Observation, evtDate, obs)
    End Sub

    ''' <summary>
    ''' evtDate is ByRef so that, when the caller passes Nothing, it receives the date actually
    ''' recorded.
    ''' </summary>
    Private Sub AddPointage(ByVal idVendeur As Integer, ByVal type As typePointage, ByRef evtDate As Date, ByVal obs As String)
        Using beu As New cProcExec("AddPointage")
            beu.AddParam("idVendeur", CInt(idVendeur))
            beu.AddParam("evtType", CInt(type))
            If evtDate = Nothing Then
                If gTxMgr.isConnected Then
                    ' Connected, the date is an InputOutput parameter, and the value the procedure
                    ' returns is read back after Exec.
                    beu.AddParam("evtDate", New DateTime(1950, 1, 1), ParameterDirection.InputOutput)
                Else
                    evtDate = Now
                    beu.AddParam("evtDate", evtDate, ParameterDirection.InputOutput)
                End If
            Else
                beu.AddParam("evtDate", evtDate, ParameterDirection.InputOutput)
            End If
            beu.AddParam("evtMag", CInt(MyPoste.IdMag))
            beu.AddParam("evt", obs, 255, ParameterDirection.Input)

            If gTxMgr.isConnected Then
                beu.Exec()
                evtDate = beu.DateParamValue("evtDate")
            Else
                ' The file is decrypted before appending and re-encrypted afterwards, so it is
                ' plain text only during the write. The values are written in the form
                ' SaveLocaDataToDB reads back line by line with ReadProcValues.
                If File.Exists(pointageFileName) Then
                    slBase.Utils.DecryptFile(pointageFileName)
                End If
                ' Opened in append mode with the system default encoding, the same encoding the
                ' reader in SaveLocaDataToDB uses.
                Dim cStreamWriter As New StreamWriter(pointageFileName, True, System.Text.Encoding.Default)

                beu.WriteProcValues(cStreamWriter)
                cStreamWriter.Close()
                slBase.Utils.EncryptFile(pointageFileName)
            End If
        End Using
    End Sub

    Public Sub Transfer(ByVal idVendeur As Integer)
        ' After the move, an arrival is recorded when the pointage right is granted, then the data
        ' is reloaded. The closing filter resets the shared view to this store's sellers, like
        ' MesVendeurs but without the BloquerVendeurDivers rule.
        SqlUtils.ExecSimpleProc("TransferVendeur", "idVendeur", idVendeur, "idMag", MyPoste.IdMag)
        If UsePointeuse() Then
            AddPointage(idVendeur, typePointage.Arrivee)
        End If
        RefreshDataFromDB()
        dvVendeursCaisse.RowFilter = String.Format("idMag = 0 or idMag = {0}", MyPoste.IdMag)
    End Sub

    Public Sub SaveDataLocally()
        ' Any write failure shows an error and ends the process with exit code 1.
        Try
            slCommun.Utils.WriteCryptedXML(DSVendeursCaisse, vdSaveFile)
        Catch exp As Exception
            SyvozaMessage.Show(My.Resources.ErrorErreurDecritureDuFichierDeSynchronisation & vdSaveFile, My.Resources.TitleErreurDeLancement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(1)
        End Try
    End Sub

    Public Sub LocaLocalData()
        ' A missing file gets its own message telling the user to start connected at least once.
        ' Both failure paths end the process.
        Try
            slCommun.Utils.ReadCryptedXML(DSVendeursCaisse, vdSaveFile)
        Catch ex As FileNotFoundException
            SyvozaMessage.Show(My.Resources.ErrorFichierDeSynchronisationIntrouvable & vdSaveFile, My.Resources.TxtLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFoisAvantDePouvoirTravaillerEnModeDeconnecte, My.Resources.TitleErreurDeLancement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(1)
        Catch exp As Exception
            SyvozaMessage.Show(My.Resources.TitleErreurDeSynchronisation & vdSaveFile, My.Resources.TxtLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFoisAvantDePouvoirTravaillerEnModeDeconnecte, My.Resources.TitleErreurDeLancement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(1)
        End Try
    End Sub

    Public Sub RefreshDataFromDB()
        ' Existing rows are cleared before the refill, and the local copy is then rewritten to
        ' match.
        DSVendeursCaisse.Clear()
        DSVendeursCaisse.Fill()
        SaveDataLocally()
    End Sub

    Public Shared Sub SaveLocaDataToDB()
        ' Offline pointages are replayed inside one transaction. On success the commit is followed
        ' by deleting the file. On any failure the transaction is rolled back and the file is
        ' re-encrypted and kept for a later attempt.
        If My.Computer.FileSystem.FileExists(pointageFileName) Then
            slBase.Utils.DecryptFile(pointageFileName)
            Dim reader As New StreamReader(pointageFileName, System.Text.Encoding.Default)
            Try
                ' If the transaction cannot start, the file is closed and re-encrypted before
                ' rethrowing, so it is not left decrypted.
                gTxMgr.StartTransaction()
            Catch
                reader.Close()
                slBase.Utils.EncryptFile(pointageFileName)
                Throw
            End Try
            Dim ligne As String
            Using exe As New cProcExec("AddPointage")
                ' Parameters are declared once, and ReadProcValues sets their values from each
                ' line before each Exec.
                exe.AddParam("idVendeur", 0)
                exe.AddParam("evtType", 0)
                exe.AddParam("evtDate", Now)
                exe.AddParam("evtMag", MyPoste.IdMag)
                exe.AddParam("evt", "", 255, ParameterDirection.Input)
                Try
                    Do While reader.Peek >= 0
                        ligne = reader.ReadLine()
                        exe.ReadProcValues(ligne)
                        exe.Exec()
                    Loop
                    gTxMgr.CommitTransaction()
                    reader.Close()
                    File.Delete(pointageFileName)
                Catch ex As Exception
                    gTxMgr.RollbackTransaction()
                    reader.Close()
                    slBase.Utils.EncryptFile(pointageFileName)
                    ' The original exception is kept as the inner exception of the error naming
                    ' the file.
                    Throw New cTools.SyvozaException(String.Format(My.Resources.ErreurDeSynchronisationDesInformationsDePointeuse0, pointageFileName), ex)
                End Try
            End Using
        End If
    End Sub
End Class
