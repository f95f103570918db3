' Shows the progress of a batch HTTP download and reports each file's outcome through
' DownloadFinished. The constructor normalises the server directory. StartDownload builds one URL
' per key of the file table, runs BatchDownload on a worker thread, and pumps UI messages until
' that thread ends, so the call blocks while the form stays responsive. Downloader events arrive
' on the worker thread and are marshalled with Invoke to UI-thread targets that update the label
' and progress bars or raise DownloadFinished. StopDownload signals the shared cancel event that
' the downloader receives.
Imports Syvoza.slTools
Public Class frmFileTransfer

#Region "Properties"
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    Dim m_Server As String      ' server name
    Dim m_ServerDirectory As String  ' server directory
    ''' <summary>
    ''' Fixed port placed between the host and the directory in every URL.
    ''' </summary>
    Dim m_port As Integer = 3454
    Dim urlList As String()
    Dim destinationDirectory As String
    ''' <summary>
    ''' Recreated for each StartDownload and handed to the downloader, and StopDownload sets it to
    ''' request cancellation.
    ''' </summary>
    Dim cancelEvent As System.Threading.WaitHandle
    ''' <summary>
    ''' Set only by StopDownload.
    ''' </summary>
    Dim m_transferCanceled As Boolean

    Public Event DownloadFinished As EventHandler(Of DownloadFinishedEventArgs)

    ''' <summary>
    '''  A boolean to retrieve the status of the transfer
    '''   True once the download has been stopped
    ''' </summary>
    Public ReadOnly Property TransferCanceled() As Boolean
        Get
            Return m_transferCanceled
        End Get
    End Property

    Sub StartDownload(ByVal fileList As Hashtable, ByVal destDirectory As String)
        tr.TraceFunctionEntry(True)
        Me.destinationDirectory = destDirectory
        Dim baseAddress As String
        Try
            Dim idx As Integer = 0
            baseAddress = "http://" & m_Server & ":" & m_port & m_ServerDirectory
            tr.TraceVar("baseAddress", baseAddress, TraceLevel.Verbose)
            ReDim urlList(fileList.Values.Count - 1)
            For Each file As String In fileList.Keys
                urlList(idx) = baseAddress & file
                idx += 1
            Next
            ' The previous event is closed and replaced by a fresh unsignalled one, so a stop
            ' requested during an earlier run does not cancel this one.
            If cancelEvent IsNot Nothing Then cancelEvent.Close()
            cancelEvent = New Threading.ManualResetEvent(False)
            Dim bdl As New Threading.Thread(AddressOf BatchDownload)
            bdl.Start()
            ' Pumps messages while waiting so the worker's Invoke calls can run on this thread,
            ' because a plain blocking join would leave those calls waiting forever.
            While bdl.IsAlive
                Application.DoEvents()
                System.Threading.Thread.Sleep(10)
            End While
            bdl = Nothing
        Catch ex As Exception
            ' Only errors from building the URLs or starting the thread land here, since failures
            ' inside the worker are handled in BatchDownload.
            tr.TraceMsg("Erreur: " & ex.Message, TraceLevel.Verbose)
            SyvozaMessage.Show(ex.Message, My.Resources.TxtErreurDeTelechargement, Nothing, MessageBoxIcon.Error)
        End Try
        tr.TraceFunctionExit()

    End Sub

    Private Sub BatchDownload()
        Try
            'perform batch download
            Using batchDownloader As New BatchDownloader
                AddHandler batchDownloader.StateChanged, AddressOf StateChanged
                AddHandler batchDownloader.CurrentProgressChanged, AddressOf SingleProgressChanged
                AddHandler batchDownloader.FileChanged, AddressOf bDL_FileChanged
                AddHandler batchDownloader.TotalProgressChanged, AddressOf bDL_TotalProgressChanged
                AddHandler batchDownloader.DownloadSuccess, AddressOf bDL_DownloadSuccess
                AddHandler batchDownloader.DownloadFailed, AddressOf bDL_DownloadFailed
                AddHandler batchDownloader.TotalProgressChanged, AddressOf bDL_TotalProgressChanged

                ' Download runs synchronously on this worker thread, and the Using block disposes
                ' the downloader once it returns or throws.
                batchDownloader.Download(urlList, destinationDirectory, CType(cancelEvent, Threading.ManualResetEvent))
            End Using
        Catch ex As Exception
            tr.TraceMsg("Erreur: " & ex.Message, TraceLevel.Verbose)
            ' An exception is reported as a failure with an empty file name, and only while the
            ' form still has a live window handle, which Invoke requires.
            If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then
                Me.Invoke(failedDownloading, String.Empty, ex.Message)
            End If
        End Try

    End Sub

    Sub StopDownload()
        CType(cancelEvent, Threading.ManualResetEvent).Set()
        m_transferCanceled = True
    End Sub

