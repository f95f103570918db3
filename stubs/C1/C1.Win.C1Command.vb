' Stand-in for ComponentOne's C1.Win.C1Command (docking tabs, commands and toolbars), written from
' the callers in this code base: only the members they use. C1DockingTab is a TabControl and its
' pages are TabPages; C1ToolBar is a ToolStrip showing one button per command link, and a command
' raises Click (with ClickEventArgs) when its button is clicked.
Namespace C1.Win.C1Command

	Public Enum VisualStyle
		Custom = 0
		Classic = 2
		Office2007Blue = 3
		Office2007Silver = 4
		Office2007Black = 5
		Office2010Blue = 6
	End Enum

	Public Enum TabStyleEnum
		[Default] = 0
		Office2007 = 1
		Rounded = 2
		RoundedRotatedAngle = 3
	End Enum

#Region "Docking tab"

	''' <summary>A tab control whose pages are C1DockingTabPage.</summary>
	Public Class C1DockingTab
		Inherits TabControl
		Implements ISupportInitialize

		Private _selectedTabBold As Boolean

		''' <summary>
		''' TabsSpacing, TabStyle and the visual styles are only stored in this stub and the control
		''' draws as a plain TabControl, whereas the library draws its tabs in the chosen style and
		''' spacing.
		''' </summary>
		Public Property TabsSpacing() As Integer
		Public Property TabStyle() As TabStyleEnum
		Public Property VisualStyle() As VisualStyle
		Public Property VisualStyleBase() As VisualStyle

		''' <summary>Shows the caption of the selected tab in bold.</summary>
		Public Property SelectedTabBold() As Boolean
			Get
				Return _selectedTabBold
			End Get
			Set(ByVal value As Boolean)
				_selectedTabBold = value
				Me.DrawMode = If(value, TabDrawMode.OwnerDrawFixed, TabDrawMode.Normal)
				Me.Invalidate()
			End Set
		End Property

		Public Sub BeginUpdate()
			Me.SuspendLayout()
		End Sub

		Public Sub EndUpdate()
			Me.ResumeLayout()
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			Me.SuspendLayout()
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			Me.ResumeLayout()
		End Sub

		Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
			MyBase.OnDrawItem(e)
			If e.Index < 0 OrElse e.Index >= Me.TabPages.Count Then Return
			Dim page As TabPage = Me.TabPages(e.Index)
			Dim selected As Boolean = (e.Index = Me.SelectedIndex)
			Dim r As Rectangle = e.Bounds
			Dim img As Image = Nothing
			If TypeOf page Is C1DockingTabPage Then img = CType(page, C1DockingTabPage).Image
			If img IsNot Nothing Then
				e.Graphics.DrawImage(img, r.Left + 3, r.Top + (r.Height - 16) \ 2, 16, 16)
				r = New Rectangle(r.Left + 20, r.Top, r.Width - 20, r.Height)
			End If
			Using f As New Font(Me.Font, If(selected AndAlso _selectedTabBold, FontStyle.Bold, FontStyle.Regular))
				TextRenderer.DrawText(e.Graphics, page.Text, f, r, Me.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
			End Using
		End Sub
	End Class

	''' <summary>A page of a C1DockingTab; TabVisible takes its tab out of the control and puts it back.</summary>
	Public Class C1DockingTabPage
		Inherits TabPage

		Private _tabVisible As Boolean = True
		Private _owner As TabControl
		Private _index As Integer

		Public Property Image() As Image

		Public Property TabVisible() As Boolean
			Get
				Return _tabVisible
			End Get
			Set(ByVal value As Boolean)
				If value = _tabVisible Then Return
				_tabVisible = value
				' This stub hides a tab by taking its page out of the owner's TabPages, so the
				' page's index and the page count change while it is hidden; in the library a page
				' with a hidden tab stays in TabPages.
				If Not value Then
					_owner = TryCast(Me.Parent, TabControl)
					If _owner IsNot Nothing Then
						_index = _owner.TabPages.IndexOf(Me)
						_owner.TabPages.Remove(Me)
					End If
				ElseIf _owner IsNot Nothing Then
					_owner.TabPages.Insert(Math.Min(_index, _owner.TabPages.Count), Me)
					_owner = Nothing
				End If
			End Set
		End Property
	End Class

