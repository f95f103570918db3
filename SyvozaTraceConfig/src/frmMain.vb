''' <summary>
''' Main menu form that opens the configuration, activation and listener dialogs modally and
''' disposes each one when it closes; while the listener is open the main form is hidden, then shown
''' again.
''' </summary>
Public Class frmMain

    Private Sub btConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfig.Click
        Using frmCfg As New frmTraceCfg
            frmCfg.ShowDialog()
        End Using

    End Sub

    Private Sub btActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActivate.Click
        Using frmAct As New frmTraceActivation
            frmAct.ShowDialog()
        End Using

    End Sub


    Private Sub btListen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btListen.Click
        Me.Hide()
        Using frmTrace As New frmListener
            frmTrace.ShowDialog()
        End Using
        Me.Show()
    End Sub

End Class