#End Region

#Region "Invoke-safe delegates"
    ''' <summary>
    ''' Each downloader event handler below calls Me.Invoke with the matching delegate field, so its
    ''' target runs on the UI thread that owns the controls.
    ''' </summary>
    Delegate Sub IntDelegate(ByVal value As Integer)
    Delegate Sub StringDelegate(ByVal value As String)
    Delegate Sub TwoStringDelegate(ByVal value As String, ByVal value2 As String)

    Sub SingleProgressChanged(ByVal sender As Object, ByVal e As DownloadEventArgs)
        Me.Invoke(singlePercentChanger, e.PercentDone)
    End Sub

    Private Sub StateChanged(ByVal sender As Object, ByVal e As DownloadEventArgs)
        Me.Invoke(statusChanger, e.DownloadState)
    End Sub

    Private Sub bDL_FileChanged(ByVal sender As Object, ByVal e As DownloadEventArgs)
        Me.Invoke(fileNameChanger, e.DownloadState)
    End Sub

    Private Sub bDL_TotalProgressChanged(ByVal sender As Object, ByVal e As DownloadEventArgs)
        Me.Invoke(totalPercentChanger, e.PercentDone)
    End Sub
    Private Sub bDL_DownloadSuccess(ByVal sender As Object, ByVal e As DownloadEventArgs)
        Me.Invoke(successDownloading, e.FileName)
    End Sub
    Private Sub bDL_DownloadFailed(ByVal sender As Object, ByVal e As DownloadEventArgs)
        Me.Invoke(failedDownloading, e.FileName, e.ErrorStr)
    End Sub

    ''' <summary>
    ''' Delegate instances are created once per form, each bound to its UI-thread target.
    ''' </summary>
    Dim fileNameChanger As StringDelegate = AddressOf ChangeFileName
    Dim statusChanger As StringDelegate = AddressOf ChangeStatus
    Dim singlePercentChanger As IntDelegate = AddressOf ChangeSinglePercent
    Dim totalPercentChanger As IntDelegate = AddressOf ChangeTotalPercent
    Dim successDownloading As StringDelegate = AddressOf DownloadingSuccess
    Dim failedDownloading As TwoStringDelegate = AddressOf DownloadingFailed


#End Region

#Region "Invoke-safe delegate targets"
    Private Sub ChangeFileName(ByVal fileName As String)
        Me.lblFileName.Text = fileName
    End Sub
    Private Sub ChangeStatus(ByVal status As String)
    End Sub
    Private Sub ChangeSinglePercent(ByVal percent As Integer)
        ' The percent is assigned directly, so it must lie within the bar's Minimum to Maximum
        ' range or the assignment throws.
        Me.pbFile.Value = percent
    End Sub
    Private Sub ChangeTotalPercent(ByVal percent As Integer)
        Me.pbTotal.Value = percent
    End Sub
    Private Sub DownloadingSuccess(ByVal fileName As String)
        ' Because this runs through Invoke, DownloadFinished subscribers are called on the UI
        ' thread.
        RaiseEvent DownloadFinished(Me, New DownloadFinishedEventArgs(True, fileName))
    End Sub
    Private Sub DownloadingFailed(ByVal fileName As String, ByVal transferError As String)
        RaiseEvent DownloadFinished(Me, New DownloadFinishedEventArgs(False, fileName, transferError))
    End Sub

    Private Sub btStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btStop.Click
        StopDownload()
    End Sub

#End Region


    Public Sub New(ByVal server As String, ByVal serverDirectory As String)
        InitializeComponent()

        m_Server = server
        m_ServerDirectory = serverDirectory
        'Rajouter le slash si nécessaire
        If (Not m_ServerDirectory.StartsWith("/")) Then _
         m_ServerDirectory = "/" + m_ServerDirectory
        '-- rajoute le slash pour fermer le repertoire
        If (Not m_ServerDirectory.EndsWith("/")) Then _
         m_ServerDirectory = m_ServerDirectory + "/"
    End Sub


End Class
