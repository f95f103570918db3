' Stand-in for ComponentOne's C1.Win.C1Ribbon (ribbon, ribbon form and status bar), written
' from the callers in this code base: only the members they use. C1RibbonForm is a Form; the
' ribbon is drawn with plain Windows Forms parts (a TabControl of tabs, a GroupBox per group, a
' ToolStrip per group) and the status bar is a StatusStrip. Each ribbon item shows in every
' container that holds it and raises Click (and PressedChanged) with the item as sender.
Namespace C1.Win.C1Ribbon

	Public Enum VisualStyle
		Custom = 0
		Office2007Blue = 2
		Office2007Silver = 3
		Office2007Black = 4
		Office2010Blue = 5
	End Enum

	''' <summary>Colours standing for each visual style.</summary>
	Friend Module StyleColors
		Public Function BarColor(ByVal style As VisualStyle) As Color
			Select Case style
				Case VisualStyle.Office2007Blue, VisualStyle.Office2010Blue
					Return Color.FromArgb(191, 219, 255)
				Case VisualStyle.Office2007Silver
					Return Color.FromArgb(221, 225, 230)
				Case VisualStyle.Office2007Black
					Return Color.FromArgb(150, 150, 150)
				Case Else
					Return SystemColors.Control
			End Select
		End Function
	End Module

	''' <summary>A form that holds a ribbon and a status bar, and gives them its visual style.</summary>
	Public Class C1RibbonForm
		Inherits Form

		Private _visualStyle As VisualStyle = VisualStyle.Custom
		Private _visualStyleHolder As VisualStyle = VisualStyle.Custom
		Private _backgroundColor As Color = Color.Empty

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>The style the form gives its ribbons and status bars.</summary>
		Public Property VisualStyle() As VisualStyle
			Get
				Return _visualStyle
			End Get
			Set(ByVal value As VisualStyle)
				_visualStyle = value
				For Each ctl As Control In Me.Controls
					If TypeOf ctl Is C1Ribbon Then
						CType(ctl, C1Ribbon).VisualStyle = value
					ElseIf TypeOf ctl Is C1StatusBar Then
						CType(ctl, C1StatusBar).VisualStyle = value
					End If
				Next
			End Set
		End Property

		''' <summary>The style set at design time; it becomes the form's style.</summary>
		Public Property VisualStyleHolder() As VisualStyle
			Get
				Return _visualStyleHolder
			End Get
			Set(ByVal value As VisualStyle)
				_visualStyleHolder = value
				Me.VisualStyle = value
			End Set
		End Property

		''' <summary>Colour of the form's background under the custom style.</summary>
		Public Property BackgroundColor() As Color
			Get
				Return _backgroundColor
			End Get
			Set(ByVal value As Color)
				_backgroundColor = value
				If Not value.IsEmpty Then Me.BackColor = value
			End Set
		End Property

		Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
			MyBase.OnControlAdded(e)
			If TypeOf e.Control Is C1Ribbon Then
				CType(e.Control, C1Ribbon).VisualStyle = _visualStyle
			ElseIf TypeOf e.Control Is C1StatusBar Then
				CType(e.Control, C1StatusBar).VisualStyle = _visualStyle
			End If
		End Sub
	End Class

