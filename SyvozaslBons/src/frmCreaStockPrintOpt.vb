' Dialog that exposes its two check boxes as print options; Cancel unchecks both, so a caller
' reading the properties afterwards prints neither labels nor vouchers.
Imports C1.Win.C1Ribbon

Public Class frmCreaStockPrintOpt

    Public ReadOnly Property PrintEtiq() As Boolean
        Get
            Return chkPrintEtiq.Checked
        End Get
    End Property

    Public ReadOnly Property PrintBons() As Boolean
        Get
            Return chkPrintBon.Checked
        End Get
    End Property

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        chkPrintBon.Checked = False
        chkPrintEtiq.Checked = False
    End Sub
End Class
