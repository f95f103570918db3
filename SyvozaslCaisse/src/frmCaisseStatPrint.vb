' Print-options form: on load it hides the all-mags checkbox when the selector holds one element
' and fills the folder label, then reports the chosen output mode and all-mags choice to its
' caller.
Imports Syvoza.slBaseGrid.defs
Imports Syvoza.slCommun
Public Class frmCaisseStatPrint


    Private Sub frmCaisseStatPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If CType(slCommun.defs.gMagSelector, cBaseElemSel).ElemCount = 1 Then chkPrintAllMags.Visible = False

        ' The label's designer text is a format string whose {0} receives the startup path plus
        ' "\Data\".
        lblDirInfo.Text = String.Format(lblDirInfo.Text, System.Windows.Forms.Application.StartupPath & "\Data\")
    End Sub

    Public ReadOnly Property PrintMode As AutoPrintMode
        Get
            ' With no button checked, the getter falls through and yields the enum's zero value.
            If rbPrinter.Checked Then
                Return AutoPrintMode.PRINT
            ElseIf rbExcel.Checked Then
                Return AutoPrintMode.EXCEL
            ElseIf rbPDF.Checked Then
                Return AutoPrintMode.PDF
            End If
        End Get
    End Property

    Public ReadOnly Property AllMags As Boolean
        Get
            Return chkPrintAllMags.Checked
        End Get
    End Property

End Class
