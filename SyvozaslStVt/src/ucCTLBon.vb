' Defines the event-argument classes for selection, grid element, print header, missing stock and
' cancelled reference notifications, and ucCTLBon, a ucCTL grid that shows one value per cell from
' the three-dimensional gridData array. ChangeDisplayMode stores the mode and decides whether
' totals apply. It then usually calls RefreshGrid, which runs SetColFormat first, copies quantity,
' purchase price or sale price for the current ListIndex into fgDetail, and then recalculates
' totals or resizes. ProcessCellChange runs the same path in reverse, writing an edited cell back
' into gridData. SetModeBon and UpdateDataView throw unless a subclass overrides them.
Option Strict Off
Option Explicit On

Imports Syvoza.slTools.cTools
Imports Syvoza.slBase

Imports Syvoza.slCommun.cGridPrinter
Imports C1.Win.C1FlexGrid.Util

''' <summary>
''' The two constructors fill different members, and MultipleSel records which set is filled: False
''' means Row is set, True means the Couleur, Taille and Longueur strings are set.
''' </summary>
Public Class SelectionInfoEventArgs
    Inherits System.EventArgs

    Private _multipleSel As Boolean
    Public Property MultipleSel() As Boolean
        Get
            Return _multipleSel
        End Get
        Set(ByVal Value As Boolean)
            _multipleSel = value
        End Set
    End Property

    Private _row As C1.Data.C1DataRow
    Public Property Row() As C1.Data.C1DataRow
        Get
            Return _row
        End Get
        Set(ByVal Value As C1.Data.C1DataRow)
            _row = value
        End Set
    End Property

    Private _couleur As String
    Public Property Couleur() As String
        Get
            Return _couleur
        End Get
        Set(ByVal Value As String)
            _couleur = value
        End Set
    End Property

    Private _taille As String
    Public Property Taille() As String
        Get
            Return _taille
        End Get
        Set(ByVal Value As String)
            _taille = value
        End Set
    End Property

    Private _longueur As String
    Public Property Longueur() As String
        Get
            Return _longueur
        End Get
        Set(ByVal Value As String)
            _longueur = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves Couleur, Taille and Longueur as Nothing, so handlers should check MultipleSel before
    ''' reading them.
    ''' </summary>
    Sub New(ByVal r As C1.Data.C1DataRow)
        Row = r
        MultipleSel = False
    End Sub
    ''' <summary>
    ''' Leaves Row as Nothing, since this form carries only the three strings.
    ''' </summary>
    Sub new(ByVal coul As String, ByVal tail As String, ByVal longu As String)
        Couleur = coul
        Taille = tail
        Longueur = longu
        MultipleSel = True
    End Sub
End Class

''' <summary>
''' Carries a single gridElem to handlers unchanged.
''' </summary>
Public Class SelectionDataEventArgs
    Inherits System.EventArgs
    Private _elem As gridElem
    Public Property Elem() As gridElem
        Get
            Return _elem
        End Get
        Set(ByVal Value As gridElem)
            _elem = value
        End Set
    End Property
    Sub New(ByVal element As gridElem)
        Elem = element
    End Sub
End Class

''' <summary>
''' Gives handlers the cGridPrinter, so they can add their own header content before the grid
''' prints.
''' </summary>
Public Class PrintCTLHeaderEventArgs
    Inherits System.EventArgs
    Private _gridPrinter As slCommun.cGridPrinter
    Public Property GridPrinter() As slCommun.cGridPrinter
        Get
            Return _gridPrinter
        End Get
        Set(ByVal Value As slCommun.cGridPrinter)
            _gridPrinter = value
        End Set
    End Property
    Sub New(ByVal aGridPrinter As slCommun.cGridPrinter)
        GridPrinter = aGridPrinter
    End Sub
End Class

''' <summary>
''' Missing is a plain count with no unit or sign check.
''' </summary>
Public Class NotEnoughStockEventArgs
    Inherits System.EventArgs
    Private _missing As Integer
    Public Property Missing() As Integer
        Get
            Return _missing
        End Get
        Set(ByVal Value As Integer)
            _missing = value
        End Set
    End Property
    Sub New(ByVal missingQte As Integer)
        Missing = missingQte
    End Sub
End Class

''' <summary>
''' Canceled holds an integer reference, not a flag.
''' </summary>
Public Class CanceledRefEventArgs
    Inherits System.EventArgs
    Private _canceled As Integer
    Public Property Canceled() As Integer
        Get
            Return _canceled
        End Get
        Set(ByVal Value As Integer)
            _canceled = value
        End Set
    End Property
    Sub New(ByVal canceledRef As Integer)
        Canceled = canceledRef
    End Sub
