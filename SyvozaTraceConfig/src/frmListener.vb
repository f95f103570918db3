' Shows trace messages raised by a DebugListener in a rich text box. The listener is created and
' started on Load, and each DebugMessageAvailable event is posted to the UI thread with
' BeginInvoke. There UpdateUIProc filters the message by process name and appends it. The
' isClosing flag, set on FormClosing, stops new posts before FormClosed stops the listener. Menu
' items pause or resume listening, and clear, save, copy or select the trace.
Imports Syvoza.slMiscCS

Public Class frmListener

    Private WithEvents _debugListener As DebugListener
    Private isClosing As Boolean = False

    ''' <summary>
    ''' When True, only processes named in the fixed list in UpdateUIProc are shown; nothing in this
    ''' form sets it to False.
    ''' </summary>
    Private filterProcess As Boolean = True

    Private Delegate Sub UpdateUIHandler(ByVal [message] As String, ByVal [procId] As Integer)
    ''' <summary>
    ''' Runs on the UI thread through BeginInvoke. While filtering, a message is kept only if its process
    ''' name occurs anywhere in the list, so messages from an exited process are dropped.
    ''' </summary>
    Private Sub UpdateUIProc(ByVal [message] As String, ByVal [procId] As Integer)
        'Si on est en mode filtrage des process
        If filterProcess AndAlso InStr("Detail,Caisse,Admin,Import,Etiq", GetProcessName(procId)) = 0 Then
            Return
        End If

        ' Static, so it lasts across calls: a message that is exactly one space is held and
        ' prepended to the next other message, e.g. " ", " ", "abc" appends "  abc".
        Static buffer As String = ""

        If message = " " Then
            buffer &= " "
        Else
            rtbTrace.AppendText(buffer & message)

            rtbTrace.ScrollToCaret()
            buffer = ""
        End If

    End Sub
    Private Function GetProcessName(ByVal [pid] As Integer) As String
        ' A pid of -1 is answered with the name of the current process, with no lookup.
        If pid = -1 Then Return System.Diagnostics.Process.GetCurrentProcess().ProcessName
        Try
            ' For a mono process the cmdline is split on NUL characters, so "mono\0App.exe\0"
            ' yields "App".
            Dim name As String = System.Diagnostics.Process.GetProcessById(pid).ProcessName
            ' Under Mono another program's process is mono itself: its name is the .exe it runs.
            If name.StartsWith("mono") Then name = IO.Path.GetFileNameWithoutExtension(IO.File.ReadAllText("/proc/" & pid & "/cmdline").Split(ChrW(0)).First(Function(a) a.ToLower.EndsWith(".exe")))
            Return name
        Catch
            Return "<exited>"
        End Try
    End Function

    Private Sub frmListener_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Stops the listener started in Load so that it raises no more events once the form is
        ' gone.
        _debugListener.Stop()
    End Sub

    Private Sub frmListener_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        isClosing = True
    End Sub

    Private Sub frmListener_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The listener runs from Load until FormClosed, apart from pauses made through mniStop.
        _debugListener = New DebugListener

        _debugListener.Start()
    End Sub

    Private Sub ArrêterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniStop.Click
        If _debugListener.IsRunning Then
            _debugListener.Stop()
            ' The menu text names what the next click will do: Démarrer after stopping, Arrêter
            ' after starting.
            mniStop.Text = "Démarrer"
        Else
            _debugListener.Start()
            mniStop.Text = "Arrêter"
        End If
    End Sub

    Private Sub _debugListener_DebugMessageAvailable(ByVal sender As Object, ByVal e As Syvoza.slMiscCS.DebugMessageAvailableEventArgs) Handles _debugListener.DebugMessageAvailable
        ' FormClosing sets the flag before FormClosed stops the listener; the post does not block,
        ' and a form already gone is skipped.
        If isClosing OrElse Me.IsDisposed Then Return
        ' BeginInvoke throws InvalidOperationException when the window handle does not exist, and
        ' that message is then dropped silently.
        Try
            ' The arguments follow the order UpdateUIHandler declares: message, then process id.
            Me.BeginInvoke(New UpdateUIHandler(AddressOf UpdateUIProc), New Object() {e.Message, e.ProcId})
        Catch ex As InvalidOperationException
        End Try
    End Sub

    Private Sub mniClean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniClean.Click
        rtbTrace.Clear()
    End Sub

    Private Sub mniQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniQuit.Click
        Me.Close()
    End Sub

    Private Sub mniSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniSave.Click
        Using dlg As New SaveFileDialog

            dlg.InitialDirectory = Application.StartupPath
            dlg.Filter = "Fichier RTF(*.rtf)|*.rtf"
            dlg.Title = "Sélection du fichier"
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' SaveFile given only a path writes RTF, which matches the dialog filter.
                rtbTrace.SaveFile(dlg.FileName)
            End If
        End Using
    End Sub

    Private Sub mniCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniCopy.Click
        ' Copies the whole trace as plain text, not just the selection; the length check avoids
        ' passing empty text to SetText, which rejects it.
        If rtbTrace.TextLength > 0 Then My.Computer.Clipboard.SetText(rtbTrace.Text, TextDataFormat.Text)
    End Sub

    Private Sub mniSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniSelectAll.Click
        rtbTrace.SelectAll()
    End Sub

End Class
