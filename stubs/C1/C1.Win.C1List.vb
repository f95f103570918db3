' Stand-in for ComponentOne List for WinForms (namespace C1.Win.C1List), which no registry
' serves. Written from the parts' calls only.
' - C1Combo is a ComboBox: items come from DataSource (DisplayMember, ValueMember,
'   SelectedValue) or from AddItem; LimitToList raises Mismatch on text that matches no item.
' - C1List is a multi-column list (a ListView in a panel under its Caption): rows come from
'   AddItem ("a;b" split on AddItemSeparator) or from DataSource; SetAddItemData, GetItemText,
'   Find, SelectedIndex/Text/Value, RowChange and FetchRowStyle (applied to each shown row).
' Columns: C1DataColumn (Caption, DataField, CellValue) with Splits(0).DisplayColumns (Width,
' Visible). PropBag, kept as given, may list columns as XML elements <Column Caption="..."
' DataField="..." Width="..."/>; in AddItem mode a column is also added when a row or a
' display column needs it. The look properties (styles, heights, images) are kept, not drawn.

Namespace C1.Win.C1List

	Public Enum DataModeEnum
		Normal
		AddItem
	End Enum

	Public Enum ComboStyleEnum
		DropdownCombo
		SimpleCombo
		DropdownList
	End Enum

	' Look settings: only the members the designers name are given.
	Public Enum LineStyleEnum
		None
	End Enum

	Public Enum MatchCompareEnum
		Equal
	End Enum

	Public Enum FlatModeEnum
		System
	End Enum

	Public Enum VisualStyle
		Office2007Blue
		Office2007Black
	End Enum

	Public Class Style
		Public Property ForeColor As Color = Color.Empty
		Public Property BackColor As Color = Color.Empty
		Public Property Font As Font
	End Class

	Public Class GridLines
		Public Property Color As Color = Color.Empty
		Public Property Style As LineStyleEnum
	End Class

	Public Class FetchRowStyleEventArgs
		Inherits EventArgs
		Public ReadOnly Property Row As Integer
		Public ReadOnly Property CellStyle As Style
		Public Sub New(ByVal row As Integer, ByVal style As Style)
			Me.Row = row
			CellStyle = style
		End Sub
	End Class

	Public Delegate Sub FetchRowStyleEventHandler(ByVal sender As Object, ByVal e As FetchRowStyleEventArgs)

	Public Class MismatchEventArgs
		Inherits EventArgs
		Public ReadOnly Property NewEntry As String
		Public Sub New(ByVal text As String)
			NewEntry = text
		End Sub
	End Class

	Public Delegate Sub MismatchEventHandler(ByVal sender As Object, ByVal e As MismatchEventArgs)

	''' <summary>Where the rows of a list come from: AddItem rows or a bound list.</summary>
	Friend Interface IRowSource
		ReadOnly Property RowCount As Integer
		Function CellValue(ByVal row As Integer, ByVal col As C1DataColumn) As Object
	End Interface

	Public Class C1DataColumn
		Friend Owner As IRowSource
		Friend Index As Integer
		Public Property Caption As String = ""
		Public Property DataField As String = ""

		Public Function CellValue(ByVal row As Integer) As Object
			Return Owner.CellValue(row, Me)
		End Function

		Public Function CellText(ByVal row As Integer) As String
			Dim v As Object = CellValue(row)
			Return If(v Is Nothing OrElse v Is DBNull.Value, "", v.ToString)
		End Function
	End Class

	Public Class C1DataColumnCollection
		Inherits System.Collections.ObjectModel.Collection(Of C1DataColumn)
		Private ReadOnly owner As IRowSource
		Friend ReadOnly DisplayColumns As New List(Of C1DisplayColumn)
		Friend Changed As Action

		Friend Sub New(ByVal owner As IRowSource)
			Me.owner = owner
		End Sub

		Default Public Overloads ReadOnly Property Item(ByVal name As String) As C1DataColumn
			Get
				For Each c As C1DataColumn In Me
					If String.Equals(c.DataField, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(c.Caption, name, StringComparison.OrdinalIgnoreCase) Then Return c
				Next
				Throw New ArgumentException("Colonne inconnue : " & name)
			End Get
		End Property

		Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As C1DataColumn)
			item.Owner = owner
			MyBase.InsertItem(index, item)
			DisplayColumns.Insert(index, New C1DisplayColumn(item))
			For i As Integer = 0 To Count - 1
				Me.Item(i).Index = i
			Next
			If Changed IsNot Nothing Then Changed()
		End Sub

		Protected Overrides Sub ClearItems()
			MyBase.ClearItems()
			DisplayColumns.Clear()
			If Changed IsNot Nothing Then Changed()
		End Sub

		''' <summary>Adds empty columns up to count.</summary>
		Friend Sub EnsureCount(ByVal n As Integer)
			While Count < n
				Add(New C1DataColumn)
			End While
		End Sub

		''' <summary>Columns from PropBag's Column elements.</summary>
		Friend Sub LoadPropBag(ByVal bag As String)
			If String.IsNullOrEmpty(bag) Then Return
			Dim doc As New Xml.XmlDocument
			Try
				doc.LoadXml(bag)
			Catch ex As Xml.XmlException
				Return
			End Try
			Clear()
			For Each n As Xml.XmlElement In doc.SelectNodes("//Column")
				Dim c As New C1DataColumn With {.Caption = n.GetAttribute("Caption"), .DataField = n.GetAttribute("DataField")}
				Add(c)
				Dim w As Integer
				If Integer.TryParse(n.GetAttribute("Width"), w) Then DisplayColumns(Count - 1).Width = w
			Next
		End Sub
	End Class

	Public Class C1DisplayColumn
		Friend Changed As Action
		Private _width As Integer = 100
		Private _visible As Boolean = True
		Public ReadOnly Property DataColumn As C1DataColumn

		Friend Sub New(ByVal col As C1DataColumn)
			DataColumn = col
		End Sub

		Public Property Width As Integer
			Get
				Return _width
			End Get
			Set(ByVal v As Integer)
				_width = v
				If Changed IsNot Nothing Then Changed()
			End Set
		End Property

		Public Property Visible As Boolean
			Get
				Return _visible
			End Get
			Set(ByVal v As Boolean)
				_visible = v
				If Changed IsNot Nothing Then Changed()
			End Set
		End Property
	End Class

	Public Class C1DisplayColumnCollection
		Private ReadOnly cols As C1DataColumnCollection
		Private ReadOnly autoAdd As Func(Of Boolean)

		Friend Sub New(ByVal cols As C1DataColumnCollection, ByVal autoAdd As Func(Of Boolean))
			Me.cols = cols
			Me.autoAdd = autoAdd
		End Sub

		Default Public ReadOnly Property Item(ByVal index As Integer) As C1DisplayColumn
			Get
				If index >= cols.Count AndAlso autoAdd() Then cols.EnsureCount(index + 1)
				Return cols.DisplayColumns(index)
			End Get
		End Property

		Public ReadOnly Property Count As Integer
			Get
				Return cols.Count
			End Get
		End Property
	End Class

	Public Class Split
		Public ReadOnly Property DisplayColumns As C1DisplayColumnCollection
		Friend Sub New(ByVal dc As C1DisplayColumnCollection)
			DisplayColumns = dc
		End Sub
	End Class

	Public Class SplitCollection
		Private ReadOnly only As Split
		Friend Sub New(ByVal s As Split)
			only = s
		End Sub

		''' <summary>The list has one split.</summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As Split
			Get
				' Any index but 0 throws in this stub, unlike C1List, which can hold more than one
				' split.
				If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
				Return only
			End Get
		End Property

		Public ReadOnly Property Count As Integer
			Get
				Return 1
			End Get
		End Property
	End Class

	''' <summary>Rows of a list: AddItem rows, or the items of a bound list.</summary>
	Friend Class RowStore
		Implements IRowSource
		Public ReadOnly Rows As New List(Of Object())
		Public Bound As IList
		Public Props As PropertyDescriptorCollection

		Public ReadOnly Property RowCount As Integer Implements IRowSource.RowCount
			Get
				Return If(Bound IsNot Nothing, Bound.Count, Rows.Count)
			End Get
		End Property

		Public Function CellValue(ByVal row As Integer, ByVal col As C1DataColumn) As Object Implements IRowSource.CellValue
			If row < 0 OrElse row >= RowCount Then Return Nothing
			If Bound IsNot Nothing Then
				Dim p As PropertyDescriptor = If(Props Is Nothing, Nothing, Props.Find(col.DataField, True))
				Return If(p Is Nothing, Nothing, p.GetValue(Bound(row)))
			End If
			Dim r As Object() = Rows(row)
			Return If(col.Index < r.Length, r(col.Index), Nothing)
		End Function

		''' <summary>Binds to a list, a DataTable or DataSet (first table), or any IListSource.</summary>
		Public Sub Bind(ByVal source As Object, ByVal cols As C1DataColumnCollection)
			Bound = Nothing
			Props = Nothing
			If source Is Nothing Then Return
			Dim lst As Object = ListBindingHelper.GetList(source)
			Bound = TryCast(lst, IList)
			Props = ListBindingHelper.GetListItemProperties(lst)
			cols.Clear()
			For Each p As PropertyDescriptor In Props
				cols.Add(New C1DataColumn With {.Caption = p.DisplayName, .DataField = p.Name})
			Next
		End Sub
	End Class

	''' <summary>Drop-down combo over a ComboBox.</summary>
	Public Class C1Combo
		Inherits ComboBox
		Implements ISupportInitialize

		Private ReadOnly store As New RowStore
		Private _limitToList As Boolean
		Private _comboStyle As ComboStyleEnum = ComboStyleEnum.DropdownCombo
		Private _autoCompletion As Boolean
		Private _propBag As String = ""

		Public Event Mismatch As MismatchEventHandler
		''' <summary>Raised when the user picks another item.</summary>
		Public Event ItemChanged As EventHandler

		Public ReadOnly Property Columns As C1DataColumnCollection
		Public ReadOnly Property Splits As SplitCollection
		Public ReadOnly Property Images As New List(Of Image)
		Public ReadOnly Property RowDivider As New GridLines

		Public Property AddItemSeparator As Char = ";"c
		Public Property AllowColMove As Boolean
		Public Property AutoDropDown As Boolean
		Public Property BorderStyle As BorderStyle
		Public Property Caption As String = ""
		Public Property CaptionHeight As Integer
		Public Property CaptionVisible As Boolean
		Public Property CharacterCasing As CharacterCasing
		Public Property ColumnCaptionHeight As Integer
		Public Property ColumnFooterHeight As Integer
		Public Property ColumnHeaders As Boolean
		Public Property ContentHeight As Integer
		Public Property DeadAreaBackColor As Color
		Public Property EditorBackColor As Color
		Public Property EditorFont As Font
		Public Property EditorForeColor As Color
		Public Property EditorHeight As Integer
		Public Property ExtendRightColumn As Boolean
		Public Property MatchEntryTimeout As Long
		Public Property MouseCursor As Cursor
		Public Property RowSubDividerColor As Color
		Public Property RowTracking As Boolean
		Public Property SuperBack As Boolean
		Public Shadows Property FlatStyle As FlatModeEnum
		Public Property VisualStyle As VisualStyle
		Public Property CaptionStyle As Style
		Public Property EvenRowStyle As Style
		Public Property OddRowStyle As Style
		Public Property FooterStyle As Style
		Public Property HeadingStyle As Style
		Public Property HighLightRowStyle As Style
		Public Property SelectedStyle As Style
		Public Property Style As Style

		Public Sub New()
			MyBase.New()
			Columns = New C1DataColumnCollection(store)
			Splits = New SplitCollection(New Split(New C1DisplayColumnCollection(Columns, Function() True)))
		End Sub

		Public Property PropBag As String
			Get
				Return _propBag
			End Get
			Set(ByVal v As String)
				_propBag = v
				If store.Bound Is Nothing Then Columns.LoadPropBag(v)
			End Set
		End Property

		Public Shadows Property DataSource As Object
			Get
				Return MyBase.DataSource
			End Get
			Set(ByVal v As Object)
				store.Bind(v, Columns)
				MyBase.DataSource = v
			End Set
		End Property

		Public Property ComboStyle As ComboStyleEnum
			Get
				Return _comboStyle
			End Get
			Set(ByVal v As ComboStyleEnum)
				_comboStyle = v
				DropDownStyle = If(v = ComboStyleEnum.DropdownList, ComboBoxStyle.DropDownList, If(v = ComboStyleEnum.SimpleCombo, ComboBoxStyle.Simple, ComboBoxStyle.DropDown))
			End Set
		End Property

		Public Property LimitToList As Boolean
			Get
				Return _limitToList
			End Get
			Set(ByVal v As Boolean)
				_limitToList = v
			End Set
		End Property

		Public Property AutoCompletion As Boolean
			Get
				Return _autoCompletion
			End Get
			Set(ByVal v As Boolean)
				_autoCompletion = v
				If DropDownStyle <> ComboBoxStyle.DropDownList Then
					AutoCompleteSource = If(v, AutoCompleteSource.ListItems, AutoCompleteSource.None)
					AutoCompleteMode = If(v, AutoCompleteMode.SuggestAppend, AutoCompleteMode.None)
				End If
			End Set
		End Property

		Public ReadOnly Property ListCount As Integer
			Get
				Return Items.Count
			End Get
		End Property

		''' <summary>Adds a row in AddItem mode; the combo shows its first column.</summary>
		Public Sub AddItem(ByVal text As String)
			Dim cells As String() = text.Split(AddItemSeparator)
			Columns.EnsureCount(cells.Length)
			store.Rows.Add(cells)
			Items.Add(cells(0))
		End Sub

		Public Sub ClearItems()
			store.Rows.Clear()
			Items.Clear()
		End Sub

		''' <summary>Top of a row in the list part, from the top of the first shown row.</summary>
		Public ReadOnly Property RowTop(ByVal row As Integer) As Integer
			Get
				Return row * ItemHeight
			End Get
		End Property

		''' <summary>The row shown at this height of the list part, -1 when none.</summary>
		Public ReadOnly Property RowContaining(ByVal y As Integer) As Integer
			Get
				If y < 0 OrElse ItemHeight <= 0 Then Return -1
				Dim r As Integer = y \ ItemHeight
				Return If(r < Items.Count, r, -1)
			End Get
		End Property

		Protected Overrides Sub OnSelectionChangeCommitted(ByVal e As EventArgs)
			MyBase.OnSelectionChangeCommitted(e)
			RaiseEvent ItemChanged(Me, e)
		End Sub

		Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
			MyBase.OnValidating(e)
			If Not _limitToList OrElse Text.Length = 0 OrElse DropDownStyle = ComboBoxStyle.DropDownList Then Return
			Dim i As Integer = FindStringExact(Text)
			If i >= 0 Then
				If SelectedIndex <> i Then SelectedIndex = i
				Return
			End If
			Dim args As New MismatchEventArgs(Text)
			RaiseEvent Mismatch(Me, args)
			' The text that matches no item is given up for the selected item's.
			Text = If(SelectedIndex >= 0, GetItemText(SelectedItem), "")
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class

	''' <summary>Multi-column list under a caption.</summary>
	Public Class C1List
		Inherits Panel
		Implements ISupportInitialize

		Private ReadOnly store As New RowStore
		Private ReadOnly view As New ListView
		Private ReadOnly captionLabel As New Label
		Private _dataMode As DataModeEnum = DataModeEnum.Normal
		Private _propBag As String = ""
		Private _dataSource As Object
		Private _valueMember As String = ""
		Private _captionHeight As Integer = 17
		Private cm As CurrencyManager
		Private filling As Boolean

		Public Event RowChange As EventHandler
		Public Event FetchRowStyle As FetchRowStyleEventHandler

		Public ReadOnly Property Columns As C1DataColumnCollection
		Public ReadOnly Property Splits As SplitCollection
		Public ReadOnly Property Images As New List(Of Image)
		Public ReadOnly Property RowDivider As New GridLines

		Public Property AddItemSeparator As Char = ";"c
		Public Property AllowColMove As Boolean
		Public Property AllowColSelect As Boolean
		Public Property AllowSort As Boolean
		Public Property AlternatingRows As Boolean
		Public Property ColumnCaptionHeight As Integer
		Public Property ColumnFooterHeight As Integer
		Public Property DeadAreaBackColor As Color
		Public Property ExtendRightColumn As Boolean
		Public Property FetchRowStyles As Boolean
		Public Property ItemHeight As Integer
		Public Property MatchEntryTimeout As Long
		Public Property RowSubDividerColor As Color
		Public Property SpringMode As Boolean
		Public Property VisualStyle As VisualStyle

		Public Sub New()
			MyBase.New()
			Columns = New C1DataColumnCollection(store)
			Columns.Changed = AddressOf Rebuild
			Splits = New SplitCollection(New Split(New C1DisplayColumnCollection(Columns, Function() _dataMode = DataModeEnum.AddItem OrElse _dataSource Is Nothing)))
			captionLabel.Dock = DockStyle.Top
			captionLabel.TextAlign = ContentAlignment.MiddleCenter
			captionLabel.BackColor = SystemColors.ActiveCaption
			captionLabel.ForeColor = SystemColors.ActiveCaptionText
			captionLabel.Height = _captionHeight
			captionLabel.Visible = False
			view.Dock = DockStyle.Fill
			view.View = Global.System.Windows.Forms.View.Details
			view.FullRowSelect = True
			view.HideSelection = False
			view.MultiSelect = False
			view.HeaderStyle = ColumnHeaderStyle.Nonclickable
			Controls.Add(view)
			Controls.Add(captionLabel)
			AddHandler view.SelectedIndexChanged, AddressOf View_SelectedIndexChanged
			AddHandler view.DoubleClick, Sub(s, e) OnDoubleClick(e)
			AddHandler view.Click, Sub(s, e) OnClick(e)
			AddHandler view.KeyDown, Sub(s, e) OnKeyDown(e)
		End Sub

		Public Property Caption As String
			Get
				Return captionLabel.Text
			End Get
			Set(ByVal v As String)
				captionLabel.Text = v
				captionLabel.Visible = Not String.IsNullOrEmpty(v) AndAlso _captionHeight > 0
			End Set
		End Property

		Public Property CaptionHeight As Integer
			Get
				Return _captionHeight
			End Get
			Set(ByVal v As Integer)
				_captionHeight = v
				captionLabel.Height = v
			End Set
		End Property

		Public Property DataMode As DataModeEnum
			Get
				Return _dataMode
			End Get
			Set(ByVal v As DataModeEnum)
				_dataMode = v
			End Set
		End Property

		Public Property PropBag As String
			Get
				Return _propBag
			End Get
			Set(ByVal v As String)
				_propBag = v
				If _dataSource Is Nothing Then Columns.LoadPropBag(v)
			End Set
		End Property

		Public Property DataSource As Object
			Get
				Return _dataSource
			End Get
			Set(ByVal v As Object)
				If cm IsNot Nothing Then RemoveHandler cm.ListChanged, AddressOf Source_ListChanged
				_dataSource = v
				store.Bind(v, Columns)
				cm = If(v Is Nothing OrElse BindingContext Is Nothing, Nothing, CType(BindingContext(v), CurrencyManager))
				If cm IsNot Nothing Then AddHandler cm.ListChanged, AddressOf Source_ListChanged
				Rebuild()
			End Set
		End Property

		Public Property ValueMember As String
			Get
				Return _valueMember
			End Get
			Set(ByVal v As String)
				_valueMember = If(v, "")
			End Set
		End Property

		Private Sub Source_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
			store.Bound = TryCast(ListBindingHelper.GetList(_dataSource), IList)
			Rebuild()
		End Sub

		Public ReadOnly Property ListCount As Integer
			Get
				Return store.RowCount
			End Get
		End Property

		Public Sub AddItem(ByVal text As String)
			Dim cells As Object() = text.Split(AddItemSeparator)
			If cells.Length > Columns.Count Then Columns.EnsureCount(cells.Length)
			store.Rows.Add(cells)
			view.Items.Add(MakeItem(store.Rows.Count - 1))
		End Sub

		Public Sub ClearItems()
			store.Rows.Clear()
			view.Items.Clear()
		End Sub

		Public Sub SetAddItemData(ByVal row As Integer, ByVal col As Integer, ByVal value As Object)
			Dim r As Object() = store.Rows(row)
			If col >= r.Length Then
				ReDim Preserve r(col)
				store.Rows(row) = r
			End If
			r(col) = If(value Is Nothing, "", value.ToString)
			UpdateItem(row)
		End Sub

		Public Function GetItemText(ByVal row As Integer, ByVal col As Integer) As String
			Return Columns(col).CellText(row)
		End Function

		''' <summary>First row from start whose cell in col equals text; -1 when none.</summary>
		Public Function Find(ByVal text As String, ByVal compare As MatchCompareEnum, ByVal ignoreCase As Boolean, ByVal start As Integer, ByVal col As Integer) As Integer
			' The compare argument is ignored in this stub and only equal text matches, unlike
			' C1List, whose Find also takes other MatchCompareEnum modes.
			Dim cmp As StringComparison = If(ignoreCase, StringComparison.CurrentCultureIgnoreCase, StringComparison.CurrentCulture)
			For r As Integer = Math.Max(start, 0) To store.RowCount - 1
				If String.Equals(Columns(col).CellText(r), text, cmp) Then Return r
			Next
			Return -1
		End Function

		Public Property SelectedIndex As Integer
			Get
				Return If(view.SelectedIndices.Count = 0, -1, view.SelectedIndices(0))
			End Get
			Set(ByVal v As Integer)
				If v < 0 OrElse v >= view.Items.Count Then
					view.SelectedIndices.Clear()
				Else
					view.Items(v).Selected = True
					view.Items(v).Focused = True
					view.EnsureVisible(v)
				End If
			End Set
		End Property

		''' <summary>Text of the first column in the selected row.</summary>
		Public ReadOnly Property SelectedText As String
			Get
				Return If(SelectedIndex < 0 OrElse Columns.Count = 0, "", Columns(0).CellText(SelectedIndex))
			End Get
		End Property

		''' <summary>ValueMember's cell in the selected row.</summary>
		Public ReadOnly Property SelectedValue As Object
			Get
				If SelectedIndex < 0 Then Return Nothing
				Return Columns(_valueMember).CellValue(SelectedIndex)
			End Get
		End Property

		Public Overrides Sub Refresh()
			For r As Integer = 0 To view.Items.Count - 1
				UpdateItem(r)
			Next
			MyBase.Refresh()
		End Sub

		Private Sub View_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
			If filling OrElse view.SelectedIndices.Count = 0 Then Return
			If cm IsNot Nothing AndAlso SelectedIndex < cm.Count Then cm.Position = SelectedIndex
			RaiseEvent RowChange(Me, EventArgs.Empty)
		End Sub

		Private Function MakeItem(ByVal row As Integer) As ListViewItem
			Dim it As New ListViewItem
			it.UseItemStyleForSubItems = True
			For c As Integer = 1 To Columns.Count - 1
				it.SubItems.Add("")
			Next
			FillItem(it, row)
			Return it
		End Function

		Private Sub UpdateItem(ByVal row As Integer)
			If row < view.Items.Count Then FillItem(view.Items(row), row)
		End Sub

		Private Sub FillItem(ByVal it As ListViewItem, ByVal row As Integer)
			While it.SubItems.Count < Math.Max(Columns.Count, 1)
				it.SubItems.Add("")
			End While
			For c As Integer = 0 To Columns.Count - 1
				it.SubItems(c).Text = Columns(c).CellText(row)
			Next
			Dim st As New Style With {.ForeColor = ForeColor, .BackColor = If(AlternatingRows AndAlso row Mod 2 = 1, SystemColors.ControlLight, view.BackColor), .Font = Font}
			If FetchRowStyles Then RaiseEvent FetchRowStyle(Me, New FetchRowStyleEventArgs(row, st))
			it.ForeColor = st.ForeColor
			it.BackColor = st.BackColor
			it.Font = If(st.Font, Font)
		End Sub

		''' <summary>A list given its DataSource before it joins a form binds once the form's BindingContext reaches it.</summary>
		Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
			MyBase.OnBindingContextChanged(e)
			If _dataSource IsNot Nothing AndAlso cm Is Nothing AndAlso BindingContext IsNot Nothing Then DataSource = _dataSource
		End Sub

		''' <summary>Columns and rows shown again, after a change of columns or data.</summary>
		Private Sub Rebuild()
			filling = True
			Dim sel As Integer = SelectedIndex
			view.BeginUpdate()
			view.Columns.Clear()
			For c As Integer = 0 To Columns.Count - 1
				Dim dc As C1DisplayColumn = Columns.DisplayColumns(c)
				dc.Changed = AddressOf ApplyWidths
				view.Columns.Add(Columns(c).Caption, dc.Width)
			Next
			view.Items.Clear()
			For r As Integer = 0 To store.RowCount - 1
				view.Items.Add(MakeItem(r))
			Next
			ApplyWidths()
			view.EndUpdate()
			filling = False
			If sel >= 0 AndAlso sel < view.Items.Count Then SelectedIndex = sel
		End Sub

		Private Sub ApplyWidths()
			For c As Integer = 0 To Math.Min(Columns.Count, view.Columns.Count) - 1
				Dim dc As C1DisplayColumn = Columns.DisplayColumns(c)
				view.Columns(c).Width = If(dc.Visible, dc.Width, 0)
			Next
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class
End Namespace