End Class

Public Class ucCTLBon
    Inherits ucCTL

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Always throws, so any subclass that gets this call must override it.
    ''' </summary>
    Public Overridable Sub SetModeBon(ByVal typeBon As TypeBon, ByVal modevisu As ModeVisualisation)
        Dim excep As New SyvozaException("SetMode doit être surchargée")
        Throw excep
    End Sub

    ''' <summary>
    ''' Left empty, so hidden-cell changes are ignored at this level.
    ''' </summary>
    Protected Overrides Sub ProcessCellHiddenChange(ByVal row As Integer, ByVal col As Integer, ByVal what As Integer, ByVal newval As Double)
        ' Ne peux que être surchargée 
    End Sub

    ''' <summary>
    ''' Returning Nothing means this class supplies no data row for a selected cell.
    ''' </summary>
    Protected Overrides Function CellSelectionInfo(ByVal row As Integer, ByVal col As Integer) As C1.Data.C1DataRow
        Return Nothing
    End Function
    ''' <summary>
    ''' Does nothing here, so no articles are created from a cell.
    ''' </summary>
    Protected Overrides Sub CreateArticles(ByVal row As Integer, ByVal col As Integer)
        Return
    End Sub
    ''' <summary>
    ''' Always throws, like SetModeBon, until a subclass overrides it.
    ''' </summary>
    Public Overridable Sub UpdateDataView()
        Dim excep As New SyvozaException("UpdateDataView doit être surchargée")
        Throw excep
    End Sub
    ''' <summary>
    ''' The first dimension of gridData is chosen by ListIndex, and dimensions 1 and 2 map to grid
    ''' rows and columns, shifted past the fixed area. For example, with fixedRows 2 and fixedCols
    ''' 1, gridData(index, 0, 0) lands in fgDetail(2, 1).
    ''' </summary>
    Protected Overrides Sub RefreshGrid()
        If currentDisplayMode = CTLDisplayMode.None Then Return
        Cursor = Cursors.WaitCursor
        Dim index, row, col As Integer
        index = ListIndex

        ' Formatting comes before the values are written, so each value is stored under the data
        ' type and mask of the current mode.
        SetColFormat()
        ' Editing is allowed in every mode except ModeVisualisation.ReadOnly.
        AllowEdit(modeVisu <> ModeVisualisation.ReadOnly)

        Select Case currentDisplayMode
            Case CTLDisplayMode.Qte
                For row = 0 To gridData.GetUpperBound(1)
                    For col = 0 To gridData.GetUpperBound(2)
                        ' Empty elements clear the cell, so no value is left over from a previous
                        ' mode or list index.
                        If gridData(index, row, col) Is Nothing Then
                            fgDetail(row + fixedRows, col + fixedCols) = Nothing
                        Else
                            fgDetail(row + fixedRows, col + fixedCols) = CType(gridData(index, row, col), gridElemBon).qtt
                        End If
                    Next col
                Next row
            Case CTLDisplayMode.PA
                For row = 0 To gridData.GetUpperBound(1)
                    For col = 0 To gridData.GetUpperBound(2)
                        If gridData(index, row, col) Is Nothing Then
                            fgDetail(row + fixedRows, col + fixedCols) = Nothing
                        Else
                            fgDetail(row + fixedRows, col + fixedCols) = CType(gridData(index, row, col), gridElemBon).pa
                        End If
                    Next col
                Next row
            Case CTLDisplayMode.PV
                For row = 0 To gridData.GetUpperBound(1)
                    For col = 0 To gridData.GetUpperBound(2)
                        If gridData(index, row, col) Is Nothing Then
                            fgDetail(row + fixedRows, col + fixedCols) = Nothing
                        Else
                            fgDetail(row + fixedRows, col + fixedCols) = CType(gridData(index, row, col), gridElemBon).pv
                        End If
                    Next col
                Next row
            ' Any mode besides Qte, PA and PV ends here, QteRestant and QteRecue included. The
            ' cursor is reset before the throw, and the mode value travels with the exception.
            Case Else
                Cursor = Cursors.Arrow
                Dim excep As New SyvozaException("valeur invalide")
                excep.AddParam("currentDisplay", CInt(currentDisplayMode))
                Throw excep

        End Select

        ' Only the quantity modes set allowTotalDisplay, so price modes just resize the grid.
        If allowTotalDisplay Then
            RecalculateTotal()
        Else
            ResizeGrid()
        End If

        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' The range covers the header row just above the data (fixedRows - 1), from the last fixed
    ''' column to the final column. For example, fixedRows 2 and fixedCols 1 give row 1, columns 0
    ''' to the last. The loops also start at the last fixed column, so the totals column is
    ''' formatted too.
    ''' </summary>
    Protected Overrides Sub SetColFormat()
        Dim col As Integer
        Dim total As C1.Win.C1FlexGrid.CellRange
        total = fgDetail.GetCellRange(fixedRows - 1, fixedCols - 1, fixedRows - 1, fgDetail.Cols.Count - 1)


        Select Case currentDisplayMode
            ' Prices use the currency format "c" with no edit mask, so decimals can be typed.
            Case CTLDisplayMode.PA, CTLDisplayMode.PV
                For col = fixedCols - 1 To fgDetail.Cols.Count - 1
                    fgDetail.Cols(col).DataType = GetType(Double)
                    fgDetail.Cols(col).Format = "c"
                    fgDetail.Cols(col).EditMask = ""
                Next col
                total.Style = styleTotalHMoney
            ' Quantities are integers, and the mask allows up to seven digits. Any other mode
            ' leaves the formats as they were.
            Case CTLDisplayMode.Qte, CTLDisplayMode.QteRestant, CTLDisplayMode.QteRecue
                For col = fixedCols - 1 To fgDetail.Cols.Count - 1
                    fgDetail.Cols(col).DataType = GetType(Integer)
                    fgDetail.Cols(col).Format = ""
                    fgDetail.Cols(col).EditMask = "#######"
                Next col
                total.Style = styleTotalH
        End Select
    End Sub

    ''' <summary>
    ''' Always refreshes the grid at once.
    ''' </summary>
    Public Overridable Overloads Sub ChangeDisplayMode(ByVal mode As CTLDisplayMode)
        ChangeDisplayMode(mode, True)
    End Sub

    ''' <summary>
    ''' Pass refresh False to change the mode without redrawing, for example before other settings
    ''' change. Non-quantity modes also clear any totals already shown.
    ''' </summary>
    Public Overridable Overloads Sub ChangeDisplayMode(ByVal mode As CTLDisplayMode, ByVal refresh As Boolean)
        currentDisplayMode = mode
        Select Case currentDisplayMode
            Case CTLDisplayMode.Qte
                allowTotalDisplay = True
            Case CTLDisplayMode.QteRestant, CTLDisplayMode.QteRecue
                allowTotalDisplay = True
            Case Else
                allowTotalDisplay = False
                EmptyTotal()
        End Select
        If refresh Then RefreshGrid()
    End Sub

    ''' <summary>
    ''' Undoes the fixed-area offset from RefreshGrid to find the gridData cell. QteRestant and
    ''' QteRecue edits are not written back.
    ''' </summary>
    Protected Overrides Sub ProcessCellChange(ByVal row As Integer, ByVal col As Integer)
        Dim index, r, c As Integer
        index = ListIndex

        r = row - fixedRows
        c = col - fixedCols
        Select Case currentDisplayMode
            Case CTLDisplayMode.QteRestant

            Case CTLDisplayMode.Qte
                ' VB names are not case-sensitive, so qtt, PA and PV here are the same members
                ' RefreshGrid reads as qtt, pa and pv.
                CType(gridData(index, r, c), gridElemBon).qtt = CInt(fgDetail(row, col))

            Case CTLDisplayMode.QteRecue

            Case CTLDisplayMode.PA
                CType(gridData(index, r, c), gridElemBon).PA = CDbl(fgDetail(row, col))

            Case CTLDisplayMode.PV
                CType(gridData(index, r, c), gridElemBon).PV = CDbl(fgDetail(row, col))

        End Select
    End Sub

End Class
