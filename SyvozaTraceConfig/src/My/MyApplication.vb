Imports Syvoza.slTools
Imports Syvoza.slTools.cTools

Namespace My
	
	Partial Friend Class MyApplication

		Dim tr As CBaseTrace = CBaseTrace.GetTracePtr
		Public exceptionHandler As New GlobalExceptionHandler

		Private Sub MyApplication_Shutdown( sender As Object, e As EventArgs ) Handles Me.Shutdown
			tr.TraceFunctionEntry( False )

			tr.TraceFunctionExit
			' Closed last so the exit trace above is still written.
			CBaseTrace.Close
		End Sub

#Region "Gestion Startup"
		Private Sub MyApplication_Startup( sender As Object, e As ApplicationServices.StartupEventArgs ) Handles Me.Startup
			tr.TraceFunctionEntry( False )
			' The default culture object is read-only, so assigning its DateTimeFormat would
			' throw; a new CultureInfo with the same name is writable and keeps the user's other
			' settings.
			System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo( System.Threading.Thread.CurrentThread.CurrentCulture.Name )
			Dim MyCulture As New System.Globalization.CultureInfo( "fr-FR" )
			' Only date formats become French; numbers and currency keep the user's culture.
			System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat = MyCulture.DateTimeFormat
			tr.TraceFunctionExit
		End Sub

		''' <summary>
		''' Runs in the already running copy when a second launch is attempted.
		''' </summary>
		Private Sub MyApplication_StartupNextInstance( sender As Object, e As ApplicationServices.StartupNextInstanceEventArgs ) Handles Me.StartupNextInstance
			tr.TraceFunctionEntry( False )
			SyvozaMessage.Show( "Ce programme est déjà lancé!", "Erreur de lancement", SyvozaMessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Asterisk )
			tr.TraceFunctionExit
		End Sub

#End Region

		Private Sub MyApplication_UnhandledException( sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs ) Handles Me.UnhandledException
			tr.TraceFunctionEntry( False )
			Dim localSyvozaException As New SyvozaException( "Exception Générale TraceConfig", e.Exception )
			exceptionHandler.OnThreadException( New Threading.ThreadExceptionEventArgs( localSyvozaException ) )
			tr.TraceFunctionExit
			' As on .NET, the program ends after the error dialog, whichever button is pressed. Under Mono
			' the Application.Exit that follows would end only the loop of the dialog open at the time
			' (F5 in frmTraceCfg) and leave the process running with no window.
			If e.ExitApplication Then
				OnShutdown
				End
			End If
		End Sub
	End Class


End Namespace
