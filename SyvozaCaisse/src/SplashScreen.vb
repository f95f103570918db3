''' <summary>
''' Start-up screen of the till, shown by the application framework (My.Application) on its own
''' thread until the main form is loaded. frmCaisse2's Load reports its steps here: Connecting
''' while the database is reached, then SetLabel for each loading step.
''' </summary>
Public NotInheritable Class SplashScreen

    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim myVersion As New AssemblyInfo
        lblTitle.Text = My.Resources.TitleSyvozaCaisse
        lblVersion.Text = String.Format(My.Resources.TxtVersion0, myVersion.ShortVersion)
        lblCopyright.Text = myVersion.Copyright
    End Sub

    ''' <summary>
    ''' Shows or hides the connection indicator. The calls come from the main thread, so they are
    ''' passed on to the splash screen's thread.
    ''' </summary>
    Public Sub Connecting(ByVal isConnecting As Boolean)
        If InvokeRequired Then
            Invoke(New Action(Of Boolean)(AddressOf Connecting), isConnecting)
            Return
        End If
        pbConnecting.Visible = isConnecting
        If isConnecting Then lblStatus.Text = "Connexion à la base de données en cours..."
        ShowNow()
    End Sub

    ''' <summary>
    ''' Shows the current start-up step.
    ''' </summary>
    Public Sub SetLabel(ByVal text As String)
        If InvokeRequired Then
            Invoke(New Action(Of String)(AddressOf SetLabel), text)
            Return
        End If
        pbConnecting.Visible = False
        lblStatus.Text = text
        ShowNow()
    End Sub

    ''' <summary>
    ''' Paints the change at once: where the splash screen shares the thread that runs the
    ''' start-up (under Mono), no message is handled until the main form is loaded.
    ''' </summary>
    Private Sub ShowNow()
        Refresh()
        Application.DoEvents()
    End Sub

End Class
