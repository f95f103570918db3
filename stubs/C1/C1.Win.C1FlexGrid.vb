' Stand-in for ComponentOne FlexGrid for WinForms (namespace C1.Win.C1FlexGrid), which no
' registry serves. Written from the parts' calls only: a grid control that keeps rows,
' columns, fixed rows and columns, cells, styles, check boxes, images, user data and the
' selection, binds to a list (DataTable/DataView/BindingSource/IBindingList/ITypedList),
' sorts, adds subtotal rows, groups them as a tree, edits cells in a TextBox and raises the
' grid events when a user does what raises them. It draws itself plainly.
Imports System.Drawing.Drawing2D
Imports System.Globalization

Namespace C1.Win.C1FlexGrid

#Region "Enums"

	Public Enum AllowDraggingEnum
		None
		Columns
		Rows
		Both
	End Enum

	Public Enum AllowMergingEnum
		None
		Free
		FixedOnly
	End Enum

	Public Enum AllowResizingEnum
		None
		Columns
	End Enum

	Public Enum AllowSortingEnum
		None
		SingleColumn
	End Enum

	Public Enum AggregateEnum
		Clear
		Sum
	End Enum

	<Flags()> Public Enum AutoSizeFlags
		None = 0
		IgnoreHidden = 1
	End Enum

	Public Enum CellStyleEnum
		Normal
		Alternate
		Fixed
		Highlight
		Focus
		Editor
		Search
		Frozen
		NewRow
		EmptyArea
		GrandTotal
		Subtotal0
		Subtotal1
		Subtotal2
		Subtotal3
		Subtotal4
		Subtotal5
	End Enum

	Public Enum CheckEnum
		None
		Checked
		Unchecked
		TSChecked
		TSUnchecked
		TSGrayed
	End Enum

	<Flags()> Public Enum ClearFlags
		Content = 1
		Style = 2
	End Enum

	Public Enum DrawModeEnum
		Normal
		OwnerDraw
	End Enum

	<Flags()> Public Enum EditFlags
		None = 0
	End Enum

	<Flags()> Public Enum FileFlags
		None = 0
		AsDisplayed = 1
	End Enum

	Public Enum FillEmptyEnum
		No
		FillInner
	End Enum

	Public Enum FocusRectEnum
		None
		Light
		Heavy
		Solid
	End Enum

	Public Enum HighLightEnum
		Never
		Always
		WithFocus
	End Enum

	Public Enum ImageAlignEnum
		LeftCenter
		CenterCenter
	End Enum

	Public Enum KeyActionEnum
		None
		MoveDown
		MoveAcross
	End Enum

	Public Enum NodeTypeEnum
		Parent
	End Enum

	Public Enum PageBreaksEnum
		ByAutoRow
		ByColAndRow
	End Enum

	<Flags()> Public Enum PrintGridFlags
		None = 0
		FitToPageWidth = 1
	End Enum

	Public Enum SelectionModeEnum
		[Default]
		Cell
		Row
	End Enum

	Public Enum ShowSortPositionEnum
		None
		Auto
	End Enum

	<Flags()> Public Enum SortFlags
		None = 0
		Ascending = 1
		Descending = 2
	End Enum

	Public Enum SubtotalPositionEnum
		AboveData
		BelowData
	End Enum

	Public Enum TextAlignEnum
		LeftTop
		LeftCenter
		LeftBottom
		CenterTop
		CenterCenter
		CenterBottom
		RightTop
		RightCenter
		RightBottom
		GeneralTop
		GeneralCenter
		GeneralBottom
	End Enum

	<Flags()> Public Enum TreeStyleFlags
		None = 0
		Lines = 1
		Symbols = 2
		ButtonBar = 4
		Leaf = 8
		Simple = Lines Or Symbols
		CompleteLeaf = Lines Or Symbols Or ButtonBar Or Leaf
	End Enum

	Public Enum VisualStyle
		Custom
		Office2007Black
	End Enum

	''' <summary>A printed cell's text wraps: Wrap as the grid shows it (in rows higher than the
	''' default), WrapOverflow wherever it is wider than its column.</summary>
	Public Enum WrapTextEnum
		Wrap
		WrapOverflow
	End Enum

#End Region

