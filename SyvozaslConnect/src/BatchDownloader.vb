Imports System.IO
Imports System.Net
Imports System.Threading
Imports Syvoza.slTools

''' <summary>
''' Downloads a list of URLs, one after the other, into a local folder. It runs on the caller's
''' thread (frmFileTransfer starts it on a worker thread) and reports through its events. A file
''' is named after the last part of its URL, so it matches the key the transfer list was built
''' from. Setting cancelEvent stops the batch; the file being read is then dropped.
''' </summary>
Public Class BatchDownloader
    Implements IDisposable

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr

    Public Event StateChanged As EventHandler(Of DownloadEventArgs)
    Public Event FileChanged As EventHandler(Of DownloadEventArgs)
    Public Event CurrentProgressChanged As EventHandler(Of DownloadEventArgs)
    Public Event TotalProgressChanged As EventHandler(Of DownloadEventArgs)
    Public Event DownloadSuccess As EventHandler(Of DownloadEventArgs)
    Public Event DownloadFailed As EventHandler(Of DownloadEventArgs)

    Private Const BUFFER_SIZE As Integer = 8192

    Public Sub Download(ByVal urlList As String(), ByVal destinationDirectory As String, ByVal cancelEvent As ManualResetEvent)
        tr.TraceFunctionEntry()
        If Not Directory.Exists(destinationDirectory) Then Directory.CreateDirectory(destinationDirectory)

        For i As Integer = 0 To urlList.Length - 1
            If cancelEvent.WaitOne(0) Then Exit For
            Dim fileName As String = urlList(i).Substring(urlList(i).LastIndexOf("/"c) + 1)
            tr.TraceVar("url", urlList(i), TraceLevel.Verbose)
            RaiseEvent FileChanged(Me, New DownloadEventArgs(fileName))
            RaiseEvent StateChanged(Me, New DownloadEventArgs("Téléchargement de " & fileName))
            Try
                If DownloadFile(urlList(i), Path.Combine(destinationDirectory, fileName), cancelEvent) Then
                    RaiseEvent DownloadSuccess(Me, New DownloadEventArgs(fileName))
                End If
            Catch ex As Exception
                tr.TraceMsg("Erreur: " & cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
                RaiseEvent DownloadFailed(Me, New DownloadEventArgs(fileName, ex.Message))
            End Try
            RaiseEvent TotalProgressChanged(Me, New DownloadEventArgs(CInt((i + 1) * 100 \ urlList.Length)))
        Next
        RaiseEvent StateChanged(Me, New DownloadEventArgs("Terminé"))
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' The data goes to destFile & ".tmp" first, so a failed or canceled download leaves an
    ''' existing file as it was. Returns False when canceled.
    ''' </summary>
    Private Function DownloadFile(ByVal url As String, ByVal destFile As String, ByVal cancelEvent As ManualResetEvent) As Boolean
        Dim tmpFile As String = destFile & ".tmp"
        Try
            Using response As WebResponse = WebRequest.Create(url).GetResponse(), _
                    input As Stream = response.GetResponseStream(), _
                    output As New FileStream(tmpFile, FileMode.Create)
                Dim total As Long = response.ContentLength
                Dim done As Long = 0
                Dim lastPercent As Integer = -1
                Dim buffer(BUFFER_SIZE - 1) As Byte
                Dim n As Integer = input.Read(buffer, 0, buffer.Length)
                While n > 0
                    If cancelEvent.WaitOne(0) Then Return False
                    output.Write(buffer, 0, n)
                    done += n
                    ' Without a length from the server the bar stays until the file is complete.
                    If total > 0 AndAlso CInt(done * 100 \ total) <> lastPercent Then
                        lastPercent = CInt(done * 100 \ total)
                        RaiseEvent CurrentProgressChanged(Me, New DownloadEventArgs(lastPercent))
                    End If
                    n = input.Read(buffer, 0, buffer.Length)
                End While
            End Using
            File.Copy(tmpFile, destFile, True)
            RaiseEvent CurrentProgressChanged(Me, New DownloadEventArgs(100))
            Return True
        Finally
            If File.Exists(tmpFile) Then File.Delete(tmpFile)
        End Try
    End Function

    ''' <summary>
    ''' Nothing is held between downloads; each response is closed as soon as it is read.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
