''' <summary>
''' Holds one page format: label size, margins, spacing, a grid of columns and rows, and the printer
''' choice. LoadData copies these values from a C1DataRow through Utils.MyGetAttribute, passing a
''' default for each column. SaveData writes them back to a row. The id is taken from the row in
''' both methods and is never written to it.
''' </summary>
Public Class cEtiqPage
    Private id As Integer
    Public pageName As String
    Public etiqWidth As Double
    Public etiqHeight As Double
    Public topSpace As Double
    Public leftSpace As Double
    Public etiqSpaceWidth As Double
    Public etiqSpaceHeight As Double
    ''' <summary>
    ''' These start at 1 for a page built with New, but LoadData passes 0 as their default, not 1.
    ''' </summary>
    Public nbEtiqCol As Integer = 1
    Public nbEtiqRow As Integer = 1
    Public usePrinter As Boolean
    Public printerName As String
    Public printSeparatePages As Boolean
    Public isDefault As Boolean

    Public ReadOnly Property PageId() As Integer
        Get
            Return (id)
        End Get
    End Property

    Public Sub LoadData(ByVal row As C1.Data.C1DataRow)
        id = Utils.MyGetAttribute(row, "id", 0)
        pageName = Utils.MyGetAttribute(row, "nom", "")
        isDefault = Utils.MyGetAttribute(row, "isDefault", False)
        etiqWidth = Utils.MyGetAttribute(row, "width", 0.0)
        etiqHeight = Utils.MyGetAttribute(row, "height", 0.0)
        topSpace = Utils.MyGetAttribute(row, "topSpace", 0.0)
        leftSpace = Utils.MyGetAttribute(row, "leftSpace", 0.0)
        etiqSpaceWidth = Utils.MyGetAttribute(row, "spaceWidth", 0.0)
        etiqSpaceHeight = Utils.MyGetAttribute(row, "spaceHeight", 0.0)
        nbEtiqCol = Utils.MyGetAttribute(row, "nbCol", 0)
        nbEtiqRow = Utils.MyGetAttribute(row, "nbRow", 0)
        usePrinter = Utils.MyGetAttribute(row, "usePrinter", False)
        printerName = Utils.MyGetAttribute(row, "printerName", "")
        printSeparatePages = Utils.MyGetAttribute(row, "printSeparatePages", False)
    End Sub
    Public Sub SaveData(ByVal row As C1.Data.C1DataRow)
        ' The id is read from the row rather than written to it. A page saved into a new row
        ' therefore takes the id that row was given.
        id = Utils.MyGetAttribute(row, "id", 0)
        row("nom") = pageName
        row("isDefault") = Me.isDefault
        row("width") = etiqWidth
        row("height") = etiqHeight
        row("topSpace") = topSpace
        row("leftSpace") = leftSpace
        row("spaceWidth") = etiqSpaceWidth
        row("spaceHeight") = etiqSpaceHeight
        row("nbCol") = nbEtiqCol
        row("nbRow") = nbEtiqRow
        row("usePrinter") = usePrinter
        row("printerName") = printerName
        row("printSeparatePages") = printSeparatePages
    End Sub
End Class
