' Prints sheets of labels, each designed as a Windows Forms panel. Each panel's visible controls
' are rebuilt as preview render objects and placed in the cells of a grid laid over the page. The
' caller first sets the grid geometry with SetEtiqPageFormat, then calls PrepareEtiqTable, where
' every call after the first starts a new page. Cells are then filled with AddEtiq, or with
' CopyEtiq to repeat a label already built. Geometry values are in millimetres, the document's
' default unit, and page margins are zero, so offsets count from the paper edge.
Imports C1.C1Preview
Imports System.Drawing
Imports System.Windows.Forms
Imports IDAutomation.Windows.Forms.LinearBarCode

Public Class cEtiqPrinter

    Inherits cPrinter

#Region "Internal Variables"

    ''' <summary>
    ''' Holds the table from the most recent PrepareEtiqTable call.
    ''' </summary>
    Private etiqTable As RenderTable

    ' grid specs
    Private nbRows As Int32
    Private nbCols As Int32
    ''' <summary>
    ''' left and top offset the grid. pasHoriz and pasVert become the column width and row height,
    ''' and Width and Height are the label size inside each cell.
    ''' </summary>
    Private left As Double
    Private top As Double
    Private pasHoriz As Double
    Private pasVert As Double
    Private Width As Double
    Private Height As Double

    ''' <summary>
    ''' Label size as a whole percentage of cell size, used to size each label's render area.
    ''' </summary>
    Private _wRatio As Int32
    Private _hRatio As Int32

#End Region

    Public Sub New(ByVal usePrinter As Boolean, ByVal printerName As String)
        MyBase.New()
        ' The printer name is set before PrinterLoadPrintDefaults, so the page settings copied
        ' there come from that printer.
        If usePrinter AndAlso Not Me.ps Is Nothing Then Me.ps.PrinterName = printerName
        Me.PrinterLoadPrintDefaults()
    End Sub

#Region "Override"

    Protected Overrides Sub PrinterLoadPrintDefaults()

        MyBase.PrinterLoadPrintDefaults()

        With Me.printDoc

            .DefaultUnit = UnitTypeEnum.Mm
            .DisableUserReflow = True
            .DocumentInfo.Title = "Impression Etiquettes"
            With .PageLayout.PageSettings
                If Not Me.ps Is Nothing Then
                    ' Paper size and orientation come from the printer's defaults when a printer
                    ' is available.
                    .AssignFrom(Me.ps.DefaultPageSettings)
                End If
                ' Zero margins let the table's Spacing.Left and Spacing.Top place the grid from
                ' the paper edge.
                .TopMargin = New Unit("0mm")
                .BottomMargin = New Unit("0mm")
                .LeftMargin = New Unit("0mm")
                .RightMargin = New Unit("0mm")
            End With

        End With

    End Sub

#End Region

