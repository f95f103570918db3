Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Syvoza.slTools

''' <summary>
''' Gestionnaire de transactions
''' </summary>
''' <remarks></remarks>
Public Class TransactionMgr
    Implements IDisposable

    ''' <summary>
    ''' Set by the first Dispose call, so later calls skip Disconnect.
    ''' </summary>
    Private disposed As Boolean
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr
    ''' <summary>
    ''' The single long-lived connection. ConnectToDB creates and opens it, and Disconnect closes it
    ''' and clears it to Nothing.
    ''' </summary>
    Private dbConnection As SqlConnection
    ''' <summary>
    ''' Set only by ConnectToDB and Disconnect. It is not cleared if the server drops the
    ''' connection, so isConnected can stay True on a closed connection; StartTransaction probes for
    ''' that case.
    ''' </summary>
    Private isCon As Boolean

    Public changeServerIfNoConnect As Boolean = True

    ''' <summary>
    ''' Closes the connection only when called with disposing True, and only on the first call.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                Disconnect()
            End If
        End If
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ne changez pas ce code. Placez le code de nettoyage dans Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' constructeur
    Public Sub New()
        ' Publishes this instance through the global gTxMgr, so a second TransactionMgr replaces
        ' the one other code reaches there. Login calls ConnectToDB through gTxMgr, not Me.
        gTxMgr = Me     'trick pour declarer gTxMgr globalement, sans que ca perte de sens.
    End Sub

    Public Function Login(ByVal user As String) As Boolean
        ' Uses the scrambled user name as the password, and asks for detailed error text if the
        ' connection fails.
        Return Login(user, Syvoza.slC.Utils.ScrambleString(user), True)
    End Function

    Public Function Login(ByVal user As String, ByVal password As String) As Boolean
        ' Shows only the generic connection-failure message on failure.
        Return Login(user, password, False)
    End Function

    ''' <summary>
    ''' Returns True at once when already connected, without using the credentials passed in.
    ''' Otherwise the credentials are written to gDBConfigMgr first, because ConnectToDB builds its
    ''' connection from gDBConfigMgr.cxString.
    ''' </summary>
    Private Function Login(ByVal user As String, ByVal password As String, ByVal displayDetailledError As Boolean) As Boolean
        tr.TraceFunctionEntry()
        Try
            If isConnected Then
                tr.TraceMsg("Déjà connecté", TraceLevel.Verbose)
                Return True
            End If
            'connexion à la base
            gDBConfigMgr.UserName = user
            gDBConfigMgr.Password = password
            If gTxMgr.ConnectToDB(displayDetailledError) Then
                'recuperation du user
                Try
                    ' A failed lookup is ignored, so login still succeeds and userId keeps its
                    ' previous value.
                    gDBConfigMgr.userId = UserId
                Catch ex As Exception
                End Try

                ' Options are saved only after a successful connection.
                gDBConfigMgr.SaveOptions()

                Return True
            End If
            Return False
        Finally
            tr.TraceFunctionExit()
        End Try
    End Function

    ''' <summary>
    ''' Runs the GetUserId procedure with an output parameter "id" seeded with 0 and returns its
    ''' integer value. The Using block disposes the executor even when Exec throws.
    ''' </summary>
    Private Shared ReadOnly Property UserId() As Integer
        Get
            Using pe As New cProcExec("GetUserId")
                pe.AddParam("id", 0, ParameterDirection.Output)
                pe.Exec()
                Return pe.IntParamValue("id")
            End Using
        End Get
    End Property

    Private Function ConnectToDB(ByVal displayDetailledError As Boolean) As Boolean
        tr.TraceFunctionEntry()
        Try
            ' Each call replaces dbConnection with a new connection. Only SqlException is caught:
            ' other exceptions propagate, and TraceFunctionExit is then skipped. On failure isCon
            ' keeps its earlier value.
            dbConnection = New SqlConnection(gDBConfigMgr.cxString)
            dbConnection.Open()
            isCon = True
        Catch ex As SqlException
            tr.TraceMsg("Connexion à la base de données impossible: " & cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
            If displayDetailledError Then
                SyvozaMessage.Show(My.Resources.TxtConnexionALaBaseDeDonneesImpossible & vbCrLf & cTools.GetFullExceptionText(ex), My.Resources.TxtConnectionALaBase, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                SyvozaMessage.Show(My.Resources.ErrorConnexionALaBaseDeDonneesImpossibleVerifiezVotreNom, My.Resources.TxtConnectionALaBase, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            tr.TraceVar("isCon", isCon)
            tr.TraceVar("cxString", gDBConfigMgr.tracecxString)
        End Try

        tr.TraceFunctionExit()
        Return isCon
    End Function

    ''' <summary>
    ''' Does nothing when isCon is False. It does not touch any open transaction.
    ''' </summary>
    Public Sub Disconnect()
        If isConnected Then
            dbConnection.Close()
            dbConnection.Dispose()
            dbConnection = Nothing
            isCon = False
        End If
    End Sub

    Public ReadOnly Property cx() As SqlConnection
        Get
            Return dbConnection
        End Get
    End Property

    Public ReadOnly Property isConnected() As Boolean
        Get
            Return isCon
        End Get
    End Property

    ''' <summary>
    ''' Runs a trivial getdate query on the given connection. Any exception, including a closed or
    ''' Nothing connection, yields False.
    ''' </summary>
    Public Function IsCurrentConnectionStillOpened(ByVal aConnection As SqlConnection) As Boolean
        Try
            Dim sqlRead As SqlDataReader = Nothing
            ' Note: reader ne sert à rien , ca me sert juste à verifier si la cx est encore valide
            Dim sqlCmd As New SqlCommand("SELECT date=getdate()", aConnection)
            sqlRead = sqlCmd.ExecuteReader()
            sqlRead.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the network only for a remote server name, meaning neither "(local)" nor this
    ''' machine's name. If the network is fine, it tests the database on a separate connection so
    ''' dbConnection is never touched. For example, a local server skips the network check and goes
    ''' straight to the database test.
    ''' </summary>
    Public Function CheckSQLConnection() As ConnectionStatus
        tr.TraceFunctionEntry()
        Dim res As ConnectionStatus = ConnectionStatus.Ok

        'Est ce qu'on a une connexion reseau?
        If gDBConfigMgr.server <> "(local)" AndAlso gDBConfigMgr.server <> My.Computer.Name Then
            tr.TraceMsg("Verification de la connexion à " & gDBConfigMgr.server, TraceLevel.Verbose)
            res = cTools.CheckNetworkConnection(gDBConfigMgr.server)
        End If

        If res <> ConnectionStatus.Ok Then
            tr.TraceMsg("Erreur: " & cTools.GetConnexionErrorStr(res), TraceLevel.Verbose)
        Else
            tr.TraceMsg("Pas d'erreur", TraceLevel.Verbose)
            ' When connected, it opens a fresh connection from the current configuration and reads
            ' getdate. Any failure maps to SqlServerIncohrence.
            If isConnected Then
                tr.TraceMsg("Verification de l'acces à la base", TraceLevel.Verbose)
                Dim sqlRead As SqlDataReader = Nothing
                Dim sqlQuery As String = "SELECT date=getdate()"
                Dim cx As SqlConnection = Nothing
                Try
                    cx = New SqlConnection(gDBConfigMgr.cxString)
                    cx.Open()
                    Dim sqlCmd As New SqlCommand(sqlQuery, cx)
                    sqlRead = sqlCmd.ExecuteReader()
                    res = ConnectionStatus.Ok
                    tr.TraceMsg("Acces à la base ok", TraceLevel.Verbose)
                Catch ex As Exception
                    tr.TraceMsg("Erreur: " & cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
                    res = ConnectionStatus.SqlServerIncohrence
                Finally
                    If Not sqlRead Is Nothing Then
                        sqlRead.Close()
                    End If
                    If Not cx Is Nothing Then
                        cx.Close()
                    End If
                End Try
            Else
                ' When not connected, the shared configuration's user name and password are
                ' overwritten with fixed values before the test. They stay in gDBConfigMgr
                ' afterwards, so Login must set its own credentials, which it does.
                gDBConfigMgr.UserName = "Admin"
                gDBConfigMgr.Password = Syvoza.slC.Utils.ScrambleString("Admin")
                Dim cx As SqlConnection = Nothing
                Try
                    cx = New SqlConnection(gDBConfigMgr.cxString)
                    cx.Open()
                    res = ConnectionStatus.Ok
                Catch sqlEx As SqlException
                    tr.TraceMsg(cTools.GetFullExceptionText(sqlEx), TraceLevel.Verbose)
                    res = ConnectionStatus.SqlServerIncohrence
                Catch ex As Exception
                    tr.TraceMsg("EXCEPTION inconnue lors de l'ouverture de la connection: " & ex.Message, TraceLevel.Verbose)
                    tr.TraceMsg(cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
                    res = ConnectionStatus.Ok
                Finally
                    If Not cx Is Nothing Then
                        cx.Close()
                        cx.Dispose()
                    End If
                End Try
            End If
        End If
        tr.TraceFunctionExit(res.ToString)
        Return res
    End Function

#Region "Transactions"

    ' Objets globaux aux applis

    Private _currentTransaction As SqlTransaction

    ''' <summary>
    ''' Nothing when no transaction is in progress. Otherwise it is the transaction begun on
    ''' dbConnection.
    ''' </summary>
    Public ReadOnly Property CurrentTransaction() As SqlTransaction
        Get
            Return _currentTransaction
        End Get
    End Property


    ''' <summary>
    ''' Does nothing if a transaction is already open, so there is no nesting. On failure, if the
    ''' probe finds the connection closed, it reopens the same connection and retries once. If the
    ''' retry fails, or the connection was still open, the original exception is rethrown.
    ''' </summary>
    Public Sub StartTransaction()
        tr.TraceFunctionEntry()
        If _currentTransaction Is Nothing Then
            Try
                _currentTransaction = dbConnection.BeginTransaction("slTrans")
            Catch ex As Exception
                tr.TraceMsg("Exception lors de l'ouverture de la transaction:" & cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
                If Not IsCurrentConnectionStillOpened(dbConnection) Then
                    tr.TraceMsg("La connexion a été fermée: reconnexion et reexecution", TraceLevel.Verbose)
                    Try
                        dbConnection.Open()
                        _currentTransaction = dbConnection.BeginTransaction("slTrans")
                        ' This early return skips TraceFunctionExit.
                        Return
                    Catch exc As Exception
                        tr.TraceMsg("impossible de se reconnecter", TraceLevel.Verbose)
                    End Try
                End If
                Throw ex
            End Try
        End If
        tr.TraceFunctionExit()
    End Sub

    Public Function HasTransactionInProgress() As Boolean
        Return _currentTransaction IsNot Nothing
    End Function

    ''' <summary>
    ''' Does nothing without a transaction. After Commit the field is cleared so the next
    ''' StartTransaction begins a new one. If Commit throws, the field stays set.
    ''' </summary>
    Public Sub CommitTransaction()
        If Not (_currentTransaction Is Nothing) Then
            _currentTransaction.Commit()
            _currentTransaction.Dispose()
            _currentTransaction = Nothing
        End If
    End Sub

    Public Sub RollbackTransaction()
        If Not (_currentTransaction Is Nothing) Then
            ' Rolls back using the same name "slTrans" that BeginTransaction gave the transaction.
            _currentTransaction.Rollback("slTrans")
            _currentTransaction.Dispose()
            _currentTransaction = Nothing
        End If
    End Sub

#End Region

End Class