#Region "Items"

	''' <summary>Something that holds ribbon items and shows them.</summary>
	Friend Interface IItemOwner
		Sub ItemsChanged()
	End Interface

	''' <summary>A named part of a ribbon; its ID, the key in its collection, is its Name unless set.</summary>
	<DesignTimeVisible(False), ToolboxItem(False)>
	Public Class RibbonElement
		Inherits Component

		Private _id As String

		Public Property Name() As String = ""

		Public Property ID() As String
			Get
				If _id Is Nothing Then Return Name
				Return _id
			End Get
			Set(ByVal value As String)
				_id = value
			End Set
		End Property
	End Class

	''' <summary>A list of ribbon elements, looked up by their ID.</summary>
	Public Class RibbonElementCollection(Of T As RibbonElement)
		Inherits System.Collections.ObjectModel.Collection(Of T)

		Default Public Overloads ReadOnly Property Item(ByVal id As String) As T
			Get
				For Each e As T In Me
					If String.Equals(e.ID, id, StringComparison.OrdinalIgnoreCase) Then Return e
				Next
				Return Nothing
			End Get
		End Property

		Public Overloads Function Contains(ByVal id As String) As Boolean
			Return Me.Item(id) IsNot Nothing
		End Function
	End Class

	''' <summary>Base of every ribbon item: its state, and the tool strip items that show it.</summary>
	Public Class RibbonItem
		Inherits RibbonElement

		Private _text As String = ""
		Private _toolTip As String = ""
		Private _visible As Boolean = True
		Private _enabled As Boolean = True
		Private _smallImage As Image
		Private _largeImage As Image
		Friend ReadOnly Views As New List(Of ToolStripItem)
		Friend ReadOnly Parents As New List(Of RibbonItemCollection)

		Public Event Click As EventHandler

		Public Overridable Property Text() As String
			Get
				Return _text
			End Get
			Set(ByVal value As String)
				_text = If(value, "")
				UpdateViews()
			End Set
		End Property

		Public Property ToolTip() As String
			Get
				Return _toolTip
			End Get
			Set(ByVal value As String)
				_toolTip = If(value, "")
				UpdateViews()
			End Set
		End Property

		Public Property Tag() As Object

		Public Property Visible() As Boolean
			Get
				Return _visible
			End Get
			Set(ByVal value As Boolean)
				_visible = value
				UpdateViews()
			End Set
		End Property

		Public Property Enabled() As Boolean
			Get
				Return _enabled
			End Get
			Set(ByVal value As Boolean)
				_enabled = value
				UpdateViews()
			End Set
		End Property

		Public Property SmallImage() As Image
			Get
				Return _smallImage
			End Get
			Set(ByVal value As Image)
				_smallImage = value
				UpdateViews()
			End Set
		End Property

		Public Property LargeImage() As Image
			Get
				Return _largeImage
			End Get
			Set(ByVal value As Image)
				_largeImage = value
				UpdateViews()
			End Set
		End Property

		''' <summary>Raises Click as a user's click does.</summary>
		Public Overridable Sub PerformClick()
			OnClick(EventArgs.Empty)
		End Sub

		Protected Overridable Sub OnClick(ByVal e As EventArgs)
			RaiseEvent Click(Me, e)
		End Sub

		''' <summary>Adds the tool strip items showing this item to a strip or a drop-down.</summary>
		Friend Overridable Sub AddViews(ByVal target As ToolStripItemCollection, ByVal inMenu As Boolean, ByVal large As Boolean)
			Dim v As ToolStripItem = CreateView(inMenu, large)
			v.Tag = Me
			AddHandler v.Click, AddressOf View_Click
			Views.Add(v)
			UpdateView(v)
			target.Add(v)
		End Sub

		Protected Overridable Function CreateView(ByVal inMenu As Boolean, ByVal large As Boolean) As ToolStripItem
			If inMenu Then Return New ToolStripMenuItem()
			Dim b As New ToolStripButton()
			If large Then
				b.TextImageRelation = TextImageRelation.ImageAboveText
				b.ImageScaling = ToolStripItemImageScaling.None
			End If
			Return b
		End Function

		Private Sub View_Click(ByVal sender As Object, ByVal e As EventArgs)
			OnClick(EventArgs.Empty)
		End Sub

		Friend Sub UpdateViews()
			For Each v As ToolStripItem In Views
				UpdateView(v)
			Next
		End Sub

		Protected Overridable Sub UpdateView(ByVal v As ToolStripItem)
			v.Text = _text
			v.ToolTipText = _toolTip
			v.Visible = _visible
			v.Enabled = _enabled
			If v.TextImageRelation = TextImageRelation.ImageAboveText Then
				v.Image = If(_largeImage, _smallImage)
			Else
				v.Image = If(_smallImage, _largeImage)
			End If
			If v.Image IsNot Nothing AndAlso v.Image.Height > 20 AndAlso v.TextImageRelation <> TextImageRelation.ImageAboveText Then
				v.ImageScaling = ToolStripItemImageScaling.SizeToFit
			End If
			If v.TextImageRelation = TextImageRelation.ImageAboveText Then
				' A large button: the image over the text, as wide as its text.
				v.AutoSize = False
				v.Size = New Size(Math.Max(40, TextRenderer.MeasureText(_text, v.Font).Width + 12), 56)
			End If
		End Sub

		''' <summary>Forgets the tool strip items of a strip that is being rebuilt.</summary>
		Friend Shared Sub ReleaseViews(ByVal items As ToolStripItemCollection)
			For Each v As ToolStripItem In items
				Dim it As RibbonItem = TryCast(v.Tag, RibbonItem)
				If it IsNot Nothing Then it.Views.Remove(v)
				Dim dd As ToolStripDropDownItem = TryCast(v, ToolStripDropDownItem)
				If dd IsNot Nothing Then ReleaseViews(dd.DropDownItems)
			Next
			Dim copy As New List(Of ToolStripItem)
			For Each v As ToolStripItem In items
				copy.Add(v)
			Next
			items.Clear()
			For Each v As ToolStripItem In copy
				v.Dispose()
			Next
		End Sub

		''' <summary>Tells every collection holding this item that what it shows changed.</summary>
		Friend Sub NotifyParents()
			For Each p As RibbonItemCollection In Parents.ToArray()
				p.NotifyOwner()
			Next
		End Sub
	End Class

	''' <summary>A list of ribbon items, keyed by their ID.</summary>
	Public Class RibbonItemCollection
		Inherits RibbonElementCollection(Of RibbonItem)

		Private ReadOnly _owner As IItemOwner

		Friend Sub New(ByVal owner As IItemOwner)
			_owner = owner
		End Sub

		Friend Sub NotifyOwner()
			If _owner IsNot Nothing Then _owner.ItemsChanged()
		End Sub

		Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RibbonItem)
			MyBase.InsertItem(index, item)
			item.Parents.Add(Me)
			NotifyOwner()
		End Sub

		Protected Overrides Sub RemoveItem(ByVal index As Integer)
			Me.Items(index).Parents.Remove(Me)
			MyBase.RemoveItem(index)
			NotifyOwner()
		End Sub

		Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As RibbonItem)
			Me.Items(index).Parents.Remove(Me)
			MyBase.SetItem(index, item)
			item.Parents.Add(Me)
			NotifyOwner()
		End Sub

		Protected Overrides Sub ClearItems()
			For Each it As RibbonItem In Me.Items
				it.Parents.Remove(Me)
			Next
			MyBase.ClearItems()
			NotifyOwner()
		End Sub

		''' <summary>Fills a strip or a drop-down with the views of the items.</summary>
		Friend Sub Fill(ByVal target As ToolStripItemCollection, ByVal inMenu As Boolean, ByVal large As Boolean)
			RibbonItem.ReleaseViews(target)
			For Each it As RibbonItem In Me
				it.AddViews(target, inMenu, large)
			Next
		End Sub
	End Class

	Public Class RibbonButton
		Inherits RibbonItem

		Public Sub New()
		End Sub

		Public Sub New(ByVal text As String, ByVal smallImage As Image, ByVal largeImage As Image)
			Me.Text = text
			Me.SmallImage = smallImage
			Me.LargeImage = largeImage
		End Sub
	End Class

	''' <summary>A button that stays pressed; in a toggle group only one is pressed.</summary>
	Public Class RibbonToggleButton
		Inherits RibbonItem

		Private _pressed As Boolean
		Friend Group As RibbonToggleGroup

		Public Event PressedChanged As EventHandler

		Public Property Pressed() As Boolean
			Get
				Return _pressed
			End Get
			Set(ByVal value As Boolean)
				If value = _pressed Then Return
				_pressed = value
				If value AndAlso Group IsNot Nothing Then Group.Release(Me)
				UpdateViews()
				RaiseEvent PressedChanged(Me, EventArgs.Empty)
			End Set
		End Property

		Protected Overrides Sub OnClick(ByVal e As EventArgs)
			If Group Is Nothing Then
				Me.Pressed = Not _pressed
			Else
				Me.Pressed = True
			End If
			MyBase.OnClick(e)
		End Sub

		Protected Overrides Sub UpdateView(ByVal v As ToolStripItem)
			MyBase.UpdateView(v)
			If TypeOf v Is ToolStripButton Then CType(v, ToolStripButton).Checked = _pressed
			If TypeOf v Is ToolStripMenuItem Then CType(v, ToolStripMenuItem).Checked = _pressed
		End Sub
	End Class

	Public Class RibbonLabel
		Inherits RibbonItem

		Protected Overrides Function CreateView(ByVal inMenu As Boolean, ByVal large As Boolean) As ToolStripItem
			Return New ToolStripLabel()
		End Function
	End Class

	Public Class RibbonSeparator
		Inherits RibbonItem

		Protected Overrides Function CreateView(ByVal inMenu As Boolean, ByVal large As Boolean) As ToolStripItem
			Return New ToolStripSeparator()
		End Function
	End Class

	Public Class RibbonProgressBar
		Inherits RibbonItem

		Private _value As Integer
		Private _minimum As Integer
		Private _maximum As Integer = 100

		Public Property Value() As Integer
			Get
				Return _value
			End Get
			Set(ByVal v As Integer)
				_value = Math.Max(_minimum, Math.Min(_maximum, v))
				UpdateViews()
			End Set
		End Property

		Public Property Minimum() As Integer
			Get
				Return _minimum
			End Get
			Set(ByVal v As Integer)
				_minimum = v
				UpdateViews()
			End Set
		End Property

		Public Property Maximum() As Integer
			Get
				Return _maximum
			End Get
			Set(ByVal v As Integer)
				_maximum = v
				UpdateViews()
			End Set
		End Property

		Protected Overrides Function CreateView(ByVal inMenu As Boolean, ByVal large As Boolean) As ToolStripItem
			Return New ToolStripProgressBar()
		End Function

		Protected Overrides Sub UpdateView(ByVal v As ToolStripItem)
			v.Visible = Me.Visible
			v.Enabled = Me.Enabled
			v.ToolTipText = Me.ToolTip
			Dim pb As ToolStripProgressBar = TryCast(v, ToolStripProgressBar)
			If pb IsNot Nothing Then
				pb.Minimum = _minimum
				pb.Maximum = _maximum
				pb.Value = _value
			End If
		End Sub
	End Class

	''' <summary>A button that drops down a menu of items.</summary>
	Public Class RibbonMenu
		Inherits RibbonItem
		Implements IItemOwner

		Private ReadOnly _items As RibbonItemCollection

		Public Sub New()
			_items = New RibbonItemCollection(Me)
		End Sub

		Public ReadOnly Property Items() As RibbonItemCollection
			Get
				Return _items
			End Get
		End Property

		Protected Overrides Function CreateView(ByVal inMenu As Boolean, ByVal large As Boolean) As ToolStripItem
			If inMenu Then Return New ToolStripMenuItem()
			Dim b As New ToolStripDropDownButton()
			If large Then
				b.TextImageRelation = TextImageRelation.ImageAboveText
				b.ImageScaling = ToolStripItemImageScaling.None
			End If
			Return b
		End Function

		Friend Overrides Sub AddViews(ByVal target As ToolStripItemCollection, ByVal inMenu As Boolean, ByVal large As Boolean)
			MyBase.AddViews(target, inMenu, large)
			_items.Fill(CType(Views(Views.Count - 1), ToolStripDropDownItem).DropDownItems, True, False)
		End Sub

		Private Sub ItemsChanged() Implements IItemOwner.ItemsChanged
			For Each v As ToolStripItem In Views
				_items.Fill(CType(v, ToolStripDropDownItem).DropDownItems, True, False)
			Next
		End Sub
	End Class

	Public Class RibbonApplicationMenu
		Inherits RibbonMenu

		''' <summary>
		''' Stored only and never read in this stub, so the drop-down here is sized by its items,
		''' whereas the ComponentOne application menu takes its drop-down width from this value.
		''' </summary>
		Public Property DropDownWidth() As Integer
	End Class

	''' <summary>Toggle buttons of which one only is pressed; shown in line with its holder.</summary>
	Public Class RibbonToggleGroup
		Inherits RibbonItem
		Implements IItemOwner

		Private ReadOnly _items As RibbonItemCollection

		Public Sub New()
			_items = New RibbonItemCollection(Me)
		End Sub

		Public ReadOnly Property Items() As RibbonItemCollection
			Get
				Return _items
			End Get
		End Property

		Friend Sub Release(ByVal pressed As RibbonToggleButton)
			For Each it As RibbonItem In _items
				If it IsNot pressed AndAlso TypeOf it Is RibbonToggleButton Then CType(it, RibbonToggleButton).Pressed = False
			Next
		End Sub

		Friend Overrides Sub AddViews(ByVal target As ToolStripItemCollection, ByVal inMenu As Boolean, ByVal large As Boolean)
			For Each it As RibbonItem In _items
				it.AddViews(target, inMenu, large)
			Next
		End Sub

		Private Sub ItemsChanged() Implements IItemOwner.ItemsChanged
			For Each it As RibbonItem In _items
				If TypeOf it Is RibbonToggleButton Then CType(it, RibbonToggleButton).Group = Me
			Next
			NotifyParents()
		End Sub
	End Class

	''' <summary>Items always shown at the top right of the ribbon.</summary>
	Public Class RibbonConfigToolBar
		Inherits Component
		Implements IItemOwner

		Private ReadOnly _items As RibbonItemCollection
		Friend Owner As C1Ribbon

		Public Sub New()
			_items = New RibbonItemCollection(Me)
		End Sub

		Public Property Name() As String

		Public ReadOnly Property Items() As RibbonItemCollection
			Get
				Return _items
			End Get
		End Property

		Private Sub ItemsChanged() Implements IItemOwner.ItemsChanged
			If Owner IsNot Nothing Then Owner.RebuildTopBar()
		End Sub
	End Class

	''' <summary>The quick access toolbar: links to items shown at the top left of the ribbon.</summary>
	Public Class RibbonQat
		Inherits Component
		Implements IItemOwner

		Private ReadOnly _itemLinks As RibbonItemCollection
		Private _visible As Boolean = True
		Friend Owner As C1Ribbon

		Public Sub New()
			_itemLinks = New RibbonItemCollection(Me)
		End Sub

		Public Property Name() As String

		Public ReadOnly Property ItemLinks() As RibbonItemCollection
			Get
				Return _itemLinks
			End Get
		End Property

		Public Property Visible() As Boolean
			Get
				Return _visible
			End Get
			Set(ByVal value As Boolean)
				_visible = value
				If Owner IsNot Nothing Then Owner.RebuildTopBar()
			End Set
		End Property

		Private Sub ItemsChanged() Implements IItemOwner.ItemsChanged
			If Owner IsNot Nothing Then Owner.RebuildTopBar()
		End Sub
	End Class

#End Region

#Region "Tabs and groups"

	''' <summary>A group of items in a tab, shown as a captioned box holding a tool strip.</summary>
	Public Class RibbonGroup
		Inherits RibbonElement
		Implements IItemOwner

		Private ReadOnly _items As RibbonItemCollection
		Private _text As String = ""
		Private _visible As Boolean = True
		Private _enabled As Boolean = True
		Friend ReadOnly Box As New GroupBox()
		Private ReadOnly _strip As New ToolStrip()

		Public Sub New()
			_items = New RibbonItemCollection(Me)
			_strip.GripStyle = ToolStripGripStyle.Hidden
			_strip.Dock = DockStyle.Fill
			_strip.AutoSize = False
			_strip.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
			AddHandler _strip.Layout, AddressOf Strip_Layout
			_strip.RenderMode = ToolStripRenderMode.System
			_strip.ImageScalingSize = New Size(32, 32)
			_strip.CanOverflow = False
			Box.Controls.Add(_strip)
			Box.Size = New Size(40, 80)
			Box.Margin = New Padding(2)
		End Sub

		Public Sub New(ByVal text As String)
			Me.New()
			Me.Text = text
		End Sub

		Public ReadOnly Property Items() As RibbonItemCollection
			Get
				Return _items
			End Get
		End Property

		Public Property Text() As String
			Get
				Return _text
			End Get
			Set(ByVal value As String)
				_text = If(value, "")
				Box.Text = _text
			End Set
		End Property

		Public Property Visible() As Boolean
			Get
				Return _visible
			End Get
			Set(ByVal value As Boolean)
				_visible = value
				Box.Visible = value
			End Set
		End Property

		Public Property Enabled() As Boolean
			Get
				Return _enabled
			End Get
			Set(ByVal value As Boolean)
				_enabled = value
				Box.Enabled = value
			End Set
		End Property

		Private Sub ItemsChanged() Implements IItemOwner.ItemsChanged
			_strip.SuspendLayout()
			_items.Fill(_strip.Items, False, True)
			_strip.ResumeLayout()
		End Sub

		''' <summary>Before the strip places its items, the box (and the strip in it) is made as wide as
		''' they are, or its caption: Mono hides the items a narrower strip can't hold, and doesn't lay out
		''' again a strip resized while it lays out.</summary>
		Private Sub Strip_Layout(ByVal sender As Object, ByVal e As EventArgs)
			Dim w As Integer = 0
			For Each it As ToolStripItem In _strip.Items
				If it.Available Then w += it.GetPreferredSize(Size.Empty).Width + it.Margin.Horizontal
			Next
			Box.Width = Math.Max(w, TextRenderer.MeasureText(_text, Box.Font).Width) + 16
			_strip.Width = Box.DisplayRectangle.Width
		End Sub
	End Class

	Public Class RibbonGroupCollection
		Inherits RibbonElementCollection(Of RibbonGroup)

		Private ReadOnly _owner As RibbonTab

		Friend Sub New(ByVal owner As RibbonTab)
			_owner = owner
		End Sub

		Public Overloads Function Add(ByVal text As String) As RibbonGroup
			Dim g As New RibbonGroup(text)
			Me.Add(g)
			Return g
		End Function

		Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RibbonGroup)
			MyBase.InsertItem(index, item)
			_owner.Layout()
		End Sub

		Protected Overrides Sub RemoveItem(ByVal index As Integer)
			MyBase.RemoveItem(index)
			_owner.Layout()
		End Sub

		Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As RibbonGroup)
			MyBase.SetItem(index, item)
			_owner.Layout()
		End Sub

		Protected Overrides Sub ClearItems()
			MyBase.ClearItems()
			_owner.Layout()
		End Sub
	End Class

	''' <summary>A tab of the ribbon, shown as a tab page holding its groups side by side; where the
	''' window is narrower than its groups, they scroll sideways, so that each item can be reached.</summary>
	Public Class RibbonTab
		Inherits RibbonElement

		Private ReadOnly _groups As RibbonGroupCollection
		Private _enabled As Boolean = True
		Friend ReadOnly Page As New TabPage()
		Private ReadOnly _flow As New FlowLayoutPanel()
		Friend Owner As C1Ribbon

		Public Sub New()
			_groups = New RibbonGroupCollection(Me)
			_flow.Dock = DockStyle.Fill
			_flow.WrapContents = False
			_flow.AutoScroll = True
			Page.Controls.Add(_flow)
		End Sub

		Public Sub New(ByVal text As String)
			Me.New()
			Me.Text = text
		End Sub

		Public ReadOnly Property Groups() As RibbonGroupCollection
			Get
				Return _groups
			End Get
		End Property

		Public Property Text() As String
			Get
				Return Page.Text
			End Get
			Set(ByVal value As String)
				' A tab caption is one line; a line break in the text becomes a space.
				Page.Text = If(value, "").Replace(vbCrLf, " ").Replace(vbLf, " ")
			End Set
		End Property

		Public Property Image() As Image

		Public Property Enabled() As Boolean
			Get
				Return _enabled
			End Get
			Set(ByVal value As Boolean)
				_enabled = value
				_flow.Enabled = value
			End Set
		End Property

		''' <summary>True when the tab is the one shown; setting it shows the tab.</summary>
		Public Property Selected() As Boolean
			Get
				Return Owner IsNot Nothing AndAlso Owner.TabBar.SelectedTab Is Page
			End Get
			Set(ByVal value As Boolean)
				If value AndAlso Owner IsNot Nothing Then Owner.TabBar.SelectedTab = Page
			End Set
		End Property

		Friend Sub Layout()
			_flow.SuspendLayout()
			_flow.Controls.Clear()
			For Each g As RibbonGroup In _groups
				_flow.Controls.Add(g.Box)
			Next
			_flow.ResumeLayout()
		End Sub
	End Class

	Public Class RibbonTabCollection
		Inherits RibbonElementCollection(Of RibbonTab)

		Private ReadOnly _owner As C1Ribbon

		Friend Sub New(ByVal owner As C1Ribbon)
			_owner = owner
		End Sub

		Public Overloads Function Add(ByVal text As String) As RibbonTab
			Dim t As New RibbonTab(text)
			Me.Add(t)
			Return t
		End Function

		Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RibbonTab)
			MyBase.InsertItem(index, item)
			item.Owner = _owner
			_owner.TabBar.TabPages.Insert(index, item.Page)
		End Sub

		Protected Overrides Sub RemoveItem(ByVal index As Integer)
			_owner.TabBar.TabPages.Remove(Me.Items(index).Page)
			Me.Items(index).Owner = Nothing
			MyBase.RemoveItem(index)
		End Sub

		Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As RibbonTab)
			RemoveItem(index)
			InsertItem(index, item)
		End Sub

		Protected Overrides Sub ClearItems()
			For Each t As RibbonTab In Me.Items
				t.Owner = Nothing
			Next
			_owner.TabBar.TabPages.Clear()
			MyBase.ClearItems()
		End Sub
	End Class

