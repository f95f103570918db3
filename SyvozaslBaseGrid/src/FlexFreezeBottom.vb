Imports C1.Win.C1FlexGrid

''' <summary>
''' Garde les dernières lignes d'une grille (la ligne de total) en vue pendant que le reste défile :
''' tant qu'elles ne sont pas entièrement affichées, elles sont redessinées en bas de la zone des
''' cellules, par-dessus les lignes qui défilent.
''' </summary>
Public Class FlexFreezeBottom

    Private WithEvents fg As C1FlexGrid
    Private frozenRows As Integer

    Public Sub New(ByVal grid As C1FlexGrid, ByVal rows As Integer)
        fg = grid
        frozenRows = rows
        fg.Invalidate()
    End Sub

    ''' <summary>
    ''' Bas de la zone des cellules, au-dessus de la barre de défilement horizontale
    ''' </summary>
    Private Function CellAreaBottom() As Integer
        Dim bottom As Integer = fg.ClientSize.Height
        If (fg.ScrollBarsVisible And ScrollBars.Horizontal) <> 0 Then bottom -= SystemInformation.HorizontalScrollBarHeight
        Return bottom
    End Function

    Private Function RowHeight(ByVal r As Integer) As Integer
        If Not fg.Rows(r).Visible Then Return 0
        If fg.Rows(r).Height >= 0 Then Return fg.Rows(r).Height
        Return fg.Rows.DefaultSize
    End Function

    Private Sub fg_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles fg.Paint
        Dim firstRow As Integer = fg.Rows.Count - frozenRows
        If frozenRows <= 0 OrElse firstRow < fg.Rows.Fixed Then Exit Sub
        ' Colonnes affichées : position et largeur prises sur la première ligne fixe
        Dim shownCols As New List(Of Integer)
        For c As Integer = 0 To fg.Cols.Count - 1
            If Not fg.GetCellRect(0, c, False).IsEmpty Then shownCols.Add(c)
        Next
        If shownCols.Count = 0 Then Exit Sub
        Dim bottom As Integer = CellAreaBottom()
        ' Lignes déjà entièrement en vue : rien à redessiner
        Dim lastRect As Rectangle = fg.GetCellRect(fg.Rows.Count - 1, shownCols(0), False)
        If Not lastRect.IsEmpty AndAlso lastRect.Bottom <= bottom Then Exit Sub

        Dim y As Integer = bottom
        For r As Integer = firstRow To fg.Rows.Count - 1
            y -= RowHeight(r)
        Next
        For r As Integer = firstRow To fg.Rows.Count - 1
            Dim h As Integer = RowHeight(r)
            If h = 0 Then Continue For
            For Each c As Integer In shownCols
                Dim head As Rectangle = fg.GetCellRect(0, c, False)
                DrawCell(e.Graphics, r, c, New Rectangle(head.X, y, head.Width, h))
            Next
            y += h
        Next
    End Sub

    Private Sub DrawCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal rect As Rectangle)
        Dim style As CellStyle = fg.Rows(r).Style
        Using b As New SolidBrush(style.BackColor)
            g.FillRectangle(b, rect)
        End Using
        Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine
        If IsNumeric(fg(r, c)) Then flags = flags Or TextFormatFlags.Right
        TextRenderer.DrawText(g, fg.GetDataDisplay(r, c), style.Font, Rectangle.Inflate(rect, -2, 0), style.ForeColor, flags)
        g.DrawRectangle(SystemPens.ControlDark, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
    End Sub

End Class
