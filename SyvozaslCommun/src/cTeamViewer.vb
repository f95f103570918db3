Imports Syvoza.slTools

Public Class cTeamViewer

    ''' <summary>
    ''' The program is kept in the parent folder of the startup folder, so it survives changes
    ''' inside the application folder.
    ''' </summary>
    Private Shared TeamViewerFileName As String = Application.StartupPath() & "\..\TeamViewer.exe"

    Public Shared Sub StartTeamViewer()
        Dim dlg As DialogResult

        ' If the program is missing, the user is asked first. Answering No, or a failed download,
        ' ends the call without launching anything.
        If My.Computer.FileSystem.FileExists(TeamViewerFileName) = False Then
            dlg = SyvozaMessage.Show("L'application de contrôle à distance n'a pas encore été téléchargée sur votre ordinateur.", "Voulez-vous l'installer ?", _
                               "Bureau à distance", SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If dlg = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            If Not DownloadTeamViewer() Then
                Exit Sub
            End If
        End If
        Shell(TeamViewerFileName, AppWinStyle.NormalFocus)
    End Sub

    Public Shared Function DownloadTeamViewer() As Boolean

        Try
            ' Any download error, including the 10000 ms connection timeout, returns False.
            My.Computer.Network.DownloadFile(cTools.TeamViewerDownloadURL() & "TeamViewer.exe", _
                                              TeamViewerFileName, "", "", True, 10000, True)
        Catch ex As Exception
            Return False
        End Try

        ' An empty downloaded file is deleted, so the FileExists check below then returns False.
        If My.Computer.FileSystem.GetFileInfo(TeamViewerFileName).Length = 0 Then
            My.Computer.FileSystem.DeleteFile(TeamViewerFileName)
        End If
        Return My.Computer.FileSystem.FileExists(TeamViewerFileName)
    End Function

    ''' <summary>
    ''' There is no error handling here, so a download failure reaches the caller and the setup is
    ''' not launched.
    ''' </summary>
    Public Shared Sub InstallTeamViewerHost()
        Dim path As String = Application.StartupPath() & "\..\TeamViewer_Host_Setup_fr.exe"

        My.Computer.Network.DownloadFile(cTools.TeamViewerDownloadURL() & "TeamViewer_Host_Setup_fr.exe", _
                                          path, "", "", True, 10000, True)
        Shell(path, AppWinStyle.NormalFocus)
    End Sub


End Class