#Region "Event arguments"

	Public Class RowColEventArgs
		Inherits EventArgs
		Private _row, _col As Integer
		Public Property Cancel As Boolean
		Public Sub New(ByVal row As Integer, ByVal col As Integer)
			_row = row : _col = col
		End Sub
		Public ReadOnly Property Row As Integer
			Get
				Return _row
			End Get
		End Property
		Public ReadOnly Property Col As Integer
			Get
				Return _col
			End Get
		End Property
	End Class

	Public Class ValidateEditEventArgs
		Inherits RowColEventArgs
		Private _check As CheckEnum
		Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal check As CheckEnum)
			MyBase.New(row, col)
			_check = check
		End Sub
		''' <summary>The new state of a check box being toggled, None for a text edit.</summary>
		Public ReadOnly Property Checkbox As CheckEnum
			Get
				Return _check
			End Get
		End Property
	End Class

	Public Class KeyPressEditEventArgs
		Inherits RowColEventArgs
		Private _key As Char
		Public Property Handled As Boolean
		Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal key As Char)
			MyBase.New(row, col)
			_key = key
		End Sub
		Public ReadOnly Property KeyChar As Char
			Get
				Return _key
			End Get
		End Property
	End Class

	Public Class RangeEventArgs
		Inherits EventArgs
		Private _old, _new As CellRange
		Public Property Cancel As Boolean
		Public Sub New(ByVal oldRange As CellRange, ByVal newRange As CellRange)
			_old = oldRange : _new = newRange
		End Sub
		Public ReadOnly Property OldRange As CellRange
			Get
				Return _old
			End Get
		End Property
		Public ReadOnly Property NewRange As CellRange
			Get
				Return _new
			End Get
		End Property
	End Class

	Public Class SortColEventArgs
		Inherits EventArgs
		Private _col As Integer
		Private _order As SortFlags
		Public Property Cancel As Boolean
		Public Sub New(ByVal col As Integer, ByVal order As SortFlags)
			_col = col : _order = order
		End Sub
		Public ReadOnly Property Col As Integer
			Get
				Return _col
			End Get
		End Property
		Public ReadOnly Property Order As SortFlags
			Get
				Return _order
			End Get
		End Property
	End Class

	Public Class OwnerDrawCellEventArgs
		Inherits EventArgs
		Private _grid As C1FlexGrid
		Private _g As Graphics
		Private _row, _col As Integer
		Private _bounds As Rectangle
		''' <summary>
		''' These are Friend in this stub, so an OwnerDrawCell handler outside this assembly cannot
		''' read or replace the text, style or image; the library exposes them as public settable
		''' members for that purpose.
		''' </summary>
		Friend Style As CellStyle
		Friend Text As String
		Friend Image As Image
		Friend Handled As Boolean
		Friend Sub New(ByVal grid As C1FlexGrid, ByVal g As Graphics, ByVal row As Integer, ByVal col As Integer, ByVal bounds As Rectangle, ByVal style As CellStyle, ByVal text As String, ByVal image As Image)
			_grid = grid : _g = g : _row = row : _col = col : _bounds = bounds
			Me.Style = style : Me.Text = text : Me.Image = image
		End Sub
		Public ReadOnly Property Graphics As Graphics
			Get
				Return _g
			End Get
		End Property
		Public ReadOnly Property Row As Integer
			Get
				Return _row
			End Get
		End Property
		Public ReadOnly Property Col As Integer
			Get
				Return _col
			End Get
		End Property
		Public ReadOnly Property Bounds As Rectangle
			Get
				Return _bounds
			End Get
		End Property
		''' <summary>Draws the cell's background and content now; the grid then draws nothing more.</summary>
		Public Sub DrawCell()
			_grid.PaintCell(_g, _row, _col, _bounds, Style, Text, Image)
			Handled = True
		End Sub
	End Class

	Public Delegate Sub RowColEventHandler(ByVal sender As Object, ByVal e As RowColEventArgs)
	Public Delegate Sub ValidateEditEventHandler(ByVal sender As Object, ByVal e As ValidateEditEventArgs)
	Public Delegate Sub KeyPressEditEventHandler(ByVal sender As Object, ByVal e As KeyPressEditEventArgs)
	Public Delegate Sub RangeEventHandler(ByVal sender As Object, ByVal e As RangeEventArgs)
	Public Delegate Sub SortColEventHandler(ByVal sender As Object, ByVal e As SortColEventArgs)
	Public Delegate Sub OwnerDrawCellEventHandler(ByVal sender As Object, ByVal e As OwnerDrawCellEventArgs)

#End Region

#Region "Styles"

	''' <summary>
	''' A named set of display settings. A setting left unset falls to the parent style when read
	''' (a row's own style to Normal or Fixed), and to the next style in the cell's chain when drawn.
	''' </summary>
	Public Class CellStyle
		Private _name As String
		Friend parent As CellStyle
		Friend bc As Color = Color.Empty
		Friend fc As Color = Color.Empty
		Friend fnt As Font
		Friend align As TextAlignEnum?
		Friend fmt As String
		Friend dtype As Type
		Friend owner As C1FlexGrid

		Friend Sub New(ByVal name As String, ByVal parent As CellStyle, ByVal owner As C1FlexGrid)
			_name = name : Me.parent = parent : Me.owner = owner
		End Sub

		Public ReadOnly Property Name As String
			Get
				Return _name
			End Get
		End Property

		Public Property BackColor As Color
			Get
				If Not bc.IsEmpty OrElse parent Is Nothing Then Return bc
				Return parent.BackColor
			End Get
			Set(ByVal value As Color)
				bc = value : Changed()
			End Set
		End Property

		Public Property ForeColor As Color
			Get
				If Not fc.IsEmpty OrElse parent Is Nothing Then Return fc
				Return parent.ForeColor
			End Get
			Set(ByVal value As Color)
				fc = value : Changed()
			End Set
		End Property

		Public Property Font As Font
			Get
				If fnt IsNot Nothing Then Return fnt
				If parent IsNot Nothing Then Return parent.Font
				If owner IsNot Nothing Then Return owner.Font
				Return Control.DefaultFont
			End Get
			Set(ByVal value As Font)
				fnt = value : Changed()
			End Set
		End Property

		Public Property TextAlign As TextAlignEnum
			Get
				If align.HasValue Then Return align.Value
				If parent IsNot Nothing Then Return parent.TextAlign
				Return TextAlignEnum.GeneralCenter
			End Get
			Set(ByVal value As TextAlignEnum)
				align = value : Changed()
			End Set
		End Property

		Public Property Format As String
			Get
				If fmt IsNot Nothing OrElse parent Is Nothing Then Return fmt
				Return parent.Format
			End Get
			Set(ByVal value As String)
				fmt = value : Changed()
			End Set
		End Property

		Public Property DataType As Type
			Get
				If dtype IsNot Nothing OrElse parent Is Nothing Then Return dtype
				Return parent.DataType
			End Get
			Set(ByVal value As Type)
				dtype = value : Changed()
			End Set
		End Property

		Private Sub Changed()
			If owner IsNot Nothing Then owner.Invalidate()
		End Sub

		''' <summary>Copies the settings this style defines onto target (for merging a cell's chain).</summary>
		Friend Sub ApplyTo(ByVal target As CellStyle)
			If Not bc.IsEmpty Then target.bc = bc
			If Not fc.IsEmpty Then target.fc = fc
			If fnt IsNot Nothing Then target.fnt = fnt
			If align.HasValue Then target.align = align
			If fmt IsNot Nothing Then target.fmt = fmt
			If dtype IsNot Nothing Then target.dtype = dtype
		End Sub

		''' <summary>Reads "Key:Value;..." as written in a style string.</summary>
		Friend Sub Parse(ByVal def As String)
			For Each part In def.Split(";"c)
				Dim i = part.IndexOf(":"c)
				If i <= 0 Then Continue For
				Dim key = part.Substring(0, i).Trim()
				Dim val = part.Substring(i + 1).Trim()
				Try
					Select Case key
						Case "BackColor" : bc = ParseColor(val)
						Case "ForeColor" : fc = ParseColor(val)
						Case "Font" : fnt = CType(New FontConverter().ConvertFromInvariantString(val), Font)
						Case "TextAlign" : align = CType([Enum].Parse(GetType(TextAlignEnum), val), TextAlignEnum)
						Case "Format" : fmt = val.Trim("'"c)
						Case "DataType" : dtype = Type.GetType(val)
					End Select
				Catch ex As Exception
					' A setting this grid cannot read is left at its default.
				End Try
			Next
		End Sub

		Private Shared Function ParseColor(ByVal val As String) As Color
			Dim parts = val.Split(","c)
			If parts.Length >= 3 Then
				Dim n = parts.Select(Function(p) Integer.Parse(p.Trim(), CultureInfo.InvariantCulture)).ToArray()
				If n.Length = 4 Then Return Color.FromArgb(n(0), n(1), n(2), n(3))
				Return Color.FromArgb(n(0), n(1), n(2))
			End If
			Return Color.FromName(val)
		End Function
	End Class

	Public Class CellStyleCollection
		Implements IEnumerable

		Private ReadOnly _grid As C1FlexGrid
		Private ReadOnly _list As New List(Of CellStyle)

		Friend Sub New(ByVal grid As C1FlexGrid)
			_grid = grid
			Dim normal = New CellStyle("Normal", Nothing, grid)
			normal.bc = SystemColors.Window : normal.fc = SystemColors.WindowText
			_list.Add(normal)
			For Each n In [Enum].GetNames(GetType(CellStyleEnum))
				If n <> "Normal" Then _list.Add(New CellStyle(n, normal, grid))
			Next
			Item(CellStyleEnum.Fixed).bc = SystemColors.Control
			Item(CellStyleEnum.Fixed).fc = SystemColors.ControlText
			Item(CellStyleEnum.Highlight).bc = SystemColors.Highlight
			Item(CellStyleEnum.Highlight).fc = SystemColors.HighlightText
			Item(CellStyleEnum.EmptyArea).bc = SystemColors.AppWorkspace
			Item(CellStyleEnum.GrandTotal).bc = Color.Black
			Item(CellStyleEnum.GrandTotal).fc = Color.White
			For i = 0 To 5
				Item("Subtotal" & i).bc = Color.FromArgb(Math.Min(255, 128 + 24 * i), Math.Min(255, 128 + 24 * i), Math.Min(255, 128 + 24 * i))
			Next
		End Sub

		''' <summary>The style of that name, Nothing when there is none.</summary>
		Default Public ReadOnly Property Item(ByVal name As String) As CellStyle
			Get
				Return _list.FirstOrDefault(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
			End Get
		End Property

		Default Public ReadOnly Property Item(ByVal style As CellStyleEnum) As CellStyle
			Get
				Return Item(style.ToString())
			End Get
		End Property

		Public ReadOnly Property Normal As CellStyle
			Get
				Return Item(CellStyleEnum.Normal)
			End Get
		End Property

		Public ReadOnly Property Fixed As CellStyle
			Get
				Return Item(CellStyleEnum.Fixed)
			End Get
		End Property

		Public ReadOnly Property Highlight As CellStyle
			Get
				Return Item(CellStyleEnum.Highlight)
			End Get
		End Property

		Public ReadOnly Property Focus As CellStyle
			Get
				Return Item(CellStyleEnum.Focus)
			End Get
		End Property

		Public ReadOnly Property EmptyArea As CellStyle
			Get
				Return Item(CellStyleEnum.EmptyArea)
			End Get
		End Property

		''' <summary>Adds a style based on Normal; an existing style of that name is returned as it is.</summary>
		Public Function Add(ByVal name As String) As CellStyle
			Dim s = Item(name)
			If s Is Nothing Then
				s = New CellStyle(name, Normal, _grid)
				_list.Add(s)
			End If
			Return s
		End Function

		''' <summary>Reads styles written as Name{Key:Value;...}, separated by tabs or spaces.</summary>
		Public Sub ParseString(ByVal styles As String)
			If styles Is Nothing Then Return
			Dim pos = 0
			Do
				Dim open = styles.IndexOf("{"c, pos)
				If open < 0 Then Exit Do
				Dim close = styles.IndexOf("}"c, open)
				If close < 0 Then close = styles.Length
				Dim name = styles.Substring(pos, open - pos).Trim()
				If name.Length > 0 Then Add(name).Parse(styles.Substring(open + 1, close - open - 1))
				pos = Math.Min(close + 1, styles.Length)
			Loop
			_grid.Invalidate()
		End Sub

		Friend Function BuildString() As String
			Dim sb As New Text.StringBuilder
			For Each s In _list
				sb.Append(s.Name).Append("{")
				If Not s.bc.IsEmpty Then sb.Append("BackColor:").Append(s.bc.Name).Append(";")
				If Not s.fc.IsEmpty Then sb.Append("ForeColor:").Append(s.fc.Name).Append(";")
				If s.fnt IsNot Nothing Then sb.Append("Font:").Append(New FontConverter().ConvertToInvariantString(s.fnt)).Append(";")
				If s.align.HasValue Then sb.Append("TextAlign:").Append(s.align.Value.ToString()).Append(";")
				If s.fmt IsNot Nothing Then sb.Append("Format:'").Append(s.fmt).Append("';")
				sb.Append("}").Append(vbTab)
			Next
			Return sb.ToString()
		End Function

		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return _list.GetEnumerator()
		End Function
	End Class

#End Region

#Region "Rows and columns"

	''' <summary>What rows and columns share.</summary>
	Public MustInherit Class RowCol
		Friend grid As C1FlexGrid
		Friend indexHint As Integer = -1
		Friend ownStyle As CellStyle
		Private _visible As Boolean = True
		Private _allowEditing As Boolean = True
		Private _allowMerging As Boolean
		Private _allowDragging As Boolean = True
		Private _allowSorting As Boolean = True
		Private _dataType As Type
		Private _format As String

		Public Property UserData As Object

		Public MustOverride ReadOnly Property Index As Integer

		Public Property Visible As Boolean
			Get
				Return _visible
			End Get
			Set(ByVal value As Boolean)
				_visible = value : Changed()
			End Set
		End Property

		Public Property AllowEditing As Boolean
			Get
				Return _allowEditing
			End Get
			Set(ByVal value As Boolean)
				_allowEditing = value
			End Set
		End Property

		Public Property AllowMerging As Boolean
			Get
				Return _allowMerging
			End Get
			Set(ByVal value As Boolean)
				_allowMerging = value : Changed()
			End Set
		End Property

		Public Property AllowDragging As Boolean
			Get
				Return _allowDragging
			End Get
			Set(ByVal value As Boolean)
				_allowDragging = value
			End Set
		End Property

		Public Property AllowSorting As Boolean
			Get
				Return _allowSorting
			End Get
			Set(ByVal value As Boolean)
				_allowSorting = value
			End Set
		End Property

		Public Overridable Property DataType As Type
			Get
				Return _dataType
			End Get
			Set(ByVal value As Type)
				_dataType = value : Changed()
			End Set
		End Property

		Public Property Format As String
			Get
				Return _format
			End Get
			Set(ByVal value As String)
				_format = value : Changed()
			End Set
		End Property

		''' <summary>The row's or column's own style; read before one is set, it is created empty.</summary>
		Public Property Style As CellStyle
			Get
				If ownStyle Is Nothing Then
					ownStyle = New CellStyle("", If(grid Is Nothing, Nothing, If(IsFixed(), grid.Styles.Fixed, grid.Styles.Normal)), grid)
				End If
				Return ownStyle
			End Get
			Set(ByVal value As CellStyle)
				ownStyle = value : Changed()
			End Set
		End Property

		Public Property TextAlign As TextAlignEnum
			Get
				Return Style.TextAlign
			End Get
			Set(ByVal value As TextAlignEnum)
				Style.TextAlign = value
			End Set
		End Property

		Public Property TextAlignFixed As TextAlignEnum
			Get
				Return Style.TextAlign
			End Get
			Set(ByVal value As TextAlignEnum)
				Style.TextAlign = value
			End Set
		End Property

		Friend MustOverride Function IsFixed() As Boolean

		Friend Sub Changed()
			If grid IsNot Nothing Then grid.LayoutChanged()
		End Sub
	End Class

	Public Class Row
		Inherits RowCol
		Friend cells As New Dictionary(Of Column, Cell)
		Friend nodeLevel As Integer = -2
		Friend isSubtotal As Boolean
		Friend collapsed As Boolean
		Friend dataItem As Object
		Friend subGroup As Integer
		Private _height As Integer = -1

		Friend Function GetCell(ByVal col As Column) As Cell
			Dim c As Cell = Nothing
			If Not cells.TryGetValue(col, c) Then
				c = New Cell
				cells(col) = c
			End If
			Return c
		End Function

		Friend Sub New(ByVal grid As C1FlexGrid)
			Me.grid = grid
		End Sub

		Public Overrides ReadOnly Property Index As Integer
			Get
				If grid Is Nothing Then Return -1
				Return grid.Rows.IndexOf(Me)
			End Get
		End Property

		Friend Overrides Function IsFixed() As Boolean
			Return grid IsNot Nothing AndAlso Index < grid.Rows.Fixed
		End Function

		Default Public Property Item(ByVal col As Integer) As Object
			Get
				Return grid(Index, col)
			End Get
			Set(ByVal value As Object)
				grid(Index, col) = value
			End Set
		End Property

		Default Public Property Item(ByVal colName As String) As Object
			Get
				Return grid(Index, colName)
			End Get
			Set(ByVal value As Object)
				grid(Index, colName) = value
			End Set
		End Property

		''' <summary>Height in pixels; -1 takes the collection's DefaultSize.</summary>
		Public Property Height As Integer
			Get
				Return _height
			End Get
			Set(ByVal value As Integer)
				_height = value : Changed()
			End Set
		End Property

		Public ReadOnly Property HeightDisplay As Integer
			Get
				Dim l = grid.GetLayout().RowPos(Index)
				If l Is Nothing Then Return 0
				Return l.Size
			End Get
		End Property

		Public ReadOnly Property Bottom As Integer
			Get
				Dim l = grid.GetLayout().RowPos(Index)
				If l Is Nothing Then Return 0
				Return l.Pos + l.Size
			End Get
		End Property

		Public Property IsNode As Boolean
			Get
				Return nodeLevel > -2
			End Get
			Set(ByVal value As Boolean)
				If value AndAlso nodeLevel = -2 Then nodeLevel = 0
				If Not value Then nodeLevel = -2
				Changed()
			End Set
		End Property

		''' <summary>The row's node: itself when it is a node, the outline entry of a data row otherwise.</summary>
		Public ReadOnly Property Node As Node
			Get
				Return New Node(Me)
			End Get
		End Property

		Friend ReadOnly Property Level As Integer
			Get
				Return If(IsNode, nodeLevel, Integer.MaxValue)
			End Get
		End Property
	End Class

	Public Class Column
		Inherits RowCol
		Private _name As String = ""
		Private _caption As String
		Private _width As Integer = -1
		Friend prop As PropertyDescriptor

		Friend Sub New(ByVal grid As C1FlexGrid)
			Me.grid = grid
		End Sub

		Public Overrides ReadOnly Property Index As Integer
			Get
				If grid Is Nothing Then Return -1
				Return grid.Cols.IndexOf(Me)
			End Get
		End Property

		Friend Overrides Function IsFixed() As Boolean
			Return grid IsNot Nothing AndAlso Index < grid.Cols.Fixed
		End Function

		Public Property Name As String
			Get
				Return _name
			End Get
			Set(ByVal value As String)
				_name = If(value, "")
			End Set
		End Property

		''' <summary>The text of the column's cell in the first fixed row.</summary>
		Public Property Caption As String
			Get
				If grid IsNot Nothing AndAlso grid.Rows.Fixed > 0 Then Return CStr(grid(0, Index))
				Return If(_caption, "")
			End Get
			Set(ByVal value As String)
				_caption = value
				If grid IsNot Nothing AndAlso grid.Rows.Fixed > 0 Then grid.Rows(0).GetCell(Me).Value = value
				Changed()
			End Set
		End Property

		Friend ReadOnly Property CaptionField As String
			Get
				Return _caption
			End Get
		End Property

		Public Overrides Property DataType As Type
			Get
				If MyBase.DataType Is Nothing AndAlso prop IsNot Nothing Then Return If(Nullable.GetUnderlyingType(prop.PropertyType), prop.PropertyType)
				Return MyBase.DataType
			End Get
			Set(ByVal value As Type)
				MyBase.DataType = value
			End Set
		End Property

		''' <summary>Width in pixels; -1 takes the collection's DefaultSize.</summary>
		Public Property Width As Integer
			Get
				Return _width
			End Get
			Set(ByVal value As Integer)
				_width = value : Changed()
			End Set
		End Property

		Friend Function WidthDisplayOrSize() As Integer
			Return If(_width >= 0, _width, grid.Cols.DefaultSize)
		End Function

		Public ReadOnly Property WidthDisplay As Integer
			Get
				Dim l = grid.GetLayout().ColPos(Index)
				If l Is Nothing Then Return 0
				Return l.Size
			End Get
		End Property

		''' <summary>Values shown as images: a value found among the keys is drawn as its image.</summary>
		Public Property ImageMap As IDictionary
		Public Property ImageAndText As Boolean = True
		Public Property ImageAlign As ImageAlignEnum = ImageAlignEnum.LeftCenter
		''' <summary>Input mask for the editor: '#' takes a digit, other characters any character.</summary>
		Public Property EditMask As String

		Public Sub Move(ByVal index As Integer)
			grid.Cols.Move(Me.Index, index)
		End Sub
	End Class

	''' <summary>What a row holds for one column.</summary>
	Friend Class Cell
		Public Value As Object
		Public Style As CellStyle
		Public Check As CheckEnum
		Public Image As Image
	End Class

	Public MustInherit Class RowColCollection
		Implements IEnumerable

		Friend grid As C1FlexGrid
		Friend items As New List(Of RowCol)
		Private _fixed As Integer = 1
		Private _frozen As Integer
		Private _defaultSize As Integer

		Friend Sub New(ByVal grid As C1FlexGrid, ByVal defaultSize As Integer)
			Me.grid = grid : _defaultSize = defaultSize
		End Sub

		Friend MustOverride Function Create() As RowCol

		Public Property Count As Integer
			Get
				Return items.Count
			End Get
			Set(ByVal value As Integer)
				If value < 0 Then value = 0
				Do While items.Count > value
					items.RemoveAt(items.Count - 1)
				Loop
				Do While items.Count < value
					items.Add(Create())
				Loop
				Changed()
			End Set
		End Property

		Public Property Fixed As Integer
			Get
				Return _fixed
			End Get
			Set(ByVal value As Integer)
				If value > Count Then Count = value
				_fixed = value : Changed()
			End Set
		End Property

		''' <summary>Rows (columns) after the fixed ones that stay in view while scrolling.</summary>
		Public Property Frozen As Integer
			Get
				Return _frozen
			End Get
			Set(ByVal value As Integer)
				_frozen = value : Changed()
			End Set
		End Property

		Public Property DefaultSize As Integer
			Get
				Return _defaultSize
			End Get
			Set(ByVal value As Integer)
				_defaultSize = value : Changed()
			End Set
		End Property

		Public Property MinSize As Integer

		''' <summary>The item's position, found again only when the items moved since it was last asked.</summary>
		Friend Function IndexOf(ByVal item As RowCol) As Integer
			Dim k = item.indexHint
			If k >= 0 AndAlso k < items.Count AndAlso items(k) Is item Then Return k
			k = items.IndexOf(item)
			item.indexHint = k
			Return k
		End Function

		Public Sub Move(ByVal indexOld As Integer, ByVal indexNew As Integer)
			Dim it = items(indexOld)
			items.RemoveAt(indexOld)
			items.Insert(Math.Min(Math.Max(indexNew, 0), items.Count), it)
			Changed()
		End Sub

		Public Sub Remove(ByVal index As Integer)
			items.RemoveAt(index)
			Changed()
		End Sub

		Public Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
			If count > 0 Then items.RemoveRange(index, count)
			Changed()
		End Sub

		Friend Sub Changed()
			If grid IsNot Nothing Then grid.LayoutChanged()
		End Sub

		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return items.ToList().GetEnumerator()
		End Function
	End Class

	Public Class RowCollection
		Inherits RowColCollection

		Friend Sub New(ByVal grid As C1FlexGrid)
			MyBase.New(grid, 18)
		End Sub

		Friend Overrides Function Create() As RowCol
			Return New Row(grid)
		End Function

		Default Public ReadOnly Property Item(ByVal index As Integer) As Row
			Get
				Return CType(items(index), Row)
			End Get
		End Property

		Public Function Add() As Row
			Dim r = New Row(grid)
			items.Add(r)
			r.indexHint = items.Count - 1
			Changed()
			Return r
		End Function

		Public Function Insert(ByVal index As Integer) As Row
			Dim r = New Row(grid)
			items.Insert(index, r)
			Changed()
			Return r
		End Function

		Public Function InsertNode(ByVal index As Integer, ByVal level As Integer) As Node
			Dim r = Insert(index)
			r.nodeLevel = level
			Return r.Node
		End Function
	End Class

	Public Class ColumnCollection
		Inherits RowColCollection

		Friend Sub New(ByVal grid As C1FlexGrid)
			MyBase.New(grid, 75)
		End Sub

		Friend Overrides Function Create() As RowCol
			Return New Column(grid)
		End Function

		Default Public ReadOnly Property Item(ByVal index As Integer) As Column
			Get
				Return CType(items(index), Column)
			End Get
		End Property

		''' <summary>The column of that name, Nothing when there is none.</summary>
		Default Public ReadOnly Property Item(ByVal name As String) As Column
			Get
				Return items.Cast(Of Column)().FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
			End Get
		End Property

	End Class

#End Region

#Region "Ranges and tree"

	Public Class CellRange
		Private ReadOnly _grid As C1FlexGrid
		Public r1, c1, r2, c2 As Integer

		Friend Sub New(ByVal grid As C1FlexGrid, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
			_grid = grid
			Me.r1 = r1 : Me.c1 = c1 : Me.r2 = r2 : Me.c2 = c2
		End Sub

		Public ReadOnly Property TopRow As Integer
			Get
				Return Math.Min(r1, r2)
			End Get
		End Property
		Public ReadOnly Property BottomRow As Integer
			Get
				Return Math.Max(r1, r2)
			End Get
		End Property
		Public ReadOnly Property LeftCol As Integer
			Get
				Return Math.Min(c1, c2)
			End Get
		End Property
		Public ReadOnly Property RightCol As Integer
			Get
				Return Math.Max(c1, c2)
			End Get
		End Property

		Public ReadOnly Property IsSingleCell As Boolean
			Get
				Return r1 = r2 AndAlso c1 = c2
			End Get
		End Property

		Public Sub Normalize()
			Dim t = TopRow, b = BottomRow, l = LeftCol, r = RightCol
			r1 = t : r2 = b : c1 = l : c2 = r
		End Sub

		Friend Function Contains(ByVal row As Integer, ByVal col As Integer) As Boolean
			Return row >= TopRow AndAlso row <= BottomRow AndAlso col >= LeftCol AndAlso col <= RightCol
		End Function

		Private Iterator Function Cells() As IEnumerable(Of Cell)
			For r = TopRow To BottomRow
				For c = LeftCol To RightCol
					If r >= 0 AndAlso r < _grid.Rows.Count AndAlso c >= 0 AndAlso c < _grid.Cols.Count Then
						Yield _grid.Rows(r).GetCell(_grid.Cols(c))
					End If
				Next
			Next
		End Function

		''' <summary>The top-left cell's value; setting it writes every cell of the range.</summary>
		Public Property Data As Object
			Get
				Return _grid(TopRow, LeftCol)
			End Get
			Set(ByVal value As Object)
				For r = TopRow To BottomRow
					For c = LeftCol To RightCol
						_grid(r, c) = value
					Next
				Next
			End Set
		End Property

		Public Property Style As CellStyle
			Get
				Return _grid.Rows(TopRow).GetCell(_grid.Cols(LeftCol)).Style
			End Get
			Set(ByVal value As CellStyle)
				For Each c In Cells()
					c.Style = value
				Next
				_grid.Invalidate()
			End Set
		End Property

		''' <summary>A new style for the range, holding what the top-left cell's own style holds.</summary>
		Public ReadOnly Property StyleNew As CellStyle
			Get
				Dim s = New CellStyle("", _grid.Styles.Normal, _grid)
				Dim old = Style
				If old IsNot Nothing Then old.ApplyTo(s)
				Style = s
				Return s
			End Get
		End Property

		''' <summary>The range's own style, made when it has none, so that a change shows in the range.</summary>
		Public ReadOnly Property StyleDisplay As CellStyle
			Get
				If Style IsNot Nothing Then Return Style
				Return StyleNew
			End Get
		End Property

		Public Sub Clear(ByVal flags As ClearFlags)
			For Each c In Cells()
				If (flags And ClearFlags.Content) <> 0 Then c.Value = Nothing : c.Check = CheckEnum.None : c.Image = Nothing
				If (flags And ClearFlags.Style) <> 0 Then c.Style = Nothing
			Next
			For r = TopRow To BottomRow
				If r < _grid.Rows.Count AndAlso _grid.Rows(r).dataItem IsNot Nothing AndAlso (flags And ClearFlags.Content) <> 0 Then
					For col = LeftCol To RightCol
						_grid(r, col) = Nothing
					Next
				End If
			Next
			_grid.Invalidate()
		End Sub
	End Class

	''' <summary>A row seen as an entry of the grid's outline.</summary>
	Public Class Node
		Private ReadOnly _row As Row

		Friend Sub New(ByVal row As Row)
			_row = row
		End Sub

		Public ReadOnly Property Row As Row
			Get
				Return _row
			End Get
		End Property

		Public ReadOnly Property Level As Integer
			Get
				If _row.IsNode Then Return _row.nodeLevel
				Dim p = GetNode(NodeTypeEnum.Parent)
				Return If(p Is Nothing, 0, p.Level + 1)
			End Get
		End Property

		''' <summary>The node's own row and the rows it groups.</summary>
		Public Function GetCellRange() As CellRange
			Dim g = _row.grid
			Dim i = _row.Index
			Dim first = i, last = i
			If g.SubtotalPosition = SubtotalPositionEnum.AboveData Then
				Do While last + 1 < g.Rows.Count AndAlso g.Rows(last + 1).Level > _row.Level
					last += 1
				Loop
			Else
				Do While first - 1 >= g.Rows.Fixed AndAlso g.Rows(first - 1).Level > _row.Level
					first -= 1
				Loop
			End If
			Return g.GetCellRange(first, 0, last, Math.Max(0, g.Cols.Count - 1))
		End Function

		''' <summary>The number of rows directly under this node.</summary>
		Public ReadOnly Property Children As Integer
			Get
				Dim n = 0
				Dim rng = GetCellRange()
				For r = rng.TopRow To rng.BottomRow
					If r <> _row.Index Then
						Dim p = _row.grid.Rows(r).Node.GetNode(NodeTypeEnum.Parent)
						If p IsNot Nothing AndAlso p.Row Is _row Then n += 1
					End If
				Next
				Return n
			End Get
		End Property

		Public Function GetNode(ByVal type As NodeTypeEnum) As Node
			Dim g = _row.grid
			Dim i = _row.Index
			Dim lvl = _row.Level
			Dim found As Row = Nothing
			Dim [step] = If(g.SubtotalPosition = SubtotalPositionEnum.AboveData, -1, 1)
			Dim r = i + [step]
			Do While r >= g.Rows.Fixed AndAlso r < g.Rows.Count
				Dim rr = g.Rows(r)
				If rr.IsNode AndAlso rr.Level < lvl Then
					found = rr
					lvl = rr.Level
					If type = NodeTypeEnum.Parent Then Exit Do
				End If
				r += [step]
			Loop
			Return If(found Is Nothing, Nothing, found.Node)
		End Function
	End Class

	Public Class GridTree
		Private ReadOnly _grid As C1FlexGrid
		Private _column As Integer = -1
		Private _style As TreeStyleFlags = TreeStyleFlags.Simple

		Friend Sub New(ByVal grid As C1FlexGrid)
			_grid = grid
		End Sub

		''' <summary>The column that shows the outline; -1 shows none.</summary>
		Public Property Column As Integer
			Get
				Return _column
			End Get
			Set(ByVal value As Integer)
				_column = value : _grid.Invalidate()
			End Set
		End Property

		Public Property Style As TreeStyleFlags
			Get
				Return _style
			End Get
			Set(ByVal value As TreeStyleFlags)
				_style = value : _grid.Invalidate()
			End Set
		End Property

		Public Property LineStyle As DashStyle = DashStyle.Dot
		Friend ReadOnly Indent As Integer = 12

		''' <summary>Opens the nodes above the given level and closes the others.</summary>
		Public Sub Show(ByVal level As Integer)
			For Each r As Row In _grid.Rows
				If r.IsNode AndAlso r.nodeLevel >= 0 Then r.collapsed = r.nodeLevel >= level
			Next
			_grid.LayoutChanged()
		End Sub
	End Class

#End Region


	''' <summary>The cell editor: keeps Enter, Escape, Tab and the arrows from the form's dialog keys.</summary>
	Friend Class CellEditor
		Inherits TextBox

		Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
			Select Case keyData And Keys.KeyCode
				Case Keys.Enter, Keys.Escape, Keys.Tab, Keys.Up, Keys.Down
					Return True
			End Select
			Return MyBase.IsInputKey(keyData)
		End Function
	End Class

	Friend Class LayoutItem
		Public Index, Pos, Size As Integer
	End Class

	''' <summary>Where each shown row and column lies in the client area.</summary>
	Friend Class GridLayout
		Public Rows As New List(Of LayoutItem)
		Public Cols As New List(Of LayoutItem)
		Public Hidden As Boolean()
		Public Area As Rectangle
		Public ScrollRows As New List(Of Integer)
		Public ScrollCols As New List(Of Integer)

		Public Function RowPos(ByVal index As Integer) As LayoutItem
			Return Rows.FirstOrDefault(Function(l) l.Index = index)
		End Function

		Public Function ColPos(ByVal index As Integer) As LayoutItem
			Return Cols.FirstOrDefault(Function(l) l.Index = index)
		End Function
	End Class

	''' <summary>
	''' The grid: cells addressed as grid(row, col) or grid(row, "name"), the first Rows.Fixed rows
	''' and Cols.Fixed columns drawn as headers. Unbound it keeps its own cells; with a DataSource
	''' each row shows one item of the list and edits are written back to it.
	''' </summary>
	Public Class C1FlexGrid
		Inherits Control
		Implements ISupportInitialize

		Private ReadOnly _rows As RowCollection
		Private ReadOnly _cols As ColumnCollection
		Private ReadOnly _styles As CellStyleCollection
		Private ReadOnly _tree As GridTree
		Private ReadOnly vs As New VScrollBar
		Private ReadOnly hs As New HScrollBar
		Private _row As Integer = -1, _col As Integer = -1, _rowSel As Integer = -1, _colSel As Integer = -1
		Private cursorCleared As Boolean
		Private scrollRow, scrollCol As Integer
		Private updating As Integer
		Private layoutCache As GridLayout
		Private inLayout As Boolean
		Private syncingBars As Boolean
		Private editBox As TextBox
		Private editRow, editCol As Integer
		Private validating As Boolean
		Private _dataSource As Object
		Private boundList As IList
		Private boundProps As PropertyDescriptorCollection
		Private _mouseRow As Integer = -1, _mouseCol As Integer = -1
		Private dragSelecting As Boolean
		Private sortCol As Integer = -1
		Private sortOrder As SortFlags = SortFlags.None
		Private _scrollBars As ScrollBars = ScrollBars.Both

		Public Event StartEdit As RowColEventHandler
		Public Event ValidateEdit As ValidateEditEventHandler
		Public Event AfterEdit As RowColEventHandler
		Public Event LeaveEdit As RowColEventHandler
		Public Event KeyPressEdit As KeyPressEditEventHandler
		Public Event BeforeRowColChange As RangeEventHandler
		Public Event RowColChange As EventHandler
		Public Event EnterCell As EventHandler
		Public Event LeaveCell As EventHandler
		Public Event BeforeSelChange As RangeEventHandler
		Public Event SelChange As EventHandler
		Public Event AfterSelChange As RangeEventHandler
		Public Event BeforeSort As SortColEventHandler
		Public Event AfterSort As SortColEventHandler
		Public Event OwnerDrawCell As OwnerDrawCellEventHandler
		Public Event MouseEnterCell As RowColEventHandler
		Public Event MouseLeaveCell As RowColEventHandler

		Public Sub New()
			_styles = New CellStyleCollection(Me)
			_rows = New RowCollection(Me)
			_cols = New ColumnCollection(Me)
			_tree = New GridTree(Me)
			SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
			MyBase.BackColor = SystemColors.Window
			vs.Dock = DockStyle.Right : hs.Dock = DockStyle.Bottom
			vs.Visible = False : hs.Visible = False
			vs.TabStop = False : hs.TabStop = False
			AddHandler vs.ValueChanged, AddressOf ScrollBarMoved
			AddHandler hs.ValueChanged, AddressOf ScrollBarMoved
			Controls.Add(vs) : Controls.Add(hs)
			_cols.Count = 10
			_rows.Count = 50
			_row = 1 : _col = 1 : _rowSel = 1 : _colSel = 1
		End Sub

#Region "Settings"

		Public ReadOnly Property Rows As RowCollection
			Get
				Return _rows
			End Get
		End Property

		Public ReadOnly Property Cols As ColumnCollection
			Get
				Return _cols
			End Get
		End Property

		Public ReadOnly Property Styles As CellStyleCollection
			Get
				Return _styles
			End Get
		End Property

		Public ReadOnly Property Tree As GridTree
			Get
				Return _tree
			End Get
		End Property

		''' <summary>
		''' The column layout that the designer keeps in the form's resources:
		''' "count,fixedCols,...,Columns:0{Caption:"Code";}" followed by one such entry per column.
		''' It sets the number of columns, the fixed ones and the captions given.
		''' </summary>
		Public Property ColumnInfo As String
			Get
				Return _columnInfo
			End Get
			Set(ByVal value As String)
				_columnInfo = value
				' Only the column count, the fixed count and the captions are read here; the other
				' settings in the string, such as widths and names, which the library applies, are
				' dropped by this stub.
				Dim head As String() = value.Split(","c)
				Cols.Count = CInt(head(0))
				Cols.Fixed = CInt(head(1))
				For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(value, "(\d+)\{([^}]*)\}")
					Dim cap As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(m.Groups(2).Value, "Caption:""([^""]*)""")
					If cap.Success Then Cols(CInt(m.Groups(1).Value)).Caption = cap.Groups(1).Value
				Next
			End Set
		End Property
		Private _columnInfo As String = ""

		''' <summary>The styles as text, Name{Key:Value;...} separated by tabs.</summary>
		Public Property StyleInfo As String
			Get
				Return _styles.BuildString()
			End Get
			Set(ByVal value As String)
				_styles.ParseString(value)
			End Set
		End Property

		Public Property AllowEditing As Boolean = True
		Public Property AllowSorting As AllowSortingEnum = AllowSortingEnum.SingleColumn
		''' <summary>
		''' Stored only in this stub: nothing reads it, so columns cannot be dragged to a new place
		''' with the mouse as the library's grid allows.
		''' </summary>
		Public Property AllowDragging As AllowDraggingEnum = AllowDraggingEnum.Columns
		''' <summary>
		''' Stored only in this stub: nothing reads it, so column widths cannot be changed by
		''' dragging a header border as they can in the library.
		''' </summary>
		Public Property AllowResizing As AllowResizingEnum = AllowResizingEnum.Columns
		Public Property FocusRect As FocusRectEnum = FocusRectEnum.Light
		Public Property KeyActionEnter As KeyActionEnum = KeyActionEnum.MoveDown
		Public Property SubtotalPosition As SubtotalPositionEnum = SubtotalPositionEnum.AboveData
		Public Property ShowSort As Boolean = True
		Public Property ShowSortPosition As ShowSortPositionEnum = ShowSortPositionEnum.Auto
		''' <summary>
		''' Stored only in this stub: binding never resizes columns, whereas the library fits column
		''' widths to the data when it is loaded and this is set.
		''' </summary>
		Public Property AutoResize As Boolean
		Public Property AutoClipboard As Boolean
		''' <summary>
		''' Stored only in this stub: the grid always draws in its own plain way, whereas the
		''' library changes its colours to the chosen visual style.
		''' </summary>
		Public Property VisualStyle As VisualStyle = VisualStyle.Custom
		Public Property DrawMode As DrawModeEnum = DrawModeEnum.Normal
		Public Property EditOptions As EditFlags = EditFlags.None
		Public Property NewRowWatermark As String = ""
		Public Property ThreeDCheckBoxes As Boolean
		Public Property BorderStyle As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.Fixed3D

		Private _selectionMode As SelectionModeEnum = SelectionModeEnum.Default
		Public Property SelectionMode As SelectionModeEnum
			Get
				Return _selectionMode
			End Get
			Set(ByVal value As SelectionModeEnum)
				_selectionMode = value : Invalidate()
			End Set
		End Property

		Private _highLight As HighLightEnum = HighLightEnum.Always
		Public Property HighLight As HighLightEnum
			Get
				Return _highLight
			End Get
			Set(ByVal value As HighLightEnum)
				_highLight = value : Invalidate()
			End Set
		End Property

		Private _allowMerging As AllowMergingEnum = AllowMergingEnum.None
		Public Property AllowMerging As AllowMergingEnum
			Get
				Return _allowMerging
			End Get
			Set(ByVal value As AllowMergingEnum)
				_allowMerging = value : Invalidate()
			End Set
		End Property

		Private _extendLastCol As Boolean
		Public Property ExtendLastCol As Boolean
			Get
				Return _extendLastCol
			End Get
			Set(ByVal value As Boolean)
				_extendLastCol = value : LayoutChanged()
			End Set
		End Property

		Public Property ScrollBars As ScrollBars
			Get
				Return _scrollBars
			End Get
			Set(ByVal value As ScrollBars)
				_scrollBars = value : LayoutChanged()
			End Set
		End Property

		''' <summary>The scroll bars shown now.</summary>
		Public ReadOnly Property ScrollBarsVisible As ScrollBars
			Get
				GetLayout()
				Return If(vs.Visible, ScrollBars.Vertical, ScrollBars.None) Or If(hs.Visible, ScrollBars.Horizontal, ScrollBars.None)
			End Get
		End Property

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			BeginUpdate()
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			EndUpdate()
		End Sub

		Public Sub BeginUpdate()
			updating += 1
		End Sub

		Public Sub EndUpdate()
			If updating > 0 Then updating -= 1
			If updating = 0 Then LayoutChanged()
		End Sub

		Friend Sub LayoutChanged()
			layoutCache = Nothing
			If _row >= _rows.Count OrElse _col >= _cols.Count Then
				_row = Math.Min(_row, _rows.Count - 1) : _col = Math.Min(_col, _cols.Count - 1)
				If _row < _rows.Fixed Then _row = -1
				If _col < _cols.Fixed Then _col = -1
				_rowSel = _row : _colSel = _col
			End If
			If _row < 0 AndAlso Not cursorCleared AndAlso _rows.Count > _rows.Fixed AndAlso _cols.Count > _cols.Fixed Then
				_row = _rows.Fixed : _col = Math.Max(_col, _cols.Fixed) : _rowSel = _row : _colSel = _col
			End If
			If updating = 0 Then Invalidate()
		End Sub

		Protected Overrides Sub OnResize(ByVal e As EventArgs)
			layoutCache = Nothing
			MyBase.OnResize(e)
			Invalidate()
		End Sub

#End Region

#Region "Cells"

		Private Function ColIndex(ByVal name As String) As Integer
			Dim c = _cols(name)
			If c Is Nothing Then Throw New ArgumentException("Column not found: " & name)
			Return c.Index
		End Function

		Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
			Get
				Dim r = _rows(row), c = _cols(col)
				If r.dataItem IsNot Nothing AndAlso c.prop IsNot Nothing Then
					Dim v = c.prop.GetValue(r.dataItem)
					Return If(TypeOf v Is DBNull, Nothing, v)
				End If
				Dim cell As Cell = Nothing
				If r.cells.TryGetValue(c, cell) AndAlso cell.Value IsNot Nothing Then Return cell.Value
				If row = 0 AndAlso _rows.Fixed > 0 Then
					If c.prop IsNot Nothing Then Return c.prop.DisplayName
					Return c.CaptionField
				End If
				Return Nothing
			End Get
			Set(ByVal value As Object)
				Dim r = _rows(row), c = _cols(col)
				Dim v = ConvertValue(value, If(row < _rows.Fixed, Nothing, c.DataType))
				If r.dataItem IsNot Nothing AndAlso c.prop IsNot Nothing Then
					If c.prop.IsReadOnly Then Return
					Dim ed = TryCast(r.dataItem, IEditableObject)
					If ed IsNot Nothing Then ed.BeginEdit()
					c.prop.SetValue(r.dataItem, If(v Is Nothing AndAlso Not c.prop.PropertyType.IsValueType, Nothing, If(v, DBNull.Value)))
					If ed IsNot Nothing Then ed.EndEdit()
				Else
					Dim cell = r.GetCell(c)
					cell.Value = v
					If c.DataType Is GetType(Boolean) Then cell.Check = CheckEnum.None
				End If
				If updating = 0 Then Invalidate()
			End Set
		End Property

		Default Public Property Item(ByVal row As Integer, ByVal colName As String) As Object
			Get
				Return Item(row, ColIndex(colName))
			End Get
			Set(ByVal value As Object)
				Item(row, ColIndex(colName)) = value
			End Set
		End Property

		''' <summary>The value as typed into the column's DataType; a value that does not convert is kept as it is.</summary>
		Private Shared Function ConvertValue(ByVal value As Object, ByVal type As Type) As Object
			If value Is Nothing OrElse TypeOf value Is DBNull Then Return Nothing
			If type Is Nothing OrElse type Is GetType(Object) OrElse type.IsInstanceOfType(value) Then Return value
			If TypeOf value Is String AndAlso CStr(value).Length = 0 AndAlso type IsNot GetType(String) Then Return Nothing
			Try
				If type.IsEnum Then Return [Enum].ToObject(type, value)
				Return System.Convert.ChangeType(value, type, CultureInfo.CurrentCulture)
			Catch ex As Exception
				Return value
			End Try
		End Function

		''' <summary>The cell's text as shown: formatted with the column's (or style's) Format.</summary>
		Public Function GetDataDisplay(ByVal row As Integer, ByVal col As Integer) As String
			Dim v = Item(row, col)
			If v Is Nothing Then Return ""
			Dim fmt = _cols(col).Format
			If String.IsNullOrEmpty(fmt) Then
				Dim cs = _rows(row).GetCell(_cols(col)).Style
				If cs IsNot Nothing Then fmt = cs.Format
			End If
			If row >= _rows.Fixed AndAlso Not String.IsNullOrEmpty(fmt) AndAlso TypeOf v Is IFormattable Then
				Return CType(v, IFormattable).ToString(fmt, CultureInfo.CurrentCulture)
			End If
			Return System.Convert.ToString(v, CultureInfo.CurrentCulture)
		End Function

		Public Function GetCellRange(ByVal row As Integer, ByVal col As Integer) As CellRange
			Return New CellRange(Me, row, col, row, col)
		End Function

		Public Function GetCellRange(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer) As CellRange
			Return New CellRange(Me, row1, col1, row2, col2)
		End Function

		Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal style As CellStyle)
			_rows(row).GetCell(_cols(col)).Style = style
			Invalidate()
		End Sub

		Public Sub SetCellImage(ByVal row As Integer, ByVal col As Integer, ByVal image As Image)
			_rows(row).GetCell(_cols(col)).Image = image
			Invalidate()
		End Sub

		''' <summary>A Boolean column's value as a check, or the check state set on the cell.</summary>
		Public Function GetCellCheck(ByVal row As Integer, ByVal col As Integer) As CheckEnum
			Dim cell = _rows(row).GetCell(_cols(col))
			If cell.Check <> CheckEnum.None Then Return cell.Check
			If _cols(col).DataType Is GetType(Boolean) AndAlso Not _rows(row).isSubtotal Then
				Dim v = Item(row, col)
				Return If(v IsNot Nothing AndAlso CBool(v), CheckEnum.Checked, CheckEnum.Unchecked)
			End If
			Return CheckEnum.None
		End Function

		Public Sub SetCellCheck(ByVal row As Integer, ByVal col As Integer, ByVal check As CheckEnum)
			If _cols(col).DataType Is GetType(Boolean) AndAlso check <> CheckEnum.None Then
				Item(row, col) = (check = CheckEnum.Checked OrElse check = CheckEnum.TSChecked)
			End If
			_rows(row).GetCell(_cols(col)).Check = check
			Invalidate()
		End Sub

		Public Sub Clear(ByVal flags As ClearFlags)
			GetCellRange(0, 0, _rows.Count - 1, _cols.Count - 1).Clear(flags)
		End Sub

		''' <summary>
		''' The first row from rowStart on whose cell in col matches value (the whole text when
		''' fullMatch, else its start); wrap goes on from the top. -1 when none.
		''' </summary>
		Public Function FindRow(ByVal value As Object, ByVal rowStart As Integer, ByVal col As Integer, ByVal caseSensitive As Boolean, ByVal fullMatch As Boolean, ByVal wrap As Boolean) As Integer
			Dim s = System.Convert.ToString(value, CultureInfo.CurrentCulture)
			Dim cmp = If(caseSensitive, StringComparison.CurrentCulture, StringComparison.CurrentCultureIgnoreCase)
			Dim n = _rows.Count
			If rowStart < 0 Then rowStart = 0
			Dim total = If(wrap, n, n - rowStart)
			For k = 0 To total - 1
				Dim r = rowStart + k
				If r >= n Then r -= n
				If r < 0 OrElse r >= n Then Continue For
				Dim txt = System.Convert.ToString(Item(r, col), CultureInfo.CurrentCulture)
				If txt Is Nothing Then Continue For
				If fullMatch Then
					If String.Equals(txt, s, cmp) Then Return r
				ElseIf txt.StartsWith(s, cmp) Then
					Return r
				End If
			Next
			Return -1
		End Function

#End Region

#Region "Selection"

		Public Property Row As Integer
			Get
				Return _row
			End Get
			Set(ByVal value As Integer)
				SetCursor(value, If(_col < 0 AndAlso value >= 0, _cols.Fixed, _col), value, If(_col < 0 AndAlso value >= 0, _cols.Fixed, _col))
			End Set
		End Property

		Public Property Col As Integer
			Get
				Return _col
			End Get
			Set(ByVal value As Integer)
				SetCursor(_row, value, _row, value)
			End Set
		End Property

		Public Property RowSel As Integer
			Get
				Return _rowSel
			End Get
			Set(ByVal value As Integer)
				SetCursor(_row, _col, value, _colSel)
			End Set
		End Property

		Public Property ColSel As Integer
			Get
				Return _colSel
			End Get
			Set(ByVal value As Integer)
				SetCursor(_row, _col, _rowSel, value)
			End Set
		End Property

		''' <summary>The selected cells: the whole rows in the row selection modes.</summary>
		Public ReadOnly Property Selection As CellRange
			Get
				Return MakeRange(_row, _col, _rowSel, _colSel)
			End Get
		End Property

		Private Function MakeRange(ByVal r As Integer, ByVal c As Integer, ByVal rs As Integer, ByVal cs As Integer) As CellRange
			Select Case _selectionMode
				Case SelectionModeEnum.Row
					Return New CellRange(Me, r, _cols.Fixed, r, _cols.Count - 1)
				Case SelectionModeEnum.Cell
					Return New CellRange(Me, r, c, r, c)
				Case Else
					Return New CellRange(Me, r, c, rs, cs)
			End Select
		End Function

		Public Overloads Sub [Select](ByVal row As Integer, ByVal col As Integer)
			SetCursor(row, col, row, col)
		End Sub

		''' <summary>Moves the cursor and selection, raising the Before/After events; False when cancelled.</summary>
		Private Function SetCursor(ByVal r As Integer, ByVal c As Integer, ByVal rs As Integer, ByVal cs As Integer, Optional ByVal show As Boolean = True) As Boolean
			r = Math.Min(Math.Max(r, -1), _rows.Count - 1) : rs = Math.Min(Math.Max(rs, -1), _rows.Count - 1)
			c = Math.Min(Math.Max(c, -1), _cols.Count - 1) : cs = Math.Min(Math.Max(cs, -1), _cols.Count - 1)
			If r = _row AndAlso c = _col AndAlso rs = _rowSel AndAlso cs = _colSel Then
				If show AndAlso r >= 0 Then ShowCell(r, c)
				Return True
			End If
			If editBox IsNot Nothing AndAlso Not FinishEditing(False) Then Return False
			Dim cellChange = r <> _row OrElse c <> _col
			Dim oldSel = Selection, newSel = MakeRange(r, c, rs, cs)
			If cellChange Then
				Dim e1 As New RangeEventArgs(New CellRange(Me, _row, _col, _row, _col), New CellRange(Me, r, c, r, c))
				RaiseEvent BeforeRowColChange(Me, e1)
				If e1.Cancel Then Return False
			End If
			Dim e2 As New RangeEventArgs(oldSel, newSel)
			RaiseEvent BeforeSelChange(Me, e2)
			If e2.Cancel Then Return False
			If cellChange Then RaiseEvent LeaveCell(Me, EventArgs.Empty)
			_row = r : _col = c : _rowSel = rs : _colSel = cs
			cursorCleared = r < 0
			If show AndAlso r >= 0 Then ShowCell(r, c)
			Invalidate()
			If cellChange Then
				RaiseEvent RowColChange(Me, EventArgs.Empty)
				RaiseEvent EnterCell(Me, EventArgs.Empty)
			End If
			RaiseEvent SelChange(Me, EventArgs.Empty)
			RaiseEvent AfterSelChange(Me, New RangeEventArgs(oldSel, Selection))
			Return True
		End Function

		Private Function IsSelected(ByVal r As Integer, ByVal c As Integer) As Boolean
			If _row < 0 Then Return False
			Return Selection.Contains(r, c)
		End Function

		''' <summary>Scrolls so that the cell is in view.</summary>
		Friend Sub ShowCell(ByVal row As Integer, ByVal col As Integer)
			Dim L = GetLayout()
			If row >= 0 AndAlso L.ScrollRows.Contains(row) Then
				Dim k = L.ScrollRows.IndexOf(row)
				Dim firstK = L.ScrollRows.IndexOf(scrollRow)
				If firstK < 0 OrElse k < firstK Then
					scrollRow = row
				Else
					Dim fixedH = L.Rows.Where(Function(i) Not L.ScrollRows.Contains(i.Index)).Sum(Function(i) i.Size)
					Dim h = RowSize(row)
					Dim first = k
					Do While first > 0 AndAlso h + RowSize(L.ScrollRows(first - 1)) <= L.Area.Height - fixedH
						first -= 1
						h += RowSize(L.ScrollRows(first))
					Loop
					If first > firstK Then scrollRow = L.ScrollRows(first)
				End If
			End If
			If col >= 0 AndAlso L.ScrollCols.Contains(col) Then
				Dim k = L.ScrollCols.IndexOf(col)
				Dim firstK = L.ScrollCols.IndexOf(scrollCol)
				If firstK < 0 OrElse k < firstK Then
					scrollCol = col
				Else
					Dim fixedW = L.Cols.Where(Function(i) Not L.ScrollCols.Contains(i.Index)).Sum(Function(i) i.Size)
					Dim w = ColSize(col)
					Dim first = k
					Do While first > 0 AndAlso w + ColSize(L.ScrollCols(first - 1)) <= L.Area.Width - fixedW
						first -= 1
						w += ColSize(L.ScrollCols(first))
					Loop
					If first > firstK Then scrollCol = L.ScrollCols(first)
				End If
			End If
			layoutCache = Nothing
			Invalidate()
		End Sub

		Public ReadOnly Property BottomRow As Integer
			Get
				Dim L = GetLayout()
				Return If(L.Rows.Count = 0, -1, L.Rows.Last().Index)
			End Get
		End Property

		Public ReadOnly Property MouseRow As Integer
			Get
				Return _mouseRow
			End Get
		End Property

		Public ReadOnly Property MouseCol As Integer
			Get
				Return _mouseCol
			End Get
		End Property

#End Region

#Region "Layout"

		Private Function RowSize(ByVal i As Integer) As Integer
			Dim h = _rows(i).Height
			Return If(h >= 0, h, _rows.DefaultSize)
		End Function

		Private Function ColSize(ByVal i As Integer) As Integer
			Dim w = _cols(i).Width
			Return If(w >= 0, w, _cols.DefaultSize)
		End Function

		''' <summary>Rows hidden by their own Visible or by a closed node above them in the outline.</summary>
		Private Function HiddenRows() As Boolean()
			Dim n = _rows.Count
			Dim hidden(Math.Max(n - 1, 0)) As Boolean
			Dim collapseLevel = Integer.MaxValue
			Dim order = Enumerable.Range(_rows.Fixed, Math.Max(0, n - _rows.Fixed))
			If SubtotalPosition = SubtotalPositionEnum.BelowData Then order = order.Reverse()
			For i = 0 To Math.Min(_rows.Fixed, n) - 1
				hidden(i) = Not _rows(i).Visible
			Next
			For Each i In order
				Dim r = _rows(i)
				Dim lvl = r.Level
				If collapseLevel <> Integer.MaxValue AndAlso lvl > collapseLevel Then
					hidden(i) = True
					Continue For
				End If
				collapseLevel = Integer.MaxValue
				If r.IsNode AndAlso r.collapsed Then collapseLevel = lvl
				hidden(i) = Not r.Visible
			Next
			Return hidden
		End Function

		Friend Function GetLayout() As GridLayout
			If layoutCache IsNot Nothing Then Return layoutCache
			Dim L As New GridLayout
			L.Hidden = HiddenRows()
			Dim fixedRows = Math.Min(_rows.Fixed + _rows.Frozen, _rows.Count)
			Dim fixedCols = Math.Min(_cols.Fixed + _cols.Frozen, _cols.Count)
			Dim totalH = 0, totalW = 0, fixedH = 0, fixedW = 0
			For i = 0 To _rows.Count - 1
				If Not L.Hidden(i) Then
					totalH += RowSize(i)
					If i < fixedRows Then fixedH += RowSize(i) Else L.ScrollRows.Add(i)
				End If
			Next
			For i = 0 To _cols.Count - 1
				If _cols(i).Visible Then
					totalW += ColSize(i)
					If i < fixedCols Then fixedW += ColSize(i) Else L.ScrollCols.Add(i)
				End If
			Next
			' Scroll bars as the content needs them and ScrollBars allows.
			Dim showV = False, showH = False
			For pass = 1 To 2
				Dim w = ClientSize.Width - If(showV, vs.Width, 0)
				Dim h = ClientSize.Height - If(showH, hs.Height, 0)
				showV = (_scrollBars And ScrollBars.Vertical) <> 0 AndAlso totalH > h
				showH = (_scrollBars And ScrollBars.Horizontal) <> 0 AndAlso totalW > w
			Next
			L.Area = New Rectangle(0, 0, Math.Max(0, ClientSize.Width - If(showV, vs.Width, 0)), Math.Max(0, ClientSize.Height - If(showH, hs.Height, 0)))
			If Not L.ScrollRows.Contains(scrollRow) Then scrollRow = If(L.ScrollRows.Count > 0, L.ScrollRows.Where(Function(i) i >= scrollRow).DefaultIfEmpty(L.ScrollRows.Last()).First(), -1)
			If Not L.ScrollCols.Contains(scrollCol) Then scrollCol = If(L.ScrollCols.Count > 0, L.ScrollCols.Where(Function(i) i >= scrollCol).DefaultIfEmpty(L.ScrollCols.Last()).First(), -1)
			' Do not leave empty space below the last row when rows above could fill it.
			Dim fitRows = CountFitting(L.ScrollRows, AddressOf RowSize, L.Area.Height - fixedH)
			Dim k = L.ScrollRows.IndexOf(scrollRow)
			If k > L.ScrollRows.Count - fitRows Then scrollRow = L.ScrollRows(Math.Max(0, L.ScrollRows.Count - fitRows))
			Dim fitCols = CountFitting(L.ScrollCols, AddressOf ColSize, L.Area.Width - fixedW)
			k = L.ScrollCols.IndexOf(scrollCol)
			If k > L.ScrollCols.Count - fitCols Then scrollCol = L.ScrollCols(Math.Max(0, L.ScrollCols.Count - fitCols))

			Dim y = 0
			For i = 0 To fixedRows - 1
				If Not L.Hidden(i) Then L.Rows.Add(New LayoutItem With {.Index = i, .Pos = y, .Size = RowSize(i)}) : y += RowSize(i)
			Next
			If scrollRow >= 0 Then
				For Each i In L.ScrollRows.Skip(L.ScrollRows.IndexOf(scrollRow))
					If y >= L.Area.Height Then Exit For
					L.Rows.Add(New LayoutItem With {.Index = i, .Pos = y, .Size = RowSize(i)}) : y += RowSize(i)
				Next
			End If
			Dim x = 0
			For i = 0 To fixedCols - 1
				If _cols(i).Visible Then L.Cols.Add(New LayoutItem With {.Index = i, .Pos = x, .Size = ColSize(i)}) : x += ColSize(i)
			Next
			If scrollCol >= 0 Then
				For Each i In L.ScrollCols.Skip(L.ScrollCols.IndexOf(scrollCol))
					If x >= L.Area.Width Then Exit For
					L.Cols.Add(New LayoutItem With {.Index = i, .Pos = x, .Size = ColSize(i)}) : x += ColSize(i)
				Next
			End If
			If _extendLastCol AndAlso L.Cols.Count > 0 Then
				Dim last = L.Cols.Last()
				Dim lastVisible = Enumerable.Range(0, _cols.Count).LastOrDefault(Function(i) _cols(i).Visible)
				If last.Index = lastVisible AndAlso last.Pos + last.Size < L.Area.Width Then last.Size = L.Area.Width - last.Pos
			End If
			layoutCache = L
			SyncScrollBars(L, showV, showH, fitRows, fitCols)
			Return L
		End Function

		Private Shared Function CountFitting(ByVal items As List(Of Integer), ByVal size As Func(Of Integer, Integer), ByVal space As Integer) As Integer
			Dim n = 0, total = 0
			For k = items.Count - 1 To 0 Step -1
				total += size(items(k))
				If total > space AndAlso n > 0 Then Exit For
				n += 1
			Next
			Return Math.Max(n, 1)
		End Function

		Private Sub SyncScrollBars(ByVal L As GridLayout, ByVal showV As Boolean, ByVal showH As Boolean, ByVal fitRows As Integer, ByVal fitCols As Integer)
			syncingBars = True
			Try
				If showV Then
					vs.Minimum = 0 : vs.Maximum = Math.Max(0, L.ScrollRows.Count - 1) : vs.LargeChange = Math.Max(1, fitRows) : vs.SmallChange = 1
					vs.Value = Math.Max(0, Math.Min(L.ScrollRows.IndexOf(scrollRow), vs.Maximum))
				End If
				If showH Then
					hs.Minimum = 0 : hs.Maximum = Math.Max(0, L.ScrollCols.Count - 1) : hs.LargeChange = Math.Max(1, fitCols) : hs.SmallChange = 1
					hs.Value = Math.Max(0, Math.Min(L.ScrollCols.IndexOf(scrollCol), hs.Maximum))
				End If
				If vs.Visible <> showV Then vs.Visible = showV
				If hs.Visible <> showH Then hs.Visible = showH
				If showV AndAlso showH Then vs.Height = ClientSize.Height - hs.Height Else vs.Height = ClientSize.Height
			Finally
				syncingBars = False
			End Try
		End Sub

		Private Sub ScrollBarMoved(ByVal sender As Object, ByVal e As EventArgs)
			If syncingBars Then Return
			Dim L = GetLayout()
			If sender Is vs AndAlso vs.Value < L.ScrollRows.Count Then scrollRow = L.ScrollRows(vs.Value)
			If sender Is hs AndAlso hs.Value < L.ScrollCols.Count Then scrollCol = L.ScrollCols(hs.Value)
			If editBox IsNot Nothing Then FinishEditing(False)
			layoutCache = Nothing
			Invalidate()
		End Sub

		''' <summary>The cell under a point of the client area, (-1, -1) outside the cells.</summary>
		Friend Function HitCell(ByVal p As Point) As Point
			Dim L = GetLayout()
			Dim ri = L.Rows.FirstOrDefault(Function(i) p.Y >= i.Pos AndAlso p.Y < i.Pos + i.Size)
			Dim ci = L.Cols.FirstOrDefault(Function(i) p.X >= i.Pos AndAlso p.X < i.Pos + i.Size)
			If ri Is Nothing OrElse ci Is Nothing OrElse Not L.Area.Contains(p) Then Return New Point(-1, -1)
			Return New Point(ci.Index, ri.Index)
		End Function

		''' <summary>The cell's rectangle in the client area, empty when it is not shown.</summary>
		Friend Function CellBounds(ByVal row As Integer, ByVal col As Integer) As Rectangle
			Dim L = GetLayout()
			Dim ri = L.RowPos(row), ci = L.ColPos(col)
			If ri Is Nothing OrElse ci Is Nothing Then Return Rectangle.Empty
			Return New Rectangle(ci.Pos, ri.Pos, ci.Size, ri.Size)
		End Function

		''' <summary>The cell's rectangle in the client area (scrolled into view first when show).</summary>
		Public Function GetCellRect(ByVal row As Integer, ByVal col As Integer, ByVal show As Boolean) As Rectangle
			If show Then ShowCell(row, col)
			Return CellBounds(row, col)
		End Function

		''' <summary>Cells merged with this one: equal neighbours in a row or column that allows merging.</summary>
		Public Overridable Function GetMergedRange(ByVal row As Integer, ByVal col As Integer, ByVal clip As Boolean) As CellRange
			' The clip argument is not used in this stub, so a merged range may reach rows and
			' columns outside the view; in the library, clip limits the range to the visible part
			' of the grid.
			Dim rng = GetCellRange(row, col)
			If _allowMerging = AllowMergingEnum.None Then Return rng
			Dim isFixed = row < _rows.Fixed OrElse col < _cols.Fixed
			If _allowMerging = AllowMergingEnum.FixedOnly AndAlso Not isFixed Then Return rng
			Dim v = GetDataDisplay(row, col)
			If v.Length = 0 Then Return rng
			If _rows(row).AllowMerging Then
				Dim c1 = col, c2 = col
				Do While c1 - 1 >= 0 AndAlso (c1 - 1 < _cols.Fixed) = (col < _cols.Fixed) AndAlso GetDataDisplay(row, c1 - 1) = v
					c1 -= 1
				Loop
				Do While c2 + 1 < _cols.Count AndAlso (c2 + 1 < _cols.Fixed) = (col < _cols.Fixed) AndAlso GetDataDisplay(row, c2 + 1) = v
					c2 += 1
				Loop
				If c1 <> c2 Then Return GetCellRange(row, c1, row, c2)
			End If
			If _cols(col).AllowMerging Then
				Dim r1 = row, r2 = row
				Do While r1 - 1 >= 0 AndAlso (r1 - 1 < _rows.Fixed) = (row < _rows.Fixed) AndAlso GetDataDisplay(r1 - 1, col) = v
					r1 -= 1
				Loop
				Do While r2 + 1 < _rows.Count AndAlso (r2 + 1 < _rows.Fixed) = (row < _rows.Fixed) AndAlso GetDataDisplay(r2 + 1, col) = v
					r2 += 1
				Loop
				Return GetCellRange(r1, col, r2, col)
			End If
			Return rng
		End Function

#End Region

#Region "Drawing"

		Friend Function EffectiveStyle(ByVal row As Integer, ByVal col As Integer, Optional ByVal withSelection As Boolean = True) As CellStyle
			Dim s As New CellStyle("", Nothing, Me)
			_styles.Normal.ApplyTo(s)
			Dim r = _rows(row), c = _cols(col)
			Dim isFixed = row < _rows.Fixed OrElse col < _cols.Fixed
			If isFixed Then
				_styles.Fixed.ApplyTo(s)
			ElseIf (row < _rows.Fixed + _rows.Frozen OrElse col < _cols.Fixed + _cols.Frozen) Then
				_styles(CellStyleEnum.Frozen).ApplyTo(s)
			ElseIf (row - _rows.Fixed) Mod 2 = 1 Then
				_styles(CellStyleEnum.Alternate).ApplyTo(s)
			End If
			If c.DataType IsNot Nothing Then s.dtype = c.DataType
			If c.ownStyle IsNot Nothing Then c.ownStyle.ApplyTo(s)
			If r.ownStyle IsNot Nothing Then r.ownStyle.ApplyTo(s)
			Dim cell As Cell = Nothing
			If r.cells.TryGetValue(c, cell) AndAlso cell.Style IsNot Nothing Then cell.Style.ApplyTo(s)
			If withSelection AndAlso Not isFixed AndAlso IsSelected(row, col) AndAlso (_highLight = HighLightEnum.Always OrElse (_highLight = HighLightEnum.WithFocus AndAlso ContainsFocus)) Then
				If row = _row AndAlso col = _col Then
					_styles.Focus.ApplyTo(s)
				Else
					_styles.Highlight.ApplyTo(s)
				End If
			End If
			Return s
		End Function

		Private Function CellImage(ByVal row As Integer, ByVal col As Integer, ByRef showText As Boolean) As Image
			showText = True
			Dim cell As Cell = Nothing
			If _rows(row).cells.TryGetValue(_cols(col), cell) AndAlso cell.Image IsNot Nothing Then Return cell.Image
			Dim map = _cols(col).ImageMap
			If map IsNot Nothing AndAlso row >= _rows.Fixed Then
				Dim v = Item(row, col)
				If v IsNot Nothing AndAlso map.Contains(v) Then
					showText = _cols(col).ImageAndText
					Return TryCast(map(v), Image)
				End If
			End If
			Return Nothing
		End Function

		Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
			Dim g = e.Graphics
			Dim L = GetLayout()
			Using b As New SolidBrush(_styles.EmptyArea.BackColor)
				g.FillRectangle(b, ClientRectangle)
			End Using
			Dim done As New HashSet(Of Long)
			For Each ri In L.Rows
				For Each ci In L.Cols
					Dim row = ri.Index, col = ci.Index
					Dim rect As New Rectangle(ci.Pos, ri.Pos, ci.Size, ri.Size)
					If _allowMerging <> AllowMergingEnum.None Then
						Dim m = GetMergedRange(row, col, True)
						If Not m.IsSingleCell Then
							If Not done.Add(CLng(m.TopRow) * 100000L + m.LeftCol) Then Continue For
							rect = Rectangle.Empty
							For rr = m.TopRow To m.BottomRow
								For cc = m.LeftCol To m.RightCol
									Dim b = CellBounds(rr, cc)
									If Not b.IsEmpty Then rect = If(rect.IsEmpty, b, Rectangle.Union(rect, b))
								Next
							Next
							row = m.TopRow : col = m.LeftCol
							If _row >= m.TopRow AndAlso _row <= m.BottomRow AndAlso _col >= m.LeftCol AndAlso _col <= m.RightCol Then row = _row : col = _col
						End If
					End If
					DrawCell(g, row, col, rect)
				Next
			Next
			' The cursor cell's focus frame.
			If _row >= 0 AndAlso _col >= 0 AndAlso FocusRect <> FocusRectEnum.None AndAlso editBox Is Nothing AndAlso Focused Then
				Dim fr = CellBounds(_row, _col)
				If _selectionMode = SelectionModeEnum.Row Then
					Dim ri = L.RowPos(_row)
					If ri IsNot Nothing AndAlso L.Cols.Count > 0 Then fr = New Rectangle(L.Cols(0).Pos, ri.Pos, L.Cols.Last().Pos + L.Cols.Last().Size, ri.Size)
				End If
				If Not fr.IsEmpty Then
					fr.Width -= 1 : fr.Height -= 1
					If FocusRect = FocusRectEnum.Light Then
						ControlPaint.DrawFocusRectangle(g, fr)
					Else
						Using p As New Pen(Color.Black, If(FocusRect = FocusRectEnum.Heavy, 2, 1))
							g.DrawRectangle(p, fr)
						End Using
					End If
				End If
			End If
			' This stub draws the same thin solid line for every style except None, whereas the
			' library draws a sunken three-dimensional border for Fixed3D.
			If BorderStyle <> Util.BaseControls.BorderStyleEnum.None Then ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
			MyBase.OnPaint(e)
		End Sub

		Private Sub DrawCell(ByVal g As Graphics, ByVal row As Integer, ByVal col As Integer, ByVal rect As Rectangle)
			Dim style = EffectiveStyle(row, col)
			Dim showText As Boolean
			Dim img = CellImage(row, col, showText)
			Dim text = If(showText, GetDataDisplay(row, col), "")
			If row >= _rows.Fixed AndAlso _cols(col).DataType Is GetType(Boolean) Then text = ""
			If DrawMode = DrawModeEnum.OwnerDraw Then
				Dim e As New OwnerDrawCellEventArgs(Me, g, row, col, rect, style, text, img)
				RaiseEvent OwnerDrawCell(Me, e)
				If e.Handled Then Return
				style = e.Style : text = e.Text : img = e.Image
			End If
			PaintCell(g, row, col, rect, style, text, img)
		End Sub

		''' <summary>Background, outline, check box, image, text and grid lines of one cell.</summary>
		Friend Sub PaintCell(ByVal g As Graphics, ByVal row As Integer, ByVal col As Integer, ByVal rect As Rectangle, ByVal style As CellStyle, ByVal text As String, ByVal img As Image)
			If style Is Nothing Then style = EffectiveStyle(row, col)
			Using b As New SolidBrush(style.BackColor)
				g.FillRectangle(b, rect)
			End Using
			Dim content = Rectangle.Inflate(rect, -2, 0)
			Dim isFixed = row < _rows.Fixed OrElse col < _cols.Fixed
			' Outline: indent by level, with a +/- box on nodes.
			If col = _tree.Column AndAlso row >= _rows.Fixed AndAlso _tree.Style <> TreeStyleFlags.None Then
				Dim lvl = Math.Max(0, _rows(row).Node.Level)
				Dim x = content.X + lvl * _tree.Indent
				If _rows(row).IsNode AndAlso (_tree.Style And TreeStyleFlags.Symbols) <> 0 Then
					Dim box As New Rectangle(x + 1, rect.Y + (rect.Height - 9) \ 2, 8, 8)
					g.DrawRectangle(Pens.Black, box)
					g.DrawLine(Pens.Black, box.X + 2, box.Y + 4, box.X + 6, box.Y + 4)
					If _rows(row).collapsed Then g.DrawLine(Pens.Black, box.X + 4, box.Y + 2, box.X + 4, box.Y + 6)
				End If
				x += _tree.Indent
				content = New Rectangle(x, content.Y, Math.Max(0, content.Right - x), content.Height)
			End If
			Dim check = If(isFixed, CheckEnum.None, GetCellCheck(row, col))
			If check <> CheckEnum.None Then
				Dim sz = 13
				Dim cx = If(_cols(col).DataType Is GetType(Boolean) AndAlso text.Length = 0, content.X + (content.Width - sz) \ 2, content.X)
				Dim cb As New Rectangle(cx, rect.Y + (rect.Height - sz) \ 2, sz, sz)
				' Check boxes are always drawn flat in this stub, whatever ThreeDCheckBoxes says,
				' whereas the library draws them with a three-dimensional look when it is set.
				Dim st = ButtonState.Flat
				If check = CheckEnum.Checked OrElse check = CheckEnum.TSChecked Then st = st Or ButtonState.Checked
				If check = CheckEnum.TSGrayed Then st = st Or ButtonState.Inactive Or ButtonState.Checked
				ControlPaint.DrawCheckBox(g, cb, st)
				content = New Rectangle(cb.Right + 2, content.Y, Math.Max(0, content.Right - cb.Right - 2), content.Height)
			End If
			If img IsNot Nothing Then
				Dim iw = Math.Min(img.Width, content.Width), ih = Math.Min(img.Height, rect.Height)
				Dim ix = content.X
				If text.Length = 0 OrElse _cols(col).ImageAlign = ImageAlignEnum.CenterCenter Then ix = content.X + (content.Width - iw) \ 2
				g.DrawImage(img, New Rectangle(ix, rect.Y + (rect.Height - ih) \ 2, iw, ih))
				If text.Length > 0 AndAlso ix = content.X Then content = New Rectangle(content.X + iw + 2, content.Y, Math.Max(0, content.Width - iw - 2), content.Height)
			End If
			If text.Length > 0 Then
				TextRenderer.DrawText(g, text, style.Font, content, style.ForeColor, TextFlags(style, row, col))
			End If
			' Sort glyph in the header of the sorted column.
			If ShowSort AndAlso isFixed AndAlso row = _rows.Fixed - 1 AndAlso col = sortCol AndAlso sortOrder <> SortFlags.None Then
				Dim cx = rect.Right - 10, cy = rect.Y + rect.Height \ 2
				Dim pts = If(sortOrder = SortFlags.Ascending,
					{New Point(cx - 4, cy + 2), New Point(cx + 4, cy + 2), New Point(cx, cy - 3)},
					{New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 3)})
				g.FillPolygon(Brushes.Gray, pts)
			End If
			Using p As New Pen(If(isFixed, SystemColors.ControlDark, Color.FromArgb(220, 220, 220)))
				g.DrawLine(p, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
				g.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
			End Using
		End Sub

		Private Function TextFlags(ByVal style As CellStyle, ByVal row As Integer, ByVal col As Integer) As TextFormatFlags
			Dim f = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
			Dim align = style.TextAlign
			Dim name = align.ToString()
			If name.StartsWith("General") Then
				Dim t = style.DataType
				If t Is Nothing AndAlso row >= _rows.Fixed Then
					Dim v = Item(row, col)
					If v IsNot Nothing Then t = v.GetType()
				End If
				Dim numeric = t IsNot Nothing AndAlso (t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Short) OrElse t Is GetType(Decimal) OrElse t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Byte))
				name = If(numeric AndAlso row >= _rows.Fixed, "Right", "Left") & name.Substring(7)
			End If
			If name.StartsWith("Center") Then f = f Or TextFormatFlags.HorizontalCenter
			If name.StartsWith("Right") Then f = f Or TextFormatFlags.Right
			If name.EndsWith("Top") Then
				f = f Or TextFormatFlags.Top
			ElseIf name.EndsWith("Bottom") Then
				f = f Or TextFormatFlags.Bottom
			Else
				f = f Or TextFormatFlags.VerticalCenter
			End If
			If _rows(row).Height > _rows.DefaultSize Then f = f Or TextFormatFlags.WordBreak
			Return f
		End Function

		Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
			MyBase.OnGotFocus(e)
			Invalidate()
		End Sub

		Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
			MyBase.OnLostFocus(e)
			Invalidate()
		End Sub

		''' <summary>Fits each column's width to its widest text in the rows shown.</summary>
		Public Sub AutoSizeCols()
			AutoSizeCols(0, 0, _rows.Count - 1, _cols.Count - 1, 0, AutoSizeFlags.IgnoreHidden)
		End Sub

		''' <summary>Fits the columns col1..col2 to the text of rows row1..row2 (IgnoreHidden: only the rows shown).</summary>
		Public Sub AutoSizeCols(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer, ByVal extraSpace As Integer, ByVal flags As AutoSizeFlags)
			Dim L = GetLayout()
			For c = Math.Max(0, col1) To Math.Min(col2, _cols.Count - 1)
				Dim w = 0
				For r = Math.Max(0, row1) To Math.Min(row2, _rows.Count - 1)
					If (flags And AutoSizeFlags.IgnoreHidden) <> 0 AndAlso L.Hidden(r) Then Continue For
					Dim st = EffectiveStyle(r, c)
					Dim showText As Boolean
					Dim img = CellImage(r, c, showText)
					Dim t = If(showText, GetDataDisplay(r, c), "")
					Dim cw = If(t.Length = 0, 0, TextRenderer.MeasureText(t, st.Font, Size.Empty, TextFormatFlags.NoPrefix).Width)
					If img IsNot Nothing Then cw += img.Width + 2
					If r >= _rows.Fixed AndAlso GetCellCheck(r, c) <> CheckEnum.None Then cw += 15
					If c = _tree.Column AndAlso r >= _rows.Fixed AndAlso _tree.Style <> TreeStyleFlags.None Then cw += (Math.Max(0, _rows(r).Node.Level) + 1) * _tree.Indent
					w = Math.Max(w, cw)
				Next
				_cols(c).Width = Math.Max(w + 6 + extraSpace, _cols.MinSize)
			Next
		End Sub

		''' <summary>Fits each row's height to its tallest (multi-line) text.</summary>
		Public Sub AutoSizeRows()
			For r = 0 To _rows.Count - 1
				Dim h = 0
				For c = 0 To _cols.Count - 1
					If Not _cols(c).Visible Then Continue For
					Dim t = GetDataDisplay(r, c)
					If t.Length = 0 Then Continue For
					Dim st = EffectiveStyle(r, c)
					h = Math.Max(h, TextRenderer.MeasureText(t, st.Font, New Size(Math.Max(1, ColSize(c) - 4), 0), TextFormatFlags.WordBreak Or TextFormatFlags.NoPrefix).Height + 4)
				Next
				_rows(r).Height = If(h > _rows.DefaultSize, h, -1)
			Next
		End Sub

#End Region

#Region "Sorting, subtotals and binding"

		Public Sub Sort(ByVal flags As SortFlags, ByVal col As Integer)
			Sort(flags, col, col)
		End Sub

		Public Sub Sort(ByVal flags As SortFlags, ByVal col1 As Integer, ByVal col2 As Integer)
			SortRows(flags, _rows.Fixed, _rows.Count - 1, col1, col2)
		End Sub

		Public Sub Sort(ByVal flags As SortFlags, ByVal range As CellRange)
			SortRows(flags, range.TopRow, range.BottomRow, range.LeftCol, range.RightCol)
		End Sub

		''' <summary>Sorts each run of data rows between outline nodes, keeping equal rows in their order.</summary>
		Private Sub SortRows(ByVal flags As SortFlags, ByVal r1 As Integer, ByVal r2 As Integer, ByVal c1 As Integer, ByVal c2 As Integer)
			Dim desc = (flags And SortFlags.Descending) <> 0
			Dim cols = Enumerable.Range(Math.Min(c1, c2), Math.Abs(c2 - c1) + 1).Select(Function(x) _cols(x)).ToList()
			Dim start = Math.Max(r1, _rows.Fixed)
			Dim i = start
			Do While i <= r2 AndAlso i < _rows.Count
				If _rows(i).IsNode Then i += 1 : Continue Do
				Dim j = i
				Do While j + 1 <= r2 AndAlso j + 1 < _rows.Count AndAlso Not _rows(j + 1).IsNode
					j += 1
				Loop
				Dim seg = _rows.items.GetRange(i, j - i + 1).Cast(Of Row)().ToList()
				Dim sorted = seg.Select(Function(r, k) New With {.Row = r, .K = k}).ToList()
				sorted.Sort(Function(a, b)
								For Each c In cols
									Dim res = CompareValues(Item(a.Row.Index, c.Index), Item(b.Row.Index, c.Index))
									If res <> 0 Then Return If(desc, -res, res)
								Next
								Return a.K.CompareTo(b.K)
							End Function)
				For k = 0 To sorted.Count - 1
					_rows.items(i + k) = sorted(k).Row
				Next
				i = j + 1
			Loop
			sortCol = c1 : sortOrder = If(desc, SortFlags.Descending, SortFlags.Ascending)
			LayoutChanged()
		End Sub

		Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
			If a Is Nothing AndAlso b Is Nothing Then Return 0
			If a Is Nothing Then Return -1
			If b Is Nothing Then Return 1
			If IsNumber(a) AndAlso IsNumber(b) Then Return System.Convert.ToDecimal(a).CompareTo(System.Convert.ToDecimal(b))
			If a.GetType() Is b.GetType() AndAlso TypeOf a Is IComparable AndAlso Not TypeOf a Is String Then Return CType(a, IComparable).CompareTo(b)
			Return String.Compare(a.ToString(), b.ToString(), True, CultureInfo.CurrentCulture)
		End Function

		Friend Shared Function IsNumber(ByVal v As Object) As Boolean
			Return TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Byte OrElse TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single
		End Function

		''' <summary>Header click: BeforeSort, sort, AfterSort.</summary>
		Private Sub SortByHeader(ByVal col As Integer)
			Dim order = If(sortCol = col AndAlso sortOrder = SortFlags.Ascending, SortFlags.Descending, SortFlags.Ascending)
			Dim e As New SortColEventArgs(col, order)
			RaiseEvent BeforeSort(Me, e)
			If e.Cancel Then Return
			Sort(order, col)
			sortCol = col : sortOrder = order
			RaiseEvent AfterSort(Me, New SortColEventArgs(col, order))
			Invalidate()
		End Sub

		''' <summary>Clear removes the rows the subtotals added.</summary>
		Public Sub Subtotal(ByVal aggregate As AggregateEnum)
			If aggregate = AggregateEnum.Clear Then
				For i = _rows.Count - 1 To _rows.Fixed Step -1
					If _rows(i).isSubtotal Then _rows.items.RemoveAt(i)
				Next
				LayoutChanged()
			End If
		End Sub

		''' <summary>Groups on the columns up to groupOn (-1: the whole grid) and totals totalOn.</summary>
		Public Sub Subtotal(ByVal aggregate As AggregateEnum, ByVal level As Integer, ByVal groupOn As Integer, ByVal totalOn As Integer, ByVal caption As String)
			Subtotal(aggregate, level, If(groupOn < 0, -1, Math.Min(_cols.Fixed, groupOn)), groupOn, totalOn, caption)
		End Sub

		''' <summary>
		''' Adds one outline row of the given level for each run of data rows whose columns
		''' groupFrom..groupTo hold the same values (one for all rows when groupTo is -1), with the
		''' sum of totalOn and the caption ({0}: the group's value). A later call with the same
		''' level and group fills the rows already added.
		''' </summary>
		Public Sub Subtotal(ByVal aggregate As AggregateEnum, ByVal level As Integer, ByVal groupFrom As Integer, ByVal groupTo As Integer, ByVal totalOn As Integer, ByVal caption As String)
			If aggregate = AggregateEnum.Clear Then Subtotal(aggregate) : Return
			Dim existing = Enumerable.Range(_rows.Fixed, Math.Max(0, _rows.Count - _rows.Fixed)).Where(Function(i) _rows(i).isSubtotal AndAlso _rows(i).nodeLevel = level AndAlso _rows(i).subGroup = groupTo).ToList()
			If existing.Count > 0 Then
				For Each i In existing
					Dim rng = _rows(i).Node.GetCellRange()
					Item(i, totalOn) = SumOf(DataRowsIn(rng.TopRow, rng.BottomRow), totalOn)
				Next
				LayoutChanged()
				Return
			End If
			' Runs of rows inside the outline rows of this or an outer level.
			Dim groups As New List(Of Integer())
			Dim r = _rows.Fixed
			Do While r < _rows.Count
				If _rows(r).IsNode AndAlso _rows(r).nodeLevel <= level Then r += 1 : Continue Do
				Dim start = r
				Dim keyRow = -1
				Do While r < _rows.Count
					Dim rr = _rows(r)
					If rr.IsNode AndAlso rr.nodeLevel <= level Then Exit Do
					If Not rr.IsNode AndAlso groupTo >= 0 Then
						If keyRow < 0 Then
							keyRow = r
						ElseIf Not SameGroup(keyRow, r, groupFrom, groupTo) Then
							Exit Do
						End If
					End If
					r += 1
				Loop
				groups.Add({start, r - 1, keyRow})
			Loop
			Dim captionCol = _tree.Column
			If captionCol < 0 OrElse captionCol >= _cols.Count Then
				captionCol = If(groupTo >= 0, groupTo, Enumerable.Range(0, _cols.Count).FirstOrDefault(Function(i) _cols(i).Visible AndAlso i <> totalOn))
			End If
			Dim style = If(level < 0, _styles(CellStyleEnum.GrandTotal), _styles("Subtotal" & Math.Min(level, 5)))
			For k = groups.Count - 1 To 0 Step -1
				Dim grp = groups(k)
				Dim total = SumOf(DataRowsIn(grp(0), grp(1)), totalOn)
				Dim at = If(SubtotalPosition = SubtotalPositionEnum.AboveData, grp(0), grp(1) + 1)
				Dim node = _rows.Insert(at)
				node.nodeLevel = level
				node.isSubtotal = True
				node.subGroup = groupTo
				node.ownStyle = style
				Dim groupValue = If(grp(2) >= 0 AndAlso groupTo >= 0, Item(If(grp(2) >= at, grp(2) + 1, grp(2)), groupTo), Nothing)
				If captionCol <> totalOn AndAlso caption IsNot Nothing Then Item(at, captionCol) = String.Format(caption, groupValue)
				Item(at, totalOn) = total
			Next
			LayoutChanged()
		End Sub

		Private Function SameGroup(ByVal r1 As Integer, ByVal r2 As Integer, ByVal c1 As Integer, ByVal c2 As Integer) As Boolean
			For c = Math.Max(0, c1) To c2
				If CompareValues(Item(r1, c), Item(r2, c)) <> 0 Then Return False
			Next
			Return True
		End Function

		Private Function DataRowsIn(ByVal r1 As Integer, ByVal r2 As Integer) As List(Of Integer)
			Return Enumerable.Range(r1, Math.Max(0, r2 - r1 + 1)).Where(Function(i) Not _rows(i).IsNode).ToList()
		End Function

		''' <summary>The sum of the column's numbers (numeric text included) in the rows.</summary>
		Private Function SumOf(ByVal rows As List(Of Integer), ByVal col As Integer) As Decimal
			Dim total = 0D
			For Each i In rows
				Dim v = Item(i, col)
				Dim d As Decimal
				If IsNumber(v) Then
					total += System.Convert.ToDecimal(v)
				ElseIf TypeOf v Is String AndAlso Decimal.TryParse(CStr(v), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then
					total += d
				End If
			Next
			Return total
		End Function

		''' <summary>A list, or what gives one (DataTable, DataSet member, BindingSource, IListSource).</summary>
		Public Property DataSource As Object
			Get
				Return _dataSource
			End Get
			Set(ByVal value As Object)
				If boundList IsNot Nothing AndAlso TypeOf boundList Is IBindingList Then RemoveHandler CType(boundList, IBindingList).ListChanged, AddressOf BoundListChanged
				_dataSource = value
				boundList = Nothing : boundProps = Nothing
				If value IsNot Nothing Then
					boundList = TryCast(ListBindingHelper.GetList(value), IList)
					If TypeOf boundList Is IBindingList Then AddHandler CType(boundList, IBindingList).ListChanged, AddressOf BoundListChanged
				End If
				RefreshBound(True)
			End Set
		End Property

		Private Sub BoundListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
			If e.ListChangedType = ListChangedType.ItemChanged Then
				Invalidate()
			Else
				RefreshBound(e.ListChangedType = ListChangedType.PropertyDescriptorAdded OrElse e.ListChangedType = ListChangedType.PropertyDescriptorDeleted OrElse e.ListChangedType = ListChangedType.PropertyDescriptorChanged OrElse e.ListChangedType = ListChangedType.Reset)
			End If
		End Sub

		''' <summary>One column per property of the list's items, one row per item.</summary>
		Private Sub RefreshBound(ByVal columns As Boolean)
			If editBox IsNot Nothing Then FinishEditing(True)
			If boundList Is Nothing Then
				For Each c As Column In _cols
					c.prop = Nothing
				Next
				For Each r As Row In _rows
					r.dataItem = Nothing
				Next
				LayoutChanged()
				Return
			End If
			Dim props = ListBindingHelper.GetListItemProperties(_dataSource)
			Dim usable = props.Cast(Of PropertyDescriptor)().Where(Function(p) Not GetType(IList).IsAssignableFrom(p.PropertyType) OrElse p.PropertyType Is GetType(Byte())).ToList()
			Dim same = boundProps IsNot Nothing AndAlso boundProps.Count = props.Count AndAlso Enumerable.Range(0, props.Count).All(Function(i) props(i).Name = boundProps(i).Name)
			If columns OrElse Not same Then
				If Not same Then
					_cols.Count = _cols.Fixed + usable.Count
					For k = 0 To usable.Count - 1
						Dim c = _cols(_cols.Fixed + k)
						c.prop = usable(k)
						c.Name = usable(k).Name
					Next
				End If
				boundProps = props
			End If
			_rows.Count = _rows.Fixed
			For Each it In boundList
				Dim r = _rows.Add()
				r.dataItem = it
			Next
			LayoutChanged()
		End Sub

#End Region

#Region "Editing"

		''' <summary>The TextBox that edits the current cell, Nothing when no cell is being edited.</summary>
		Public ReadOnly Property Editor As Control
			Get
				Return editBox
			End Get
		End Property

		Private Function CanEdit(ByVal row As Integer, ByVal col As Integer) As Boolean
			If row < _rows.Fixed OrElse col < _cols.Fixed OrElse row >= _rows.Count OrElse col >= _cols.Count Then Return False
			If Not AllowEditing OrElse Not _cols(col).AllowEditing OrElse Not _rows(row).AllowEditing OrElse _rows(row).isSubtotal Then Return False
			If _rows(row).dataItem IsNot Nothing AndAlso _cols(col).prop IsNot Nothing AndAlso _cols(col).prop.IsReadOnly Then Return False
			Return True
		End Function

		Public Function StartEditing() As Boolean
			Return StartEditing(_row, _col)
		End Function

		''' <summary>Opens the editor on the cell (or toggles its check box), after StartEdit lets it.</summary>
		Public Function StartEditing(ByVal row As Integer, ByVal col As Integer) As Boolean
			Return BeginEdit(row, col, Nothing)
		End Function

		Private Function BeginEdit(ByVal row As Integer, ByVal col As Integer, ByVal firstChar As Char?) As Boolean
			If editBox IsNot Nothing AndAlso Not FinishEditing(False) Then Return False
			If Not CanEdit(row, col) Then Return False
			If row <> _row OrElse col <> _col Then
				If Not SetCursor(row, col, row, col) Then Return False
			End If
			If GetCellCheck(row, col) <> CheckEnum.None Then Return ToggleCheck(row, col)
			Dim e As New RowColEventArgs(row, col)
			RaiseEvent StartEdit(Me, e)
			If e.Cancel Then Return False
			ShowCell(row, col)
			Dim bounds = CellBounds(row, col)
			If bounds.IsEmpty Then Return False
			editRow = row : editCol = col
			Dim st = EffectiveStyle(row, col)
			Dim tb As New CellEditor With {.BorderStyle = Windows.Forms.BorderStyle.None, .Font = st.Font}
			Dim v = Item(row, col)
			tb.Text = If(v Is Nothing, "", System.Convert.ToString(v, CultureInfo.CurrentCulture))
			' Here the mask only limits the text's length; the library's masked editor also shows
			' the mask's literal characters in place, and this stub never inserts them.
			If Not String.IsNullOrEmpty(_cols(col).EditMask) Then tb.MaxLength = _cols(col).EditMask.Length
			tb.Bounds = New Rectangle(bounds.X + 1, bounds.Y + Math.Max(0, (bounds.Height - tb.PreferredHeight) \ 2), Math.Max(10, bounds.Width - 2), tb.PreferredHeight)
			AddHandler tb.KeyPress, AddressOf EditorKeyPress
			AddHandler tb.KeyDown, AddressOf EditorKeyDown
			AddHandler tb.LostFocus, AddressOf EditorLostFocus
			editBox = tb
			Controls.Add(tb)
			tb.BringToFront()
			tb.Focus()
			If firstChar.HasValue Then
				tb.Text = ""
				SendEditChar(firstChar.Value)
			Else
				tb.SelectAll()
			End If
			Invalidate()
			Return True
		End Function

		Private Sub SendEditChar(ByVal ch As Char)
			Dim e As New KeyPressEventArgs(ch)
			EditorKeyPress(editBox, e)
			If Not e.Handled Then
				editBox.SelectedText = ch.ToString()
			End If
		End Sub

		Private Sub EditorKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
			Dim ke As New KeyPressEditEventArgs(editRow, editCol, e.KeyChar)
			RaiseEvent KeyPressEdit(Me, ke)
			If ke.Handled Then e.Handled = True : Return
			If e.KeyChar = ChrW(13) OrElse e.KeyChar = ChrW(27) Then e.Handled = True : Return
			' Only '#' restricts what can be typed in this stub (to digits); the library's mask
			' syntax has further placeholder characters, such as those for letters, which this
			' stub lets pass as any character.
			Dim mask = _cols(editCol).EditMask
			If Not String.IsNullOrEmpty(mask) AndAlso Not Char.IsControl(e.KeyChar) AndAlso editBox IsNot Nothing Then
				Dim pos = editBox.SelectionStart
				If pos < mask.Length AndAlso mask(pos) = "#"c AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
			End If
		End Sub

		Private Sub EditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
			Select Case e.KeyCode
				Case Keys.Enter
					e.Handled = True : e.SuppressKeyPress = True
					If EndEditHere() Then MoveAfterEnter()
				Case Keys.Escape
					' Escape reaches KeyPressEdit like any key; unless a handler takes it, it cancels the edit.
					e.Handled = True : e.SuppressKeyPress = True
					Dim ke As New KeyPressEditEventArgs(editRow, editCol, ChrW(27))
					RaiseEvent KeyPressEdit(Me, ke)
					If Not ke.Handled Then FinishEditing(True)
				Case Keys.Up, Keys.Down
					e.Handled = True : e.SuppressKeyPress = True
					If EndEditHere() Then MoveCursorBy(If(e.KeyCode = Keys.Up, -1, 1), 0, False)
				Case Keys.Tab
					e.Handled = True : e.SuppressKeyPress = True
					If EndEditHere() Then MoveCursorBy(0, If(e.Shift, -1, 1), False)
			End Select
		End Sub

		''' <summary>Ends the edit; True when the cursor may move on (no handler opened another edit or moved it).</summary>
		Private Function EndEditHere() As Boolean
			Dim r = editRow, c = editCol
			Return FinishEditing(False) AndAlso editBox Is Nothing AndAlso _row = r AndAlso _col = c
		End Function

		Private Sub EditorLostFocus(ByVal sender As Object, ByVal e As EventArgs)
			If validating OrElse editBox Is Nothing OrElse sender IsNot editBox Then Return
			FinishEditing(False)
		End Sub

		Public Function FinishEditing() As Boolean
			Return FinishEditing(False)
		End Function

		''' <summary>
		''' Closes the editor. Unless cancel, ValidateEdit may refuse the text (the editor stays
		''' open, False); then the value is stored in the column's type and AfterEdit raised.
		''' </summary>
		Public Function FinishEditing(ByVal cancel As Boolean) As Boolean
			Dim tb = editBox
			If tb Is Nothing Then Return True
			Dim row = editRow, col = editCol
			Dim stored = False
			If Not cancel Then
				validating = True
				Try
					Dim ve As New ValidateEditEventArgs(row, col, CheckEnum.None)
					RaiseEvent ValidateEdit(Me, ve)
					If ve.Cancel Then
						If editBox IsNot Nothing Then editBox.Focus()
						Return False
					End If
					Dim t = _cols(col).DataType
					Dim v As Object = tb.Text
					If t IsNot Nothing AndAlso t IsNot GetType(String) AndAlso tb.Text.Length > 0 Then
						v = ConvertValue(tb.Text, t)
						If TypeOf v Is String Then
							System.Media.SystemSounds.Beep.Play()
							If editBox IsNot Nothing Then editBox.Focus()
							Return False
						End If
					End If
					If editBox Is Nothing Then Return True
					Item(row, col) = v
					stored = True
				Finally
					validating = False
				End Try
			End If
			editBox = Nothing
			RemoveHandler tb.LostFocus, AddressOf EditorLostFocus
			Dim hadFocus = tb.Focused
			Controls.Remove(tb)
			tb.Dispose()
			If hadFocus Then Focus()
			Invalidate()
			If stored Then RaiseEvent AfterEdit(Me, New RowColEventArgs(row, col))
			RaiseEvent LeaveEdit(Me, New RowColEventArgs(row, col))
			Return True
		End Function

		''' <summary>A user's click or space on a check box: StartEdit, ValidateEdit with the new state, AfterEdit.</summary>
		Private Function ToggleCheck(ByVal row As Integer, ByVal col As Integer) As Boolean
			If Not CanEdit(row, col) Then Return False
			Dim cur = GetCellCheck(row, col)
			Dim nxt As CheckEnum
			Select Case cur
				Case CheckEnum.Checked : nxt = CheckEnum.Unchecked
				Case CheckEnum.Unchecked : nxt = CheckEnum.Checked
				Case CheckEnum.TSChecked : nxt = CheckEnum.TSUnchecked
				Case Else : nxt = CheckEnum.TSChecked
			End Select
			Dim e As New RowColEventArgs(row, col)
			RaiseEvent StartEdit(Me, e)
			If e.Cancel Then Return False
			Dim ve As New ValidateEditEventArgs(row, col, nxt)
			RaiseEvent ValidateEdit(Me, ve)
			If ve.Cancel Then Return False
			If _rows(row).cells.ContainsKey(_cols(col)) AndAlso _rows(row).cells(_cols(col)).Check <> CheckEnum.None OrElse _cols(col).DataType IsNot GetType(Boolean) Then
				SetCellCheck(row, col, nxt)
			Else
				Item(row, col) = (nxt = CheckEnum.Checked)
			End If
			RaiseEvent AfterEdit(Me, New RowColEventArgs(row, col))
			Invalidate()
			Return True
		End Function

#End Region

#Region "Mouse and keyboard"

		Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
			If editBox IsNot Nothing AndAlso Not FinishEditing(False) Then Return
			If Not Focused Then Focus()
			Dim hit = HitCell(e.Location)
			_mouseRow = hit.Y : _mouseCol = hit.X
			MyBase.OnMouseDown(e)
			If e.Button <> MouseButtons.Left Then Return
			Dim row = hit.Y, col = hit.X
			If row < 0 OrElse col < 0 Then Return
			If row < _rows.Fixed Then
				If col >= _cols.Fixed AndAlso AllowSorting <> AllowSortingEnum.None AndAlso _cols(col).AllowSorting AndAlso row = _rows.Fixed - 1 Then SortByHeader(col)
				Return
			End If
			If col < _cols.Fixed Then
				SetCursor(row, Math.Max(_col, _cols.Fixed), row, _cols.Count - 1)
				Return
			End If
			' A click on a node's +/- box opens or closes it.
			If col = _tree.Column AndAlso _rows(row).IsNode AndAlso _tree.Style <> TreeStyleFlags.None Then
				Dim b = CellBounds(row, col)
				Dim x0 = b.X + 2 + Math.Max(0, _rows(row).Node.Level) * _tree.Indent
				If e.X >= x0 AndAlso e.X < x0 + _tree.Indent Then
					_rows(row).collapsed = Not _rows(row).collapsed
					LayoutChanged()
					Return
				End If
			End If
			Dim extend = (ModifierKeys And Keys.Shift) <> 0 AndAlso _selectionMode <> SelectionModeEnum.Cell AndAlso _selectionMode <> SelectionModeEnum.Row
			If extend Then
				SetCursor(_row, _col, row, col)
			ElseIf SetCursor(row, col, row, col) Then
				dragSelecting = True
				If GetCellCheck(row, col) <> CheckEnum.None Then
					Dim b = CellBounds(row, col)
					If e.X < b.X + 20 OrElse _cols(col).DataType Is GetType(Boolean) Then ToggleCheck(row, col)
				End If
			End If
		End Sub

		Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
			dragSelecting = False
			MyBase.OnMouseUp(e)
		End Sub

		Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
			Dim hit = HitCell(e.Location)
			If hit.Y <> _mouseRow OrElse hit.X <> _mouseCol Then
				If _mouseRow >= 0 AndAlso _mouseCol >= 0 Then RaiseEvent MouseLeaveCell(Me, New RowColEventArgs(_mouseRow, _mouseCol))
				_mouseRow = hit.Y : _mouseCol = hit.X
				If _mouseRow >= 0 AndAlso _mouseCol >= 0 Then RaiseEvent MouseEnterCell(Me, New RowColEventArgs(_mouseRow, _mouseCol))
				If dragSelecting AndAlso e.Button = MouseButtons.Left AndAlso hit.Y >= _rows.Fixed AndAlso hit.X >= _cols.Fixed AndAlso _selectionMode <> SelectionModeEnum.Cell AndAlso _selectionMode <> SelectionModeEnum.Row Then
					SetCursor(_row, _col, hit.Y, hit.X)
				End If
			End If
			MyBase.OnMouseMove(e)
		End Sub

		Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
			If _mouseRow >= 0 AndAlso _mouseCol >= 0 Then RaiseEvent MouseLeaveCell(Me, New RowColEventArgs(_mouseRow, _mouseCol))
			_mouseRow = -1 : _mouseCol = -1
			MyBase.OnMouseLeave(e)
		End Sub

		Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
			MyBase.OnDoubleClick(e)
			Dim p = PointToClient(MousePosition)
			Dim hit = HitCell(p)
			If hit.Y >= _rows.Fixed AndAlso hit.X >= _cols.Fixed AndAlso hit.Y = _row AndAlso hit.X = _col AndAlso editBox Is Nothing AndAlso GetCellCheck(_row, _col) = CheckEnum.None Then
				StartEditing(_row, _col)
			End If
		End Sub

		Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
			MyBase.OnMouseWheel(e)
			Dim L = GetLayout()
			Dim k = L.ScrollRows.IndexOf(scrollRow)
			If k < 0 Then Return
			k = Math.Max(0, Math.Min(L.ScrollRows.Count - 1, k - Math.Sign(e.Delta) * 3))
			scrollRow = L.ScrollRows(k)
			If editBox IsNot Nothing Then FinishEditing(False)
			layoutCache = Nothing
			Invalidate()
		End Sub

		Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
			Select Case keyData And Keys.KeyCode
				Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.F2
					Return True
			End Select
			Return MyBase.IsInputKey(keyData)
		End Function

		Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
			MyBase.OnKeyDown(e)
			If e.Handled Then Return
			Dim extend = e.Shift AndAlso _selectionMode <> SelectionModeEnum.Cell AndAlso _selectionMode <> SelectionModeEnum.Row
			Dim page = Math.Max(1, GetLayout().Rows.Count - _rows.Fixed - 1)
			Select Case e.KeyCode
				Case Keys.Up : MoveCursorBy(-1, 0, extend)
				Case Keys.Down : MoveCursorBy(1, 0, extend)
				Case Keys.Left : MoveCursorBy(0, -1, extend)
				Case Keys.Right : MoveCursorBy(0, 1, extend)
				Case Keys.PageUp : MoveCursorBy(-page, 0, extend)
				Case Keys.PageDown : MoveCursorBy(page, 0, extend)
				Case Keys.Home : MoveCursorBy(If(e.Control, -_rows.Count, 0), -_cols.Count, extend)
				Case Keys.End : MoveCursorBy(If(e.Control, _rows.Count, 0), _cols.Count, extend)
				Case Keys.Enter : MoveAfterEnter()
				Case Keys.F2 : StartEditing()
				Case Keys.Space
					If _row >= 0 AndAlso _col >= 0 AndAlso GetCellCheck(_row, _col) <> CheckEnum.None Then ToggleCheck(_row, _col) : e.Handled = True
				Case Keys.C
					' Only copying is done in this stub; the library's AutoClipboard also handles
					' paste, cut and delete keys, which do nothing here.
					If e.Control AndAlso AutoClipboard Then CopySelection()
				Case Else
					Return
			End Select
			e.Handled = True
		End Sub

		Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
			MyBase.OnKeyPress(e)
			If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = " "c Then Return
			If _row >= 0 AndAlso _col >= 0 AndAlso CanEdit(_row, _col) AndAlso GetCellCheck(_row, _col) = CheckEnum.None Then
				BeginEdit(_row, _col, e.KeyChar)
				e.Handled = True
			End If
		End Sub

		Private Sub MoveAfterEnter()
			Select Case KeyActionEnter
				Case KeyActionEnum.MoveDown : MoveCursorBy(1, 0, False)
				Case KeyActionEnum.MoveAcross
					Dim nextCol = NextVisibleCol(_col, 1)
					If nextCol = _col Then
						Dim nextRow = NextVisibleRow(_row, 1)
						If nextRow <> _row Then SetCursor(nextRow, NextVisibleCol(_cols.Fixed - 1, 1), nextRow, NextVisibleCol(_cols.Fixed - 1, 1))
					Else
						SetCursor(_row, nextCol, _row, nextCol)
					End If
			End Select
		End Sub

		Private Function NextVisibleRow(ByVal from As Integer, ByVal delta As Integer) As Integer
			Dim hidden = GetLayout().Hidden
			Dim r = from, res = from
			Dim n = Math.Abs(delta)
			Do While n > 0
				r += Math.Sign(delta)
				If r < _rows.Fixed OrElse r >= _rows.Count Then Exit Do
				If Not hidden(r) Then res = r : n -= 1
			Loop
			Return res
		End Function

		Private Function NextVisibleCol(ByVal from As Integer, ByVal delta As Integer) As Integer
			Dim c = from, res = from
			Dim n = Math.Abs(delta)
			Do While n > 0
				c += Math.Sign(delta)
				If c < _cols.Fixed OrElse c >= _cols.Count Then Exit Do
				If _cols(c).Visible Then res = c : n -= 1
			Loop
			Return res
		End Function

		Private Sub MoveCursorBy(ByVal dr As Integer, ByVal dc As Integer, ByVal extend As Boolean)
			If _rows.Count <= _rows.Fixed OrElse _cols.Count <= _cols.Fixed Then Return
			Dim baseRow = If(extend, _rowSel, _row), baseCol = If(extend, _colSel, _col)
			If baseRow < 0 Then baseRow = _rows.Fixed - 1 : dr = Math.Max(dr, 1)
			If baseCol < 0 Then baseCol = NextVisibleCol(_cols.Fixed - 1, 1)
			Dim r = If(dr = 0, baseRow, NextVisibleRow(baseRow, dr))
			Dim c = If(dc = 0, baseCol, NextVisibleCol(baseCol, dc))
			If r < _rows.Fixed Then Return
			If extend Then
				SetCursor(_row, _col, r, c)
			Else
				SetCursor(r, c, r, c)
			End If
		End Sub

		Private Sub CopySelection()
			Dim s = Selection
			Dim sb As New Text.StringBuilder
			For r = s.TopRow To s.BottomRow
				Dim cells As New List(Of String)
				For c = s.LeftCol To s.RightCol
					If _cols(c).Visible Then cells.Add(GetDataDisplay(r, c))
				Next
				sb.AppendLine(String.Join(vbTab, cells))
			Next
			Clipboard.SetText(sb.ToString())
		End Sub

#End Region

#Region "Export"

		''' <summary>Writes the shown rows and columns as an Excel XML spreadsheet.</summary>
		Public Sub SaveExcel(ByVal fileName As String, ByVal sheetName As String, ByVal flags As FileFlags)
			Dim hidden = GetLayout().Hidden
			Dim settings As New Xml.XmlWriterSettings With {.Indent = True}
			' This stub always writes the XML spreadsheet format, whatever the file name's
			' extension, whereas the library writes a binary or Open XML workbook.
			Using w = Xml.XmlWriter.Create(fileName, settings)
				Const ss = "urn:schemas-microsoft-com:office:spreadsheet"
				w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
				w.WriteStartElement("Workbook", ss)
				w.WriteAttributeString("xmlns", "ss", Nothing, ss)
				w.WriteStartElement("Worksheet", ss)
				w.WriteAttributeString("Name", ss, If(String.IsNullOrEmpty(sheetName), "Sheet1", sheetName))
				w.WriteStartElement("Table", ss)
				For r = 0 To _rows.Count - 1
					If hidden(r) Then Continue For
					w.WriteStartElement("Row", ss)
					For c = 0 To _cols.Count - 1
						If Not _cols(c).Visible Then Continue For
						Dim v = Item(r, c)
						Dim numeric = v IsNot Nothing AndAlso IsNumber(v) AndAlso ((flags And FileFlags.AsDisplayed) = 0 OrElse String.IsNullOrEmpty(_cols(c).Format))
						w.WriteStartElement("Cell", ss)
						w.WriteStartElement("Data", ss)
						w.WriteAttributeString("Type", ss, If(numeric, "Number", "String"))
						w.WriteString(If(numeric, System.Convert.ToString(v, CultureInfo.InvariantCulture), If((flags And FileFlags.AsDisplayed) <> 0, GetDataDisplay(r, c), System.Convert.ToString(v, CultureInfo.CurrentCulture))))
						w.WriteEndElement()
						w.WriteEndElement()
					Next
					w.WriteEndElement()
				Next
				w.WriteEndElement()
				w.WriteEndElement()
				w.WriteEndElement()
			End Using
		End Sub

#End Region

	End Class


	Public Class GridPageSettings
		Public Property Margins As New Printing.Margins(100, 100, 100, 100)
	End Class

	Public Class GridPrintInfo
		Public Property WrapText As WrapTextEnum = WrapTextEnum.Wrap
		Public Property FillAreaWidth As FillEmptyEnum = FillEmptyEnum.No
		Public Property ShowProgressForm As Boolean = True
		Public Property RepeatFixedRows As Boolean = True
		Public Property PageBreak As PageBreaksEnum = PageBreaksEnum.ByAutoRow
		Public ReadOnly Property PageSettings As New GridPageSettings
	End Class

	Public Class GridPrintParameters
		Public Property PrintGridFlags As PrintGridFlags = PrintGridFlags.None
	End Class

	''' <summary>
	''' A grid that lays another grid's shown rows and columns out as a table of a print
	''' document (C1.C1Preview).
	''' </summary>
	Public Class C1FlexGridPrintable
		Inherits C1FlexGrid

		Private ReadOnly _source As C1FlexGrid
		Private ReadOnly _printInfo As New GridPrintInfo
		Private ReadOnly _printParameters As New GridPrintParameters

		Public Property HideZeroOnPrint As Boolean

		Public Sub New(ByVal grid As C1FlexGrid)
			Dim p = TryCast(grid, C1FlexGridPrintable)
			_source = If(p IsNot Nothing, p._source, grid)
			HighLight = grid.HighLight
			If p IsNot Nothing Then HideZeroOnPrint = p.HideZeroOnPrint
		End Sub

		Public ReadOnly Property PrintInfo As GridPrintInfo
			Get
				Return _printInfo
			End Get
		End Property

		Public ReadOnly Property PrintParameters As GridPrintParameters
			Get
				Return _printParameters
			End Get
		End Property

		''' <summary>A table of the document holding the source grid's shown rows and columns as
		''' displayed, its fixed rows on top of each page (RepeatFixedRows). Wider than the page within
		''' the margins, it is laid out by column ranges, each from a new page (ByColAndRow); broken by
		''' rows only, it is Nothing on a portrait page and narrowed to the page on a landscape one.</summary>
		Public Function PrepareTable(ByVal doc As Global.C1.C1Preview.C1PrintDocument) As Global.C1.C1Preview.RenderTable
			If _printInfo.ShowProgressForm Then Global.System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
			Dim src = _source
			Dim hidden = src.GetLayout().Hidden
			Dim rows = Enumerable.Range(0, src.Rows.Count).Where(Function(r) Not hidden(r)).ToList()
			Dim cols = Enumerable.Range(0, src.Cols.Count).Where(Function(c) src.Cols(c).Visible).ToList()
			Dim fit = (_printParameters.PrintGridFlags And PrintGridFlags.FitToPageWidth) <> 0 OrElse _printInfo.FillAreaWidth = FillEmptyEnum.FillInner
			Dim m = _printInfo.PageSettings.Margins
			Dim room = doc.PageSizeMm.Width - (m.Left + m.Right) * 0.254
			Dim mm As Func(Of Integer, Double) = Function(c) src.Cols(c).WidthDisplayOrSize() * 25.4 / 96.0
			If fit OrElse cols.Sum(mm) <= room Then Return Fill(New Global.C1.C1Preview.RenderTable(doc), rows, cols, fit)
			If _printInfo.PageBreak = PageBreaksEnum.ByAutoRow Then
				If Not doc.PageLayout.PageSettings.Landscape Then Return Nothing
				Return Fill(New Global.C1.C1Preview.RenderTable(doc), rows, cols, True)
			End If
			Dim paged = CType(Fill(New ColumnPagesTable, rows, cols, False), ColumnPagesTable)
			Dim part As New List(Of Integer)
			For Each c In cols
				If part.Count > 0 AndAlso part.Sum(mm) + mm(c) > room Then
					paged.Parts.Add(Fill(New Global.C1.C1Preview.RenderTable(doc), rows, part, False))
					part = New List(Of Integer)
				End If
				part.Add(c)
			Next
			paged.Parts.Add(Fill(New Global.C1.C1Preview.RenderTable(doc), rows, part, False))
			Return paged
		End Function

		Private Function Fill(ByVal table As Global.C1.C1Preview.RenderTable, ByVal rows As List(Of Integer), ByVal cols As List(Of Integer), ByVal fit As Boolean) As Global.C1.C1Preview.RenderTable
			Dim src = _source
			table.Style.GridLines.All = Global.C1.C1Preview.LineDef.Default
			If _printInfo.RepeatFixedRows Then table.HeaderRows = rows.Where(Function(r) r < src.Rows.Fixed).Count()
			For i = 0 To rows.Count - 1
				For j = 0 To cols.Count - 1
					Dim r = rows(i), c = cols(j)
					Dim text = src.GetDataDisplay(r, c)
					Dim v = src(r, c)
					Dim numeric = IsNumber(v)
					If HideZeroOnPrint AndAlso r >= src.Rows.Fixed AndAlso numeric AndAlso System.Convert.ToDecimal(v) = 0 Then text = ""
					If r >= src.Rows.Fixed AndAlso src.Cols(c).DataType Is GetType(Boolean) Then text = If(v IsNot Nothing AndAlso CBool(v), "X", "")
					Dim cell = table.Cells(i, j)
					cell.Text = text
					If _printInfo.WrapText = WrapTextEnum.Wrap AndAlso src.Rows(r).Height <= src.Rows.DefaultSize Then cell.Style.WordWrap = False
					Dim st = src.EffectiveStyle(r, c, HighLight = HighLightEnum.Always)
					cell.Style.Font = st.Font
					If st.BackColor.ToArgb() <> src.Styles.Normal.BackColor.ToArgb() Then cell.Style.BackColor = st.BackColor
					If st.ForeColor.ToArgb() <> src.Styles.Normal.ForeColor.ToArgb() Then cell.Style.TextColor = st.ForeColor
					Dim a = st.TextAlign.ToString()
					If a.StartsWith("Center") Then
						cell.Style.TextAlignHorz = Global.C1.C1Preview.AlignHorzEnum.Center
					ElseIf a.StartsWith("Right") OrElse (a.StartsWith("General") AndAlso numeric AndAlso r >= src.Rows.Fixed) Then
						cell.Style.TextAlignHorz = Global.C1.C1Preview.AlignHorzEnum.Right
					Else
						cell.Style.TextAlignHorz = Global.C1.C1Preview.AlignHorzEnum.Left
					End If
				Next
			Next
			Dim total = Math.Max(1, cols.Sum(Function(c) src.Cols(c).WidthDisplayOrSize()))
			For j = 0 To cols.Count - 1
				Dim w = src.Cols(cols(j)).WidthDisplayOrSize()
				If fit Then
					table.Cols(j).Width = (w * 100.0 / total).ToString("0.##", CultureInfo.InvariantCulture) & "%parent"
				Else
					table.Cols(j).Width = (w * 25.4 / 96.0).ToString("0.##", CultureInfo.InvariantCulture) & "mm"
				End If
			Next
			Return table
		End Function
	End Class

	''' <summary>A grid printout wider than the page: the whole grid (for the exports), laid out
	''' as its column ranges (Parts) one after the other, each from a new page.</summary>
	Friend Class ColumnPagesTable
		Inherits Global.C1.C1Preview.RenderTable

		Friend ReadOnly Parts As New List(Of Global.C1.C1Preview.RenderTable)

		Friend Overrides Function LayoutContent(ByVal ctx As Global.C1.C1Preview.LayoutContext, ByVal chain As Global.C1.C1Preview.StyleChain, ByVal width As Double, ByVal height As Double) As List(Of Global.C1.C1Preview.Band)
			Dim bands As New List(Of Global.C1.C1Preview.Band)
			For Each p In Parts
				Dim pb = p.LayoutContent(ctx, chain, width, height)
				If bands.Count > 0 AndAlso pb.Count > 0 Then pb(0).BreakBefore = True
				bands.AddRange(pb)
			Next
			Return bands
		End Function

		Friend Overrides Function NaturalWidth(ByVal ctx As Global.C1.C1Preview.LayoutContext, ByVal chain As Global.C1.C1Preview.StyleChain, ByVal avail As Double) As Double
			Return Parts.Max(Function(p) p.NaturalWidth(ctx, chain, avail))
		End Function
	End Class

End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls

	Public Enum BorderStyleEnum
		None
		Fixed3D
		Light3D
	End Enum

End Namespace
