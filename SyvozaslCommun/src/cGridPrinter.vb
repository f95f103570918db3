' Builds printable documents on the inherited printDoc, a C1 print document. It sets page defaults
' and a footer holding the date, free text and page numbers, and it provides pre-styled
' RenderTables for headers, filters, model blocks and order lines, which callers fill cell by cell
' and add to the body. GetGridRenderArea turns a C1FlexGrid into a RenderArea, which is then added
' on its own or placed inside a table cell. PrinterLoadPrintDefaults creates three child styles,
' and every table uses them through SetObjectTextStyle, so each constructor runs it first.
' AddTableGrid and the PageChanged handler share two flags to detect a grid that did not fit on
' its page, and Export generates the document before writing it to a file.
#Region " Imports "

Imports Syvoza.slBase
Imports Syvoza.slBase.defs.EPrintMode
Imports System.Drawing.Printing

#End Region

Public Class cGridPrinter
    Inherits cPrinter

#Region " Variables "

    ''' <summary>
    ''' Shared by every instance as the base font. It is read whenever a font is built, so a change
    ''' reaches only styles and fonts created after it.
    ''' </summary>
    Private Shared _defaultFontName As String = "Tahoma"
    Private Shared _defaultFontSize As Integer = 9

    ''' <summary>
    ''' Stays ModeAuto unless the orientation constructor sets it. GetGridRenderArea picks the grid
    ''' page-break mode from this field, and only ModeLandscape turns the page itself.
    ''' </summary>
    Private orientation As defs.EPrintMode = defs.EPrintMode.ModeAuto
    ''' <summary>
    ''' One 0.2 mm solid black line, shared as the outer border of the header, CTL and model tables.
    ''' </summary>
    Private borderDef As New C1.C1Preview.LineDef(New C1.C1Preview.Unit("0.2mm"), Color.Black, Drawing2D.DashStyle.Solid)
    ''' <summary>
    ''' True only while AddTableGrid is placing a grid. PageChanged reads it to tell whether a page
    ''' change belongs to that placement.
    ''' </summary>
    Private addingGridToTable As Boolean
    ''' <summary>
    ''' Set by PageChanged during a placement and checked by AddTableGrid right after the grid is
    ''' put in its cell.
    ''' </summary>
    Private cancelingAdd As Boolean
    Private styleRowTitle As C1.C1Preview.Style   'To format title row in tables
    Private styleNormal As C1.C1Preview.Style     'To normalize text in tables (FlexGrid PrintGrid always formats bold, and row titles are bold)
    Private styleBold As C1.C1Preview.Style       'To reset text to default font
    ''' <summary>
    ''' Bottom spacing given to text that AddText adds with newLineAfter set.
    ''' </summary>
    Private _defaultLineSpacing As String = "3mm"
    ''' <summary>
    ''' Copied into the centre cell of each footer table built after it is set; the property setter
    ''' also writes it into the current footer.
    ''' </summary>
    Private _footerString As String
    Private _hideZeroOnPrint As Boolean = False

#End Region

#Region " constructeur "

    ''' <summary>
    ''' Keeps the default ModeAuto orientation. It loads the page defaults and the three shared
    ''' styles, then attaches the standard footer.
    ''' </summary>
    Sub New()
        MyBase.New()
        PrinterLoadPrintDefaults()
        Me.PrinterAddStdFooter()
    End Sub

    Sub New(ByVal orientation As defs.EPrintMode)
        Me.New(orientation, False)
    End Sub

    ''' <summary>
    ''' FooterString, DoNotPrintDateInFooter, AddElementToBottom and AddInfoToFooter all read
    ''' PageFooter as the standard footer table, so they are meant for instances built with a
    ''' footer.
    ''' </summary>
    Sub New(ByVal orientation As defs.EPrintMode, ByVal noFooter As Boolean)
        MyBase.New()
        PrinterLoadPrintDefaults()
        If Not noFooter Then PrinterAddStdFooter()

        Me.orientation = orientation
        ' Only ModeLandscape changes the page. The other modes keep the default orientation, but
        ' the field still steers the grid page-break choice.
        If orientation = defs.EPrintMode.ModeLandscape Then printDoc.PageLayout.PageSettings.Landscape = True
    End Sub

#End Region

#Region " Fonctions "

#Region " Defaut Font Name "

    Shared Property DefaultFontName() As String
        Get
            Return _defaultFontName
        End Get
        Set(ByVal value As String)
            _defaultFontName = value
        End Set
    End Property

#End Region

#Region " Defaut Font Size "

    ''' <summary>
    ''' Base size for all fonts here. Row titles, Title and Mag use it plus 2, and TitleCentered
    ''' uses it plus 3, so the default 9 gives 11 and 12 points.
    ''' </summary>
    Shared Property DefaultFontSize() As Integer
        Get
            Return _defaultFontSize
        End Get
        Set(ByVal value As Integer)
            _defaultFontSize = value
        End Set
    End Property

#End Region

#Region " Defaut Line Spacing "

    ''' <summary>
    ''' A per-instance value in C1 unit-string form, applied by AddText as bottom spacing.
    ''' </summary>
    Property DefaultLineSpacing() As String
        Get
            Return _defaultLineSpacing
        End Get
        Set(ByVal value As String)
            _defaultLineSpacing = value
        End Set
    End Property

#End Region

#Region " Footer String "

    ''' <summary>
    ''' Setting it also updates a footer that is already attached. FormatFooterTable copies the
    ''' value into footers built later, such as the last-page footer from AddElementToBottom.
    ''' </summary>
    Property FooterString() As String
        Get
            Return _footerString
        End Get
        Set(ByVal value As String)
            _footerString = value
            ' Only cell (0,1) of the current footer is touched; the date and page-counter cells
            ' stay as they are.
            DirectCast(printDoc.PageLayout.PageFooter, C1.C1Preview.RenderTable).Cells(0, 1).Text = value
        End Set
    End Property

#End Region

