''' <summary>
''' Sends each trace write to DebugListener (see there), as the system debug output did. A program
''' sends its trace there when its .exe.config names it under system.diagnostics/trace/listeners:
''' &lt;add name="syvoza" type="Syvoza.slMiscCS.DebugTraceListener, SyvozaslMiscCS" /&gt;
''' </summary>
Public Class DebugTraceListener
	Inherits TraceListener

	Private Shared ReadOnly client As New UdpClient()

	''' <summary>
	''' The loopback port that both sides use: appSettings DebugListenerPort, else 50505.
	''' </summary>
	Public Shared ReadOnly Property Port As Integer
		Get
			Dim setting As String = Configuration.ConfigurationManager.AppSettings("DebugListenerPort")
			Return If(setting Is Nothing, 50505, CInt(setting))
		End Get
	End Property

	Public Overrides Sub Write(ByVal message As String)
		If NeedIndent Then WriteIndent()
		Dim data As Byte() = Encoding.UTF8.GetBytes(Process.GetCurrentProcess().Id & vbTab & message)
		client.Send(data, data.Length, New IPEndPoint(IPAddress.Loopback, Port))
	End Sub

	Public Overrides Sub WriteLine(ByVal message As String)
		Write(message & Environment.NewLine)
		NeedIndent = True
	End Sub

End Class
