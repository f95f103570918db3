' Stand-in for EnterpriseDT's FTP client (ExFTPConnection), written from the callers in this code
' base: only the members they use. It hands on to System.Net.FtpWebRequest: Connect checks the
' login by asking the server for its working directory, GetFiles lists a directory and
' DownloadFile copies a remote file to a local one. The licence owner and key are kept as given;
' this stand-in checks none.
Imports System.IO
Imports System.Net

Namespace EnterpriseDT.Net.Ftp

	''' <summary>A connection to an FTP server.</summary>
	Public Class ExFTPConnection
		Inherits System.ComponentModel.Component

		Private _connected As Boolean

		Public Property ServerAddress() As String = ""
		Public Property ServerPort() As Integer = 21
		Public Property UserName() As String = ""
		Public Property Password() As String = ""
		''' <summary>Milliseconds to wait for the server.</summary>
		Public Property Timeout() As Integer = 120000
		Public Property LicenseOwner() As String
		Public Property LicenseKey() As String

		Public ReadOnly Property IsConnected() As Boolean
			Get
				Return _connected
			End Get
		End Property

		Private Function Request(ByVal remotePath As String, ByVal method As String) As FtpWebRequest
			Dim path As String = If(remotePath, "").Replace("\"c, "/"c).TrimStart("/"c)
			Dim uri As New Uri("ftp://" & ServerAddress & ":" & ServerPort.ToString() & "/" & path)
			Dim r As FtpWebRequest = CType(WebRequest.Create(uri), FtpWebRequest)
			r.Method = method
			r.Credentials = New NetworkCredential(UserName, Password)
			r.Timeout = Timeout
			r.ReadWriteTimeout = Timeout
			r.UseBinary = True
			r.KeepAlive = False
			Return r
		End Function

		''' <summary>Logs in; throws when the server cannot be reached or refuses the login.</summary>
		Public Sub Connect()
			Using resp As FtpWebResponse = CType(Request("", WebRequestMethods.Ftp.PrintWorkingDirectory).GetResponse(), FtpWebResponse)
			End Using
			_connected = True
		End Sub

		''' <summary>The names of the files of a remote directory.</summary>
		Public Function GetFiles(ByVal directory As String) As String()
			CheckConnected()
			Dim path As String = If(directory, "")
			If path <> "" AndAlso Not path.EndsWith("/") Then path &= "/"
			Dim names As New List(Of String)
			Using resp As WebResponse = Request(path, WebRequestMethods.Ftp.ListDirectory).GetResponse()
				Using reader As New StreamReader(resp.GetResponseStream())
					Dim line As String = reader.ReadLine()
					While line IsNot Nothing
						If line.Trim() <> "" Then names.Add(line.Trim())
						line = reader.ReadLine()
					End While
				End Using
			End Using
			Return names.ToArray()
		End Function

		''' <summary>Copies the remote file to the local file, replacing it.</summary>
		Public Sub DownloadFile(ByVal localPath As String, ByVal remoteFile As String)
			CheckConnected()
			Using resp As WebResponse = Request(remoteFile, WebRequestMethods.Ftp.DownloadFile).GetResponse()
				Using source As Stream = resp.GetResponseStream()
					Using target As New FileStream(localPath, FileMode.Create, FileAccess.Write)
						source.CopyTo(target)
					End Using
				End Using
			End Using
		End Sub

		Public Sub Close()
			_connected = False
		End Sub

		Private Sub CheckConnected()
			If Not _connected Then Throw New InvalidOperationException("Non connecté au serveur FTP.")
		End Sub

		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			_connected = False
			MyBase.Dispose(disposing)
		End Sub
	End Class

End Namespace