#End Region

	''' <summary>The ribbon: a top bar (application menu, quick access items, config items) over
	''' the tabs, each tab showing its groups of items.</summary>
	Public Class C1Ribbon
		Inherits Control
		Implements ISupportInitialize

		Private ReadOnly _tabs As RibbonTabCollection
		Friend ReadOnly TabBar As New TabControl()
		Private ReadOnly _topBar As New ToolStrip()
		Private _appMenu As RibbonApplicationMenu
		Private _qat As RibbonQat
		Private _config As RibbonConfigToolBar
		Private _visualStyle As VisualStyle = VisualStyle.Custom

		Public Event VisualStyleChanged As EventHandler

		Public Sub New()
			_tabs = New RibbonTabCollection(Me)
			TabBar.Dock = DockStyle.Fill
			_topBar.Dock = DockStyle.Top
			_topBar.GripStyle = ToolStripGripStyle.Hidden
			_topBar.RenderMode = ToolStripRenderMode.System
			_topBar.Visible = False
			Me.Controls.Add(TabBar)
			Me.Controls.Add(_topBar)
			Me.Dock = DockStyle.Top
			' Room for the groups and the scroll bar under them.
			Me.Height = 136 + SystemInformation.HorizontalScrollBarHeight
		End Sub

		Public ReadOnly Property Tabs() As RibbonTabCollection
			Get
				Return _tabs
			End Get
		End Property

		''' <summary>The tab shown.</summary>
		Public Property SelectedTab() As RibbonTab
			Get
				For Each t As RibbonTab In _tabs
					If t.Page Is TabBar.SelectedTab Then Return t
				Next
				Return Nothing
			End Get
			Set(ByVal value As RibbonTab)
				If value IsNot Nothing Then TabBar.SelectedTab = value.Page
			End Set
		End Property

		''' <summary>
		''' Stored only and never read in this stub, so this ribbon cannot be minimized, whereas the
		''' ComponentOne ribbon lets the user collapse it to its tab row when this is true.
		''' </summary>
		Public Property AllowMinimize() As Boolean = True

		Public ReadOnly Property ApplicationMenu() As RibbonApplicationMenu
			Get
				Return _appMenu
			End Get
		End Property

		Public Property ApplicationMenuHolder() As RibbonApplicationMenu
			Get
				Return _appMenu
			End Get
			Set(ByVal value As RibbonApplicationMenu)
				_appMenu = value
				RebuildTopBar()
			End Set
		End Property

		Public ReadOnly Property Qat() As RibbonQat
			Get
				Return _qat
			End Get
		End Property

		Public Property QatHolder() As RibbonQat
			Get
				Return _qat
			End Get
			Set(ByVal value As RibbonQat)
				_qat = value
				If value IsNot Nothing Then value.Owner = Me
				RebuildTopBar()
			End Set
		End Property

		Public Property ConfigToolBarHolder() As RibbonConfigToolBar
			Get
				Return _config
			End Get
			Set(ByVal value As RibbonConfigToolBar)
				_config = value
				If value IsNot Nothing Then value.Owner = Me
				RebuildTopBar()
			End Set
		End Property

		Public Property VisualStyle() As VisualStyle
			Get
				Return _visualStyle
			End Get
			Set(ByVal value As VisualStyle)
				Dim changed As Boolean = value <> _visualStyle
				_visualStyle = value
				Me.BackColor = StyleColors.BarColor(value)
				_topBar.BackColor = Me.BackColor
				If changed Then OnVisualStyleChanged(EventArgs.Empty)
			End Set
		End Property

		Protected Overridable Sub OnVisualStyleChanged(ByVal e As EventArgs)
			RaiseEvent VisualStyleChanged(Me, e)
		End Sub

		''' <summary>Shows the application menu, the quick access items and the config items.</summary>
		Friend Sub RebuildTopBar()
			Dim items As New RibbonItemCollection(Nothing)
			RibbonItem.ReleaseViews(_topBar.Items)
			If _appMenu IsNot Nothing Then _appMenu.AddViews(_topBar.Items, False, False)
			If _qat IsNot Nothing AndAlso _qat.Visible Then
				For Each it As RibbonItem In _qat.ItemLinks
					it.AddViews(_topBar.Items, False, False)
				Next
			End If
			If _config IsNot Nothing Then
				Dim first As Integer = _topBar.Items.Count
				For Each it As RibbonItem In _config.Items
					it.AddViews(_topBar.Items, False, False)
				Next
				For i As Integer = first To _topBar.Items.Count - 1
					_topBar.Items(i).Alignment = ToolStripItemAlignment.Right
				Next
			End If
			_topBar.Visible = _topBar.Items.Count > 0
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			RebuildTopBar()
		End Sub
	End Class

	''' <summary>The status bar: items on its left and on its right.</summary>
	Public Class C1StatusBar
		Inherits StatusStrip
		Implements ISupportInitialize
		Implements IItemOwner

		Private ReadOnly _left As RibbonItemCollection
		Private ReadOnly _right As RibbonItemCollection
		Private _visualStyle As VisualStyle = VisualStyle.Custom

		Public Sub New()
			_left = New RibbonItemCollection(Me)
			_right = New RibbonItemCollection(Me)
			Me.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
			Me.RenderMode = ToolStripRenderMode.System
			Me.SizingGrip = False
		End Sub

		Public ReadOnly Property LeftPaneItems() As RibbonItemCollection
			Get
				Return _left
			End Get
		End Property

		Public ReadOnly Property RightPaneItems() As RibbonItemCollection
			Get
				Return _right
			End Get
		End Property

		Public Property VisualStyle() As VisualStyle
			Get
				Return _visualStyle
			End Get
			Set(ByVal value As VisualStyle)
				_visualStyle = value
				Me.BackColor = StyleColors.BarColor(value)
			End Set
		End Property

		Private Sub ItemsChanged() Implements IItemOwner.ItemsChanged
			Me.SuspendLayout()
			RibbonItem.ReleaseViews(Me.Items)
			For Each it As RibbonItem In _left
				it.AddViews(Me.Items, False, False)
			Next
			Dim first As Integer = Me.Items.Count
			' Right-aligned items stack from the right edge: add them last first.
			For i As Integer = _right.Count - 1 To 0 Step -1
				_right(i).AddViews(Me.Items, False, False)
			Next
			For i As Integer = first To Me.Items.Count - 1
				Me.Items(i).Alignment = ToolStripItemAlignment.Right
			Next
			Me.ResumeLayout()
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class

End Namespace
