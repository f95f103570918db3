' Shows, as a modal dialog, the rows of a supplied data view in a four-column grid, with a date
' and amount followed by a sale date and sale total. The caller passes a name, which is appended
' to the window title, and a period label. The grid is rebuilt on each call before the dialog
' opens.
Imports C1.Win.C1FlexGrid
Imports C1.Data
Imports Syvoza.slBase

Public Class frmEchChqDiffDetail

    ''' <summary>
    ''' Column indexes into frResult; lastCol equals the column count (4), so a new column must go
    ''' before it.
    ''' </summary>
    Private Enum coldef As Integer
        dateChq
        montantChq
        dateVente
        montantVente
        lastCol
    End Enum


    Public Overloads Function ShowDialog(ByVal magName As String, ByVal periode As String, ByVal dv As C1DataView) As DialogResult

        Dim l As Integer = 0
        Dim r As Row

        Me.Text = My.Resources.TitleDetailChequesDifferes & magName
        Me.lblPeriode.Text = periode

        Me.frResult.Cols.Count = coldef.lastCol
        Me.frResult.Cols(coldef.dateChq).Caption = My.Resources.TxtDate
        Me.frResult.Cols(coldef.dateChq).Format = My.Resources.FormatingDateAnnee4Chars

        Me.frResult.Cols(coldef.montantChq).Caption = My.Resources.TxtMontant
        Me.frResult.Cols(coldef.montantChq).Format = "c"

        Me.frResult.Cols(coldef.dateVente).Caption = My.Resources.TxtDateVente
        Me.frResult.Cols(coldef.dateVente).Format = My.Resources.FormatingDateAnnee4Chars

        Me.frResult.Cols(coldef.montantVente).Caption = My.Resources.TxtMontantVente
        Me.frResult.Cols(coldef.montantVente).Format = "c"

        ' Keeps only the first row, dropping rows left from an earlier call, so a view of 3 rows
        ' gives Rows.Count 4.
        Me.frResult.Rows.Count = 1
        ' Each view row must have date, montant, dateVente and totalVente columns; an empty view
        ' leaves no data rows.
        For l = 0 To dv.Count - 1
            r = frResult.Rows.Add
            r(coldef.dateChq) = dv(l)("date")
            r(coldef.montantChq) = dv(l)("montant")
            r(coldef.dateVente) = dv(l)("dateVente")
            r(coldef.montantVente) = dv(l)("totalVente")
        Next

        ' Sizing runs after filling so widths fit the formatted values.
        Me.frResult.AutoSizeCols()
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()
        Me.SetIcon(My.Resources.CaisseChequeDiff_16)
    End Sub
End Class
