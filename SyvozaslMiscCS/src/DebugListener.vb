''' <summary>
''' Receives, live, the trace lines that the programs write through DebugTraceListener: one UDP
''' datagram on 127.0.0.1 per write, "processId" TAB "text", on the port of the appSettings key
''' DebugListenerPort. This stands in for the system debug output, which Mono lacks.
''' </summary>
Public Class DebugListener

	''' <summary>
	''' Raised on the receiving thread, so a form handling it must Invoke.
	''' </summary>
	Public Event DebugMessageAvailable(ByVal sender As Object, ByVal e As DebugMessageAvailableEventArgs)

	Private client As UdpClient

	Public ReadOnly Property IsRunning As Boolean
		Get
			Return client IsNot Nothing
		End Get
	End Property

	Public Sub Start()
		If IsRunning Then Return
		client = New UdpClient(New IPEndPoint(IPAddress.Loopback, DebugTraceListener.Port))
		Dim worker As New Threading.Thread(AddressOf Receive)
		worker.IsBackground = True
		worker.Start(client)
	End Sub

	Public Sub [Stop]()
		If Not IsRunning Then Return
		client.Close()
		client = Nothing
	End Sub

	Private Sub Receive(ByVal state As Object)
		Dim udp As UdpClient = CType(state, UdpClient)
		Dim from As IPEndPoint = Nothing
		Dim ownId As Integer = Process.GetCurrentProcess().Id
		Try
			Do
				Dim text As String = Encoding.UTF8.GetString(udp.Receive(from))
				Dim p As Integer = text.IndexOf(vbTab)
				Dim procId As Integer = CInt(text.Substring(0, p))
				' -1 stands for this process itself.
				If procId = ownId Then procId = -1
				RaiseEvent DebugMessageAvailable(Me, New DebugMessageAvailableEventArgs(text.Substring(p + 1), procId))
			Loop
		Catch ex As SocketException
			' Stop closed the socket.
		Catch ex As ObjectDisposedException
		End Try
	End Sub

End Class

Public Class DebugMessageAvailableEventArgs
	Inherits EventArgs

	Public ReadOnly Property Message As String
	Public ReadOnly Property ProcId As Integer

	Public Sub New(ByVal message As String, ByVal procId As Integer)
		Me.Message = message
		Me.ProcId = procId
	End Sub

End Class
