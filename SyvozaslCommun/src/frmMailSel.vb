''' <summary>
''' Manages a list of mail addresses on top of frmCombo. Add and change open frmMailEdit on dvMail
''' at a row position, with -1 meaning a new row, and save DSMail when the dialog returns OK. Delete
''' removes the selected row and saves at once. Nothing here assigns dvMail or DSMail, so the caller
''' must set them before any button is used. Change and delete are enabled only while the list has
''' entries.
''' </summary>
Public Class frmMailSel
    Inherits frmCombo

#Region " Variables "

    Public dvMail As C1.Data.C1DataView
    Public DSMail As C1.Data.C1DataSet

#End Region

#Region " Controls Events "

    Private Sub frmMailSel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ListCount is an Integer converted to Boolean, so zero entries disable the button and any
        ' count above zero enables it.
        Me.btChange.Enabled = Me.cbList.ListCount
        Me.btDelete.Enabled = Me.cbList.ListCount
    End Sub

    Private Sub ViewMailAddr(ByVal pos As Integer)
        Using f As New Syvoza.slCommun.frmMailEdit
            ' Edits are saved only when the dialog returns OK; cancelling leaves the dataset
            ' untouched.
            If f.ShowDialog(Me.dvMail, pos) = Windows.Forms.DialogResult.OK Then
                Try
                    Me.DSMail.Update()
                Catch ex As Exception
                    ' A save failure mentioning IX_MailDest is reported as a duplicate name in the
                    ' address book. Any other failure shows its own message.
                    If slTools.cTools.ExceptionContains(ex, "IX_MailDest") Then
                        slTools.SyvozaMessage.Show("Ce nom existe déjà dans le carnet d'adresse", "Erreur de saisie")
                    Else
                        slTools.SyvozaMessage.Show(ex.Message, "Erreur")
                    End If
                End Try
            End If
        End Using
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ViewMailAddr(-1)
    End Sub


    Private Sub btChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChange.Click
        ViewMailAddr(Me.cbList.SelectedIndex)
    End Sub


    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Me.dvMail(Me.cbList.SelectedIndex).Delete()
        Me.DSMail.Update()
    End Sub


    ''' <summary>
    ''' Re-applies the enabled rule whenever the list changes, so emptying the list disables change
    ''' and delete again.
    ''' </summary>
    Private Sub cbList_ItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbList.ItemChanged
        Me.btChange.Enabled = Me.cbList.ListCount
        Me.btDelete.Enabled = Me.cbList.ListCount
    End Sub

#End Region

End Class
