' Extends the grid so that, when column 21 is visible, columns 21 to 23 merge vertically over
' consecutive rows sharing the column 1 value, and draws a black bottom line on those cells,
' column 1 and rows keyed in hashBorders.
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports System.Windows.Forms

Public Class CustomMergeFlex
    Inherits C1FlexGrid

    ''' <summary>
    ''' Row numbers whose cells all get a bottom line.
    ''' </summary>
    Public hashBorders As New Hashtable
    Private borderBrush As New SolidBrush(Color.Black)

    Sub New()
        DrawMode = DrawModeEnum.OwnerDraw
    End Sub

    'Permet au TAB de prendre les valeurs merged dans les cellules grisées
    Public Overrides Function GetMergedRange(ByVal row As Integer, ByVal col As Integer, ByVal clip As Boolean) As CellRange
        ' Fixed rows and narrower grids keep default merging.
        If row < Rows.Fixed OrElse Cols.Count < 21 Then
            Return MyBase.GetMergedRange(row, col, clip)
        End If
        If Me.Cols(21).Visible AndAlso (col >= 21 AndAlso col <= 23) Then
            Dim r1 As Integer = row - 1
            Dim r2 As Integer = row + 1
            Dim Cmd As Integer = CInt(Me(row, 1))
            ' Walks up, then down, while column 1 matches, e.g. rows 3 to 5 holding 7 give range 3
            ' to 5 for row 4.
            Do While r1 >= Rows.Fixed AndAlso CInt(Me(r1, 1)) = Cmd
                r1 -= 1
            Loop
            r1 += 1
            Do While r2 < Rows.Count AndAlso CInt(Me(r2, 1)) = Cmd
                r2 += 1
            Loop
            r2 -= 1
            Return Me.GetCellRange(r1, col, r2, col)
        Else
            Return MyBase.GetMergedRange(row, col, clip)
        End If
    End Function

    Private Sub CustomMergeFlex_OwnerDrawCell(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles Me.OwnerDrawCell
        If e.Row < Rows.Fixed OrElse (Cols.Count < 21 OrElse Cols(21).Visible = False) Then Return
        If hashBorders.Contains(e.Row) OrElse e.Col = 1 OrElse (e.Col >= 21 AndAlso e.Col <= 23) Then
            Dim br As Brush = borderBrush
            ' Cell content is drawn first so the line stays on top.
            e.DrawCell()
            Dim g As Graphics = e.Graphics
            Dim r As Rectangle = e.Bounds
            ' draw border
            r.Y = r.Bottom - 1
            r.Height = 1
            g.FillRectangle(br, r)
        End If
    End Sub

End Class
