''' <summary>
''' Grid helpers.
''' </summary>
Public NotInheritable Class cFlex
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Shows a query's rows in the grid, one column per field. The query is read once, here.
    ''' </summary>
    Public Shared Sub bindData(Of T)(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal data As IEnumerable(Of T))
        fg.DataSource = data.ToList()
        fg.AutoSizeCols()
    End Sub
End Class
