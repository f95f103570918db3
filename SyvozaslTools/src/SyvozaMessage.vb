''' <summary>
''' Modal message box
''' </summary>
''' <remarks>Uses frmMessageBox, which has same Overloads as MessageBox;
''' <p>See the Vb help file for these</p>
''' </remarks>
Public NotInheritable Class SyvozaMessage
    ''' <summary>
    ''' Shows modal message dialogs through frmMessageBox. Each shared Show overload creates a new
    ''' form, joins its text lines with vbNewLine, and passes caption, buttons and icon to that
    ''' form's ShowDialog. It then returns the resulting DialogResult. The private constructor stops
    ''' callers from creating instances, so only the shared overloads can be used.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' A call with only text and caption binds here rather than to the overload with optional
    ''' arguments, so it gets an OK button and the Error icon instead of no icon.
    ''' </summary>
    Overloads Shared Function Show(ByVal text As String, ByVal caption As String) As System.Windows.Forms.DialogResult
        ' Using disposes the form once ShowDialog returns or throws, after the return value has
        ' been taken.
        Using SyvozaMessageBox As New frmMessageBox
            Return SyvozaMessageBox.ShowDialog(text, caption, SyvozaMessageBoxButtons.OK, _
             MessageBoxIcon.Error)
        End Using
    End Function

    ''' <summary>
    ''' For example, line1 "A" and line2 "B" show as A with B on the next line.
    ''' </summary>
    Overloads Shared Function Show(ByVal line1 As String, ByVal line2 As String, ByVal caption As String) _
     As System.Windows.Forms.DialogResult
        Using SyvozaMessageBox As New frmMessageBox
            Return SyvozaMessageBox.ShowDialog(line1 & vbNewLine & line2, caption, _
             SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End Using
    End Function

    Overloads Shared Function Show(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal caption As String) _
     As System.Windows.Forms.DialogResult
        Using SyvozaMessageBox As New frmMessageBox
            Return SyvozaMessageBox.ShowDialog(line1 & vbNewLine & line2 & vbNewLine & line3, _
             caption, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End Using
    End Function

    Overloads Shared Function Show(ByVal text As String, ByVal caption As String, _
     Optional ByVal buttons As SyvozaMessageBoxButtons = SyvozaMessageBoxButtons.OK, Optional ByVal icon As Windows.Forms.MessageBoxIcon = Windows.Forms.MessageBoxIcon.None) As System.Windows.Forms.DialogResult
        Using SyvozaMessageBox As New frmMessageBox
            Return SyvozaMessageBox.ShowDialog(text, caption, buttons, icon)
        End Using
    End Function

    ''' <summary>
    ''' Three plain strings bind to the Error overload above, so this overload is chosen only when
    ''' buttons or icon is passed.
    ''' </summary>
    Overloads Shared Function Show(ByVal line1 As String, ByVal line2 As String, ByVal caption As String, _
     Optional ByVal buttons As SyvozaMessageBoxButtons = SyvozaMessageBoxButtons.OK, Optional ByVal icon As Windows.Forms.MessageBoxIcon = Windows.Forms.MessageBoxIcon.None) As System.Windows.Forms.DialogResult
        Using SyvozaMessageBox As New frmMessageBox
            Return SyvozaMessageBox.ShowDialog(line1 & vbNewLine & line2, caption, buttons, icon)
        End Using
    End Function

    ''' <summary>
    ''' Buttons and icon have no defaults here, so a call with only four strings resolves to the
    ''' Error overload.
    ''' </summary>
    Overloads Shared Function Show(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal caption As String, _
     ByVal buttons As SyvozaMessageBoxButtons, ByVal icon As Windows.Forms.MessageBoxIcon) As System.Windows.Forms.DialogResult
        Using SyvozaMessageBox As New frmMessageBox
            Return SyvozaMessageBox.ShowDialog(line1 & vbNewLine & line2 & vbNewLine & line3, _
             caption, buttons, icon)
        End Using
    End Function

End Class
