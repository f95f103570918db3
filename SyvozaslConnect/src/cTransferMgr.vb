' Moves files from the server to this workstation and polls the database for pending transfers,
' messages and backups. Each Start method fills fileList with file names mapped to transfer-row
' ids, sets destinationDirectory and a new frmFileTransfer, then StartTransfer runs
' ProcessDownload on a worker thread while the caller waits. As each file finishes, the form's
' DownloadFinished event reaches FileTransferFinished, which deletes the row on success or records
' the error in failedFileList for ProcessDownload's retry prompt. The two timers only query the
' database and raise events; listeners decide when to start a transfer.
Imports System.IO, System.Threading, System.Text
Imports System.Data.SqlClient
Imports Syvoza.slTools
Imports Syvoza.slBase

Public Class cTransferMgr
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr
    Private _serverName As String
    Private _imageDirectory As String
    Private destinationDirectory As String
    Friend WithEvents imageFileTransferTimer As System.Windows.Forms.Timer
    Friend WithEvents messageTimer As System.Windows.Forms.Timer
    Private downloadThread As Thread
    Private WithEvents frmTransfer As frmFileTransfer
    Public Event ImageFileTransferAvailable As EventHandler
    Public Event MessageAvailable As EventHandler(Of MessageAvailableEventArgs)
    Public Event BackupTransferAvailable As EventHandler(Of BackupTransferAvailableEventArgs)


    ''' <summary>
    ''' Maps file name to the Int64 id of its transfer row; the Start methods clear and refill it
    ''' before each transfer.
    ''' </summary>
    Private fileList As Hashtable
    ''' <summary>
    ''' Maps file name to the error text reported by the form; filled during a transfer and read by
    ''' ProcessDownload after StartDownload returns.
    ''' </summary>
    Private failedFileList As Hashtable

    ''' <summary>
    ''' Set True when a transfer ends canceled; nothing in this class sets it back to False, so it
    ''' stays True for later transfers on the same instance.
    ''' </summary>
    Private m_transferCanceled As Boolean
    ''' <summary>
    ''' Reset to False at the start of each ProcessDownload run.
    ''' </summary>
    Private m_TransferFailed As Boolean

    ''' <summary>
    ''' Only this constructor creates the timers; the server-name-only constructor leaves them
    ''' Nothing.
    ''' </summary>
    Sub New(ByVal serverName As String, ByVal imageDirectory As String)
        MyBase.New()
        _serverName = serverName
        _imageDirectory = imageDirectory

        ' The client update folder is created up front so StartUpdateTransfer has an existing
        ' destination.
        If Directory.Exists(ClientUpdateDirectory) = False Then
            Directory.CreateDirectory(ClientUpdateDirectory)
        End If

        fileList = New Hashtable
        failedFileList = New Hashtable

        imageFileTransferTimer = New System.Windows.Forms.Timer
        messageTimer = New System.Windows.Forms.Timer

        ' Only distant workstations poll for image transfers; the message timer runs for every
        ' instance built by this constructor.
        If MyPoste.IsDistant Then
            imageFileTransferTimer.Interval = 3600000   ' check every hour
            imageFileTransferTimer.Start()
        End If

        messageTimer.Interval = 180000  ' check every 3 minutes
        messageTimer.Start()

    End Sub

    ''' <summary>
    ''' No timers are created here, so the timer Start and Stop methods below are only usable on
    ''' instances from the other constructor.
    ''' </summary>
    Sub New(ByVal ServerName As String)
        MyBase.New()
        _serverName = ServerName
        fileList = New Hashtable
        failedFileList = New Hashtable
    End Sub

    Public Shared Sub ClearTransfer(ByVal id As Long)
        Using pr As New cProcExec("DeleteTransfer", True)
            pr.AddParam("id", id)
            pr.Exec()
        End Using
    End Sub

    Public Shared Sub AddFile(ByVal idPoste As Integer, ByVal fileName As String)
        Using pr As New cProcExec("AddFileTransfer")
            pr.AddParam("idPosteDest", idPoste)
            pr.AddParam("fileName", fileName)
            pr.AddParam("type", CInt(transferType.image))
            pr.Exec()
        End Using
    End Sub

    Public Shared Sub DeleteFileTransfer(ByVal idPoste As Integer, ByVal type As cTransferMgr.transferType)
        Using pr As New cProcExec("DeleteFileTransfer")
            pr.AddParam("idPosteDest", idPoste)
            pr.AddParam("type", CInt(type))
            pr.Exec()
        End Using
    End Sub

    Sub StartImageTransfer()
        If _imageDirectory Is Nothing Then
            SyvozaMessage.Show(My.Resources.TxtLeRepertoireDesImagesNEstPasDefiniOuNePeutEtreAccedeModifiezLesOptionsEtReessayez, My.Resources.TxtTransfer, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The hourly check is paused because StartTransfer(True) pumps messages, and a tick could
        ' otherwise raise ImageFileTransferAvailable mid-transfer; it restarts once the transfer
        ' returns.
        Me.imageFileTransferTimer.Stop()

        FillFileList(transferType.image)
        destinationDirectory = _imageDirectory

        frmTransfer = New frmFileTransfer(_serverName, "/Images/")
        StartTransfer(True)
        imageFileTransferTimer.Start()
    End Sub

    Private Sub FillFileList(ByVal type As cTransferMgr.transferType)
        Dim file As String

        tr.TraceFunctionEntry(False)
        fileList.Clear()
        failedFileList.Clear()

        ' Each row holds the transfer id in column 0 and the file name in column 1; a row with an
        ' empty name cannot be downloaded, so its row is deleted at once instead of queued.
        Using pr As New cProcExec("GetTransferFileList", True)
            pr.AddParam("idPosteDest", MyPoste.PosteId)
            pr.AddParam("type", CInt(type))
            Dim dr As SqlDataReader = pr.ExecReader
            While dr.Read
                file = dr.GetString(1)
                If file.Length = 0 Then
                    ClearTransfer(dr.GetInt64(0))
                Else
                    ' Duplicate names keep the first row's id, so only that row is deleted when
                    ' the file succeeds.
                    If fileList.Contains(file) = False Then
                        fileList.Add(file, dr.GetInt64(0))
                    End If
                End If
            End While
            dr.Close()
        End Using
        tr.TraceFunctionExit()
    End Sub

    Public Sub StartUpdateTransfer(ByVal fileName As String)
        tr.TraceFunctionEntry(True)
        tr.TraceVar("filename", fileName, TraceLevel.Verbose)
        fileList.Clear()
        failedFileList.Clear()
        ' Update and backup files come from the caller rather than the transfer table, so -1 fills
        ' the id slot.
        fileList.Add(fileName, -1)
        destinationDirectory = ClientUpdateDirectory

        frmTransfer = New frmFileTransfer(_serverName, ServerUpdateDirectory)
        ' False: the caller blocks without pumping messages until the download ends.
        StartTransfer(False)
        tr.TraceFunctionExit()
    End Sub

    Public Sub StartBackupTransfer(ByVal fileName As String)
        Dim backupDirectory As String = Application.StartupPath + "\Backup"

        If My.Computer.FileSystem.DirectoryExists(backupDirectory) = False Then
            My.Computer.FileSystem.CreateDirectory(backupDirectory)
        End If

        fileList.Clear()
        failedFileList.Clear()
        fileList.Add(fileName, -1)
        destinationDirectory = backupDirectory
        frmTransfer = New frmFileTransfer(_serverName, ServerTransferBackupDirectory)
        StartTransfer(True)
    End Sub

    ''' <summary>
    ''' Both members equal 0, so fullTransfer and image select the same rows in the transfer
    ''' procedures.
    ''' </summary>
    Public Enum transferType As Integer
        image
        fullTransfer = image
    End Enum

    Public Shared Function CheckFileTransfer(ByVal type As cTransferMgr.transferType) As Boolean
        Try
            Using pr As New cProcExec("CountFileTransfer", True)
                pr.AddParam("idPosteDest", MyPoste.PosteId)
                pr.AddParam("cnt", 0, ParameterDirection.Output)
                pr.AddParam("type", CInt(type))
                pr.Exec()
                ' True whenever the output count is non-zero; any exception, including a database
                ' failure, reads as no pending transfer.
                Return Not (pr.IntParamValue("cnt") = 0)
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function IsTransfering() As Boolean
        ' downloadThread is only set inside StartTransfer, so this is True only while a Start call
        ' is waiting on the worker.
        If downloadThread IsNot Nothing AndAlso downloadThread.IsAlive Then Return True
        Return False
    End Function

    Public Sub AbortTransfer()
        ' frmTransfer exists only between a Start method and the end of ProcessDownload; outside
        ' that window it is Nothing.
        frmTransfer.StopDownload()
    End Sub

    Private Sub StartTransfer(ByVal Background As Boolean)
        tr.TraceFunctionEntry(True)

        ' The caller waits until the worker ends, polling every 10 ms; with Background True,
        ' Application.DoEvents keeps the calling thread's message queue served so windows stay
        ' responsive and timer ticks still fire.
        downloadThread = New Thread(AddressOf ProcessDownload)
        downloadThread.Start()

        While downloadThread.IsAlive
            If Background Then Application.DoEvents()
            Thread.Sleep(10)
        End While
        downloadThread = Nothing
        tr.TraceFunctionExit()
    End Sub

    Private Sub ProcessDownload()
        tr.TraceFunctionEntry(False)

        m_TransferFailed = False
        Try
            frmTransfer.Show()
            ' failedFileList is read right after StartDownload returns, so it holds whatever
            ' errors FileTransferFinished recorded during that call.
            frmTransfer.StartDownload(fileList, destinationDirectory)

            ' Count is used as a condition, so any non-zero count enters this branch.
            If failedFileList.Count Then
                Dim strb As New StringBuilder(My.Resources.TxtErrorLeTransfertDeCesFichiersAEchoue)
                strb.AppendLine()

                For Each file As String In failedFileList.Keys
                    strb.AppendFormat("  - {0}: {1}", file, CType(failedFileList.Item(file), String))
                    strb.AppendLine()
                Next
                strb.AppendLine()
                strb.Append(My.Resources.TxtVoulezVousReessayerPlusTard)

                ' Answering No deletes each failed file's transfer row so it is not offered again;
                ' Yes leaves the rows for the next FillFileList. Either way the run counts as
                ' failed.
                If SyvozaMessage.Show(strb.ToString, My.Resources.TxtErreurDeTransfert, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    For Each file As String In failedFileList.Keys
                        ClearTransfer(CLng(fileList.Item(file)))
                    Next
                End If
                m_TransferFailed = True
            End If

            If frmTransfer.TransferCanceled Then
                tr.TraceMsg("Transfer canceled", TraceLevel.Verbose)
                m_transferCanceled = True
            End If
        Catch ex As Exception
            ' Errors are traced and handed to the global handler instead of escaping the worker
            ' thread.
            tr.TraceMsg(cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
            Dim handler As New cTools.GlobalExceptionHandler
            handler.OnThreadException(New Threading.ThreadExceptionEventArgs(ex))
            handler = Nothing
        Finally
            ' The form is disposed and dropped after every run, so each Start call must create a
            ' new one.
            If frmTransfer IsNot Nothing Then
                frmTransfer.Hide()
                frmTransfer.Dispose()
                frmTransfer = Nothing
            End If
        End Try

        tr.TraceFunctionExit()
    End Sub

    Private Sub FileTransferFinished(ByVal sender As Object, ByVal e As DownloadFinishedEventArgs) Handles frmTransfer.DownloadFinished
        ' For example, a file stored with id 42 that succeeds runs DeleteTransfer with id 42; a
        ' failure records its error text for the prompt in ProcessDownload.
        If e.Success Then
            ClearTransfer(CLng(fileList.Item(e.FileName)))
        Else
            failedFileList.Add(e.FileName, e.TransferError)
        End If
    End Sub

    Public Shared Sub AddMessage(ByVal idPoste As Integer, ByVal title As String, ByVal message As String)
        ' Id 0 means no previous message; the four-argument overload stores it as NULL.
        AddMessage(idPoste, title, message, 0)
    End Sub

    Public Shared Sub AddMessage(ByVal idPoste As Integer, ByVal title As String, ByVal message As String, ByVal idPrevMsg As Integer)
        Using pr As New cProcExec("AddMessage")
            pr.AddParam("idPosteDest", idPoste)
            ' With no current workstation loaded, the sender id is sent as 0.
            If MyPoste Is Nothing Then
                pr.AddParam("idPosteSend", 0)
            Else
                pr.AddParam("idPosteSend", MyPoste.PosteId)
            End If
            If idPrevMsg = 0 Then
                pr.AddParam("idPrevMessage", DBNull.Value)
            Else
                pr.AddParam("idPrevMessage", idPrevMsg)
            End If
            pr.AddParam("title", title)
            pr.AddParam("message", message)
            pr.Exec()
        End Using
    End Sub

    Public Shared Function CheckMessage() As Integer
        Try
            Using pr As New cProcExec("CountNewMessage", True)
                pr.AddParam("idPosteDest", MyPoste.PosteId)
                pr.AddParam("cnt", 0, ParameterDirection.Output)
                pr.Exec()
                ' Exceptions give 0, which the message timer treats as no new messages.
                Return pr.IntParamValue("cnt")
            End Using
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Sub imageFileTransferTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imageFileTransferTimer.Tick
        If Not CheckFileTransfer(cTransferMgr.transferType.image) Then Exit Sub

        RaiseEvent ImageFileTransferAvailable(Me, New EventArgs)
    End Sub

    Private Sub messageTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles messageTimer.Tick
        Dim cnt As Integer = CheckMessage()

        ' Any non-zero count raises the event, passing the count in the event args.
        If cnt Then RaiseEvent MessageAvailable(Me, New MessageAvailableEventArgs(cnt))

        Try
            Using pr As New cProcExec("ShouldTransferBackup", True)
                pr.AddParam("idPosteDest", MyPoste.PosteId)
                ' Output parameter sized 50; an empty returned name means no backup is waiting.
                ' Exceptions are swallowed, so a failed query only skips the backup notification
                ' for that tick.
                pr.AddParam("filename", "", 50, ParameterDirection.Output)
                pr.Exec()
                If pr.StrParamValue("filename").Length Then
                    RaiseEvent BackupTransferAvailable(Me, New BackupTransferAvailableEventArgs(pr.StrParamValue("filename")))
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Sub RestartMessageTimer()
        messageTimer.Start()
    End Sub

    Public Sub StopMessageTimer()
        messageTimer.Stop()
    End Sub

    Public Sub StartImageTimer()
        imageFileTransferTimer.Start()
    End Sub

    Public Sub StopImageTimer()
        imageFileTransferTimer.Stop()
    End Sub

    Public ReadOnly Property TransferCanceled() As Boolean
        Get
            Return m_transferCanceled
        End Get
    End Property

    Public ReadOnly Property TransferFailed() As Boolean
        Get
            Return m_TransferFailed
        End Get
    End Property
End Class


Public Class MessageAvailableEventArgs
    Inherits EventArgs

    Private _count As Integer
    Public Property Count() As Integer
        Get
            Return _count
        End Get
        Set(ByVal Value As Integer)
            _count = Value
        End Set
    End Property

    Public Sub New(ByVal cnt As Integer)
        Me.Count = cnt
    End Sub
End Class


Public Class BackupTransferAvailableEventArgs
    Inherits EventArgs

    Private _fileName As String
    Public Property FileName() As String
        Get
            Return _fileName
        End Get
        Set(ByVal Value As String)
            _fileName = Value
        End Set
    End Property

    Public Sub New(ByVal fileName As String)
        Me.FileName = fileName
    End Sub

End Class
