' Part of the main form: it saves data on a background thread, polls the central SQL connection
' from a timer, maps F2 to F7 to ribbon tabs and handles two menu commands. On each tick, the
' timer runs CheckConnectionThread on a worker thread and pumps UI messages until that thread
' ends. When the connection is back, the worker marshals OnCentralConnectionRestored onto the UI
' thread. That method disables cxTimer, so the tick then starts rebootTimer.
Imports Syvoza.slTools
Imports Syvoza.slTools.defs
Imports Syvoza.slTools.cTools
Imports C1.Win.C1Ribbon
Imports Syvoza.slConnect.defs
Imports Syvoza.slBase.defs
Imports Syvoza.slCaisse

Partial Class frmCaisse2

    Inherits slCommun.frmMain

    ''' <summary>
    ''' Errors from the backup or the filter saves are shown to the user instead of propagating, and
    ''' the Finally block runs StopSync on both success and failure.
    ''' </summary>
    Protected Overrides Sub SaveDBDataThread()
        Try
            Using backup As New cCaisseBackup
                backup.SaveDBData(Me.incrementalStockUpdate)
            End Using

            '------------------------------------------------------------------------
            '- Sauvegarde des fichiers de filtre
            '------------------------------------------------------------------------
            Using filter As New Syvoza.slStVt.ucProdFilter
                ' Each filter control exists only to write its XML file, and Using disposes it
                ' right after.
                filter.SaveXML()
            End Using

            Using filter2 As New Syvoza.slBons.ucModelFilter2
                filter2.SaveXML()
            End Using

        Catch ex As Exception
            SyvozaMessage.Show(My.Resources.ErrorLaSynchronisationDesDonneesAEchoue, GetFullExceptionText(ex), My.Resources.ErrorErreurDeSynchro, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            StopSync()
        End Try
    End Sub

    Private Sub cxTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cxTimer.Tick

        ' The handler blocks until the check ends, while DoEvents keeps the form responsive; the
        ' 10 ms sleep avoids a busy spin.
        Dim connectionThread As New System.Threading.Thread(AddressOf CheckConnectionThread)
        connectionThread.Start()

        While connectionThread.IsAlive
            Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        End While

        'Relance la boucle de détection de connexion()
        If Not Me.cxTimer.Enabled Then
            ' When the check succeeded, OnCentralConnectionRestored has already disabled cxTimer,
            ' so this branch hands over to rebootTimer.
            Me.rebootTimer.Start()
        End If

    End Sub

    Private Sub CheckConnectionThread()

        Dim txStatus As ConnectionStatus = gTxMgr.CheckSQLConnection()
        If txStatus = ConnectionStatus.Connected Then
            ' Invoke is required because this code runs off the UI thread and the target touches
            ' controls. Invoke waits for the UI thread, which the DoEvents loop in the tick keeps
            ' pumping.
            Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf OnCentralConnectionRestored))
        End If

    End Sub

    Private Sub OnCentralConnectionRestored()
        ' Disabling the timer first stops further ticks from reporting the restored connection
        ' again while the message box is open.
        Me.cxTimer.Enabled = False
        SyvozaMessage.Show(My.Resources.TxtVotreConnexionAuCentralSembleEtreMaintenantActive, My.Resources.TxtRelancezLApplicationDesQuePossibleAfinDeTravaillerEnModeConnecte, My.Resources.TxtReactivationDeLaConnexion, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
        DisplayStatusText(My.Resources.TxtRedemarrezLApplicationPourVousConnecterAuCentral)
        CType(Me.sbpConnection, RibbonItem).ToolTip = My.Resources.TxtRedemarrezLApplicationPourVousConnecterAuCentral
    End Sub

    Private Sub frmCaisse_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Only presses without Shift, Ctrl or Alt switch tabs. Setting Handled stops further
        ' processing of the key.
        If e.Modifiers = Nothing Then

            Select Case e.KeyCode

                Case Keys.F2
                    Me.rbTabCaisse.Selected = True
                    e.Handled = True

                Case Keys.F3
                    Me.rbTabBons.Selected = True
                    e.Handled = True

                Case Keys.F4
                    Me.rbTabInterne.Selected = True
                    e.Handled = True

                Case Keys.F5
                    Me.rbTabStocks.Selected = True
                    e.Handled = True

                Case Keys.F6
                    Me.rbTabGestion.Selected = True
                    e.Handled = True

                Case Keys.F7
                    Me.rbTabTools.Selected = True
                    e.Handled = True

            End Select

        End If

    End Sub

    Private Sub mnuCaisseCompteurPassage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCaisseCompteurPassage.Click

        Dim passageMgr As New cCaissePassageMgr

        ' The answer only changes the Boolean passed to RecordFile; both branches record for
        ' MyPoste.IdMag.
        If SyvozaMessage.Show("Voulez-vous analyser le fichier de passage de la journée en cours ?", "Gestion des passages", SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            passageMgr.RecordFile(MyPoste.IdMag, True)
        Else
            passageMgr.RecordFile(MyPoste.IdMag, False)
        End If

    End Sub

    Private Sub mnuCaisseArticlesVendus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCaisseArticlesVendus.Click

        ' Using disposes the modal dialog once it closes.
        Using frm As New frmArticlesVendus
            frm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Gives the names id, nomComplet and status to the integers 0, 1 and 2.
    ''' </summary>
    Private Enum colDefPointeuse As Integer
        id = 0
        nomComplet = 1
        status = 2
    End Enum

End Class
