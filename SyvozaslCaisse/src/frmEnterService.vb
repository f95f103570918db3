' Modal dialog that shows a cService's label and price with a client name, collects a barcode,
' delivery date, note and client name, and copies them into the held cService when OK or F8 is
' pressed.
Imports Syvoza.slBase.Ressource
Imports c1.Win.C1Input
Imports Syvoza.slConnect.DataAccess

Public Class frmEnterService

    Private serv As cService

    ''' <summary>
    ''' A prevArt of -1 leaves the barcode field blank; any other value is preloaded into it.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal art As cService, ByVal nomClient As String, ByVal prevArt As Long) As System.Windows.Forms.DialogResult
        serv = art
        dtpLivr.Value = Now
        lblLibelle.Text = serv.lbl
        lblPV.Text = serv.pv.ToString("c")
        tbClient.Text = nomClient


        If prevArt <> -1 Then
            tbCodeBarre.Value = prevArt
        End If

        Return MyBase.ShowDialog()
    End Function

    Private Sub ValidateForm()

        ' An empty barcode field yields DBNull, which is stored as 0.
        If tbCodeBarre.Value Is DBNull.Value Then
            serv.idArtService = 0
        Else
            serv.idArtService = CLng(tbCodeBarre.Value)
        End If

        serv.dateLivr = CDate(dtpLivr.Value)
        serv.obs = tbObs.Text
        serv.nomClient = tbClient.Text
        ' Setting DialogResult closes the modal dialog and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()

    End Sub

    Private Sub frmCompChq_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Windows.Forms.Keys.F8 Then
            ' Focus leaves the field being edited before its value is read.
            Me.ActiveControl = btOK
            ValidateForm()
        End If

    End Sub

    Private Sub frmCompChq_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = vbCr Then
            ' Enter acts as Tab only from dtpLivr up to, but not including, tbObs, so Enter inside
            ' tbObs is left alone.
            If Me.ActiveControl.TabIndex >= dtpLivr.TabIndex And Me.ActiveControl.TabIndex < tbObs.TabIndex Then
                System.Windows.Forms.SendKeys.Send(vbTab)
                e.Handled = True
            End If
        End If
    End Sub

End Class
