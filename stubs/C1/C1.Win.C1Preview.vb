' Stand-in for ComponentOne's C1.Win.C1Preview (the print preview control), written from the
' callers in this code base: only the members they use. C1PrintPreviewControl shows the pages of a
' C1.C1Preview.C1PrintDocument in a scrolling pane under a tool bar (print, page setup, save as
' PDF or another export format, page navigation, single/continuous/facing pages, text search,
' zoom); the designer's settings of the tool bar buttons apply to real ToolStrip items.
Imports System.Drawing.Printing
Imports C1.C1Preview

Namespace C1.Win.C1Preview

	''' <summary>The actions a user may take; a button whose action is missing is hidden.</summary>
	<Flags()>
	Public Enum C1PreviewActionFlags
		None = 0
		FileOpen = &H1
		FilePrint = &H2
		Reflow = &H4
		PageSetup = &H8
		All = &H7FFFFFFF
	End Enum

	Public Enum ImageSetEnum
		Classic = 0
		XP = 1
		Office2007 = 4
	End Enum

	<Flags()>
	Public Enum HideMarginsFlags
		None = 0
		Preview = 1
		Print = 2
	End Enum

	<Flags()>
	Public Enum ShowRulersFlags
		None = 0
		Horizontal = 1
		Vertical = 2
	End Enum

	''' <summary>An export format offered to the user, and the form showing its options.</summary>
	Public Class ExporterOptions
		Public ReadOnly Property FormatKey() As String
		Public ReadOnly Property OptionsFormClassName() As String
		Public ReadOnly Property Enabled() As Boolean
		Public ReadOnly Property CanExportRange() As Boolean
		Public ReadOnly Property ShowOptions() As Boolean

		Public Sub New(ByVal formatKey As String, ByVal optionsFormClassName As String, ByVal enabled As Boolean, ByVal canExportRange As Boolean, ByVal showOptions As Boolean)
			Me.FormatKey = formatKey
			Me.OptionsFormClassName = optionsFormClassName
			Me.Enabled = enabled
			Me.CanExportRange = canExportRange
			Me.ShowOptions = showOptions
		End Sub

		''' <summary>The file extension of the format ("PdfExportProvider" gives "pdf").</summary>
		Friend ReadOnly Property Extension() As String
			Get
				Return FormatKey.Replace("ExportProvider", "").ToLowerInvariant()
			End Get
		End Property
	End Class

	Public Class ExportOptionsHolder
		Public Property Content() As ExporterOptions() = New ExporterOptions() {}
	End Class

	Public Class PrintOptions
		Public Property AutoPaperSource() As Boolean = True
		Public Property CenterPage() As Boolean
		Public Property PageScaling() As PageScalingEnum
	End Class

	''' <summary>The pane showing the pages, one under the other or two side by side, at a zoom.</summary>
	Public Class C1PreviewPane
		Inherits ScrollableControl

		Private _doc As C1PrintDocument
		Private _zoom As Single = 1.0F
		Private _current As Integer
		Private _pageImages As New Dictionary(Of Integer, Bitmap)
		Private _dragFrom As Point
		Private Const Gap As Integer = 12

		Public Sub New()
			Me.DoubleBuffered = True
			Me.AutoScroll = True
			Me.BackColor = Color.DarkGray
			Me.PrinterSettings = New PrinterSettings()
		End Sub

		Public ReadOnly Property PrinterSettings() As PrinterSettings
		Public ReadOnly Property ExportOptions() As New ExportOptionsHolder()
		Public ReadOnly Property PrintOptions() As New PrintOptions()
		Public Property HideMargins() As HideMarginsFlags
		Public Property IntegrateExternalTools() As Boolean
		Public Property PrintingLayout() As Boolean
		Public Property ShowRulers() As ShowRulersFlags

		''' <summary>Pages shown across (1 or 2) and whether all pages show or only the current ones.</summary>
		Friend Property PagesAcross() As Integer = 1
		Friend Property Continuous() As Boolean = True

		Friend Event PageChanged As EventHandler

		Friend Property Document() As C1PrintDocument
			Get
				Return _doc
			End Get
			Set(ByVal value As C1PrintDocument)
				_doc = value
				If _doc IsNot Nothing Then _doc.Generate()
				_current = 0
				Refresh2()
			End Set
		End Property

		Friend ReadOnly Property PageCount() As Integer
			Get
				Return If(_doc Is Nothing, 0, _doc.PageCount)
			End Get
		End Property

		Friend Property Zoom() As Single
			Get
				Return _zoom
			End Get
			Set(ByVal value As Single)
				_zoom = Math.Max(0.1F, Math.Min(8.0F, value))
				Refresh2()
			End Set
		End Property

		''' <summary>The page shown at the top, from 0.</summary>
		Friend Property CurrentPage() As Integer
			Get
				Return _current
			End Get
			Set(ByVal value As Integer)
				_current = Math.Max(0, Math.Min(PageCount - 1, value))
				If Continuous Then
					Me.AutoScrollPosition = New Point(0, PageTop(_current))
				End If
				Me.Invalidate()
				RaiseEvent PageChanged(Me, EventArgs.Empty)
			End Set
		End Property

		Private ReadOnly Property PageSize() As Size
			Get
				If _doc Is Nothing Then Return Size.Empty
				Dim mm As SizeF = _doc.PageSizeMm
				Return New Size(CInt(mm.Width / 25.4 * 96 * _zoom), CInt(mm.Height / 25.4 * 96 * _zoom))
			End Get
		End Property

		Private Function PageTop(ByVal index As Integer) As Integer
			Return Gap + (index \ PagesAcross) * (PageSize.Height + Gap)
		End Function

		Friend Sub Refresh2()
			For Each b As Bitmap In _pageImages.Values
				b.Dispose()
			Next
			_pageImages.Clear()
			If _doc IsNot Nothing Then
				Dim ps As Size = PageSize
				Dim rows As Integer = If(Continuous, (PageCount + PagesAcross - 1) \ PagesAcross, 1)
				Me.AutoScrollMinSize = New Size(PagesAcross * (ps.Width + Gap) + Gap, rows * (ps.Height + Gap) + Gap)
			End If
			Me.Invalidate()
		End Sub

		Private Function PageBitmap(ByVal index As Integer) As Bitmap
			Dim b As Bitmap = Nothing
			If Not _pageImages.TryGetValue(index, b) Then
				b = _doc.PageImage(index, 96 * _zoom)
				_pageImages(index) = b
			End If
			Return b
		End Function

		Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
			MyBase.OnPaint(e)
			If _doc Is Nothing Then Return
			Dim ps As Size = PageSize
			Dim first As Integer = If(Continuous, 0, (_current \ PagesAcross) * PagesAcross)
			Dim last As Integer = If(Continuous, PageCount - 1, Math.Min(PageCount - 1, first + PagesAcross - 1))
			Dim totalW As Integer = PagesAcross * (ps.Width + Gap) + Gap
			Dim left0 As Integer = Math.Max(0, (Me.ClientSize.Width - totalW) \ 2)
			For i As Integer = first To last
				Dim col As Integer = i Mod PagesAcross
				Dim top As Integer = If(Continuous, PageTop(i), Gap)
				Dim r As New Rectangle(left0 + Gap + col * (ps.Width + Gap) + Me.AutoScrollPosition.X, top + Me.AutoScrollPosition.Y, ps.Width, ps.Height)
				If Not r.IntersectsWith(e.ClipRectangle) Then Continue For
				e.Graphics.FillRectangle(Brushes.Gray, r.X + 3, r.Y + 3, r.Width, r.Height)
				e.Graphics.DrawImageUnscaled(PageBitmap(i), r.Location)
				e.Graphics.DrawRectangle(Pens.Black, r)
			Next
		End Sub

		Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
			MyBase.OnScroll(se)
			If Continuous AndAlso se.ScrollOrientation = ScrollOrientation.VerticalScroll AndAlso PageSize.Height > 0 Then
				Dim p As Integer = Math.Max(0, (-Me.AutoScrollPosition.Y) \ (PageSize.Height + Gap)) * PagesAcross
				If p <> _current AndAlso p < PageCount Then
					_current = p
					RaiseEvent PageChanged(Me, EventArgs.Empty)
				End If
			End If
			Me.Invalidate()
		End Sub

		Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
			MyBase.OnMouseDown(e)
			Me.Focus()
			_dragFrom = e.Location
		End Sub

		Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
			MyBase.OnMouseMove(e)
			' The hand tool: dragging moves the pages.
			If e.Button = MouseButtons.Left Then
				Dim p As Point = Me.AutoScrollPosition
				Me.AutoScrollPosition = New Point(-p.X - (e.X - _dragFrom.X), -p.Y - (e.Y - _dragFrom.Y))
				_dragFrom = e.Location
				Me.Invalidate()
			End If
		End Sub

		Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
			MyBase.OnMouseWheel(e)
			Me.Invalidate()
		End Sub

		''' <summary>Prints the document on the pane's printer.</summary>
		Public Sub Print()
			If _doc IsNot Nothing Then _doc.Print(PrinterSettings)
		End Sub

		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				For Each b As Bitmap In _pageImages.Values
					b.Dispose()
				Next
				_pageImages.Clear()
			End If
			MyBase.Dispose(disposing)
		End Sub
	End Class

#Region "Tool bars"

	Public Class FileToolBar
		Public ReadOnly Property Open() As New ToolStripButton("Ouvrir")
		Public ReadOnly Property Print() As New ToolStripButton("Imprimer")
		Public ReadOnly Property PageSetup() As New ToolStripButton("Mise en page")
		Public ReadOnly Property Reflow() As New ToolStripButton("Actualiser")
		Public ReadOnly Property Save() As New ToolStripButton("Enregistrer")
	End Class

	Public Class NavigationToolBar
		Public ReadOnly Property GoFirst() As New ToolStripButton("|<")
		Public ReadOnly Property GoPrev() As New ToolStripButton("<")
		Public ReadOnly Property GoNext() As New ToolStripButton(">")
		Public ReadOnly Property GoLast() As New ToolStripButton(">|")
		Public ReadOnly Property HistoryPrev() As New ToolStripButton("Précédent")
		Public ReadOnly Property HistoryNext() As New ToolStripButton("Suivant")
		Public ReadOnly Property LblPage() As New ToolStripLabel("Page")
		Public ReadOnly Property PageNo() As New ToolStripTextBox() With {.Width = 40}
		Public ReadOnly Property LblOfPages() As New ToolStripLabel("de {0}")
		Public Property ToolTipPageNo() As String
	End Class

	Public Class PageToolBar
		Public ReadOnly Property [Single]() As New ToolStripButton("Une page")
		Public ReadOnly Property Continuous() As New ToolStripButton("Continu")
		Public ReadOnly Property Facing() As New ToolStripButton("Deux pages")
		Public ReadOnly Property FacingContinuous() As New ToolStripButton("Deux pages continu")
	End Class

	Public Class TextToolBar
		Public ReadOnly Property Hand() As New ToolStripButton("Main")
		Public ReadOnly Property SelectText() As New ToolStripButton("Sélection")
		Public ReadOnly Property Find() As New ToolStripButton("Rechercher")
	End Class

	Public Class ZoomToolBar
		Public ReadOnly Property ZoomIn() As New ToolStripButton("+")
		Public ReadOnly Property ZoomOut() As New ToolStripButton("-")
		Public ReadOnly Property ZoomTool() As New ToolStripSplitButton("Zoom")
		Public ReadOnly Property ZoomInTool() As New ToolStripMenuItem("Zoom avant")
		Public ReadOnly Property ZoomOutTool() As New ToolStripMenuItem("Zoom arrière")
		Public ReadOnly Property DropZoomFactor() As New ToolStripComboBox() With {.Width = 60}
		Public Property ToolTipZoomFactor() As String
	End Class

	Public Class PreviewToolBars
		Public ReadOnly Property File() As New FileToolBar()
		Public ReadOnly Property Navigation() As New NavigationToolBar()
		Public ReadOnly Property Page() As New PageToolBar()
		Public ReadOnly Property Text() As New TextToolBar()
		Public ReadOnly Property Zoom() As New ZoomToolBar()
	End Class

#End Region

	''' <summary>The text search panel: finds the next page holding a text.</summary>
	Public Class PreviewTextSearchPanel
		Inherits Panel

		Private ReadOnly _caption As New Label() With {.Dock = DockStyle.Top, .Height = 20}
		Private ReadOnly _what As New TextBox() With {.Dock = DockStyle.Top}
		Private ReadOnly _matchCase As New CheckBox() With {.Dock = DockStyle.Top}
		Private ReadOnly _search As New Button() With {.Dock = DockStyle.Top}
		Private ReadOnly _hide As New Button() With {.Dock = DockStyle.Top}
		Private ReadOnly _result As New Label() With {.Dock = DockStyle.Top, .Height = 40}
		Friend Pane As C1PreviewPane

		Public Sub New()
			Me.Width = 180
			Me.Visible = False
			Me.Controls.AddRange(New Control() {_result, _hide, _search, _matchCase, _what, _caption})
			AddHandler _search.Click, AddressOf Search
			AddHandler _hide.Click, Sub(s, e) Me.Visible = False
			FindWhatText = "Rechercher:"
			SearchButtonText = "Chercher"
			HideButtonText = "Masquer"
			MatchCaseText = "Respect de la casse"
		End Sub

		Public Property FindWhatText() As String
			Get
				Return _caption.Text
			End Get
			Set(ByVal value As String)
				_caption.Text = value
			End Set
		End Property

		Public Property SearchButtonText() As String
			Get
				Return _search.Text
			End Get
			Set(ByVal value As String)
				_search.Text = value
			End Set
		End Property

		Public Property HideButtonText() As String
			Get
				Return _hide.Text
			End Get
			Set(ByVal value As String)
				_hide.Text = value
			End Set
		End Property

		Public Property MatchCaseText() As String
			Get
				Return _matchCase.Text
			End Get
			Set(ByVal value As String)
				_matchCase.Text = value
			End Set
		End Property

		Public Property MatchWordText() As String
		Public Property SearchUpText() As String
		Public Property TextCaptionText() As String

		Public Property FlatStyle() As FlatStyle
			Get
				Return _search.FlatStyle
			End Get
			Set(ByVal value As FlatStyle)
				_search.FlatStyle = value
				_hide.FlatStyle = value
			End Set
		End Property

		Private Sub Search(ByVal sender As Object, ByVal e As EventArgs)
			If Pane Is Nothing OrElse Pane.Document Is Nothing OrElse _what.Text = "" Then Return
			Dim cmp As StringComparison = If(_matchCase.Checked, StringComparison.CurrentCulture, StringComparison.CurrentCultureIgnoreCase)
			Dim n As Integer = Pane.PageCount
			For k As Integer = 1 To n
				Dim p As Integer = (Pane.CurrentPage + k) Mod n
				' A hit only makes that page current and puts its number in the result label;
				' nothing on the page is highlighted, unlike the real panel, which marks the found
				' text.
				If Pane.Document.PageTexts(p).Any(Function(t) t IsNot Nothing AndAlso t.IndexOf(_what.Text, cmp) >= 0) Then
					Pane.CurrentPage = p
					_result.Text = "Page " & (p + 1).ToString()
					Return
				End If
			Next
			_result.Text = "Texte non trouvé."
		End Sub
	End Class

	''' <summary>
	''' An empty panel that is never shown in this stub, while the real outline view lists the
	''' document's outline.
	''' </summary>
	Public Class PreviewOutlineView
		Inherits Panel
	End Class

	''' <summary>
	''' An empty panel that is never shown in this stub, while the real thumbnail view shows small
	''' images of the pages.
	''' </summary>
	Public Class PreviewThumbnailView
		Inherits Panel

		Public Property UseImageAsThumbnail() As Boolean
	End Class

	''' <summary>The preview: a tool bar over the pages of a document.</summary>
	Public Class C1PrintPreviewControl
		Inherits UserControl
		Implements ISupportInitialize

		Private ReadOnly _pane As New C1PreviewPane()
		Private ReadOnly _bars As New PreviewToolBars()
		Private ReadOnly _strip As New ToolStrip()
		Private ReadOnly _search As New PreviewTextSearchPanel()
		Private ReadOnly _outline As New PreviewOutlineView() With {.Visible = False}
		Private ReadOnly _thumbs As New PreviewThumbnailView() With {.Visible = False}
		Private _actions As C1PreviewActionFlags = C1PreviewActionFlags.All
		Private _document As Object
		' The caption after the page number, with {0} for the page count (the designer's text).
		Private _ofPages As String = "de {0}"

		Public Sub New()
			_pane.Dock = DockStyle.Fill
			_search.Dock = DockStyle.Right
			_search.Pane = _pane
			_strip.GripStyle = ToolStripGripStyle.Hidden
			_strip.RenderMode = ToolStripRenderMode.System
			Me.Controls.Add(_pane)
			Me.Controls.Add(_search)
			Me.Controls.Add(_strip)
			Dim f As FileToolBar = _bars.File
			Dim n As NavigationToolBar = _bars.Navigation
			Dim p As PageToolBar = _bars.Page
			Dim t As TextToolBar = _bars.Text
			Dim z As ZoomToolBar = _bars.Zoom
			z.DropZoomFactor.Items.AddRange(New Object() {"50%", "75%", "100%", "150%", "200%"})
			z.DropZoomFactor.Text = "100%"
			_strip.Items.AddRange(New ToolStripItem() {f.Open, f.Print, f.PageSetup, f.Reflow, f.Save, New ToolStripSeparator(),
				n.GoFirst, n.GoPrev, n.LblPage, n.PageNo, n.LblOfPages, n.GoNext, n.GoLast, n.HistoryPrev, n.HistoryNext, New ToolStripSeparator(),
				p.Single, p.Continuous, p.Facing, p.FacingContinuous, New ToolStripSeparator(),
				t.Hand, t.SelectText, t.Find, New ToolStripSeparator(),
				z.ZoomOut, z.DropZoomFactor, z.ZoomIn, z.ZoomTool})
			AddHandler f.Print.Click, Sub(s, e) PrintWithDialog()
			AddHandler f.PageSetup.Click, Sub(s, e) PageSetup()
			AddHandler f.Reflow.Click, Sub(s, e) Reflow()
			AddHandler f.Save.Click, Sub(s, e) SaveAs()
			' The Open button only reloads the current document here, while in the real control it
			' opens a file dialog to load a saved document.
			AddHandler f.Open.Click, Sub(s, e) Reflow()
			AddHandler n.GoFirst.Click, Sub(s, e) _pane.CurrentPage = 0
			AddHandler n.GoPrev.Click, Sub(s, e) _pane.CurrentPage -= _pane.PagesAcross
			AddHandler n.GoNext.Click, Sub(s, e) _pane.CurrentPage += _pane.PagesAcross
			AddHandler n.GoLast.Click, Sub(s, e) _pane.CurrentPage = _pane.PageCount - 1
			' History Back and Forward just step one row of pages here, while the real control
			' returns to earlier or later views from its navigation history.
			AddHandler n.HistoryPrev.Click, Sub(s, e) _pane.CurrentPage -= _pane.PagesAcross
			AddHandler n.HistoryNext.Click, Sub(s, e) _pane.CurrentPage += _pane.PagesAcross
			AddHandler n.PageNo.KeyDown, AddressOf PageNo_KeyDown
			AddHandler p.Single.Click, Sub(s, e) SetLayout(1, False, p.Single)
			AddHandler p.Continuous.Click, Sub(s, e) SetLayout(1, True, p.Continuous)
			AddHandler p.Facing.Click, Sub(s, e) SetLayout(2, False, p.Facing)
			AddHandler p.FacingContinuous.Click, Sub(s, e) SetLayout(2, True, p.FacingContinuous)
			' Only Hand is ever checked and SelectText has no handler, so a left drag always pans
			' the pages in this stub; in the real control the text select tool selects text.
			AddHandler t.Hand.Click, Sub(s, e) t.Hand.Checked = True
			AddHandler t.Find.Click, Sub(s, e) _search.Visible = Not _search.Visible
			AddHandler z.ZoomIn.Click, Sub(s, e) SetZoom(_pane.Zoom * 1.25F)
			AddHandler z.ZoomOut.Click, Sub(s, e) SetZoom(_pane.Zoom / 1.25F)
			AddHandler z.ZoomInTool.Click, Sub(s, e) SetZoom(_pane.Zoom * 1.25F)
			AddHandler z.ZoomOutTool.Click, Sub(s, e) SetZoom(_pane.Zoom / 1.25F)
			AddHandler z.ZoomTool.ButtonClick, Sub(s, e) SetZoom(1.0F)
			AddHandler z.DropZoomFactor.SelectedIndexChanged, Sub(s, e) SetZoom(CSng(Integer.Parse(z.DropZoomFactor.Text.TrimEnd("%"c)) / 100.0))
			AddHandler _pane.PageChanged, Sub(s, e) ShowPageNo()
			p.Continuous.Checked = True
			ShowPageNo()
		End Sub

		Public ReadOnly Property PreviewPane() As C1PreviewPane
			Get
				Return _pane
			End Get
		End Property

		Public ReadOnly Property ToolBars() As PreviewToolBars
			Get
				Return _bars
			End Get
		End Property

		Public ReadOnly Property PreviewTextSearchPanel() As PreviewTextSearchPanel
			Get
				Return _search
			End Get
		End Property

		Public ReadOnly Property PreviewOutlineView() As PreviewOutlineView
			Get
				Return _outline
			End Get
		End Property

		Public ReadOnly Property PreviewThumbnailView() As PreviewThumbnailView
			Get
				Return _thumbs
			End Get
		End Property

		Public Property ImageSet() As ImageSetEnum
		Public Property OutlineViewCaption() As String = ""

		''' <summary>The actions offered: printing and page setup show only when allowed.</summary>
		Public Property AvailablePreviewActions() As C1PreviewActionFlags
			Get
				Return _actions
			End Get
			Set(ByVal value As C1PreviewActionFlags)
				_actions = value
				_bars.File.Print.Enabled = (value And C1PreviewActionFlags.FilePrint) <> 0
				_bars.File.PageSetup.Enabled = (value And C1PreviewActionFlags.PageSetup) <> 0
			End Set
		End Property

		''' <summary>The C1PrintDocument shown.</summary>
		Public Property Document() As Object
			Get
				Return _document
			End Get
			Set(ByVal value As Object)
				_document = value
				_pane.Document = TryCast(value, C1PrintDocument)
				ShowPageNo()
			End Set
		End Property

		Private Sub ShowPageNo()
			Dim n As NavigationToolBar = _bars.Navigation
			n.PageNo.Text = If(_pane.PageCount = 0, "", (_pane.CurrentPage + 1).ToString())
			n.LblOfPages.Text = If(_ofPages.Contains("{0}"), String.Format(_ofPages, _pane.PageCount), _ofPages & " " & _pane.PageCount.ToString())
		End Sub

		Private Sub PageNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
			Dim p As Integer
			If e.KeyCode = Keys.Enter AndAlso Integer.TryParse(_bars.Navigation.PageNo.Text, p) Then
				_pane.CurrentPage = p - 1
				e.Handled = True
			End If
		End Sub

		Private Sub SetLayout(ByVal across As Integer, ByVal continuous As Boolean, ByVal button As ToolStripButton)
			_pane.PagesAcross = across
			_pane.Continuous = continuous
			For Each b As ToolStripButton In New ToolStripButton() {_bars.Page.Single, _bars.Page.Continuous, _bars.Page.Facing, _bars.Page.FacingContinuous}
				b.Checked = b Is button
			Next
			_pane.Refresh2()
		End Sub

		Private Sub SetZoom(ByVal z As Single)
			_pane.Zoom = z
			_bars.Zoom.DropZoomFactor.Text = CInt(_pane.Zoom * 100).ToString() & "%"
		End Sub

		Private Function Doc() As C1PrintDocument
			Return TryCast(_document, C1PrintDocument)
		End Function

		Private Sub Reflow()
			If Doc() Is Nothing Then Return
			_pane.Document = Doc()
			ShowPageNo()
		End Sub

		Private Sub PrintWithDialog()
			If Doc() Is Nothing Then Return
			Using dlg As New PrintDialog()
				dlg.PrinterSettings = _pane.PrinterSettings
				dlg.AllowSomePages = True
				dlg.PrinterSettings.FromPage = 1
				dlg.PrinterSettings.ToPage = _pane.PageCount
				dlg.UseEXDialog = True
				If dlg.ShowDialog(Me) = DialogResult.OK Then Doc().Print(dlg.PrinterSettings)
			End Using
		End Sub

		Private Sub PageSetup()
			If Doc() Is Nothing Then Return
			Dim settings As C1PageSettings = Doc().PageLayout.PageSettings
			Using dlg As New PageSetupDialog()
				Dim ps As New PageSettings(_pane.PrinterSettings)
				ps.Landscape = settings.Landscape
				ps.Margins = New Margins(CInt(settings.LeftMargin.ToMm(Doc().DefaultUnit, 0) / 0.254), CInt(settings.RightMargin.ToMm(Doc().DefaultUnit, 0) / 0.254), CInt(settings.TopMargin.ToMm(Doc().DefaultUnit, 0) / 0.254), CInt(settings.BottomMargin.ToMm(Doc().DefaultUnit, 0) / 0.254))
				dlg.PageSettings = ps
				dlg.PrinterSettings = _pane.PrinterSettings
				dlg.EnableMetric = True
				If dlg.ShowDialog(Me) = DialogResult.OK Then
					settings.AssignFrom(dlg.PageSettings)
					Reflow()
				End If
			End Using
		End Sub

		''' <summary>Saves the document in one of the export formats offered.</summary>
		Private Sub SaveAs()
			If Doc() Is Nothing Then Return
			Dim filters As New List(Of String)
			For Each o As ExporterOptions In _pane.ExportOptions.Content
				Dim ext As String = o.Extension
				If o.Enabled AndAlso {"pdf", "png", "jpeg", "bmp", "gif", "html", "xls"}.Contains(ext) Then
					Dim pattern As String = If(ext = "jpeg", "*.jpg", If(ext = "html", "*.htm", "*." & ext))
					filters.Add(ext.ToUpperInvariant() & " (" & pattern & ")|" & pattern)
				End If
			Next
			If filters.Count = 0 Then filters.Add("PDF (*.pdf)|*.pdf")
			Using dlg As New SaveFileDialog()
				dlg.Filter = String.Join("|", filters)
				dlg.FileName = Doc().DocumentInfo.Title
				' ShowOptions and OptionsFormClassName are never read here, so the file is
				' exported without showing any options form.
				If dlg.ShowDialog(Me) = DialogResult.OK Then Doc().Export(dlg.FileName)
			End Using
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			If Not String.IsNullOrEmpty(_bars.Navigation.LblOfPages.Text) Then _ofPages = _bars.Navigation.LblOfPages.Text
			AvailablePreviewActions = _actions
			ShowPageNo()
		End Sub
	End Class

End Namespace
