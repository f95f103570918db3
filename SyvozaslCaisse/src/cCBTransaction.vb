' Drives a payment terminal from the till, over a serial line or over TCP/IP depending on the
' configured connection mode. The constructor reads the configuration once and either opens the
' COM port or stores the terminal address, and SendAmount then routes the amount to the matching
' sender. In serial mode the exchange is ENQ/ACK, then an STX…ETX frame with an XOR check
' character, then EOT. After a serial send, WaitForTransactionEnd must be called to read the
' terminal's reply frame in the same way. In TCP mode one tag-length-value message is sent and its
' single reply is checked for a fixed marker, and Dispose releases the COM port.
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports System.Text
Imports System.IO.Ports
Imports System.Net.Sockets

Public Class cCBTransaction : Implements IDisposable
    ' Dispose() devra être appeler quand la class n'est plus utilisée puisqu'elle réserve un port com.
    ' Mais je décide de ne pas implémenter le schéma Dispose pattern à ce stade (test de IsDisposed,
    '  last base call...) pour me focaliser sur la fonction purement comptable à développer.

    Private disposed As Boolean = False
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr

    ''' <summary>
    ''' Fixed at construction, and every public member branches on it, so the serial members only
    ''' apply when it is ConnexionDirect.
    ''' </summary>
    Private modeCx As cCBOptMgr.ModeConnexionTPE
    Private moRS232 As System.IO.Ports.SerialPort

    ''' <summary>
    ''' Link-control characters of the serial exchange: ENQ opens it, ACK confirms each step, STX
    ''' and ETX bracket the data, and EOT closes it.
    ''' </summary>
    Const charStx As Char = ChrW(2)
    Const charEtx As Char = ChrW(3)
    Const charEot As Char = ChrW(4)
    Const charEnq As Char = ChrW(5)
    Const charAck As Char = ChrW(6)

    ''' <summary>
    ''' Terminal endpoint, filled only in network mode; in direct mode these keep their defaults.
    ''' </summary>
    Private IPAddress As String = ""
    Private port As Integer = 0
    Private currency As String = "EUR"

    ''' <summary>
    ''' Closes and releases the serial port at most once, since the disposed flag makes later calls
    ''' do nothing; in TCP mode nothing is held.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If moRS232 IsNot Nothing Then
                moRS232.Close()
                moRS232.Dispose()
                moRS232 = Nothing
            End If
        End If
        disposed = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Copies only the settings of the chosen mode: in direct mode the COM port is opened at once,
    ''' while network mode keeps address, port and currency for each later send.
    ''' </summary>
    Public Sub New(ByVal cbConfig As cCBOptMgr)
        tr.TraceFunctionEntry(False)
        Try
            modeCx = cbConfig.ModeConnexion
            If modeCx = cCBOptMgr.ModeConnexionTPE.ConnexionDirect Then
                InitSerial(cbConfig.ComPort)
            Else
                IPAddress = cbConfig.TerminalIP
                port = cbConfig.TerminalPort
                currency = cbConfig.Currency
            End If
        Catch ex As Exception

        End Try
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' In direct mode the amount goes in cents as an eight-digit field after a two-digit till
    ''' number, e.g. till 3 and 12.50 give "0300001250". It returns False without sending if the
    ''' port is not open.
    ''' </summary>
    Public Function SendAmount(ByVal numCaisse As Integer, ByVal amount As Double) As Boolean
        If modeCx = cCBOptMgr.ModeConnexionTPE.ConnexionDirect Then
            If moRS232 IsNot Nothing AndAlso moRS232.IsOpen Then
                Return SendSerialData(String.Format("{0:00}{1:00000000}", numCaisse, amount * 100))
            Else
                Return False
            End If
        Else
            Return SendTCPIPData(numCaisse, amount)
        End If
    End Function

    ''' <summary>
    ''' Network mode keeps no open connection and reports True, so only serial mode reflects a real
    ''' port state.
    ''' </summary>
    ReadOnly Property IsOpen() As Boolean
        Get
            If modeCx = cCBOptMgr.ModeConnexionTPE.ConnexionDirect Then
                If moRS232 IsNot Nothing AndAlso moRS232.IsOpen Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End Get
    End Property

#Region "connexion série"
    ''' <summary>
    ''' The link settings of 9600 baud, 7 data bits, even parity, one stop bit and no handshake are
    ''' applied only once the port reports open.
    ''' </summary>
    Private Sub InitSerial(ByVal comPort As Integer)
        With My.Computer.Ports
            moRS232 = .OpenSerialPort("COM" & comPort)
        End With
        If moRS232.IsOpen Then
            With moRS232  ' COM1 - 7 donnees - 1 stop  -  parité pair
                .BaudRate = 9600
                .DataBits = 7
                .StopBits = IO.Ports.StopBits.One
                .Parity = IO.Ports.Parity.Even
                .Handshake = IO.Ports.Handshake.None
            End With
        End If
    End Sub

    ''' <summary>
    ''' Each step waits up to 5 seconds for one byte, and a wrong reply or a timeout returns False
    ''' without sending EOT. True only means the terminal acknowledged the frame; the payment
    ''' outcome is read by WaitForTransactionEnd.
    ''' </summary>
    Private Function SendSerialData(ByVal data As String) As Boolean
        Dim sA As String

        With moRS232
            .ReadTimeout = 5000
            .Write(charEnq)

            Try
                If (Chr(.ReadChar()) <> charAck) Then
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

            ' ETX is appended before the check character is computed, so the check covers the
            ' payload, the terminal id and ETX, but not STX.
            data = data & "010978          " 'terminal id
            data = data & charEtx

            sA = String.Format("{0}{1}{2}", charStx, data, GetCtrlChar(data))
            .Write(sA)

            Try
                If (Chr(.ReadChar()) <> charAck) Then
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

            .Write(charEot)
        End With

        Return True
    End Function

    ''' <summary>
    ''' Call after a successful serial send. It returns True only when the third payload character
    ''' is the digit 0, e.g. "120…" gives True and "121…" gives False, while a non-digit makes CInt
    ''' throw and gives False.
    ''' </summary>
    Public Function WaitForTransactionEnd() As Boolean
        Dim ar As String = WaitForData()
        If ar Is Nothing Then
            Return False
        Else
            Try
                Return CInt(ar.Substring(2, 1)) = 0
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Mirrors SendSerialData in the other direction: it expects exactly ENQ, answers ACK, reads
    ''' and checks the STX frame, answers ACK, then expects exactly EOT. Each read times out after
    ''' 700 ms, and what one Read returns is taken as the whole message. Any mismatch or timeout
    ''' returns Nothing.
    ''' </summary>
    Private Function WaitForData() As String
        Dim idx, iLen As Integer
        Dim oData(1023) As Char
        Dim sB As String = ""

        With moRS232
            .ReadTimeout = 700
            'Reception enquiry
            Try
                iLen = .Read(oData, idx, oData.Length)

                If (iLen <> 1 OrElse New String(oData, 0, iLen) <> charEnq) Then
                    Return Nothing
                End If
                .Write(charAck)
            Catch ex As Exception
                Return Nothing
            End Try


            'Reception transaction state
            Try
                iLen = .Read(oData, idx, oData.Length)

                ' STX, at least one payload character and the check character are needed, so three
                ' bytes or fewer are rejected.
                If (iLen <= 3) Then
                    Return Nothing
                End If

                If (oData(0) <> charStx) Then 'Recherche STX
                    Return Nothing
                End If

                ' Keeps everything between STX and the last byte, ETX included; with six bytes
                ' read, indices 1 to 4 form the payload and index 5 is the check character.
                For i As Integer = 1 To iLen - 2
                    sB &= oData(i)
                Next

                If GetCtrlChar(sB) <> oData(iLen - 1) Then ' Vérifie Checksum
                    Return Nothing
                End If

                .Write(charAck)
            Catch ex As Exception
                Return Nothing
            End Try

            Try 'EOT
                iLen = .Read(oData, idx, oData.Length)
                If (iLen <> 1 OrElse New String(oData, 0, iLen) <> charEot) Then
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End With

        Return sB
    End Function

    ''' <summary>
    ''' XOR of all character codes, e.g. "AB" gives 65 Xor 66 = 3; an empty string gives Chr(0).
    ''' </summary>
    Private Function GetCtrlChar(ByVal Data As String) As Char
        Dim Val As Integer = 0

        For Each c As Char In Data
            Val = Val Xor Asc(c)
        Next

        Return Chr(Val)
    End Function
