''' <summary>
''' Keeps a control over one cell of a grid. UpdatePosition moves it onto the cell after a scroll
''' or a resize, and hides it while the cell is out of view.
''' </summary>
Public Class HostedControl
    Private _grid As C1.Win.C1FlexGrid.C1FlexGrid
    Private _control As Control
    Private _row As Integer
    Private _col As Integer

    Public Sub New(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal hosted As Control, ByVal row As Integer, ByVal col As Integer)
        _grid = grid
        _control = hosted
        _row = row
        _col = col
        _grid.Controls.Add(_control)
        UpdatePosition()
    End Sub

    Public Sub UpdatePosition()
        Dim rc As Rectangle = _grid.GetCellRect(_row, _col, False)
        If rc.Width > 0 AndAlso rc.Height > 0 AndAlso _grid.ClientRectangle.Contains(rc) Then
            _control.Bounds = rc
            _control.Visible = True
        Else
            _control.Visible = False
        End If
    End Sub
End Class
