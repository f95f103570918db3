''' <summary>
''' A modal message box that reuses three buttons, bt1 to bt3, for every button set. For each
''' SyvozaMessageBoxButtons value, ShowDialog sets their captions, DialogResult values, placement
''' and Enter or Escape roles. It also sizes the form to the message, centers the text, picks an
''' icon image and returns the clicked button's result. Captions come from resources unless the
''' caller set OkText, CancelText, YesText or NoText before the call.
''' </summary>
Public Class frmMessageBox

    ''' <summary>
    ''' Nothing means the resource caption is used. AbortRetryIgnore ignores all four fields.
    ''' </summary>
    Public OkText, CancelText, YesText, NoText As String

    Public Overloads Function ShowDialog(ByVal text As String, ByVal caption As String, ByVal buttons As SyvozaMessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
        Dim textHeight, pnlHeight As Integer

        lblMessage.Text = text

        Me.Text = caption

        ' The width follows the label's right edge, so it depends on the label having already
        ' resized to the new text.
        Me.Width = lblMessage.Right + 20

        ' This centers the button strip in the bottom panel. The division gives a Double that is
        ' rounded on assignment: 400 minus 250, divided by 2, gives 75.
        pnlButton.Left = (pnlBas.Width - pnlButton.Width) / 2

        ' pnlHeight is the client area above the bottom panel. If the text doesn't fit with 20
        ' pixels to spare, the form grows by the shortfall. For example, a panel of 80 and text of
        ' 100 add 40, giving 120 and a text Top of 10.
        pnlHeight = Me.ClientRectangle.Height - pnlBas.Height
        textHeight = lblMessage.Height
        If (textHeight > pnlHeight - 20) Then
            Me.Height = Me.Height + (textHeight - pnlHeight + 20)
            pnlHeight = textHeight + 20
        End If

        lblMessage.Top = (pnlHeight - textHeight) / 2


        ' Two-button sets move bt1 and bt2 onto the bt1Ref and bt2Ref positions. Three-button sets
        ' keep the designer layout. OK shows only the middle button, which is both AcceptButton
        ' and CancelButton, so Escape also returns OK.
        Select Case buttons
            Case SyvozaMessageBoxButtons.OK
                bt1.Visible = False
                bt3.Visible = False
                If OkText Is Nothing Then
                    bt2.Text = My.Resources.TxtOK
                Else
                    bt2.Text = OkText
                End If
                bt2.DialogResult = DialogResult.OK
                Me.AcceptButton = bt2
                Me.CancelButton = bt2
            Case SyvozaMessageBoxButtons.OKCancel
                bt3.Visible = False
                bt1.Left = bt1Ref.Left
                bt2.Left = bt2Ref.Left
                If OkText Is Nothing Then
                    bt1.Text = My.Resources.TxtOK
                Else
                    bt1.Text = OkText
                End If
                bt1.DialogResult = DialogResult.OK
                Me.AcceptButton = bt1

                If CancelText Is Nothing Then
                    bt2.Text = My.Resources.TxtAnnuler
                Else
                    bt2.Text = CancelText
                End If
                bt2.DialogResult = DialogResult.Cancel
                Me.CancelButton = bt2
            ' No CancelButton is assigned here, so Escape is not mapped to either button.
            Case SyvozaMessageBoxButtons.YesNo
                bt3.Visible = False
                bt1.Left = bt1Ref.Left
                bt2.Left = bt2Ref.Left
                If YesText Is Nothing Then
                    bt1.Text = My.Resources.TxtOui
                Else
                    bt1.Text = YesText
                End If
                bt1.DialogResult = DialogResult.Yes
                Me.AcceptButton = bt1
                If NoText Is Nothing Then
                    bt2.Text = My.Resources.TxtNon
                Else
                    bt2.Text = NoText
                End If
                bt2.DialogResult = DialogResult.No
            ' Same captions and results as YesNo, but Enter triggers No because bt2 is the
            ' AcceptButton.
            Case SyvozaMessageBoxButtons.NoYes
                bt3.Visible = False
                bt1.Left = bt1Ref.Left
                bt2.Left = bt2Ref.Left
                If YesText Is Nothing Then
                    bt1.Text = My.Resources.TxtOui
                Else
                    bt1.Text = YesText
                End If
                bt1.DialogResult = DialogResult.Yes
                If NoText Is Nothing Then
                    bt2.Text = My.Resources.TxtNon
                Else
                    bt2.Text = NoText
                End If
                bt2.DialogResult = DialogResult.No
                Me.AcceptButton = bt2
            Case SyvozaMessageBoxButtons.YesNoCancel
                If YesText Is Nothing Then
                    bt1.Text = My.Resources.TxtOui
                Else
                    bt1.Text = YesText
                End If
                bt1.DialogResult = DialogResult.Yes
                Me.AcceptButton = bt1

                If NoText Is Nothing Then
                    bt2.Text = My.Resources.TxtNon
                Else
                    bt2.Text = NoText
                End If
                bt2.DialogResult = DialogResult.No

                If CancelText Is Nothing Then
                    bt3.Text = My.Resources.TxtAnnuler
                Else
                    bt3.Text = CancelText
                End If
                bt3.DialogResult = DialogResult.Cancel
                Me.CancelButton = bt3
            ' As in YesNoCancel, except that Enter triggers No instead of Yes.
            Case SyvozaMessageBoxButtons.NoYesCancel
                If YesText Is Nothing Then
                    bt1.Text = My.Resources.TxtOui
                Else
                    bt1.Text = YesText
                End If
                bt1.DialogResult = DialogResult.Yes

                If NoText Is Nothing Then
                    bt2.Text = My.Resources.TxtNon
                Else
                    bt2.Text = NoText
                End If
                bt2.DialogResult = DialogResult.No
                Me.AcceptButton = bt2

                If CancelText Is Nothing Then
                    bt3.Text = My.Resources.TxtAnnuler
                Else
                    bt3.Text = CancelText
                End If
                bt3.DialogResult = DialogResult.Cancel
                Me.CancelButton = bt3

            ' Captions always come from resources here. Enter triggers Retry, and no CancelButton
            ' is set.
            Case SyvozaMessageBoxButtons.AbortRetryIgnore
                bt1.Text = My.Resources.TxtInterrompre
                bt1.DialogResult = DialogResult.Abort

                bt2.Text = My.Resources.TxtReessayer
                bt2.DialogResult = DialogResult.Retry
                Me.AcceptButton = bt2

                bt3.Text = My.Resources.TxtIgnorer
                bt3.DialogResult = DialogResult.Ignore
        End Select
        ' Several MessageBoxIcon names share one value, so each Case groups the aliases. None
        ' leaves the image from the designer or from an earlier call.
        Select Case icon
            Case Windows.Forms.MessageBoxIcon.Hand, MessageBoxIcon.Error, MessageBoxIcon.Stop
                pbMessage.Image = My.Resources._error
            Case Windows.Forms.MessageBoxIcon.Exclamation, MessageBoxIcon.Warning
                pbMessage.Image = My.Resources.Alert
            Case Windows.Forms.MessageBoxIcon.Question
                pbMessage.Image = My.Resources.Question
            Case Windows.Forms.MessageBoxIcon.Asterisk, MessageBoxIcon.Information
                pbMessage.Image = My.Resources.Information
            Case MessageBoxIcon.None
        End Select
        Return MyBase.ShowDialog()
    End Function

End Class