#Region "Read and Fill the Grid"

    Public Sub SetEtiqPageFormat(ByVal nbRows As Int32, ByVal nbCols As Int32, ByVal left As Double, ByVal top As Double, ByVal pasHoriz As Double, ByVal pasVert As Double, ByVal Width As Double, ByVal Height As Double)

        ' inits
        Me.nbRows = nbRows
        Me.nbCols = nbCols
        Me.left = left
        Me.top = top
        Me.pasHoriz = pasHoriz
        Me.pasVert = pasVert
        Me.Width = Width
        Me.Height = Height

        ' Example: a width of 63.5 with a horizontal pitch of 66 gives 96.21..., which CType
        ' rounds to 96.
        _wRatio = CType(Width / pasHoriz * 100.0, Int32)
        _hRatio = CType(Height / pasVert * 100.0, Int32)

    End Sub

    Public Function PrepareEtiqTable() As RenderTable

        ' created the empty RenderTable
        Me.etiqTable = New RenderTable(Me.printDoc)

        ' all the cells content will be added later, 
        ' firt init some dimensions
        Dim i As Int32
        With Me.etiqTable

            ' Every table after the first starts on a new page.
            If Me.printDoc.Body.Children.Count <> 0 Then .BreakBefore = C1.C1Preview.BreakEnum.Page
            .Style.Spacing.Left = Me.left
            .Style.Spacing.Top = Me.top

            .Width = "auto"
            .Height = "auto"

            ' Keeps a whole sheet from being split across pages.
            .SplitHorzBehavior = SplitBehaviorEnum.Never
            .SplitVertBehavior = SplitBehaviorEnum.Never

            .Style.GridLines.All = New C1.C1Preview.LineDef("0.2mm", Color.White)

            ' The cell is a full pitch, so these spacings leave the gap to the next label. A pitch
            ' of 66 with a width of 63.5 leaves 2.5 on the right.
            .CellStyle.Spacing.Bottom = Me.pasVert - Me.Height
            .CellStyle.Spacing.Right = Me.pasHoriz - Me.Width

            For i = 0 To Me.nbCols - 1
                .Cols(i).Width = CType(Me.pasHoriz, C1.C1Preview.Unit)
            Next

            For i = 0 To Me.nbRows - 1
                .Rows(i).Height = CType(Me.pasVert, C1.C1Preview.Unit)
            Next

        End With

        Me.AddElement(Me.etiqTable)

        Return Me.etiqTable

    End Function

    Public Function AddEtiq(ByVal etiqTable As C1.C1Preview.RenderTable, ByVal row As Int32, ByVal col As Int32, ByVal panel As Panel) As C1.C1Preview.RenderArea

        Dim ra As New RenderArea()

        ' A value such as "96%parent" makes the label area 96% of its cell's width.
        ra.Width = New Unit(CType(_wRatio, String) + "%parent")
        ra.Height = New Unit(CType(_hRatio, String) + "%parent")
        ra.X = 0
        ra.Y = 0

        ra.Style.GridLines.All = C1.C1Preview.LineDef.Empty
        ra.Style.BackColor = Color.White

        Dim c As Control, i As Int32
        ' Goes from the last index down, so the control at index 0, which Windows Forms draws in
        ' front, is added last.
        For i = panel.Controls.Count - 1 To 0 Step -1
            c = panel.Controls(i)
            If c.Visible Then

                ' Matches the exact type name, so a class derived from Label, Barcode or
                ' PictureBox falls to Case Else. A message is shown and that control is left out.
                Select Case c.GetType.ToString
                    Case GetType(System.Windows.Forms.Label).ToString
                        cEtiqPrinter.AddLabel(ra, CType(c, System.Windows.Forms.Label))
                    Case GetType(Barcode).ToString
                        cEtiqPrinter.AddBarCode(ra, CType(c, Barcode))
                    Case GetType(PictureBox).ToString
                        cEtiqPrinter.AddImage(ra, CType(c, PictureBox))
                    Case Else
                        slTools.SyvozaMessage.Show("Type de controle inconnu: " + c.GetType.ToString + " !", "Impression etiquettes", slTools.SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            End If
        Next

        ' globale
        etiqTable.Cells(row, col).RenderObject = ra

        Return ra

    End Function

    ''' <summary>
    ''' Places a clone of an already built label in another cell, so a repeated label is not rebuilt
    ''' from its panel. The clone, not ra itself, goes into the table.
    ''' </summary>
    Public Shared Sub CopyEtiq(ByVal etiqTable As C1.C1Preview.RenderTable, ByVal row As Int32, ByVal col As Int32, ByVal ra As C1.C1Preview.RenderArea)

        Dim ra1 As New RenderArea()

        ra1 = CType(ra.Clone(), RenderArea)

        ' globale
        etiqTable.Cells(row, col).RenderObject = ra1

    End Sub

#End Region

#Region "Add Elements"

    Private Shared Sub AddLabel(ByVal ra As RenderArea, ByVal lbl As System.Windows.Forms.Label)

        Dim ah As AlignHorzEnum
        ' Keeps only the horizontal part of the nine text alignments and drops the vertical part.
        Select Case lbl.TextAlign()
            Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                ah = AlignHorzEnum.Left
            Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                ah = AlignHorzEnum.Center
            Case ContentAlignment.BottomRight, ContentAlignment.MiddleRight, ContentAlignment.TopRight
                ah = AlignHorzEnum.Right
        End Select

        Dim rt As New RenderText(lbl.Text, lbl.Font, lbl.ForeColor, ah)

        rt.X = CV.PixToMM(lbl.Left)
        rt.Y = CV.PixToMM(lbl.Top)
        rt.Width = CV.PixToMM(lbl.Width)
        rt.Height = CV.PixToMM(lbl.Height)

        ' Only a single-line border is reproduced, so Fixed3D prints no border.
        If lbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle Then
            rt.Style.Borders.All = C1.C1Preview.LineDef.Default
        End If

        ra.Children.Add(rt)

    End Sub

    Private Shared Sub AddBarCode(ByVal ra As RenderArea, ByVal bc As Barcode)

        ' Copies the barcode's picture into a new bitmap for the render image.
        Dim acPix As Bitmap = New Bitmap(bc.BMPPicture)
        Dim ri As New RenderImage(acPix)

        ri.X = CV.PixToMM(bc.Left)
        ri.Y = CV.PixToMM(bc.Top)
        ri.Width = CV.PixToMM(bc.Width)
        ri.Height = CV.PixToMM(bc.Height)
        ra.Children.Add(ri)

    End Sub

    Private Shared Sub AddImage(ByVal ra As RenderArea, ByVal pb As PictureBox)

        Dim ri As New RenderImage(pb.Image)

        ri.X = CV.PixToMM(pb.Left)
        ri.Y = CV.PixToMM(pb.Top)
        ri.Width = CV.PixToMM(pb.Width)
        ri.Height = CV.PixToMM(pb.Height)
        ra.Children.Add(ri)

    End Sub

#End Region

End Class
