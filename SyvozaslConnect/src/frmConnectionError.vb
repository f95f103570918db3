''' <summary>
''' Shows a connection-error dialog whose labels describe the given status; when disconnected use is
''' not allowed, the disconnected option is hidden and Quit answers Enter, otherwise the
''' disconnected button does.
''' </summary>
Public Class frmConnectionError

    Sub New()
        InitializeComponent()
    End Sub

    Public Shadows Function ShowDialog(ByVal allowDisconnected As Boolean, ByVal ErrorStatus As Syvoza.slTools.defs.ConnectionStatus) As DialogResult
        lblMustExit.Text = My.Resources.TxtErrorSiCetteErreurEstDueAUnMauvaisParametrageDuServeurVousPouvezChangerLesParametresDeConnexion + vbCrLf + My.Resources.TxtSinonRelancezLApplicationUneFoisQueLeServeurSeraANouveauDisponible
        lblErrorType.Text = Syvoza.slTools.cTools.GetConnexionErrorStr(ErrorStatus)

        If allowDisconnected = False Then
            lblHorsConnexion.Visible = False
            btDisconnected.Visible = False
            Me.AcceptButton = btQuit
        Else
            Me.AcceptButton = btDisconnected
        End If

        Return MyBase.ShowDialog()
    End Function
End Class
