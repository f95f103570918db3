''' <summary>
''' Shows an exception dialog that starts collapsed to its error panel. The application name,
''' version and full exception text are prepared in a hidden box that the button reveals or hides
''' again.
''' </summary>
Public Class ExceptionSQL

    Public Overloads Function ShowDialog(ByVal ex As Exception) As DialogResult
        Me.textException.Visible = False
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.pnlError.Height)

        Me.textException.Text = "Application: " + Application.ProductName + vbCrLf
        Me.textException.Text &= "Version: " + Application.ProductVersion + vbCrLf + vbCrLf


        Me.textException.Text &= cTools.GetFullExceptionText(ex)

        Return MyBase.ShowDialog()

    End Function

    Private Sub ChangeDisplay()
        If textException.Visible Then
            textException.Visible = False
            Me.ClientSize = New Size(Me.ClientSize.Width, Me.pnlError.Height)
            btMore.Text = ">>"
        Else
            textException.Visible = True
            ' Expanding multiplies the height by five, while collapsing resets the height to the
            ' panel, so repeated toggles do not compound.
            Me.Height *= 5
            btMore.Text = "<<"

            textException.Select()
        End If
    End Sub

    Private Sub btMore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMore.Click
        ChangeDisplay()
    End Sub

End Class
