' Handles the application's lifecycle events. At startup it picks the interface language from a
' "-l" argument or the user-level SYVOZA_LANG variable, stores it in gInterfaceLanguage and sets
' the UI culture. It then forces French date formats. On shutdown it disconnects
' slConnect.defs.gTxMgr, and a second launch only shows a message. Unhandled exceptions either
' trigger recovery of the configuration file or are wrapped in a SyvozaException and passed to
' GlobalExceptionHandler.
Imports Syvoza
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports Syvoza.slBase

Namespace My

    Partial Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim cultureInfo As Globalization.CultureInfo
            ' Lancer en français par défaut

            Dim l$ = ""
            Dim p As Integer

            ' "-l" takes precedence over the environment variable, and its value is the next
            ' argument: with arguments "-x -l en", p is 1 and Count - 1 is 2, so l becomes "en".
            ' If "-l" is the last argument, l stays "" and French is chosen.
            If My.Application.CommandLineArgs.Contains("-l") Then
                p = My.Application.CommandLineArgs.IndexOf("-l")
                If My.Application.CommandLineArgs.Count - 1 > p Then
                    l = My.Application.CommandLineArgs(p + 1)
                End If
            Else
                If Environment.GetEnvironmentVariable("SYVOZA_LANG", EnvironmentVariableTarget.User) IsNot Nothing Then
                    l = Environment.GetEnvironmentVariable("SYVOZA_LANG", EnvironmentVariableTarget.User)
                End If
            End If

            ' French leaves the UI culture untouched, and "sp" maps to the culture "es". An
            ' unknown code only shows an error: gInterfaceLanguage is not assigned here and
            ' startup continues.
            Select Case l
                Case "", "fr"
                    gInterfaceLanguage = InterfaceLanguage.FR
                Case "af"
                    gInterfaceLanguage = InterfaceLanguage.AF
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("af")
                Case "sr"
                    gInterfaceLanguage = InterfaceLanguage.SR
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("sr")
                Case "en"
                    gInterfaceLanguage = InterfaceLanguage.EN
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en")
                Case "ru"
                    gInterfaceLanguage = InterfaceLanguage.RU
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("ru")
                Case "it"
                    gInterfaceLanguage = InterfaceLanguage.IT
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("it")
                Case "sp"
                    gInterfaceLanguage = InterfaceLanguage.SP
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("es")
                Case Else
                    slTools.SyvozaMessage.Show("Ligne de commande incorrecte:", "Langage " & l & " non supporté", "Erreur de lancement")
            End Select

            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(Threading.Thread.CurrentThread.CurrentCulture.Name)
            cultureInfo = New Globalization.CultureInfo("fr-FR")
            Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat = cultureInfo.DateTimeFormat
        End Sub

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
            slConnect.defs.gTxMgr.Disconnect()
        End Sub

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            SyvozaMessage.Show(My.Resources.ErrorCeProgrammeEstDejaLance, My.Resources.TitleErreurDeLancement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' A configuration error is handled by deleting CaisseConfig.xml and moving the backup
            ' into its place if one exists. The move consumes the backup, and either way the user
            ' is told to restart.
            If ExceptionContains(e.Exception, "ConfigurationErrorsException") Then
                Dim configFileName$, backupFileName$

                configFileName = Global.System.Windows.Forms.Application.StartupPath & "\CaisseConfig.xml"
                backupFileName = Global.System.Windows.Forms.Application.StartupPath & "\CaisseConfig.backup.xml"
                My.Computer.FileSystem.DeleteFile(configFileName)
                If My.Computer.FileSystem.FileExists(backupFileName) Then
                    My.Computer.FileSystem.MoveFile(backupFileName, configFileName)
                    SyvozaMessage.Show("Le fichier de configuration de Syvoza Caisse est corrompu.", "Ceci est du en général à un arrêt brutal de la machine.", "Vous devez relancer Syvoza Caisse, une tentative de récupération automatique va être effectuée.", "Syvoza Caisse")
                Else
                    SyvozaMessage.Show("Le fichier de configuration de Syvoza Caisse est corrompu et n'a pas pu être récupéré.", "Ceci est du en général à un arrêt brutal de la machine.", "Vous devez relancer Syvoza Caisse et configurer l'application à nouveau.", "Syvoza Caisse")
                End If
            Else

                ' Any other exception is wrapped with the general title, and transport-level
                ' errors get an extra line pointing to the server connection.
                Dim threadHandler As New GlobalExceptionHandler(), solEx As SyvozaException

                If (ExceptionContains(e.Exception, "A transport-level error has occurred")) Then
                    Dim s = My.Resources.ErrorTitleExceptionGeneraleCaisse & vbCrLf & _
                            "Cette erreur est probablement due à un problème de connexion à votre serveur."
                    solEx = New SyvozaException(s, e.Exception)
                Else
                    solEx = New SyvozaException(My.Resources.ErrorTitleExceptionGeneraleCaisse, e.Exception)
                End If
                ' The wrapped exception is passed through the handler's thread-exception path, so
                ' both kinds of unhandled exception are reported the same way.
                threadHandler.OnThreadException(New Threading.ThreadExceptionEventArgs(solEx))
            End If
        End Sub

        ''' <summary>
        ''' Network availability changes are received but deliberately ignored.
        ''' </summary>
        Private Sub MyApplication_NetworkAvailabilityChanged(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged
        End Sub
    End Class
End Namespace
