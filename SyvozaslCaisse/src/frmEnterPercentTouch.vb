' A modal prompt for a percentage: ShowDialog sets the caption, limits the input to the 0–1 range
' shown as a percent, then opens the dialog, and Result reads the entered value afterwards, giving
' 0 when the field is empty.
Imports C1.Win.C1Input

Public Class frmEnterPercentTouch
    Inherits slBase.frmBaseDlg

    Public Overloads Function ShowDialog(ByVal title As String) As DialogResult
        Text = title
        neText.FormatType = FormatTypeEnum.Percent
        ' The inclusive bounds are 0 and 1 because percent format stores 50% as 0.5, so this range
        ' covers 0% to 100%.
        Dim interval = New ValueInterval(0, 1, True, True)
        neText.PostValidation.Intervals.Add(interval)
        neText.PostValidation.ErrorMessage =
            String.Format(My.Resources.ErreurDeSaisieLaValeurDoitÊtreCompriseEntre0Et100)
        neText.SelectAll()
        Return MyBase.ShowDialog()
    End Function

    Public Property Result As Object
        Get
            If neText.Value Is DBNull.Value Then
                Return 0
            Else
                Return neText.Value
            End If
        End Get
        Set
            neText.Value = Value
        End Set
    End Property

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        If neText.Value Is DBNull.Value Then
            Beep()
            ' Resetting DialogResult keeps the dialog open when OK is pressed with an empty field.
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub
End Class
