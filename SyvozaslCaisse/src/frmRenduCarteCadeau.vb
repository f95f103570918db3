''' <summary>
''' Modal choice dialog where key 1 or 2, on the top row or keypad, returns Yes or No. Key 3 returns
''' Ignore only while btCarteCadeau is visible.
''' </summary>
Public Class frmRenduCarteCadeau

  Public Sub HideSoldeCadeau()
    Me.btCarteCadeau.Visible = False
  End Sub

  Private Sub frmRenduCarteCadeau_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Select Case e.KeyCode
      Case Keys.NumPad1, Keys.D1
        Me.DialogResult = Windows.Forms.DialogResult.Yes
      Case Keys.NumPad2, Keys.D2
        Me.DialogResult = Windows.Forms.DialogResult.No
      Case Keys.NumPad3, Keys.D3
        ' Once HideSoldeCadeau has run, key 3 does nothing.
        If Me.btCarteCadeau.Visible Then
          Me.DialogResult = Windows.Forms.DialogResult.Ignore
        End If
    End Select
  End Sub
End Class