#End Region

#Region "Commands"

	Public Class ClickEventArgs
		Inherits EventArgs
	End Class

	Public Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As ClickEventArgs)

	''' <summary>A command: an action with a text, an image and a checked state, shown by its links.</summary>
	<DesignTimeVisible(False), ToolboxItem(False)>
	Public Class C1Command
		Inherits Component

		Private _checked As Boolean
		Private _text As String = ""
		Private _enabled As Boolean = True
		Friend Holder As C1CommandHolder

		Public Event Click As ClickEventHandler
		Friend Event StateChanged As EventHandler

		Public Property Name() As String
		Public Property ImageIndex() As Integer = -1
		Public Property Image() As Image
		Public Property ToolTipText() As String = ""
		Public Property CheckAutoToggle() As Boolean

		Public Property Text() As String
			Get
				Return _text
			End Get
			Set(ByVal value As String)
				_text = If(value, "")
				RaiseEvent StateChanged(Me, EventArgs.Empty)
			End Set
		End Property

		Public Property Checked() As Boolean
			Get
				Return _checked
			End Get
			Set(ByVal value As Boolean)
				_checked = value
				RaiseEvent StateChanged(Me, EventArgs.Empty)
			End Set
		End Property

		Public Property Enabled() As Boolean
			Get
				Return _enabled
			End Get
			Set(ByVal value As Boolean)
				_enabled = value
				RaiseEvent StateChanged(Me, EventArgs.Empty)
			End Set
		End Property

		''' <summary>The image shown: Image, else the holder's image at ImageIndex.</summary>
		Friend Function ShownImage() As Image
			If Image IsNot Nothing Then Return Image
			If Holder IsNot Nothing AndAlso Holder.ImageList IsNot Nothing AndAlso ImageIndex >= 0 AndAlso ImageIndex < Holder.ImageList.Images.Count Then
				Return Holder.ImageList.Images(ImageIndex)
			End If
			Return Nothing
		End Function

		''' <summary>Runs the command as a click on a link does.</summary>
		Public Sub Invoke(ByVal e As ClickEventArgs)
			If Not _enabled Then Return
			If CheckAutoToggle Then Me.Checked = Not _checked
			RaiseEvent Click(Me, e)
		End Sub
	End Class

	Public Class C1Commands
		Inherits System.Collections.ObjectModel.Collection(Of C1Command)

		Private ReadOnly _holder As C1CommandHolder

		Friend Sub New(ByVal holder As C1CommandHolder)
			_holder = holder
		End Sub

		Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As C1Command)
			MyBase.InsertItem(index, item)
			item.Holder = _holder
		End Sub
	End Class

	''' <summary>Holds the commands of a form and the images they show.</summary>
	Public Class C1CommandHolder
		Inherits Component
		Implements ISupportInitialize

		Private ReadOnly _commands As C1Commands

		Public Sub New()
			_commands = New C1Commands(Me)
		End Sub

		Public Sub New(ByVal container As IContainer)
			Me.New()
			container.Add(Me)
		End Sub

		Public ReadOnly Property Commands() As C1Commands
			Get
				Return _commands
			End Get
		End Property

		Public Property ImageList() As ImageList
		Public Property Owner() As Control

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class

	''' <summary>Shows a command in a toolbar.</summary>
	<DesignTimeVisible(False), ToolboxItem(False)>
	Public Class C1CommandLink
		Inherits Component

		Public Property Command() As C1Command
		Public Property Delimiter() As Boolean
		Public Property Text() As String
		Public Property ToolTipText() As String
	End Class

	Public Class C1CommandLinks
		Inherits System.Collections.ObjectModel.Collection(Of C1CommandLink)

		Private ReadOnly _owner As C1ToolBar

		Friend Sub New(ByVal owner As C1ToolBar)
			_owner = owner
		End Sub

		Public Sub AddRange(ByVal links() As C1CommandLink)
			For Each l As C1CommandLink In links
				Me.Add(l)
			Next
		End Sub

		Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As C1CommandLink)
			MyBase.InsertItem(index, item)
			_owner.Rebuild()
		End Sub

		Protected Overrides Sub RemoveItem(ByVal index As Integer)
			MyBase.RemoveItem(index)
			_owner.Rebuild()
		End Sub

		Protected Overrides Sub ClearItems()
			MyBase.ClearItems()
			_owner.Rebuild()
		End Sub
	End Class

	''' <summary>A toolbar showing a button for each command link; a checked command shows pressed.</summary>
	Public Class C1ToolBar
		Inherits ToolStrip

		Private ReadOnly _links As C1CommandLinks
		Private _holder As C1CommandHolder

		Public Sub New()
			MyBase.New()
			_links = New C1CommandLinks(Me)
			Me.GripStyle = ToolStripGripStyle.Hidden
			Me.RenderMode = ToolStripRenderMode.System
		End Sub

		Public ReadOnly Property CommandLinks() As C1CommandLinks
			Get
				Return _links
			End Get
		End Property

		Public Property CommandHolder() As C1CommandHolder
			Get
				Return _holder
			End Get
			Set(ByVal value As C1CommandHolder)
				_holder = value
				Rebuild()
			End Set
		End Property

		''' <summary>
		''' Movable and the visual styles are only stored in this stub and the toolbar keeps the
		''' plain ToolStrip look, whereas the library applies the chosen visual style.
		''' </summary>
		Public Property Movable() As Boolean
		Public Property VisualStyle() As VisualStyle
		Public Property VisualStyleBase() As VisualStyle

		Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
			MyBase.OnHandleCreated(e)
			Rebuild()
		End Sub

		Friend Sub Rebuild()
			For Each old As ToolStripItem In Me.Items
				Dim l As C1CommandLink = TryCast(old.Tag, C1CommandLink)
				If l IsNot Nothing AndAlso l.Command IsNot Nothing Then RemoveHandler l.Command.StateChanged, AddressOf Command_StateChanged
			Next
			Me.Items.Clear()
			For Each l As C1CommandLink In _links
				If l.Command Is Nothing Then Continue For
				If l.Delimiter AndAlso Me.Items.Count > 0 Then Me.Items.Add(New ToolStripSeparator())
				Dim b As New ToolStripButton()
				b.Tag = l
				AddHandler b.Click, AddressOf Button_Click
				AddHandler l.Command.StateChanged, AddressOf Command_StateChanged
				Me.Items.Add(b)
				ShowLink(b)
			Next
		End Sub

		Private Sub ShowLink(ByVal b As ToolStripButton)
			Dim l As C1CommandLink = CType(b.Tag, C1CommandLink)
			Dim c As C1Command = l.Command
			b.Image = c.ShownImage()
			b.Text = If(String.IsNullOrEmpty(l.Text), c.Text, l.Text)
			b.DisplayStyle = If(b.Image IsNot Nothing, ToolStripItemDisplayStyle.Image, ToolStripItemDisplayStyle.Text)
			b.ToolTipText = If(String.IsNullOrEmpty(l.ToolTipText), If(String.IsNullOrEmpty(c.ToolTipText), b.Text, c.ToolTipText), l.ToolTipText)
			b.Checked = c.Checked
			b.Enabled = c.Enabled
		End Sub

		Private Sub Command_StateChanged(ByVal sender As Object, ByVal e As EventArgs)
			For Each it As ToolStripItem In Me.Items
				If TypeOf it Is ToolStripButton AndAlso CType(it.Tag, C1CommandLink).Command Is sender Then ShowLink(CType(it, ToolStripButton))
			Next
		End Sub

		Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
			Dim l As C1CommandLink = CType(CType(sender, ToolStripItem).Tag, C1CommandLink)
			l.Command.Invoke(New ClickEventArgs())
		End Sub
	End Class

#End Region

End Namespace
