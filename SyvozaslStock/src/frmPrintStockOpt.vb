' A print-options dialog: the ShowDialog overload keeps the caller's PrintStockOpt in result, and
' each print button, or F5, F6 and F7, sets the two expand flags and calls SaveOpt, which copies
' the orientation choice and closes the dialog with OK. Every path that sets expandMag to True
' also sets expandModel to True.
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports System.Windows.Forms
Imports Syvoza.slStVt

Public Class frmPrintStockOpt
    Inherits frmBaseDlg
    Private result As PrintStockOpt
    ''' <summary>
    ''' result is assigned before the modal loop starts because every button and key handler writes
    ''' into it.
    ''' </summary>
    Public Overloads Function ShowDialog(ByRef opt As PrintStockOpt) As DialogResult
        result = opt
        Return MyBase.ShowDialog()
    End Function
    ''' <summary>
    ''' If no orientation button is checked, printOrientation keeps its incoming value; setting
    ''' DialogResult ends the modal ShowDialog with OK.
    ''' </summary>
    Private Sub SaveOpt()
        If rbOrAuto.Checked Then
            result.printOrientation = slCommun.defs.EPrintMode.PrintAuto
        End If
        If rbOrPortrait.Checked Then
            result.printOrientation = slCommun.defs.EPrintMode.PrintPortrait
        End If
        If rbOrLand.Checked Then
            result.printOrientation = slCommun.defs.EPrintMode.PrintLandscape
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub frmPrintStockOpt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F5, F6 and F7 set the same flag pairs as btPrint, btPrintDetailMod and btPrintDetailMag.
        Select Case e.KeyCode
            Case Keys.F5
                result.expandMag = False
                result.expandModel = False
                SaveOpt()
                e.Handled = True
            Case Keys.F6
                result.expandMag = False
                result.expandModel = True
                SaveOpt()
                e.Handled = True
            Case Keys.F7
                result.expandMag = True
                result.expandModel = True
                SaveOpt()
                e.Handled = True
        End Select
    End Sub

    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        result.expandMag = False
        result.expandModel = False
        SaveOpt()
    End Sub

    Private Sub btPrintDetailMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrintDetailMod.Click
        result.expandMag = False
        result.expandModel = True
        SaveOpt()
    End Sub

    Private Sub btPrintDetailMag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrintDetailMag.Click
        result.expandMag = True
        result.expandModel = True
        SaveOpt()
    End Sub
End Class
