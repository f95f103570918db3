' Displays a four-column recap of quantity, designation, unit price and line total. SetRecapGrid
' must run first, because it creates the columns, types the two price columns as currency Doubles
' and styles the grand-total row. FillRecapGrid and RefreshTotal both clear the existing subtotal
' rows before changing the grid. FillRecapGrid then appends a row and recomputes every total.
' RefreshTotal then adds sums below the data.
Imports C1.Win.C1FlexGrid

Public Class ucRecapGrid

#Region "Methods"
    Private Sub fgRecap_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgRecap.RowColChange
        ' After RefreshTotal the bottom row is the grand total, so the cursor is moved up one row
        ' to stay on data.
        If fgRecap.Row = fgRecap.Rows.Count - 1 Then
            fgRecap.Row = fgRecap.Rows.Count - 2
        End If
    End Sub
    Public Sub SetRecapGrid()

        '---- special cols
        fgRecap.Cols.Count = 4

        fgRecap.Cols(0).Caption = My.Resources.ButtonQuantite

        fgRecap.Cols(1).Caption = My.Resources.ButtonDesignation

        fgRecap.Cols(2).Caption = My.Resources.ButtonPrixUnitaire
        fgRecap.Cols(2).DataType = GetType(Double)
        fgRecap.Cols(2).Format = "c"

        fgRecap.Cols(3).Caption = My.Resources.ButtonTotal
        fgRecap.Cols(3).DataType = GetType(Double)
        fgRecap.Cols(3).Format = "c"


        fgRecap.SubtotalPosition = SubtotalPositionEnum.BelowData

        fgRecap.Tree.Column = 0
        fgRecap.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.Simple

        Dim cs = fgRecap.Styles(C1.Win.C1FlexGrid.CellStyleEnum.GrandTotal)
        cs.BackColor = Color.RoyalBlue
        cs.ForeColor = Color.White
        cs.Font = New Font(Me.Font, FontStyle.Bold)

    End Sub

    Public Sub FillRecapGrid()
        Dim fg As C1.Win.C1FlexGrid.C1FlexGrid = Me.fgRecap

        ' Removing subtotal rows first makes the new row follow the data, and keeps total rows out
        ' of the loop below.
        fg.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Clear)


        fg.Rows.Add()
        Dim row As Integer = (fg.Rows.Count - 1)
        ' The values come from the row index: row 2 gets quantity 24 and price 7.0, giving a total
        ' of 168.
        fgRecap(row, 0) = row * 12
        fgRecap(row, 1) = "CAT" & row & " MOD" & row & " SCAT" & row
        fgRecap(row, 2) = row * 3.5
        RecalculateRecapTotalCol()

    End Sub

    Private Sub RecalculateRecapTotalCol()
        ' The loop starts at 1 to skip the header row, and sets each row's total to price times
        ' quantity.
        For itCol = 1 To fgRecap.Rows.Count - 1
            fgRecap(itCol, 3) = CDbl(fgRecap(itCol, 2)) * CDbl(fgRecap(itCol, 0))
        Next
    End Sub
    Public Sub RefreshTotal()
        Dim fg As C1.Win.C1FlexGrid.C1FlexGrid = Me.fgRecap

        ' Clearing first stops the sums from stacking up when this method runs again.
        fg.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Clear)

        ' Faire la somme de la colonne quantité
        fg.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, -1, -1, 0, "")

        ' Faire la somme ...de la colonne montant
        fg.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, -1, -1, 3, "")

        fg.AutoSizeCols()
    End Sub

#End Region
End Class
