Imports System.Windows.Forms
Imports Syvoza.slTools

Public Class ucIPTPEOptions

    ''' <summary>
    ''' L'adresse IP du terminal de paiement
    ''' </summary>
    Public Property IPAddress() As String
        Set(ByVal value As String)
            Me.tbPrinterIP.Text = value
        End Set
        Get
            Return Me.tbPrinterIP.Text
        End Get
    End Property

    ''' <summary>
    ''' Le port du terminal de paiement
    ''' </summary>
    Public Property Port() As Integer
        Set(ByVal value As Integer)
            Me.tbPrinterPort.Text = value.ToString
        End Set
        Get
            ' Throws on empty or non-numeric text; check IsValid before reading it.
            Return CType(Me.tbPrinterPort.Text, Integer)
        End Get
    End Property

    ''' <summary>
    ''' Vérifie si les saisie sont correctes
    ''' </summary>
    Public Function IsValid() As Boolean
        Dim intPort As Integer = 0
        ' TryParse must stay first: OrElse stops there on non-numeric text, so the Port getter,
        ' whose CType would throw, is only read once the text parses.
        If Not Integer.TryParse(Me.tbPrinterPort.Text, intPort) OrElse Port < 1 OrElse Port > 65535 Then
            SyvozaMessage.Show("Le port tu terminal de paiement doit être un nombre entre 1 et 65535", "Erreur de saisie")
            Return False
        End If

        If Not cTools.ISValidIP(IPAddress) Then
            SyvozaMessage.Show("L'adresse IP du terminal de paiement n'est pas valide", "Erreur de saisie")
            Return False
        End If

        'IP et port OK
        Return True
    End Function

    ''' <summary>
    ''' Permet de construire l'url "ip:port"
    ''' </summary>
    Public ReadOnly Property PrinterUrl() As String
        Get
            ' Reads Port, so it throws on non-numeric text. Port 8888 gives "<ip>:8888".
            Return String.Format("{0}:{1}", Me.IPAddress, Me.Port)
        End Get
    End Property

    Private Sub btCheckTPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCheckTPE.Click
        ' IsValid has already shown the error message, so nothing more is shown here.
        If Not IsValid() Then Return

        SyvozaMessage.Show("L'adresse IP et le port du terminal de paiement sont valides.", "Vérification réussie")
    End Sub
End Class
