' Wraps one SQL Server stored procedure call. The constructor binds a SqlCommand either to a
' connection it opens itself from gDBConfigMgr.cxString or to the shared gTxMgr.cx with its
' current transaction. Callers then add parameters by bare name, run Exec or ExecReader, and read
' output values through typed getters that map DBNull to defaults. On a SqlException with a live
' connection, the error is rethrown with the procedure's parameters attached. A lost connection
' leads to one reconnect attempt, then an Abort/Retry/Ignore dialog. WriteProcValues and
' ReadProcValues save parameter values as one line so the call can be replayed.
Imports Syvoza.slTools
Imports System.Data
Imports System.Data.SqlClient

Public Class cProcExec
    Implements IDisposable

    ''' <summary>
    ''' Guards Dispose(Boolean) so a second call releases nothing again.
    ''' </summary>
    Private disposed As Boolean

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr

    Private procName As String
    ''' <summary>
    ''' Cleared by NoErrorDisplay. When False, a SqlException makes Exec return False and ExecReader
    ''' return Nothing, with no dialog and no rethrow.
    ''' </summary>
    Private displayError As Boolean = True
    Private sqlComm As SqlCommand
    ''' <summary>
    ''' Either opened by this object or shared; Dispose and the reconnect code compare it with
    ''' gTxMgr.cx at that moment to decide whether to close it.
    ''' </summary>
    Private myCon As SqlConnection
    ''' <summary>
    ''' Separates the procedure name and each value in the line WriteProcValues writes;
    ''' ReadProcValues splits on the same character.
    ''' </summary>
    Private procParamSep As Char = Chr(166)

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Dispose of unmanaged resources.
        Dispose(True)
        ' Suppress finalization.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Uses the shared connection and its current transaction.
    ''' </summary>
    Public Sub New(ByVal storedProcName As String)
        Me.New(storedProcName, False)
    End Sub

    Public Sub New(ByVal storedProcName As String, ByVal createConnection As Boolean)
        procName = storedProcName
        If createConnection Then
            ' A connection opened here is not enlisted in gTxMgr's transaction, so its work
            ' commits on its own.
            myCon = New SqlConnection(gDBConfigMgr.cxString)
            myCon.Open()
        Else
            myCon = gTxMgr.cx
        End If

        sqlComm = New SqlCommand
        sqlComm.CommandType = CommandType.StoredProcedure
        sqlComm.CommandText = procName
        sqlComm.Connection = myCon
        ' Default of 120 seconds; CommandTimeout and SetExecutionTimeout both change it
        ' afterwards.
        sqlComm.CommandTimeout = 120
        If Not createConnection Then
            ' SqlClient rejects a command on a connection with a pending local transaction unless
            ' the command carries that transaction, so the shared case must attach it.
            sqlComm.Transaction = gTxMgr.CurrentTransaction
        End If
    End Sub

    Public Property CommandTimeout() As Int32
        Get
            Return sqlComm.CommandTimeout
        End Get
        Set(ByVal Value As Int32)
            sqlComm.CommandTimeout = Value
        End Set
    End Property

    ''' <summary>
    ''' With disposing False nothing is released, but the object is still marked disposed.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                sqlComm.Dispose()
                sqlComm = Nothing

                ' The shared connection is left open for other users; only a connection this
                ' object opened is closed.
                If myCon IsNot gTxMgr.cx Then
                    myCon.Close()
                    myCon.Dispose()
                    myCon = Nothing
                End If
            End If
        End If
        Me.disposed = True
    End Sub


    Public Sub NoErrorDisplay()
        displayError = False
    End Sub

    Public Sub SetExecutionTimeout(ByVal timeout As Integer)
        sqlComm.CommandTimeout = timeout
    End Sub

    Public Sub AddParam(ByVal paramName As String, ByVal paramVal As Object)
        AddParam(paramName, paramVal, ParameterDirection.Input)
    End Sub

    ''' <summary>
    ''' The "@" is added here, so callers pass bare names. Without a value the parameter takes
    ''' its type from the value ChangeParamValue gives it later. Decimals are sent with precision
    ''' 19 and scale 2, i.e. two decimal places.
    ''' </summary>
    Public Sub AddParam(ByVal paramName As String, Optional ByVal paramVal As Object = Nothing, Optional ByVal direction As ParameterDirection = ParameterDirection.Input)
        Dim prm As SqlParameter
        prm = New SqlParameter("@" & paramName, paramVal)
        prm.Direction = CType(direction, ParameterDirection)
        ' TypeOf Nothing is False, so a parameter added without a value gets no fixed scale. A
        ' Decimal such as 1234.5 is declared decimal(19,2).
        If TypeOf paramVal Is Decimal Then
            prm.Scale = 2
            prm.Precision = 19
        End If
        sqlComm.Parameters.Add(prm)
    End Sub

    ''' <summary>
    ''' The explicit VarChar size is what lets an output string parameter return data, since no
    ''' value gives its length. With size 50, at most 50 characters come back.
    ''' </summary>
    Public Sub AddParam(ByVal paramName As String, ByVal paramVal As String, ByVal size As Integer, ByVal direction As ParameterDirection)
        Dim prm As SqlParameter
        prm = New SqlParameter("@" & paramName, SqlDbType.VarChar, size)
        prm.Direction = direction
        prm.Value = paramVal
        sqlComm.Parameters.Add(prm)
    End Sub

    Public Sub ChangeParamValue(ByVal paramName As String, ByVal paramVal As Object)
        ' Checks the name first so a wrong name raises the program's own exception instead of the
        ' collection's.
        If Not sqlComm.Parameters.Contains("@" & paramName) Then Throw New cTools.SyvozaException("Nom de paramètre incorrect.")
        sqlComm.Parameters("@" & paramName).Value = paramVal
    End Sub

    Private ReadOnly Property GetParamValue(ByVal paramName As String) As Object
        Get
            ' No check here: an unknown name makes the collection indexer throw
            ' IndexOutOfRangeException.
            Return sqlComm.Parameters("@" & paramName).Value()
        End Get
    End Property

    ''' <summary>
    ''' Meant to be read after Exec for output parameters. DBNull becomes False here, and a value of
    ''' an incompatible type makes CType throw.
    ''' </summary>
    Public ReadOnly Property BoolParamValue(ByVal paramName As String) As Boolean
        Get
            Dim tmpVal As Object = GetParamValue(paramName)
            If tmpVal Is DBNull.Value Then Return False
            Return CType(tmpVal, Boolean)
        End Get
    End Property

    Public ReadOnly Property IntParamValue(ByVal paramName As String) As Integer
        Get
            Dim tmpVal As Object = GetParamValue(paramName)
            If tmpVal Is DBNull.Value Then Return 0
            Return CType(tmpVal, Integer)
        End Get
    End Property

    Public ReadOnly Property LngParamValue(ByVal paramName As String) As Long
        Get
            Dim tmpVal As Object = GetParamValue(paramName)
            If tmpVal Is DBNull.Value Then Return 0
            Return CType(tmpVal, Long)
        End Get
    End Property

    Public ReadOnly Property DateParamValue(ByVal paramName As String) As DateTime
        Get
            Dim tmpVal As Object = GetParamValue(paramName)
            ' Nothing for a Date gives DateTime.MinValue, so callers test for that rather than for
            ' Nothing.
            If tmpVal Is DBNull.Value Then Return Nothing
            Return CType(tmpVal, Date)
        End Get
    End Property

    Public ReadOnly Property StrParamValue(ByVal paramName As String) As String
        Get
            ' Defaults to allowNULL True, so DBNull comes back as Nothing.
            Return StrParamValue(paramName, True)
        End Get
    End Property

    ''' <summary>
    ''' With allowNULL False, DBNull becomes an empty string, so callers can use the result without
    ''' a Nothing check.
    ''' </summary>
    Public ReadOnly Property StrParamValue(ByVal paramName As String, ByVal allowNULL As Boolean) As String
        Get
            Dim tmpVal As Object = GetParamValue(paramName)
            If tmpVal Is DBNull.Value Then
                If allowNULL Then
                    Return Nothing
                Else
                    Return ""
                End If
            End If
            Return CType(tmpVal, String)
        End Get
    End Property

    Public ReadOnly Property DblParamValue(ByVal paramName As String) As Double
        Get
            Dim tmpVal As Object = GetParamValue(paramName)
            If tmpVal Is DBNull.Value Then Return 0.0
            Return CType(tmpVal, Double)
        End Get
    End Property

    Public ReadOnly Property DecParamValue(ByVal paramName As String) As Decimal
        Get
            Dim tmpVal As Object = GetParamValue(paramName)
            If tmpVal Is DBNull.Value Then Return 0D
            Return CType(tmpVal, Decimal)
        End Get
    End Property

    Public Sub ClearParam()
        ' Lets the same command be run again with a fresh parameter set.
        sqlComm.Parameters.Clear()
    End Sub

    ''' <summary>
    ''' Returns True on success and False only when errors are not displayed. In every other failure
    ''' case it throws, or returns the result of a retry.
    ''' </summary>
    Public Function Exec() As Boolean
        tr.TraceFunctionEntry()
        tr.TraceVar("procName", procName, TraceLevel.Verbose)
        If gTxMgr Is Nothing Then
            tr.TraceFunctionExit("Throw Ex (erreur txMgr)")
            Throw New cTools.SyvozaException(CStr("Erreur d'initialisation de la procédure stockée. txMgr non initialisé"))
        End If

        ' Reopens a closed connection, for example one dropped after an earlier failure.
        If myCon.State <> ConnectionState.Open Then
            myCon.Open()
        End If

        ' Rebinds the command because an earlier reconnect may have replaced myCon.
        sqlComm.Connection = myCon
        Try
            sqlComm.ExecuteNonQuery()
        Catch ex As SqlException
            If displayError Then

                Dim Status As ConnectionStatus
                ' Reconnect path: builds a new connection, which this object then owns and closes
                ' in Dispose because it differs from gTxMgr.cx.
                If Not gTxMgr.IsCurrentConnectionStillOpened(myCon) Then
                    tr.TraceMsg("La connexion a été fermée: reconnexion et reexecution", TraceLevel.Verbose)
                    Try
                        If myCon IsNot gTxMgr.cx Then myCon.Dispose()
                        myCon = New SqlConnection(gDBConfigMgr.cxString)
                        myCon.Open()
                        sqlComm.Connection = myCon

                        ' The command still refers to gTxMgr's transaction, which belongs to the
                        ' lost connection, so no re-execution is tried. Control falls through to
                        ' the status check.
                        If gTxMgr.CurrentTransaction IsNot Nothing Then
                            tr.TraceMsg("dans une transaction: on laisse passer sans retenter l'execution", TraceLevel.Verbose)
                        Else
                            sqlComm.ExecuteNonQuery()
                            tr.TraceFunctionExit("True 2")
                            Return True
                        End If

                    Catch e As Exception
                        ' A failed reconnect is only traced; the status check and dialog below
                        ' still run.
                        tr.TraceMsg("impossible de se reconnecter: " & e.ToString, TraceLevel.Verbose)
                    End Try
                End If

                ' If the server is still reachable, the fault lies in the call itself. The
                ' exception then carries procName and a paramName/paramValue pair for each
                ' parameter, in order, with DBNull shown as <NULL>.
                Status = gTxMgr.CheckSQLConnection()
                If Status = ConnectionStatus.ConnectionOK Then
                    tr.TraceMsg("On est encore connecté", TraceLevel.Verbose)
                    Dim newEx As cTools.SyvozaException
                    newEx = New cTools.SyvozaException(My.Resources.ErrorErreurDExecutionDeProcedureStockee, ex)
                    newEx.AddParam("procName", procName)
                    Dim enumer As IEnumerator = sqlComm.Parameters.GetEnumerator
                    Do While enumer.MoveNext
                        newEx.AddParam("paramName", CType(enumer.Current, SqlParameter).ParameterName)
                        If CType(enumer.Current, SqlParameter).Value Is DBNull.Value Then
                            newEx.AddParam("paramValue", "<NULL>")
                        Else
                            newEx.AddParam("paramValue", CStr(CType(enumer.Current, SqlParameter).Value))
                        End If
                    Loop
                    tr.TraceFunctionExit("Throw Ex")
                    Throw newEx
                End If

                '------------------------------------------------------------------------
                ' Affichage du message d'erreur et traitement de la demande utilisateur
                tr.TraceMsg("C'est un pb de connexion: affichage message", TraceLevel.Verbose)
                ' Otherwise it is a connection problem, and the user chooses how to go on.
                Select Case Syvoza.slTools.SyvozaMessage.Show( _
                        Syvoza.slTools.cTools.GetConnexionErrorStr(Status), _
                        My.Resources.ErrorVousPouvezArreterLeProgrammeReessayerLOperationOuEssayer, _
                        "Erreur de connexion", _
                        SyvozaMessageBoxButtons.AbortRetryIgnore, _
                        System.Windows.Forms.MessageBoxIcon.Error)

                    Case System.Windows.Forms.DialogResult.Abort
                        tr.TraceMsg("Abort", TraceLevel.Verbose)
                        ' Application.Exit only queues shutdown, so the exception is still thrown
                        ' to stop the caller from continuing as if the call succeeded.
                        System.Windows.Forms.Application.Exit()
                        Dim newEx As cTools.SyvozaException
                        newEx = New cTools.SyvozaException(My.Resources.ErrorErreurDeConnexionLorsDeLExecutionDeProcedureStockee, ex)
                        newEx.AddParam("procName", procName)
                        tr.TraceFunctionExit("Throw Ex (fin de l'appli)")
                        Throw newEx

                    Case System.Windows.Forms.DialogResult.Retry
                        tr.TraceMsg("Retry", TraceLevel.Verbose)
                        ' Retry calls Exec again, so each further failure shows the dialog again
                        ' from a nested call.
                        Dim retVal As Boolean = Exec()
                        tr.TraceFunctionExit(retVal)
                        Return retVal

                    ' Ignore still throws, so the caller never treats the failed call as done.
                    Case System.Windows.Forms.DialogResult.Ignore
                        tr.TraceMsg("Ignore", TraceLevel.Verbose)
                        tr.TraceFunctionExit(My.Resources.ErrorThrowExErreurExecutionTentativeDIgnorer)
                        Dim newEx As cTools.SyvozaException
                        newEx = New cTools.SyvozaException(My.Resources.ErrorErreurDeConnexionLorsDeLExecutionDeProcedureStockee, ex)
                        newEx.AddParam("procName", procName)
                        Throw newEx
                End Select
            End If

            'on renvoit False mais il faut aussi traiter ça dans le programme appelant
            tr.TraceFunctionExit("False (erreur execution mais NoDisplay)")
            ' Reached only when NoErrorDisplay was called.
            Return False
        End Try

        tr.TraceFunctionExit(True)
        Return True
    End Function

    ''' <summary>
    ''' Unlike Exec, the reconnect path reopens the same connection and ignores any transaction, and
    ''' on a connection problem Abort and Ignore return Nothing instead of throwing. Callers must
    ''' check for Nothing and close the reader, which keeps the connection busy.
    ''' </summary>
    Public Function ExecReader() As SqlDataReader
        tr.TraceFunctionEntry()
        tr.TraceVar("procName", procName, TraceLevel.Verbose)
        If gTxMgr Is Nothing Then
            Throw New cTools.SyvozaException("Erreur d'initialisation de la procédure stockée. txMgr non initialisé")
        End If

        Dim myReader As SqlDataReader

        If myCon.State <> ConnectionState.Open Then
            myCon.Open()
        End If

        sqlComm.Connection = myCon
        Try
            myReader = sqlComm.ExecuteReader()
        Catch ex As SqlException
            If displayError Then

                Dim Status As ConnectionStatus
                If Not gTxMgr.IsCurrentConnectionStillOpened(myCon) Then
                    tr.TraceMsg("La connexion a été fermée: reconnexion et reexecution", TraceLevel.Verbose)
                    Try
                        ' Any failure here, including Open on a connection that is not closed, is
                        ' swallowed and falls through to the status check.
                        myCon.Open()
                        myReader = sqlComm.ExecuteReader()
                        tr.TraceFunctionExit("True 2")
                        Return myReader
                    Catch e As Exception
                        tr.TraceMsg("impossible de se reconnecter", TraceLevel.Verbose)
                    End Try
                End If

                Status = gTxMgr.CheckSQLConnection()
                ' The same parameter dump as in Exec goes into the exception.
                If Status = ConnectionStatus.ConnectionOK Then
                    Dim newEx As cTools.SyvozaException
                    newEx = New cTools.SyvozaException(My.Resources.ErrorErreurDExecutionDeProcedureStockee, ex)
                    newEx.AddParam("procName", procName)
                    Dim enumer As IEnumerator = sqlComm.Parameters.GetEnumerator
                    Do While enumer.MoveNext
                        newEx.AddParam("paramName", CType(enumer.Current, SqlParameter).ParameterName)
                        If CType(enumer.Current, SqlParameter).Value Is DBNull.Value Then
                            newEx.AddParam("paramValue", "<NULL>")
                        Else
                            newEx.AddParam("paramValue", CStr(CType(enumer.Current, SqlParameter).Value))
                        End If
                    Loop
                    Throw newEx
                End If

                '------------------------------------------------------------------------
                ' Affichage du message d'erreur et traitement de la demande utilisateur
                Select Case Syvoza.slTools.SyvozaMessage.Show( _
                    Syvoza.slTools.cTools.GetConnexionErrorStr(Status), _
                    My.Resources.ErrorVousPouvezArreterLeProgrammeReessayerLOperationOuEssayer, _
                    "Erreur de connexion", _
                    SyvozaMessageBoxButtons.AbortRetryIgnore, _
                    System.Windows.Forms.MessageBoxIcon.Error)

                    Case System.Windows.Forms.DialogResult.Abort
                        System.Windows.Forms.Application.Exit()
                        ' Returns Nothing after requesting shutdown, so callers must stop on a
                        ' Nothing reader.
                        Return Nothing

                    Case System.Windows.Forms.DialogResult.Retry
                        Return ExecReader()

                    Case System.Windows.Forms.DialogResult.Ignore
                        tr.TraceFunctionExit("False (erreur execution). Tentative d'ignorer")
                        Return Nothing
                End Select
            End If

            tr.TraceFunctionExit("erreur execution")
            Return Nothing
        End Try

        tr.TraceFunctionExit("reader")
        Return myReader
    End Function

    Public Sub WriteProcValues(ByVal sw As System.IO.StreamWriter)
        Dim prm As SqlParameter
        ' The line is the procedure name followed by each value, each piece ending in the
        ' separator. Procedure P with values 5 and DBNull gives P, sep, 5, sep, {System.DBNull},
        ' sep.
        Dim sb As New System.Text.StringBuilder(sqlComm.CommandText & CStr(procParamSep))
        For Each prm In sqlComm.Parameters
            ' Nothing and DBNull both become the same marker, so both read back as DBNull.
            If prm.Value Is Nothing OrElse prm.Value Is DBNull.Value Then
                sb.Append("{System.DBNull}")
            Else
                ' ToString uses the current culture for dates and numbers. ReadProcValues converts
                ' back with CDate and CDbl, which also use it, so a saved line reads back
                ' correctly only under the same culture.
                sb.Append(prm.Value.ToString)
            End If
            sb.Append(procParamSep)
        Next

        sw.WriteLine(sb.ToString)
    End Sub

    Public Function ReadProcValues(ByVal paramStr As String) As Boolean
        ' The trailing separator adds an empty last element. The P example splits into 4 items:
        ' name, two values, empty; 4 - 2 gives the 2 parameters checked below.
        Dim params() As String = paramStr.Split(procParamSep)
        Dim i As Integer

        If params(0) <> sqlComm.CommandText Then
            Throw New cTools.SyvozaException(String.Format( _
                "Erreur de lecture de la sauvegarde de vente.{0}Nom de procédure attendu: {1}. Nom de procédure lu: {2}", _
                ControlChars.NewLine, sqlComm.CommandText, params(0)))
        End If

        If params.Length - 2 <> sqlComm.Parameters.Count Then
            Throw New cTools.SyvozaException(String.Format( _
                "Erreur de lecture de la sauvegarde de vente.{0}Nombre de paramètres attendus: {1}. Nombre de paramètres lus: {2}", _
                ControlChars.NewLine, sqlComm.Parameters.Count, params.Length - 2))
        End If

        ' Values are assigned by position, so the parameters must have been added in the same
        ' order as when the line was written.
        For i = 0 To sqlComm.Parameters.Count - 1
            If params(i + 1).ToString = "{System.DBNull}" Then
                sqlComm.Parameters(i).Value = DBNull.Value
            Else
                ' Conversion follows each parameter's DbType, which a parameter created from a
                ' value takes from that value's type. Byte and Int16 parameters receive an
                ' Integer, and Decimal ones receive a Double.
                Select Case sqlComm.Parameters(i).DbType
                    Case DbType.AnsiString, DbType.String
                        sqlComm.Parameters(i).Value = params(i + 1)
                    Case DbType.Boolean
                        sqlComm.Parameters(i).Value = CBool(params(i + 1))
                    Case DbType.Byte, DbType.Int16, DbType.Int32
                        sqlComm.Parameters(i).Value = CInt(params(i + 1))
                    Case DbType.Int64
                        sqlComm.Parameters(i).Value = CLng(params(i + 1))
                    Case DbType.Double, DbType.Decimal
                        sqlComm.Parameters(i).Value = CDbl(params(i + 1))
                    Case DbType.DateTime
                        sqlComm.Parameters(i).Value = CDate(params(i + 1))
                    ' Any other type, such as a Guid or binary data, cannot be restored from the
                    ' text line and raises an error.
                    Case Else
                        Throw New cTools.SyvozaException( _
                            "Type de paramètre non supporté: " & sqlComm.Parameters(i).DbType.ToString)
                End Select
            End If
        Next

        Return True
    End Function
End Class
