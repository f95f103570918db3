' Collects up to five resale prices: only prices whose resale formula has zero dependency stay
' editable, Enter steps through the boxes and confirms on the last editable one, and FillPR then
' hands the entries back to the caller.
Imports Syvoza.slCommun

Public Class frmPR

    Inherits slBase.frmBaseDlg


#Region "Déclaration..."
    ''' <summary>
    ''' Indexed 1 to 5 to match the formula numbers, so slot 0 stays empty.
    ''' </summary>
    Dim tbList(5) As C1.Win.C1Input.C1TextBox
    Dim lastTextBox As C1.Win.C1Input.C1TextBox = Nothing

#End Region

#Region "Code du Form"

    Private Sub frmPR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tbList(1) = tbPR1
        tbList(2) = tbPR2
        tbList(3) = tbPR3
        tbList(4) = tbPR4
        tbList(5) = tbPR5

        For i As Integer = 1 To 5
            tbList(i).Value = 0
            If slCommun.defs.gPrixReventeMgr.FormuleRevente(i).Dependency = 0 Then
                ' Each later editable box overwrites this, so it ends as the highest-numbered
                ' editable box.
                lastTextBox = tbList(i)
            Else
                tbList(i).Enabled = False
            End If
        Next

        If lastTextBox Is Nothing Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub frmPAPV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If e.KeyChar = vbCr Then
            If Me.ActiveControl Is lastTextBox Then
                SendKeys.Send(vbTab)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                SendKeys.Send(vbTab)
            End If
            e.Handled = True
        End If
    End Sub

#End Region

    Public Sub FillPR(ByRef prList() As Double)
        For i As Integer = 1 To 5
            ' A zero counts as not entered, so the caller's existing value at that index is kept;
            ' prList needs at least six slots.
            If CDbl(tbList(i).Value) <> 0 Then
                prList(i) = tbList(i).Value
            End If
        Next
    End Sub
End Class
