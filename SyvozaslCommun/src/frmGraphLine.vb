''' <summary>
''' Displays a line chart whose data fills the first series of the first chart group. SetData copies
''' the X and Y arrays in and adjusts the Y axis for negative values. Escape closes the form.
''' </summary>
Public Class frmGraphLine

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Public Sub SetData(ByVal xp() As Double, ByVal yp() As Integer)
        Me.cGraph.ChartGroups(0).ChartData.SeriesList(0).X.CopyDataIn(xp)
        Me.cGraph.ChartGroups(0).ChartData.SeriesList(0).Y.CopyDataIn(yp)

        ' The first negative Y switches the axis minimum to automatic and stops the scan. For {3,
        ' -2, 5} this happens at -2, so negative points can be shown; all-positive data keeps the
        ' designed axis.
        For Each i As Integer In yp
            If i < 0 Then
                Me.cGraph.ChartArea.AxisY.AutoMin = True
                Exit For
            End If
        Next
    End Sub


    Public Sub SetTitle(ByVal text As String)
        Me.cGraph.Header.Text = text
    End Sub


    Private Sub frmGraphTest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            Me.Close()
        End If
    End Sub
End Class