#End Region

    ''' <summary>
    ''' Each entry is a two-letter tag, a three-digit value length and the value, and the message is
    ''' sent as ASCII with up to 3 minutes allowed for the reply. Any connection or I/O error is
    ''' logged and returns False.
    ''' </summary>
    Private Function SendTCPIPData(ByVal numCaisse As Integer, ByVal amount As Double) As Boolean
        Dim currency As String = "978"
        Dim tlvDictionary As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
            {"CZ", "0300"},
            {"CJ", "012345678901"},
            {"CA", numCaisse.ToString("D2")},
            {"CE", currency},
            {"BA", "0"},
            {"CD", If(amount >= 0, "0", "1")}
        }

        ' The amount is sent unsigned, in cents, with at least two digits, while CD carries the
        ' sign: -12.5 gives CD "1" and CB "1250", and 0.05 gives "05".
        Dim s_montant As String = Math.Abs(amount * 100).ToString("F0").PadLeft(2, "0"c)
        tlvDictionary("CB") = s_montant

        Dim tlv As StringBuilder = New StringBuilder()
        For Each pair As KeyValuePair(Of String, String) In tlvDictionary
            ' E.g. till 3 gives "CA00203".
            tlv.Append($"{pair.Key}{pair.Value.Length:D3}{pair.Value}")
        Next

        Try
            Using tcpClient As New TcpClient With {
                .ReceiveTimeout = 180000, 'attente jusqu'à 3 min (valeur custom pour "couper la poire en 2")
                .SendTimeout = 180000
            }
                tcpClient.Connect(IPAddress, port)
                Dim stream As NetworkStream = tcpClient.GetStream()
                Dim dataBytes As Byte() = Encoding.ASCII.GetBytes(tlv.ToString())
                stream.Write(dataBytes, 0, dataBytes.Length)

                ' Attente d'un accusé de réception du TPE
                Dim ackBuffer() As Byte = New Byte(1023) {}
                Dim bytesRead As Integer = stream.Read(ackBuffer, 0, ackBuffer.Length)
                Dim ackData As String = Encoding.ASCII.GetString(ackBuffer, 0, bytesRead)

                ' The reply counts as acceptance only if it contains this fixed marker.
                Return ackData.Contains("AE00210")
            End Using
        Catch ex As Exception
            cTools.LogSyvozaException("Erreur d'envoi des informations au TPE vie TCP/IP", ex, "slsException.log")
            Return False
        End Try
    End Function
End Class