#Region " Hide Zero On Print "

    ''' <summary>
    ''' Copied onto each C1FlexGridPrintable in GetGridRenderArea, so it applies to grids converted
    ''' after it is set, not to those already added.
    ''' </summary>
    Property HideZeroOnPrint As Boolean
        Get
            Return _hideZeroOnPrint
        End Get
        Set(ByVal value As Boolean)
            _hideZeroOnPrint = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Called from each constructor. It sets the font, millimetre units and 10 mm margins on
    ''' printDoc, then creates the three child styles that SetObjectTextStyle and the title rows
    ''' point to.
    ''' </summary>
    Protected Overrides Sub PrinterLoadPrintDefaults()
        MyBase.PrinterLoadPrintDefaults()

        ' Reads the shared font settings as they are at this moment, so later changes to
        ' DefaultFontName or DefaultFontSize do not reach the document font or these styles.
        ' SetObjectTextStyle reads them again on each call.
        printDoc.Style.Font = New Font(DefaultFontName, DefaultFontSize, FontStyle.Regular)
        With printDoc
            .DefaultUnit = C1.C1Preview.UnitTypeEnum.Mm
            .DisableUserReflow = True
            .DocumentInfo.Title = "Impression Detail II"
            With .PageLayout.PageSettings
                .TopMargin = "10mm"
                .BottomMargin = "10mm"
                .LeftMargin = "10mm"
                .RightMargin = "10mm"
            End With
        End With

        ' Title rows and AddParagraphText inherit from this style: a gray background and bold text
        ' two points above the default size.
        styleRowTitle = printDoc.Style.Children.Add()
        styleRowTitle.BackColor = Color.Gainsboro
        styleRowTitle.Font = New Font(DefaultFontName, DefaultFontSize + 2, FontStyle.Bold)

        ' styleBold and styleNormal differ only in weight. SetObjectTextStyle attaches them as
        ' both Parent and AmbientParent.
        styleBold = printDoc.Style.Children.Add()
        styleBold.Font = New Font(DefaultFontName, DefaultFontSize, FontStyle.Bold)

        styleNormal = printDoc.Style.Children.Add()
        styleNormal.Font = New Font(DefaultFontName, DefaultFontSize, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Builds the one-row footer and sets it on the page layout. The extra 3 mm top padding exists
    ''' only here, not in the last-page footer built by AddElementToBottom.
    ''' </summary>
    Private Sub PrinterAddStdFooter()
        Dim footerTable As New C1.C1Preview.RenderTable(printDoc)
        FormatFooterTable(footerTable)
        footerTable.Style.Padding.Top = "3mm"

        printDoc.PageLayout.PageFooter = footerTable
    End Sub

    ''' <summary>
    ''' Lays out row 0 with three cells: the date on the left, FooterString in the centre and the
    ''' page counter on the right, with a line above. Rows added later by AddInfoToFooter and
    ''' AddElementToBottom come after this row.
    ''' </summary>
    Private Sub FormatFooterTable(ByVal footerTable As C1.C1Preview.RenderTable)
        With footerTable
            .Style.Padding.All = "0mm"
            .Style.Padding.Bottom = "3mm"
            .Rows(0).Style.GridLines.Top = C1.C1Preview.LineDef.Default
            .Rows(0).CellStyle.Padding.Left = "5mm"
            .Rows(0).CellStyle.Padding.Right = "5mm"
            .Rows(0).Style.Font = New Font(DefaultFontName, 10, FontStyle.Italic)
            .Cells(0, 0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
            ' The date is taken when the footer is built, in the current culture's short format.
            .Cells(0, 0).Text = Date.Now.ToShortDateString
            .Cells(0, 1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center
            .Cells(0, 1).Text = FooterString
            .Cells(0, 2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
            ' [PageNo] and [PageCount] are tags that the C1 preview engine fills in on each page.
            .Cells(0, 2).Text = "Page [PageNo] de [PageCount]"
        End With
    End Sub

    ''' <summary>
    ''' Clears the date cell of the current footer only. A last-page footer from AddElementToBottom
    ''' already has its date blank.
    ''' </summary>
    Public Sub DoNotPrintDateInFooter()
        DirectCast(printDoc.PageLayout.PageFooter, C1.C1Preview.RenderTable).Cells(0, 0).Text = ""
    End Sub

    ''' <summary>
    ''' Builds a fresh footer for the last page only. Its rows are the given object spanning all
    ''' columns, then the standard row without the date, then the info line if one was added.
    ''' Returns 0 in every case.
    ''' </summary>
    Public Function AddElementToBottom(ByVal ro As C1.C1Preview.RenderObject) As Integer
        Dim footerTable As New C1.C1Preview.RenderTable(printDoc)
        FormatFooterTable(footerTable)

        With footerTable
            .Cells(0, 0).Text = ""
            ' Two rows means the standard footer holds the line from AddInfoToFooter. It is copied
            ' into row 1 here and moves to row 2 when the top row is inserted below.
            If DirectCast(printDoc.PageLayout.PageFooter, C1.C1Preview.RenderTable).Rows.Count = 2 Then
                .Cells(1, 0).SpanCols = DirectCast(printDoc.PageLayout.PageFooter, C1.C1Preview.RenderTable).Cols.Count
                .Cells(1, 0).Text = DirectCast(printDoc.PageLayout.PageFooter, C1.C1Preview.RenderTable).Cells(1, 0).Text
                ' The Normal call sets the parent style and the Centered call sets the alignment,
                ' so together they give centred normal text.
                SetObjectTextStyle(.Cells(1, 0).Style, PrintStyleEnum.Normal)
                SetObjectTextStyle(.Cells(1, 0).Style, PrintStyleEnum.Centered)
            End If
            ' Inserting at index 0 shifts the date/text/page row to 1 and any info row to 2, which
            ' leaves row 0 for the object.
            .Rows.Insert(0, 1)
            .Cells(0, 0).SpanCols = DirectCast(printDoc.PageLayout.PageFooter, C1.C1Preview.RenderTable).Cols.Count
            .Rows(0).CellStyle.Padding.Bottom = "3mm"
            .Cells(0, 0).RenderObject = ro
        End With

        ' A separate PageLayout for the last page, so every other page keeps the standard footer.
        printDoc.PageLayouts.LastPage = New C1.C1Preview.PageLayout
        printDoc.PageLayouts.LastPage.PageFooter = footerTable

        Return 0
    End Function

    ''' <summary>
    ''' Joins the non-empty parts into one line and appends it as a new footer row. Example:
    ''' strCapital "10000", siret empty and tva "X" give "Capital: " with 10000 in currency format,
    ''' followed by "  -  N° TVA: X".
    ''' </summary>
    Public Sub AddInfoToFooter(ByVal strCapital As String, ByVal siret As String, ByVal tva As String, ByVal ape As String)
        Dim lineTxt As String = ""
        Dim sep As String = ""

        If strCapital.Length <> 0 Then
            lineTxt &= "Capital: "
            Dim montantCapital As Double
            ' Numbers are reformatted as currency in the current culture; anything TryParse
            ' rejects is printed as given.
            If Double.TryParse(strCapital, montantCapital) Then
                lineTxt &= String.Format("{0:c}", montantCapital)
            Else
                lineTxt &= strCapital
            End If
            ' sep stays empty until the first part is written, so the line never starts with a
            ' separator.
            sep = "  -  "
        End If
        If siret.Length <> 0 Then
            lineTxt &= sep & "Siret: " & siret
            sep = "  -  "
        End If
        If tva.Length <> 0 Then
            lineTxt &= sep & "N° TVA: " & tva
            sep = "  -  "
        End If
        If ape.Length <> 0 Then
            lineTxt &= sep & "Code APE: " & ape
            sep = "  -  "
        End If

        ' When all four parts are empty, the footer is left unchanged.
        If lineTxt.Length <> 0 Then
            Dim rowNo As Integer
            With DirectCast(printDoc.PageLayout.PageFooter, C1.C1Preview.RenderTable)
                ' Using Rows.Count as the index adds a row after the last. AddElementToBottom
                ' carries this line over only when the footer has exactly two rows.
                rowNo = .Rows.Count
                .Cells(rowNo, 0).SpanCols = .Cols.Count
                .Cells(rowNo, 0).Text = lineTxt
                SetObjectTextStyle(.Cells(rowNo, 0).Style, PrintStyleEnum.Normal)
                SetObjectTextStyle(.Cells(rowNo, 0).Style, PrintStyleEnum.Centered)
            End With
        End If
    End Sub

    Public Function PrepareHeaderTable() As C1.C1Preview.RenderTable
        Return PrepareHeaderTable(False)
    End Function
    ''' <summary>
    ''' Common frame for header and filter tables: centred, gray, bordered, never split
    ''' horizontally, with 5 mm below. Callers set the columns and cells; the width is 98% of the
    ''' parent when isLargeHeader is set, else 75%.
    ''' </summary>
    Public Function PrepareHeaderTable(ByVal isLargeHeader As Boolean) As C1.C1Preview.RenderTable
        Dim headerTable As New C1.C1Preview.RenderTable(printDoc)
        With headerTable
            If isLargeHeader Then
                .Width = "98%parent"
            Else
                .Width = "75%parent"
            End If
            .SplitHorzBehavior = C1.C1Preview.SplitBehaviorEnum.Never
            .Style.BackColor = Color.Gainsboro
            .Style.Spacing.All = 0
            .Style.Spacing.Bottom = "5mm"
            .Style.FlowAlign = C1.C1Preview.FlowAlignEnum.Center
            .CellStyle.Padding.Left = "1mm"
            .CellStyle.Padding.Right = 0
            .CellStyle.Padding.Top = 0
            .CellStyle.Padding.Bottom = "1mm"
            .Style.Borders.All = borderDef
        End With

        Return headerTable

    End Function

    ''' <summary>
    ''' Four-column statistics header on the wide frame. A title row spans the table, and rows 1 to
    ''' 4 hold labels in columns 0 and 2, whose values the caller puts in bold columns 1 and 3. The
    ''' widths 15+35+15+35 fill 100%.
    ''' </summary>
    Public Function PrepareStatHeaderTable(ByVal title As String, ByVal statJour As Boolean, ByVal regl As Boolean) As C1.C1Preview.RenderTable
        Dim headerTable As C1.C1Preview.RenderTable = PrepareHeaderTable(True)

        With headerTable
            .Cols.Count = 4
            .Cols(0).Width = "15%parent"
            .Cols(2).Width = "15%parent"
            .Cols(1).Width = "35%parent"
            .Cols(3).Width = "35%parent"
            .Cells(0, 0).SpanCols = .Cols.Count
            .Cells(0, 0).Text = title
            ' Setting both Parent and AmbientParent gives the row the title style for its own and
            ' its inherited properties.
            .Rows(0).Style.Parent = styleRowTitle
            .Rows(0).Style.AmbientParent = styleRowTitle

            ' Each flag adds one block of labels; with both False, only the title row exists.
            If statJour Then
                SetObjectTextStyle(.Cols(1).Style, PrintStyleEnum.Bold)
                .Cells(1, 0).Text = "Remises: "
                .Cells(2, 0).Text = "Nbre ventes: "
                .Cells(3, 0).Text = "Nbre pièces: "
                .Cells(4, 0).Text = "Nbre pces/vte: "
            End If
            If regl Then
                SetObjectTextStyle(.Cols(3).Style, PrintStyleEnum.Bold)
                .Cells(1, 2).Text = "Espèces: "
                .Cells(2, 2).Text = "Chèques: "
                .Cells(3, 2).Text = "C. Crédit: "
                .Cells(4, 2).Text = "Av/Ac: "
            End If
        End With

        Return headerTable
    End Function

    ''' <summary>
    ''' Single-row filter that shows the barcode value in bold on the narrow frame.
    ''' </summary>
    Public Function PrepareFilterTable(ByVal cb As Int64) As C1.C1Preview.RenderTable
        Dim filterTable As C1.C1Preview.RenderTable = PrepareHeaderTable()

        With filterTable
            .Cols.Count = 2
            .Cols(0).Width = "10%parent"
            .Cols(1).Width = "90%parent"

            .Cells(0, 0).Text = "Code Barre:"
            .Cells(0, 1).Text = CStr(cb)
            SetObjectTextStyle(.Cols(1).Style, PrintStyleEnum.Bold)
        End With

        Return filterTable
    End Function
    ''' <summary>
    ''' Two rows of label/value pairs, three with a criterion: supplier and model in row 0, category
    ''' and subcategory in row 1. Columns 1 and 3 hold the values in bold.
    ''' </summary>
    Public Function PrepareFilterTable(ByVal fourn As String, ByVal cat As String, ByVal scat As String, ByVal model As String, ByVal crit As String) As C1.C1Preview.RenderTable
        Dim filterTable As C1.C1Preview.RenderTable = PrepareHeaderTable()

        With filterTable
            .Cols.Count = 4
            .Cols(0).Width = "17%parent"
            .Cols(2).Width = "16%parent"
            .Cols(1).Width = "33%parent"
            .Cols(3).Width = "34%parent"

            ' When Utils.CanShowFourn() returns False, both supplier cells stay empty but the row
            ' remains.
            If Utils.CanShowFourn() Then .Cells(0, 0).Text = "Fournisseur:"
            .Cells(1, 0).Text = "Catégorie:"
            If Utils.CanShowFourn() Then .Cells(0, 1).Text = fourn
            .Cells(1, 1).Text = cat
            .Cells(0, 2).Text = "Modèle:"
            .Cells(1, 2).Text = "Sous Cat.:"
            .Cells(0, 3).Text = model
            .Cells(1, 3).Text = scat
            ' Length is used as a Boolean here: a non-empty criterion adds row 2, while Nothing or
            ' an empty string adds nothing.
            If Not crit Is Nothing AndAlso crit.Length Then
                .Cells(2, 0).Text = "Critère:"
                .Cells(2, 1).Text = crit
            End If
            SetObjectTextStyle(.Cols(1).Style, PrintStyleEnum.Bold)
            SetObjectTextStyle(.Cols(3).Style, PrintStyleEnum.Bold)
        End With

        Return filterTable
    End Function
    ''' <summary>
    ''' Colour banner for a CTL block. Row 0 holds the label and colour in the two middle columns on
    ''' dark gray, with columns 0 and 3 left blank. Row 1 is left empty and may split, for the
    ''' caller's content.
    ''' </summary>
    Public Function PrepareCTLTable(ByVal couleur As String) As C1.C1Preview.RenderTable
        Dim ctlTable As New C1.C1Preview.RenderTable(printDoc)

        With ctlTable
            .Width = "98%parent"
            .SplitHorzBehavior = C1.C1Preview.SplitBehaviorEnum.Never
            .Style.Spacing.All = 0
            .Style.Spacing.Bottom = "2mm"
            .Style.FlowAlign = C1.C1Preview.FlowAlignEnum.Center
            .CellStyle.Padding.Left = "1mm"
            .CellStyle.Padding.Right = "1mm"
            .CellStyle.Padding.Top = 0
            .CellStyle.Padding.Bottom = 0

            .Cols.Count = 4
            .Cols(0).Width = "35%parent"
            .Cols(1).Width = "10%parent"
            .Cols(2).Width = "20%parent"
            .Cols(3).Width = "35%parent"

            .Style.Borders.All = borderDef

            .Cells(0, 1).Text = "Couleur:"
            .Cells(0, 2).Text = couleur
            SetObjectTextStyle(.Cols(2).Style, PrintStyleEnum.Bold)
            .Cells(0, 1).Style.BackColor = Color.DarkGray
            .Cells(0, 2).Style.BackColor = Color.DarkGray

            .Rows.Count = 2
            .Rows(0).PageBreakBehavior = C1.C1Preview.PageBreakBehaviorEnum.Before
            .Rows(1).PageBreakBehavior = C1.C1Preview.PageBreakBehaviorEnum.After
            .Rows(1).CanSplit = True
            .Rows(1).Style.Spacing.Top = "1mm"

        End With

        Return ctlTable
    End Function
    ''' <summary>
    ''' Three-column address block with 8 mm below it. Only columns 1 and 2 get widths, and column 1
    ''' is bold.
    ''' </summary>
    Public Function PrepareAdressHeader() As C1.C1Preview.RenderTable
        Dim adrHeader As New C1.C1Preview.RenderTable(printDoc)

        With adrHeader
            .Width = "98%parent"
            .Cols.Count = 3
            .Cols(1).Width = "10%parent"
            .Cols(2).Width = "33%parent"
            .Style.Spacing.All = 0
            .Style.Spacing.Bottom = "8mm"
            SetObjectTextStyle(.Cols(1).Style, PrintStyleEnum.Bold)
        End With

        Return adrHeader
    End Function
    ''' <summary>
    ''' Full-width table that is never split in either direction, for a block that must stay whole.
    ''' </summary>
    Public Function PrepareBasFacture() As C1.C1Preview.RenderTable
        Dim basFacture As New C1.C1Preview.RenderTable(printDoc)

        With basFacture
            .Width = "100%parent"
            .Style.Spacing.All = 0
            .SplitHorzBehavior = C1.C1Preview.SplitBehaviorEnum.Never
            .SplitVertBehavior = C1.C1Preview.SplitBehaviorEnum.Never
        End With

        Return basFacture
    End Function
    ''' <summary>
    ''' Two layouts, chosen by whether imageFileName exists. With an image, labels and values run
    ''' down columns 0 and 1, one item per row, and the image fills columns 2-3 across those rows.
    ''' Without one, items sit in pairs across all four columns. A Nothing fourn leaves the supplier
    ''' cells empty, a Nothing couleur drops the colour and length rows, and longueur is used only
    ''' together with couleur.
    ''' </summary>
    Public Function PrepareModelHeader(ByVal fourn As String, ByVal cat As String, ByVal sCat As String, ByVal model As String, ByVal couleur As String, ByVal longueur As String, ByVal imageFileName As String) As C1.C1Preview.RenderTable
        Dim modelTable As New C1.C1Preview.RenderTable(printDoc)
        Dim i As Integer

        With modelTable
            .Width = "98%parent"
            .SplitHorzBehavior = C1.C1Preview.SplitBehaviorEnum.Never
            .Style.Spacing.All = 0
            .Style.Spacing.Bottom = "5mm"
            .Style.FlowAlign = C1.C1Preview.FlowAlignEnum.Center
            .CellStyle.Padding.Left = "1mm"
            .CellStyle.Padding.Right = 0
            .CellStyle.Padding.Top = 0
            .CellStyle.Padding.Bottom = 0

            .Cols.Count = 4
            .Cols(0).Width = "10%parent"
            .Cols(2).Width = "10%parent"
            .Cols(1).Width = "40%parent"
            .Cols(3).Width = "40%parent"

            .Style.Borders.All = borderDef

            If My.Computer.FileSystem.FileExists(imageFileName) Then
                If Not fourn Is Nothing Then .Cells(0, 0).Text = "Fournisseur:"
                .Cells(1, 0).Text = "Catégorie:"
                .Cells(2, 0).Text = "Sous Cat.:"
                .Cells(3, 0).Text = "Modèle:"
                If Not fourn Is Nothing Then .Cells(0, 1).Text = fourn
                .Cells(1, 1).Text = cat
                .Cells(2, 1).Text = sCat
                .Cells(3, 1).Text = model
                ' The row count follows the data: 4 rows for supplier to model, 5 with a colour, 6
                ' with a length. The last of these rows gets the bottom border.
                If couleur Is Nothing Then
                    .Rows.Count = 4
                    .Rows(3).CellStyle.Borders.Bottom = borderDef
                Else
                    If longueur Is Nothing Then
                        .Rows.Count = 5
                        .Rows(4).CellStyle.Borders.Bottom = borderDef
                    Else
                        .Rows.Count = 6
                        .Cells(5, 0).Text = "Longueur:"
                        .Cells(5, 1).Text = longueur
                        .Rows(5).CellStyle.Borders.Bottom = borderDef
                    End If
                    .Cells(4, 0).Text = "Couleur:"
                    .Cells(4, 1).Text = couleur
                End If
                SetObjectTextStyle(.Cols(1).Style, PrintStyleEnum.Bold)
                ' The image cell spans the rows counted above; the extra row added further down
                ' lies outside it.
                .Cells(0, 2).SpanCols = 2
                .Cells(0, 2).SpanRows = .Rows.Count
                .Cells(0, 2).Style.Spacing.Bottom = "1mm"

                ' AddTableImage checks the file again and does the loading.
                AddTableImage(modelTable, 0, 2, imageFileName)
            Else
                If Not fourn Is Nothing Then .Cells(0, 0).Text = "Fournisseur:"
                .Cells(1, 0).Text = "Catégorie:"
                .Cells(0, 2).Text = "Sous Cat.:"
                .Cells(1, 2).Text = "Modèle:"
                If Not fourn Is Nothing Then .Cells(0, 1).Text = fourn
                .Cells(1, 1).Text = cat
                .Cells(0, 3).Text = sCat
                .Cells(1, 3).Text = model
                If couleur Is Nothing Then
                    ' Without an image there are 2 rows, or 3 when a colour is given. Row 2 then
                    ' holds the colour and either the length or blank cells.
                    .Rows.Count = 2
                    .Rows(1).CellStyle.Borders.Bottom = borderDef
                Else
                    .Rows.Count = 3
                    .Cells(2, 0).Text = "Couleur:"
                    .Cells(2, 1).Text = couleur
                    If Not longueur Is Nothing Then
                        .Cells(2, 2).Text = "Longueur:"
                        .Cells(2, 3).Text = longueur
                    Else
                        .Cells(2, 2).Text = ""
                        .Cells(2, 3).Text = ""
                    End If
                    .Rows(2).CellStyle.Borders.Bottom = borderDef
                End If
                SetObjectTextStyle(.Cols(1).Style, PrintStyleEnum.Bold)
                SetObjectTextStyle(.Cols(3).Style, PrintStyleEnum.Bold)
            End If

            ' Ces quelques lignes permettent de regrouper toutes les lignes sauf la première
            .Rows.Count += 1    'Pour la ligne dont on dééplace les infos
            .Rows(0).PageBreakBehavior = C1.C1Preview.PageBreakBehaviorEnum.Before
            For i = 1 To .Rows.Count - 1
                .Rows(i).PageBreakBehavior = C1.C1Preview.PageBreakBehaviorEnum.After
            Next
            ' The group starts at row 0 and spans Rows.Count - 1 rows, so every row except the
            ' extra last one turns gray. Example: no image and no colour give 2 rows, then 3 after
            ' the increment, so rows 0-1 are gray.
            .RowGroups.Item(0, .Rows.Count - 1).Style.BackColor = Color.Gainsboro

        End With

        Return modelTable
    End Function
    ''' <summary>
    ''' Loads the bitmap and sets it as the cell's stretched, vertically centred background. Any
    ''' exception while loading or applying it is caught and leaves the cell without an image, and a
    ''' missing file does nothing.
    ''' </summary>
    Public Shared Sub AddTableImage(ByVal table As C1.C1Preview.RenderTable, ByVal row As Integer, ByVal col As Integer, ByVal fileName As String)
        Dim bmp As Bitmap

        If My.Computer.FileSystem.FileExists(fileName) Then
            Try
                bmp = New Bitmap(fileName)
                With table.Cells(row, col).Style
                    .BackgroundImage = bmp
                    .BackgroundImageAlign.StretchHorz = True
                    .BackgroundImageAlign.StretchVert = True
                    .BackgroundImageAlign.AlignVert = C1.C1Preview.ImageAlignVertEnum.Center
                End With
            Catch ex As Exception
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Places a grid render area in the given cell and lets that row split across pages. If
    ''' PageChanged reported a page change during the placement, row 0's page break is set back to
    ''' Auto. The cell then spans to the last column.
    ''' </summary>
    Public Sub AddTableGrid(ByVal table As C1.C1Preview.RenderTable, ByVal row As Integer, ByVal col As Integer, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal style As PrintGridPosition = PrintGridPosition.Centered)
        addingGridToTable = True
        ' Reset before each placement, so a page change from an earlier grid does not carry over.
        cancelingAdd = False

        table.Rows(row).CanSplit = True     'Permettre à cette ligne du tableau d'être splitée entre 2 pages
        table.Cells(row, col).RenderObject = GetGridRenderArea(fg, style)

        If cancelingAdd Then    'True if the grid could not be inserted on this page and has to be splitted to several pages
            table.Rows(0).PageBreakBehavior = C1.C1Preview.PageBreakBehaviorEnum.Auto
        End If

        ' The span is computed from col: a grid in column 1 of a 4-column table spans 3 columns.
        table.Cells(row, col).SpanCols = table.Cols.Count - col
        addingGridToTable = False
    End Sub
    ''' <summary>
    ''' Full-width variant whose grid area is set never to split vertically.
    ''' </summary>
    Public Sub AddTableGridWithoutBreak(ByVal table As C1.C1Preview.RenderTable, ByVal row As Integer, ByVal col As Integer, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        AddTableGrid(table, row, col, fg, PrintGridPosition.FullWidth)
        table.Cells(row, col).RenderObject.SplitVertBehavior = C1.C1Preview.SplitBehaviorEnum.Never
    End Sub

    ''' <summary>
    ''' Writes text into one cell with a print style. extendToEnd spans the cell to the last column,
    ''' the same way AddTableGrid does.
    ''' </summary>
    Public Sub AddTableText(ByVal table As C1.C1Preview.RenderTable, ByVal row As Integer, ByVal col As Integer, ByVal text As String, Optional ByVal printstyle As PrintStyleEnum = PrintStyleEnum.Normal, Optional ByVal extendToEnd As Boolean = False)
        With table
            .Cells(row, col).Text = text
            SetObjectTextStyle(.Cells(row, col).Style, printstyle)

            If extendToEnd Then .Cells(row, col).SpanCols = .Cols.Count - col
        End With
    End Sub
    ''' <summary>
    ''' Appends a new row whose single cell spans all columns and holds obj.
    ''' </summary>
    Public Sub AddTableObject(ByVal table As C1.C1Preview.RenderTable, ByVal obj As C1.C1Preview.RenderObject)
        With table
            Dim rowCount As Integer = .Rows.Count
            .Cells(rowCount, 0).SpanCols = .Cols.Count
            .Rows(rowCount).PageBreakBehavior = C1.C1Preview.PageBreakBehaviorEnum.After
            .Cells(rowCount, 0).RenderObject = obj
        End With
    End Sub

    ''' <summary>
    ''' Line table with 3, 4 or 5 columns: code, designation, then right-aligned quantity and one or
    ''' two price columns. In each branch the widths add up to 100%, the designation taking what the
    ''' price columns leave. This two-flag form is also the base frame that
    ''' PrepareTableLignesBonCols reshapes.
    ''' </summary>
    Public Function PrepareTableLignesBon(ByVal showPA As Boolean, ByVal showPV As Boolean) As C1.C1Preview.RenderTable
        Dim ligneBonTable As New C1.C1Preview.RenderTable(printDoc)

        With ligneBonTable
            .Width = "98%parent"
            .SplitHorzBehavior = C1.C1Preview.SplitBehaviorEnum.Never
            .Style.Spacing.All = 0
            .Style.Spacing.Bottom = "5mm"
            .Style.FlowAlign = C1.C1Preview.FlowAlignEnum.Center
            .CellStyle.Padding.Left = "1mm"
            .CellStyle.Padding.Right = 0
            .CellStyle.Padding.Top = 0
            .CellStyle.Padding.Bottom = "1mm"

            If showPA And showPV Then
                .Cols.Count = 5
                .Cols(0).Width = "15%parent"
                .Cols(1).Width = "52%parent"
                .Cols(2).Width = "7%parent"
                .Cols(3).Width = "13%parent"
                .Cols(4).Width = "13%parent"

                .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(3).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(4).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right

            ElseIf showPA Or showPV Then
                .Cols.Count = 4
                .Cols(0).Width = "15%parent"
                .Cols(1).Width = "65%parent"
                .Cols(2).Width = "7%parent"
                .Cols(3).Width = "13%parent"

                .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(3).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
            Else    'C'est le cas par exemple pour les garanties
                .Cols.Count = 3
                .Cols(0).Width = "15%parent"
                .Cols(1).Width = "78%parent"
                .Cols(2).Width = "7%parent"

                .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
            End If
        End With

        Return ligneBonTable
    End Function
    ''' <summary>
    ''' Lines of a bon, one column per value the caller lists: the code and the designation (or,
    ''' with descriptionInCols, the code and six description columns: EAN, supplier, model,
    ''' observation, colour, size), then the quantity, lot and DLUO, shelves and the prices asked.
    ''' </summary>
    Public Function PrepareTableLignesBon(ByVal showPABrut As Boolean, ByVal showPANet As Boolean, ByVal showPV As Boolean, ByVal isDorsatecBLC As Boolean, ByVal showEntrepot As Boolean, ByVal descriptionInCols As Boolean) As C1.C1Preview.RenderTable
        ' Column counts for PrepareTableLignesBonCols: 7 text columns with descriptionInCols, else
        ' 2. Value columns are 1, plus 2 for the fourth parameter, plus 1 per other flag set.
        ' Example: 2 text columns with every flag set give 7 value columns at 10%, leaving 30% for
        ' text: 15% code and 15% designation.
        Return PrepareTableLignesBonCols(If(descriptionInCols, 7, 2), 1 + If(isDorsatecBLC, 2, 0) + CountTrue(showEntrepot, showPABrut, showPANet, showPV))
    End Function

    ''' <summary>
    ''' Lines of a bon: supplier or code, designation, quantity, then the purchase price and the
    ''' unit prices asked, and the selling amount (net of discount with displayRemise). A light
    ''' table has no cell padding.
    ''' </summary>
    Public Function PrepareTableLignesBon(ByVal lightTable As Boolean, ByVal displayPa As Boolean, ByVal displayRemise As Boolean, ByVal displayPu As Boolean, ByVal displayPuTtc As Boolean, ByVal displayPuDevise As Boolean, Optional ByVal displayPv As Boolean = True) As C1.C1Preview.RenderTable
        ' One value column plus one per display flag; displayRemise adds none, and lightTable only
        ' removes the padding. With only displayPv set, 2 value columns at 10% leave 15% for the
        ' code and 65% for the designation.
        Dim table As C1.C1Preview.RenderTable = PrepareTableLignesBonCols(2, 1 + CountTrue(displayPa, displayPu, displayPuTtc, displayPuDevise, displayPv))
        If lightTable Then table.CellStyle.Padding.All = 0
        Return table
    End Function

    ''' <summary>
    ''' Lines of an internal order to the warehouse, one table per supplier: the code and
    ''' designation (or supplier, code and five description columns), the selling price, the
    ''' quantity ordered, then shelves and purchase prices.
    ''' </summary>
    Public Function PrepareTableLignesBonBCIEntrepotObberex(ByVal showPABrut As Boolean, ByVal showPANet As Boolean, ByVal showPV As Boolean, ByVal isDorsatecBLC As Boolean, ByVal showEntrepot As Boolean, ByVal descriptionInCols As Boolean) As C1.C1Preview.RenderTable
        ' Counted like the first six-flag form but without the two extra columns, so there are at
        ' most 5 value columns.
        Return PrepareTableLignesBonCols(If(descriptionInCols, 7, 2), 1 + CountTrue(showPV, showEntrepot, showPABrut, showPANet))
    End Function

    ''' <summary>Draws the lines between all the cells of the table.</summary>
    Public Sub AddTableGridLines(ByVal table As C1.C1Preview.RenderTable)
        ' Uses the C1 default line for every grid line, inner and outer.
        table.Style.GridLines.All = C1.C1Preview.LineDef.Default
    End Sub

    ''' <summary>
    ''' Number of True values passed; with no arguments it returns 0.
    ''' </summary>
    Private Shared Function CountTrue(ByVal ParamArray flags() As Boolean) As Integer
        Return flags.Count(Function(f) f)
    End Function

    ''' <summary>
    ''' A table laid out as PrepareTableLignesBon: text columns first (a narrow code column and the
    ''' designation, or equal description columns), then right-aligned value columns.
    ''' </summary>
    Private Function PrepareTableLignesBonCols(ByVal nbrTextCols As Integer, ByVal nbrValueCols As Integer) As C1.C1Preview.RenderTable
        ' Starts from the 3-column frame of the two-flag overload to get its spacing and padding,
        ' then replaces the columns.
        Dim table As C1.C1Preview.RenderTable = PrepareTableLignesBon(False, False)
        ' Value columns are 8% wide when the descriptions take several columns, else 10%.
        Dim valueWidth As Integer = If(nbrTextCols > 2, 8, 10)
        Dim textWidth As Integer = 100 - valueWidth * nbrValueCols
        With table
            .Cols.Count = nbrTextCols + nbrValueCols
            For i As Integer = 0 To .Cols.Count - 1
                If i >= nbrTextCols Then
                    .Cols(i).Width = valueWidth & "%parent"
                    .Cols(i).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                ElseIf nbrTextCols = 2 Then
                    ' With 2 text columns, the code is fixed at 15% and the designation gets the
                    ' rest.
                    .Cols(i).Width = If(i = 0, 15, textWidth - 15) & "%parent"
                    .Cols(i).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                Else
                    ' Integer division can leave a few percent unused: 7 text columns with 5 value
                    ' columns at 8% leave 60%, or 8% each, for 96% in all.
                    .Cols(i).Width = textWidth \ nbrTextCols & "%parent"
                    .Cols(i).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                End If
            Next
        End With
        Return table
    End Function

    ''' <summary>
    ''' Appends a row and fills columns 0-2, then columns 3 and 4 only when the table has them. The
    ''' same call therefore fits the 3-, 4- and 5-column line tables, and extra strings are ignored.
    ''' </summary>
    Public Sub AddTableLignesBonText(ByVal table As C1.C1Preview.RenderTable, ByVal col0 As String, ByVal col1 As String, ByVal col2 As String, ByVal col3 As String, ByVal col4 As String, ByVal printstyle As PrintStyleEnum)
        Dim rowNo As Integer

        With table
            rowNo = .Rows.Count
            .Cells(rowNo, 0).Text = col0
            .Cells(rowNo, 1).Text = col1
            .Cells(rowNo, 2).Text = col2
            If .Cols.Count >= 4 Then
                .Cells(rowNo, 3).Text = col3
                If .Cols.Count >= 5 Then
                    .Cells(rowNo, 4).Text = col4
                End If
            End If

            ' The style goes on the row, so every cell in it inherits it.
            SetObjectTextStyle(.Rows(rowNo).Style, printstyle)
        End With

    End Sub

    Public Sub AddTableLignesBonText(ByVal table As C1.C1Preview.RenderTable, ByVal cols As List(Of String), ByVal printstyle As PrintStyleEnum)
        ' One row holding the columns of the list, as many as given.
        AddTableColText(table, printstyle, cols.ToArray())
    End Sub

    ''' <summary>
    ''' Generic table for 1 to 6 columns with fixed width splits; any other column count ends in an
    ''' exception. A non-empty title becomes row 0, spanning all columns in the title style, and
    ''' data rows follow it.
    ''' </summary>
    Public Function PrepareTableCols(ByVal title As String, ByVal nbrCols As Integer) As C1.C1Preview.RenderTable
        Dim ColsTable As New C1.C1Preview.RenderTable(printDoc)

        With ColsTable
            .Width = "98%parent"
            .SplitHorzBehavior = C1.C1Preview.SplitBehaviorEnum.Never
            .Style.Spacing.All = 0
            .Style.Spacing.Bottom = "3mm"
            .Style.FlowAlign = C1.C1Preview.FlowAlignEnum.Center
            .CellStyle.Padding.Left = "5mm"
            .CellStyle.Padding.Right = 0
            .CellStyle.Padding.Top = 0
            .CellStyle.Padding.Bottom = "1mm"
            .CellStyle.WordWrap = True


            .Cols.Count = nbrCols
            Select Case nbrCols
                Case 1
                    .Cols(0).Width = "100%parent"
                Case 2
                    .Cols(0).Width = "70%parent"
                    .Cols(1).Width = "30%parent"
                Case 3
                    .Cols(0).Width = "60%parent"
                    .Cols(1).Width = "20%parent"
                    .Cols(2).Width = "20%parent"
                Case 4
                    .Cols(0).Width = "25%parent"
                    .Cols(1).Width = "25%parent"
                    .Cols(2).Width = "25%parent"
                    .Cols(3).Width = "25%parent"
                Case 5
                    .Cols(0).Width = "20%parent"
                    .Cols(1).Width = "20%parent"
                    .Cols(2).Width = "20%parent"
                    .Cols(3).Width = "20%parent"
                    .Cols(4).Width = "20%parent"
                Case 6
                    .Cols(0).Width = "16%parent"
                    .Cols(1).Width = "17%parent"
                    .Cols(2).Width = "16%parent"
                    .Cols(3).Width = "17%parent"
                    .Cols(4).Width = "16%parent"
                    .Cols(5).Width = "18%parent"
                Case Else
                    Throw New Exception("Nombre de colonnes non supporté")
            End Select

            ' Length is used as a Boolean: an empty title adds no title row, so AddTableColText
            ' then starts at row 0.
            If title.Length Then
                .Cells(0, 0).SpanCols = .Cols.Count
                .Cells(0, 0).Text = title
                .Rows(0).Style.Parent = styleRowTitle
                .Rows(0).Style.AmbientParent = styleRowTitle
            End If
        End With

        Return ColsTable
    End Function
    ''' <summary>
    ''' Appends one row at index Rows.Count and fills one cell per string from column 0. Fewer
    ''' strings than columns leave the remaining cells empty.
    ''' </summary>
    Public Sub AddTableColText(ByVal table As C1.C1Preview.RenderTable, ByVal printstyle As PrintStyleEnum, ByVal ParamArray cols() As String)
        Dim rowNo As Integer
        Dim colNo As Integer

        With table
            rowNo = .Rows.Count

            For colNo = 0 To cols.Length - 1
                .Cells(rowNo, colNo).Text = cols(colNo)
            Next

            SetObjectTextStyle(.Rows(rowNo).Style, printstyle)
        End With

    End Sub
    ''' <summary>
    ''' Same as the overload above, with the Normal style.
    ''' </summary>
    Public Sub AddTableColText(ByVal table As C1.C1Preview.RenderTable, ByVal ParamArray cols() As String)
        AddTableColText(table, PrintStyleEnum.Normal, cols)
    End Sub

    ''' <summary>
    ''' Puts the title at the very top of the body, ahead of anything already added, with 10 mm
    ''' below it. Returns 0.
    ''' </summary>
    Public Function AddTitle(ByVal title As String) As Integer
        Dim titleText As New C1.C1Preview.RenderText(title)
        SetObjectTextStyle(titleText.Style, PrintStyleEnum.TitleCentered)
        titleText.Style.Spacing.Bottom = "10mm"
        titleText.Name = "TITRE"
        printDoc.Body.Children.Insert(0, titleText)
        Return 0
    End Function

    ''' <summary>
    ''' The title, with the shop logo above it when withLogo is set, placed as the global options
    ''' say (no logo with LogoPos0Enum.none).
    ''' </summary>
    Public Function AddTitle(ByVal title As String, ByVal withLogo As Boolean) As Integer
        ' The title is inserted first and the logo at index 0 afterwards, so the logo lands above
        ' the title.
        AddTitle(title)
        If withLogo AndAlso gGlobalOptions.LogoPosition <> LogoPos0Enum.none Then
            Dim logo As Image = Utils.GetLogoImage()
            If logo IsNot Nothing Then
                Dim logoImage As New C1.C1Preview.RenderImage(logo)
                logoImage.Width = "30%parent"
                ' The option value is shifted down by one before the cast to FlowAlignEnum; the
                ' none value is excluded by the test above.
                logoImage.Style.FlowAlign = CType(gGlobalOptions.LogoPosition - 1, C1.C1Preview.FlowAlignEnum)
                printDoc.Body.Children.Insert(0, logoImage)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Centred grid that may split across pages.
    ''' </summary>
    Public Function AddGrid(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid) As Integer
        Return AddGrid(fg, False, PrintGridPosition.Centered)
    End Function
    Public Function AddGridWithoutBreak(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal style As PrintGridPosition) As Integer
        Return AddGrid(fg, True, style)
    End Function
    Public Function AddGrid(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal style As PrintGridPosition) As Integer
        Return AddGrid(fg, False, style)
    End Function
    ''' <summary>
    ''' Builds the grid area and sets its vertical split: Never keeps the grid on one page, while
    ''' SplitIfNeeded lets it run over several. Returns what AddElement returns.
    ''' </summary>
    Private Function AddGrid(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal noBreak As Boolean, ByVal style As PrintGridPosition) As Integer
        Dim gridArea As C1.C1Preview.RenderArea = GetGridRenderArea(fg, style)

        If noBreak Then
            gridArea.SplitVertBehavior = C1.C1Preview.SplitBehaviorEnum.Never
        Else
            gridArea.SplitVertBehavior = C1.C1Preview.SplitBehaviorEnum.SplitIfNeeded
        End If

        Return AddElement(gridArea)
    End Function

    ''' <summary>
    ''' Adds the chart as a full-width image with 5 mm spacing on every side except the top.
    ''' </summary>
    Public Function AddChart(ByVal aChart As C1.Win.C1Chart.C1Chart) As Integer
        Dim chartImage As New C1.C1Preview.RenderImage(printDoc)
        chartImage.Width = "100%parent"
        chartImage.Style.Spacing.All = "5mm"
        chartImage.Style.Spacing.Top = 0
        chartImage.Image = aChart.GetImage()
        Return AddElement(chartImage)
    End Function

    Public Function AddText(ByVal text As String) As Integer
        Return AddText(text, PrintStyleEnum.None, True)
    End Function
    Public Function AddText(ByVal text As String, ByVal newLineAfter As Boolean) As Integer
        Return AddText(text, PrintStyleEnum.None, newLineAfter)
    End Function
    Public Function AddText(ByVal text As String, ByVal printStyle As PrintStyleEnum) As Integer
        Return AddText(text, printStyle, True)
    End Function
    ''' <summary>
    ''' None leaves the document's default style, and any other value goes through
    ''' SetObjectTextStyle. newLineAfter adds DefaultLineSpacing below the text.
    ''' </summary>
    Public Function AddText(ByVal text As String, ByVal printStyle As PrintStyleEnum, ByVal newLineAfter As Boolean) As Integer
        Dim aText As New C1.C1Preview.RenderText(text)
        If newLineAfter Then aText.Style.Spacing.Bottom = DefaultLineSpacing
        If printStyle <> PrintStyleEnum.None Then SetObjectTextStyle(aText.Style, printStyle)

        Return AddElement(aText)
    End Function
    ''' <summary>
    ''' Text in the title-row style (bold, larger, on a gray background), added as its own element.
    ''' </summary>
    Public Function AddParagraphText(ByVal text As String) As Integer
        Dim aText As New C1.C1Preview.RenderText(text)
        aText.Style.Parent = styleRowTitle
        aText.Style.AmbientParent = styleRowTitle

        Return AddElement(aText)
    End Function

    ''' <summary>
    ''' The string is passed as RTF content to a rich-text render object.
    ''' </summary>
    Public Function AddRtf(ByVal rtf As String) As Integer
        Dim rtfText As New C1.C1Preview.RenderRichText(rtf)
        Return AddElement(rtfText)
    End Function

    ''' <summary>
    ''' Turns a FlexGrid into a RenderArea holding the table from C1FlexGridPrintable. FullWidth
    ''' fills and fits the page width, while other positions keep the grid's own width. Margins
    ''' follow printDoc's page margins, fixed rows repeat on each page, and text wraps.
    ''' </summary>
    Private Function GetGridRenderArea(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal style As PrintGridPosition) As C1.C1Preview.RenderArea
        Dim gridPrintable As New C1.Win.C1FlexGrid.C1FlexGridPrintable(fg)
        With gridPrintable.PrintInfo
            .WrapText = C1.Win.C1FlexGrid.WrapTextEnum.WrapOverflow
            If style = PrintGridPosition.FullWidth Then
                .FillAreaWidth = C1.Win.C1FlexGrid.FillEmptyEnum.FillInner
            Else
                .FillAreaWidth = C1.Win.C1FlexGrid.FillEmptyEnum.No
            End If
            .ShowProgressForm = False
            .RepeatFixedRows = True
            With .PageSettings.Margins
                ' The margins are in millimetres (DefaultUnit is Mm, set as "10mm"). CInt
                ' truncates each value before MMtoInch receives it, so 10 mm is passed as 10.
                .Left = cPrinter.MMtoInch(CInt(printDoc.PageLayout.PageSettings.LeftMargin.Value))
                .Right = cPrinter.MMtoInch(CInt(printDoc.PageLayout.PageSettings.RightMargin.Value))
                .Top = cPrinter.MMtoInch(CInt(printDoc.PageLayout.PageSettings.TopMargin.Value))
                .Bottom = cPrinter.MMtoInch(CInt(printDoc.PageLayout.PageSettings.BottomMargin.Value))
            End With
            ' ModeAuto breaks by columns and rows; a fixed orientation breaks by automatic rows
            ' only.
            If orientation = defs.EPrintMode.ModeAuto Then
                .PageBreak = C1.Win.C1FlexGrid.PageBreaksEnum.ByColAndRow
            Else
                .PageBreak = C1.Win.C1FlexGrid.PageBreaksEnum.ByAutoRow
            End If
        End With

        If style = PrintGridPosition.FullWidth Then
            gridPrintable.PrintParameters.PrintGridFlags = C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth
        Else
            gridPrintable.PrintParameters.PrintGridFlags = C1.Win.C1FlexGrid.PrintGridFlags.None
        End If

        gridPrintable.HideZeroOnPrint = HideZeroOnPrint
        Dim gridTable As C1.C1Preview.RenderTable = gridPrintable.PrepareTable(printDoc)
        ' When PrepareTable returns Nothing, the whole printDoc switches to landscape and the grid
        ' is retried with row breaks only. This changes the page for everything else in the
        ' document too.
        If gridTable Is Nothing Then
            printDoc.PageLayout.PageSettings.Landscape = True
            gridPrintable.PrintInfo.PageBreak = C1.Win.C1FlexGrid.PageBreaksEnum.ByAutoRow
            gridTable = gridPrintable.PrepareTable(printDoc)
        End If
        Dim gridArea As New C1.C1Preview.RenderArea
        ' AlignLeft places both the area and its content on the near side; every other position
        ' centres both.
        If style = PrintGridPosition.AlignLeft Then
            gridArea.Style.FlowAlign = C1.C1Preview.FlowAlignEnum.Near
            gridArea.Style.FlowAlignChildren = C1.C1Preview.FlowAlignEnum.Near
        Else
            gridArea.Style.FlowAlignChildren = C1.C1Preview.FlowAlignEnum.Center
            gridArea.Style.FlowAlign = C1.C1Preview.FlowAlignEnum.Center
        End If
        gridArea.Children.Add(gridTable)

        Return gridArea
    End Function

    ''' <summary>
    ''' Maps a PrintStyleEnum to a style. Bold and the default branch set the parent styles, while
    ''' the others set the font or alignment directly and leave the rest alone, so two calls such as
    ''' Normal then Centered combine. Color, None and Normal all take the default branch.
    ''' </summary>
    Private Sub SetObjectTextStyle(ByVal aStyle As C1.C1Preview.Style, ByVal printStyle As PrintStyleEnum)
        Select Case printStyle
            Case PrintStyleEnum.Bold
                aStyle.Parent = styleBold
                aStyle.AmbientParent = styleBold

            Case PrintStyleEnum.TitleCentered
                ' Sizes are relative to DefaultFontSize: the default 9 gives 12 points here, and
                ' 11 for Title and Mag.
                aStyle.Font = New Font(DefaultFontName, DefaultFontSize + 3, FontStyle.Bold)
                aStyle.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center

            Case PrintStyleEnum.Title
                aStyle.Font = New Font(DefaultFontName, DefaultFontSize + 2, FontStyle.Bold)

            Case PrintStyleEnum.Underline
                aStyle.Font = New Font(DefaultFontName, DefaultFontSize, FontStyle.Underline)

            Case PrintStyleEnum.Mag
                aStyle.Font = New Font(DefaultFontName, DefaultFontSize + 2, FontStyle.Italic)

            Case PrintStyleEnum.Centered
                aStyle.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center

            Case PrintStyleEnum.Right
                aStyle.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right

            Case Else
                aStyle.Parent = styleNormal
                aStyle.AmbientParent = styleNormal
        End Select

    End Sub

#End Region


    ''' <summary>
    ''' Generate lays out the pages before Export writes them to fileName.
    ''' </summary>
    Public Sub Export(ByVal fileName As String)
        printDoc.Generate()
        printDoc.Export(fileName)
    End Sub

    ''' <summary>
    ''' Handles each page change of printDoc; sender and e are not read.
    ''' </summary>
    Private Sub PageChanged(ByVal sender As C1.C1Preview.C1PrintDocument, ByVal e As C1.C1Preview.PageEventArgs) Handles printDoc.PageChanged
        'Private variables used in AddTable. If a page change comes 
        ' just after a table is added, it means that table's row 
        ' with the GridObject is the 1st of the page. If the GridObject 
        ' could not be inserted on this page, this row has only be 
        ' partially printed and should be printed a 2nd time. The View 
        ' will can't split rows, and cancels the 1st add (before a 
        ' PageChange event can be triggered), and the RenderTable uses
        ' the BreakOnly setting of the row to put this row as the first 
        ' of the page. For that, the View will reformat the table, and 
        ' this time, since the row's breakOnly is TRUE, the GridObject 
        ' will be printed fully on the new page
        If addingGridToTable Then cancelingAdd = True
    End Sub

    ''' <summary>
    ''' Styles understood by SetObjectTextStyle. Each alias shares its target's value, so callers
    ''' get the same formatting under either name.
    ''' </summary>
    Enum PrintStyleEnum
        None
        Normal
        Bold
        Underline
        Centered
        Title
        TitleCentered
        Color
        Mag
        Right
        ' The other names the callers give these styles.
        isNormal = Normal
        Small = Normal
        isBold = Bold
        strEnTete = Bold
        kFooter = Bold
        Caption = Bold
        isUnderline = Underline
        isTitle = Title
        isSubTitle = Title
        Titles = Title
        GROUP_2 = Title
        BigCenterBold = TitleCentered
        isItalic = Mag
        ItalicStyle = Mag
    End Enum

    ''' <summary>
    ''' Grid positions for GetGridRenderArea; only FullWidth and AlignLeft change the layout.
    ''' General and [right] share Centered's value and are laid out centred, and infoLeft is
    ''' AlignLeft.
    ''' </summary>
    Enum PrintGridPosition
        Centered
        FullWidth
        AlignLeft
        General = Centered
        infoLeft = AlignLeft
        [right] = Centered
    End Enum
End Class
