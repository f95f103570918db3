''' <summary>
''' Shows a chart held in the ucGraph1 control and prints it, optionally followed by a data grid.
''' Most public methods pass data, titles, axis texts and legend settings straight to ucGraph1, so
''' callers fill the chart through this form. SetGrid stores a printable wrapper of a grid and
''' reveals the graph-and-grid print button, so it must be called before that print option can be
''' used. Every print request, whether from a button or from F5/F6, goes through ProcessPrint.
''' Holding Shift at that moment forces a preview.
''' </summary>
Public Class frmGraph


#Region " Variables "

    Private myFlex As C1.Win.C1FlexGrid.C1FlexGridPrintable = Nothing

#End Region



#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Form Events "

    Private Sub frmGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Aide
        Me.HelpIndex = slBase.HelpPage.hlp_GraphDetail

        ' With no preview configured, printing goes straight to a printer, so both print buttons
        ' are turned off when none is installed.
        If Not slBase.defs.MyPoste.DispPrintPrev AndAlso Not Utils.HasPrinterInstalled() Then
            btPrint.Enabled = False
            btPrintGraphAndGrid.Enabled = False
        End If

    End Sub

#End Region

#Region " Public Methods "

    Public Sub SetData(ByVal xp As Integer(), ByVal yp As Integer(), ByVal serieNumber As Integer)
        ucGraph1.SetData(xp, yp, serieNumber)
    End Sub

    Public Sub SetData(ByVal xp As String(), ByVal yp As Double(), ByVal serieNumber As Integer)
        ucGraph1.SetData(xp, yp, serieNumber)
    End Sub

    Public Sub SetData(ByVal xp As String(), ByVal yp As Integer(), ByVal serieNumber As Integer)
        ucGraph1.SetData(xp, yp, serieNumber)
    End Sub

    Public Sub SetData(ByVal xp As String(), ByVal yp As Double(), ByVal ypFormat As String, ByVal serieNumber As Integer)
        ucGraph1.SetData(xp, yp, ypFormat, serieNumber)
    End Sub

    Public Sub AddExtendedXData(ByVal xpText As String())
        ucGraph1.SetTooltipLabel(xpText)
    End Sub

    Public Sub AddHiddenData(ByVal title As String, ByVal y1p As String())
        ucGraph1.AddHiddenData(title, y1p)
    End Sub

    Public Sub AddHiddenData(ByVal title1 As String, ByVal y1p As String(), ByVal title2 As String, ByVal y2p As String())
        ucGraph1.AddHiddenData(title1, y1p, title2, y2p)
    End Sub


    Public Sub AddHiddenData(ByVal title1 As String, ByVal y1p As String(), ByVal title2 As String, ByVal y2p As String(), ByVal title3 As String, ByVal y3p As String())
        ucGraph1.AddHiddenData(title1, y1p, title2, y2p, title3, y3p)
    End Sub

    Public Sub SetTitle(ByVal text As String)
        Me.ucGraph1.SetTitle(text)
    End Sub

    Public Sub SetAxesText(ByVal xtext As String, ByVal ytext As String)
        Me.ucGraph1.SetAxesText(xtext, ytext)
    End Sub

    Public Sub RotateAxisX()
        Me.ucGraph1.RotateAxisX()
    End Sub

    Public Sub ShowLegend()
        Me.ucGraph1.ShowLegend()
    End Sub

    Public Sub HideLegend()
        Me.ucGraph1.HideLegend()
    End Sub


    Public Sub SetLegendText(ByVal ParamArray legendText As String())
        Me.ucGraph1.SetLegendText(legendText)
    End Sub


    ''' <summary>
    ''' Builds one print job in a fixed order: title, then chart, then the grid only when asked for
    ''' and when SetGrid has supplied one.
    ''' </summary>
    Private Sub ProcessPrint(ByVal printGrid As Boolean, ByVal forcePreview As Boolean)

        Dim printer As cGridPrinter = New cGridPrinter
        ' Only the title text before the first CRLF is printed, so "Sales<CRLF>detail" prints as
        ' "Sales".
        printer.AddTitle(slTools.cTools.SubstringBeforeFirst(Me.ucGraph1.GetTitle(), vbCrLf))
        printer.AddChart(Me.ucGraph1.GetChart())

        If Not Me.myFlex Is Nothing And printGrid Then
            ' Highlighting is switched off while the grid is added, so the current selection is
            ' not drawn as highlighted in the output. The previous setting is then restored for
            ' the on-screen grid.
            Dim oldp As C1.Win.C1FlexGrid.HighLightEnum = Me.myFlex.HighLight
            Me.myFlex.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            printer.AddGrid(Me.myFlex)
            Me.myFlex.HighLight = oldp
        End If

        ' A preview is shown when the workstation setting asks for one or when Shift was held.
        ' Otherwise the document goes directly to the printer.
        printer.LaunchPrintDoc(MyBase.Text, slBase.defs.MyPoste.DispPrintPrev Or forcePreview, 1)

        printer = Nothing

    End Sub


    Public Sub SetGrid(ByVal myFlexG As C1.Win.C1FlexGrid.C1FlexGrid)

        ' Keeps a printable wrapper around the caller's grid rather than the grid itself. Calling
        ' this again replaces the earlier grid.
        Me.myFlex = New C1.Win.C1FlexGrid.C1FlexGridPrintable(myFlexG)

        Me.btPrintGraphAndGrid.Visible = True

    End Sub

#End Region

#Region " Controls Events "

    Private Sub btPrintGraphAndGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrintGraphAndGrid.Click
        ' Masking ModifierKeys with Shift gives True only while Shift is held, whatever other
        ' modifiers are down.
        ProcessPrint(True, (Control.ModifierKeys And Keys.Shift) = Keys.Shift)
    End Sub


    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        ProcessPrint(False, (Control.ModifierKeys And Keys.Shift) = Keys.Shift)
    End Sub

    Private Sub frmGraph_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' The shortcuts obey the same visibility and enabled state as the buttons. F5 is blocked
        ' when Load disabled printing, and F6 stays inactive until SetGrid has made its button
        ' visible.
        If (e.KeyCode = Keys.F5 AndAlso btPrint.Visible AndAlso btPrint.Enabled) Then
            ProcessPrint(False, (Control.ModifierKeys And Keys.Shift) = Keys.Shift)
        End If

        If (e.KeyCode = Keys.F6 AndAlso btPrintGraphAndGrid.Visible AndAlso btPrintGraphAndGrid.Enabled) Then
            ProcessPrint(True, (Control.ModifierKeys And Keys.Shift) = Keys.Shift)
        End If

    End Sub

#End Region

End Class
