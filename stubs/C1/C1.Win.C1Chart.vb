' Stand-in for ComponentOne's C1.Win.C1Chart (2D chart), written from the callers in this code
' base: only the members they use. The chart keeps two chart groups (group 0 on the left Y axis,
' group 1 on the right one) of data series, and draws them plainly: header, axes with their
' annotations, each series as a line with point marks, the legend and its labels. The designer's
' PropBag is kept but not read: a series that the designer made is made when it is first asked for.
Imports System.Drawing.Drawing2D

Namespace C1.Win.C1Chart

	''' <summary>
	''' Each layout query runs C1Chart.MapFor again to get the plot rectangle and axis scales, so
	''' painting, GetImage, ChartRegionFromCoord and ChartGroup.CoordToDataIndex agree on where
	''' points fall. Every series in a visible group is drawn as a line with dot marks.
	''' </summary>
	Public Enum AnnotationMethodEnum
		Values = 0
		ValueLabels = 1
	End Enum

	Public Enum FormatEnum
		NumericGeneral = 0
		UserDefined = 1
	End Enum

	Public Enum AutoLabelArrangementMethodEnum
		[Default] = 0
	End Enum

	<Flags()>
	Public Enum AutoLabelArrangementOptions
		None = 0
		PointMove = 1
		MinimizeOverlappings = 2
		LeaderLines = 4
	End Enum

	Public Enum CoordinateFocusEnum
		XandYCoord = 0
		XCoord = 1
		YCoord = 2
	End Enum

	Public Enum ChartRegionEnum
		Outside = 0
		ChartArea = 1
		DataArea = 2
		Header = 3
		Legend = 4
	End Enum

	Public Enum AttachMethodEnum
		Coordinate = 0
		DataCoordinate = 1
		DataIndex = 2
	End Enum

	Public Enum LabelCompassEnum
		North = 0
		South = 1
		East = 2
		West = 3
	End Enum

	Public Enum AlignHorzEnum
		Near = 0
		Center = 1
		Far = 2
	End Enum

	Public Enum BorderStyleEnum
		None = 0
		SolidLine = 1
	End Enum

#Region "Styles"

	Public Class Border
		Public Property BorderStyle() As BorderStyleEnum = BorderStyleEnum.None
		Public Property Color() As Color = Color.Black
		Public Property Thickness() As Integer = 1
	End Class

	Public Class Style
		Public Property BackColor() As Color = Color.Transparent
		Public Property Font() As Font
		Public Property HorizontalAlignment() As AlignHorzEnum = AlignHorzEnum.Center

		Private ReadOnly _border As New Border()

		Public ReadOnly Property Border() As Border
			Get
				Return _border
			End Get
		End Property
	End Class

	Public Class LineStyle
		''' <summary>
		''' Every series starts RoyalBlue here, so series whose color the callers never set look
		''' alike on the plot and in the legend. The library instead gives new series distinct
		''' default colors.
		''' </summary>
		Public Property Color() As Color = Color.RoyalBlue
	End Class

	Public Class Title
		Private ReadOnly _style As New Style()

		Public Property Text() As String = ""
		Public Property Visible() As Boolean = True

		Public ReadOnly Property Style() As Style
			Get
				Return _style
			End Get
		End Property
	End Class

	Public Class Legend
		Private ReadOnly _style As New Style()

		Public Property Visible() As Boolean

		Public ReadOnly Property Style() As Style
			Get
				Return _style
			End Get
		End Property
	End Class

#End Region

#Region "Axes"

	Public Class ValueLabel
		Public Property NumericValue() As Double
		Public Property Text() As String = ""
	End Class

	Public Class ValueLabelsCollection
		Inherits System.Collections.ObjectModel.Collection(Of ValueLabel)

		Public Overloads Function Add(ByVal value As Double, ByVal text As String) As ValueLabel
			Dim v As New ValueLabel()
			v.NumericValue = value
			v.Text = text
			Me.Add(v)
			Return v
		End Function
	End Class

	Public Class Axis
		Private ReadOnly _valueLabels As New ValueLabelsCollection()

		Public Property Text() As String = ""
		Public Property Visible() As Boolean = True
		Public Property AutoMin() As Boolean = True
		Public Property Min() As Double
		Public Property AutoMax() As Boolean = True
		Public Property Max() As Double
		Public Property AnnoMethod() As AnnotationMethodEnum = AnnotationMethodEnum.Values
		Public Property AnnoFormat() As FormatEnum = FormatEnum.NumericGeneral
		Public Property AnnoFormatString() As String = ""
		Public Property AnnotationRotation() As Integer

		Public ReadOnly Property ValueLabels() As ValueLabelsCollection
			Get
				Return _valueLabels
			End Get
		End Property

		Friend Function Format(ByVal value As Double) As String
			If AnnoFormat = FormatEnum.UserDefined AndAlso Not String.IsNullOrEmpty(AnnoFormatString) Then
				Return value.ToString(AnnoFormatString)
			End If
			Return value.ToString("G4")
		End Function
	End Class

	Public Class Area
		Private ReadOnly _axisX As New Axis()
		Private ReadOnly _axisY As New Axis()
		Private ReadOnly _axisY2 As New Axis()
		Private ReadOnly _style As New Style()

		Public ReadOnly Property AxisX() As Axis
			Get
				Return _axisX
			End Get
		End Property

		Public ReadOnly Property AxisY() As Axis
			Get
				Return _axisY
			End Get
		End Property

		Public ReadOnly Property AxisY2() As Axis
			Get
				Return _axisY2
			End Get
		End Property

		Public ReadOnly Property Style() As Style
			Get
				Return _style
			End Get
		End Property
	End Class

#End Region

#Region "Data"

	''' <summary>The values of one coordinate of a series.</summary>
	Public Class ChartDataArray
		Private _values As Object() = New Object() {}

		''' <summary>Copies the values of an array (of numbers, strings...).</summary>
		Public Sub CopyDataIn(ByVal data As Object)
			Dim a As Array = TryCast(data, Array)
			If a Is Nothing Then
				_values = New Object() {}
				Return
			End If
			Dim v(a.Length - 1) As Object
			For i As Integer = 0 To a.Length - 1
				v(i) = a.GetValue(i)
			Next
			_values = v
		End Sub

		Default Public ReadOnly Property Item(ByVal index As Integer) As Object
			Get
				Return _values(index)
			End Get
		End Property

		Public ReadOnly Property Length() As Integer
			Get
				Return _values.Length
			End Get
		End Property

		''' <summary>The value as a number, or NaN when it is none.</summary>
		Friend Function NumberAt(ByVal index As Integer) As Double
			If index >= _values.Length Then Return Double.NaN
			Dim o As Object = _values(index)
			If o Is Nothing OrElse TypeOf o Is String OrElse TypeOf o Is DBNull Then Return Double.NaN
			Try
				Return Convert.ToDouble(o)
			Catch ex As Exception
				Return Double.NaN
			End Try
		End Function

		Friend Function IsNumeric() As Boolean
			For Each o As Object In _values
				If TypeOf o Is String Then Return False
			Next
			Return True
		End Function
	End Class

	''' <summary>X and Y together, from an array of points.</summary>
	Public Class PointDataArray
		Private ReadOnly _series As ChartDataSeries

		Friend Sub New(ByVal series As ChartDataSeries)
			_series = series
		End Sub

		Public Sub CopyDataIn(ByVal data As Object)
			Dim pts As PointF() = CType(data, PointF())
			Dim xs(pts.Length - 1) As Single
			Dim ys(pts.Length - 1) As Single
			For i As Integer = 0 To pts.Length - 1
				xs(i) = pts(i).X
				ys(i) = pts(i).Y
			Next
			_series.X.CopyDataIn(xs)
			_series.Y.CopyDataIn(ys)
		End Sub
	End Class

	Public Class ChartDataSeries
		Private ReadOnly _x As New ChartDataArray()
		Private ReadOnly _y As New ChartDataArray()
		Private ReadOnly _lineStyle As New LineStyle()
		Private ReadOnly _pointData As PointDataArray

		Public Sub New()
			_pointData = New PointDataArray(Me)
		End Sub

		Public ReadOnly Property X() As ChartDataArray
			Get
				Return _x
			End Get
		End Property

		Public ReadOnly Property Y() As ChartDataArray
			Get
				Return _y
			End Get
		End Property

		Public ReadOnly Property PointData() As PointDataArray
			Get
				Return _pointData
			End Get
		End Property

		Public ReadOnly Property LineStyle() As LineStyle
			Get
				Return _lineStyle
			End Get
		End Property

		Public Property Label() As String = ""
		Public Property LegendEntry() As Boolean = True

		Friend ReadOnly Property Count() As Integer
			Get
				Return _y.Length
			End Get
		End Property
	End Class

	Public Class ChartDataSeriesCollection
		Inherits System.Collections.ObjectModel.Collection(Of ChartDataSeries)

		''' <summary>The series at the index; the designer's series up to it are made when first asked for.</summary>
		Default Public Shadows ReadOnly Property Item(ByVal index As Integer) As ChartDataSeries
			Get
				While index >= Me.Count
					AddNewSeries()
				End While
				Return MyBase.Item(index)
			End Get
		End Property

		Public Function AddNewSeries() As ChartDataSeries
			Dim s As New ChartDataSeries()
			Me.Add(s)
			Return s
		End Function
	End Class

	Public Class ChartData
		Private ReadOnly _seriesList As New ChartDataSeriesCollection()

		Public ReadOnly Property SeriesList() As ChartDataSeriesCollection
			Get
				Return _seriesList
			End Get
		End Property
	End Class

	Public Class ChartGroup
		Private ReadOnly _chart As C1Chart
		Private ReadOnly _index As Integer
		Private ReadOnly _data As New ChartData()

		Friend Sub New(ByVal chart As C1Chart, ByVal index As Integer)
			_chart = chart
			_index = index
		End Sub

		Public ReadOnly Property ChartData() As ChartData
			Get
				Return _data
			End Get
		End Property

		Public Property Visible() As Boolean = True

		''' <summary>Finds the point nearest to a pixel of the chart: its series, its index and its
		''' distance in pixels. Returns False when the group has no point.</summary>
		Public Function CoordToDataIndex(ByVal x As Integer, ByVal y As Integer, ByVal focus As CoordinateFocusEnum, ByRef seriesIndex As Integer, ByRef pointIndex As Integer, ByRef distance As Integer) As Boolean
			seriesIndex = -1
			pointIndex = -1
			distance = -1
			Dim best As Double = Double.MaxValue
			Dim map As ChartMap = _chart.MapFor(_chart.ClientRectangle)
			For s As Integer = 0 To _data.SeriesList.Count - 1
				Dim ser As ChartDataSeries = _data.SeriesList(s)
				For p As Integer = 0 To ser.Count - 1
					Dim pt As PointF = map.ToPixel(_index, ser, p)
					If Single.IsNaN(pt.X) OrElse Single.IsNaN(pt.Y) Then Continue For
					Dim dx As Double = If(focus = CoordinateFocusEnum.YCoord, 0, pt.X - x)
					Dim dy As Double = If(focus = CoordinateFocusEnum.XCoord, 0, pt.Y - y)
					Dim d As Double = Math.Sqrt(dx * dx + dy * dy)
					If d < best Then
						best = d
						seriesIndex = s
						pointIndex = p
					End If
				Next
			Next
			If seriesIndex < 0 Then Return False
			distance = CInt(best)
			Return True
		End Function
	End Class

	Public Class ChartGroups
		Private ReadOnly _groups(1) As ChartGroup

		Friend Sub New(ByVal chart As C1Chart)
			_groups(0) = New ChartGroup(chart, 0)
			_groups(1) = New ChartGroup(chart, 1)
		End Sub

		Default Public ReadOnly Property Item(ByVal index As Integer) As ChartGroup
			Get
				Return _groups(index)
			End Get
		End Property

		Public ReadOnly Property Group0() As ChartGroup
			Get
				Return _groups(0)
			End Get
		End Property

		Public ReadOnly Property Group1() As ChartGroup
			Get
				Return _groups(1)
			End Get
		End Property
	End Class

#End Region

#Region "Labels"

	Public Class AttachMethodData
		Public Property GroupIndex() As Integer
		Public Property SeriesIndex() As Integer
		Public Property PointIndex() As Integer
		Public Property X() As Double
		Public Property Y() As Double
	End Class

	''' <summary>A text box drawn on the chart at a place.</summary>
	Public Class Label
		Private ReadOnly _style As New Style()
		Private ReadOnly _attach As New AttachMethodData()
		Private _text As String = ""
		Private _visible As Boolean = True
		Friend Chart As C1Chart

		Public Property Name() As String = ""
		Public Property AttachMethod() As AttachMethodEnum = AttachMethodEnum.Coordinate
		Public Property Compass() As LabelCompassEnum = LabelCompassEnum.North

		Public Property Text() As String
			Get
				Return _text
			End Get
			Set(ByVal value As String)
				_text = If(value, "")
				If Chart IsNot Nothing Then Chart.Invalidate()
			End Set
		End Property

		Public Property Visible() As Boolean
			Get
				Return _visible
			End Get
			Set(ByVal value As Boolean)
				_visible = value
				If Chart IsNot Nothing Then Chart.Invalidate()
			End Set
		End Property

		Public ReadOnly Property Style() As Style
			Get
				Return _style
			End Get
		End Property

		Public ReadOnly Property AttachMethodData() As AttachMethodData
			Get
				Return _attach
			End Get
		End Property
	End Class

	Public Class LabelsCollection
		Inherits System.Collections.ObjectModel.Collection(Of Label)

		Private ReadOnly _chart As C1Chart

		Friend Sub New(ByVal chart As C1Chart)
			_chart = chart
		End Sub

		Public Function AddNewLabel() As Label
			Dim l As New Label()
			l.Chart = _chart
			Me.Add(l)
			Return l
		End Function
	End Class

	''' <summary>
	''' These options are stored, but labels are never moved in this stub. The library's automatic
	''' arrangement repositions labels to reduce overlaps.
	''' </summary>
	Public Class AutoArrangement
		Public Property Method() As AutoLabelArrangementMethodEnum
		Public Property Options() As AutoLabelArrangementOptions
	End Class

	Public Class ChartLabels
		Private ReadOnly _labels As LabelsCollection
		Private ReadOnly _auto As New AutoArrangement()

		Friend Sub New(ByVal chart As C1Chart)
			_labels = New LabelsCollection(chart)
		End Sub

		Public ReadOnly Property LabelsCollection() As LabelsCollection
			Get
				Return _labels
			End Get
		End Property

		Public ReadOnly Property AutoArrangement() As AutoArrangement
			Get
				Return _auto
			End Get
		End Property
	End Class

#End Region

	''' <summary>Where the data go on the chart: the plot rectangle and the scale of each axis.</summary>
	Friend Class ChartMap
		Public Plot As Rectangle
		Public XMin, XMax As Double
		Public YMin(1), YMax(1) As Double
		Public XByIndex As Boolean

		Public Function ToPixel(ByVal group As Integer, ByVal ser As ChartDataSeries, ByVal index As Integer) As PointF
			Dim xv As Double = If(XByIndex, index, ser.X.NumberAt(index))
			Dim yv As Double = ser.Y.NumberAt(index)
			If Double.IsNaN(xv) OrElse Double.IsNaN(yv) Then Return New PointF(Single.NaN, Single.NaN)
			Return New PointF(XPixel(xv), YPixel(group, yv))
		End Function

		Public Function XPixel(ByVal xv As Double) As Single
			If XMax <= XMin Then Return Plot.Left + Plot.Width / 2.0F
			Return CSng(Plot.Left + (xv - XMin) / (XMax - XMin) * Plot.Width)
		End Function

		Public Function YPixel(ByVal group As Integer, ByVal yv As Double) As Single
			If YMax(group) <= YMin(group) Then Return Plot.Top + Plot.Height / 2.0F
			Return CSng(Plot.Bottom - (yv - YMin(group)) / (YMax(group) - YMin(group)) * Plot.Height)
		End Function
	End Class

	''' <summary>The chart control.</summary>
	Public Class C1Chart
		Inherits Control
		Implements ISupportInitialize

		Private ReadOnly _groups As ChartGroups
		Private ReadOnly _area As New Area()
		Private ReadOnly _header As New Title()
		Private ReadOnly _legend As New Legend()
		Private ReadOnly _labels As ChartLabels

		Public Sub New()
			_groups = New ChartGroups(Me)
			_labels = New ChartLabels(Me)
			Me.DoubleBuffered = True
			Me.SetStyle(ControlStyles.ResizeRedraw, True)
			Me.BackColor = Color.White
		End Sub

		Public ReadOnly Property ChartGroups() As ChartGroups
			Get
				Return _groups
			End Get
		End Property

		Public ReadOnly Property ChartArea() As Area
			Get
				Return _area
			End Get
		End Property

		Public ReadOnly Property Header() As Title
			Get
				Return _header
			End Get
		End Property

		Public ReadOnly Property Legend() As Legend
			Get
				Return _legend
			End Get
		End Property

		Public ReadOnly Property ChartLabels() As ChartLabels
			Get
				Return _labels
			End Get
		End Property

		''' <summary>The designer's saved chart settings (kept, not read).</summary>
		Public Property PropBag() As String = ""

		Public Property PrintDialogUsage() As Boolean = True

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			Me.Invalidate()
		End Sub

		''' <summary>The chart drawn on a bitmap of the control's size.</summary>
		Public Function GetImage() As Image
			Dim bmp As New Bitmap(Math.Max(1, Me.Width), Math.Max(1, Me.Height))
			Using g As Graphics = Graphics.FromImage(bmp)
				DrawChart(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
			End Using
			Return bmp
		End Function

		''' <summary>The part of the chart under a pixel.</summary>
		Public Function ChartRegionFromCoord(ByVal x As Integer, ByVal y As Integer) As ChartRegionEnum
			If Not Me.ClientRectangle.Contains(x, y) Then Return ChartRegionEnum.Outside
			Dim map As ChartMap = MapFor(Me.ClientRectangle)
			If map.Plot.Contains(x, y) Then Return ChartRegionEnum.DataArea
			' Regions are guessed from fixed offsets around the plot. A header counts only when
			' its text is set and the pixel lies more than 20 above the plot, and the legend
			' counts only past 40 right of it. The library tests the bounds it actually drew.
			If _header.Text <> "" AndAlso y < map.Plot.Top - 20 Then Return ChartRegionEnum.Header
			If _legend.Visible AndAlso x > map.Plot.Right + 40 Then Return ChartRegionEnum.Legend
			Return ChartRegionEnum.ChartArea
		End Function

		Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
			MyBase.OnPaint(e)
			DrawChart(e.Graphics, Me.ClientRectangle)
		End Sub

		Private Iterator Function VisibleGroups() As IEnumerable(Of Integer)
			For g As Integer = 0 To 1
				If _groups(g).Visible AndAlso _groups(g).ChartData.SeriesList.Count > 0 Then Yield g
			Next
		End Function

		''' <summary>Lays out the plot and finds the scales from the data.</summary>
		Friend Function MapFor(ByVal bounds As Rectangle) As ChartMap
			Dim m As New ChartMap()
			Dim top As Integer = bounds.Top + If(_header.Text <> "", 28, 10)
			Dim left As Integer = bounds.Left + If(_area.AxisY.Visible, 60, 15)
			Dim right As Integer = bounds.Right - If(_groups(1).Visible, 60, 15) - If(_legend.Visible, 120, 0)
			Dim bottom As Integer = bounds.Bottom - If(_area.AxisX.AnnotationRotation <> 0, 70, 40)
			m.Plot = New Rectangle(left, top, Math.Max(10, right - left), Math.Max(10, bottom - top))
			m.XByIndex = _area.AxisX.AnnoMethod = AnnotationMethodEnum.ValueLabels
			m.XMin = Double.MaxValue : m.XMax = Double.MinValue
			For Each g As Integer In VisibleGroups()
				For Each s As ChartDataSeries In _groups(g).ChartData.SeriesList
					If Not s.X.IsNumeric() Then m.XByIndex = True
				Next
			Next
			For g As Integer = 0 To 1
				m.YMin(g) = Double.MaxValue : m.YMax(g) = Double.MinValue
				For Each s As ChartDataSeries In _groups(g).ChartData.SeriesList
					For i As Integer = 0 To s.Count - 1
						Dim yv As Double = s.Y.NumberAt(i)
						If Not Double.IsNaN(yv) Then
							m.YMin(g) = Math.Min(m.YMin(g), yv)
							m.YMax(g) = Math.Max(m.YMax(g), yv)
						End If
						Dim xv As Double = If(m.XByIndex, i, s.X.NumberAt(i))
						If Not Double.IsNaN(xv) Then
							m.XMin = Math.Min(m.XMin, xv)
							m.XMax = Math.Max(m.XMax, xv)
						End If
					Next
				Next
				Dim ax As Axis = If(g = 0, _area.AxisY, _area.AxisY2)
				If m.YMin(g) > m.YMax(g) Then m.YMin(g) = 0 : m.YMax(g) = 1
				If Not ax.AutoMin Then m.YMin(g) = ax.Min
				If Not ax.AutoMax Then m.YMax(g) = ax.Max
				If m.YMax(g) <= m.YMin(g) Then m.YMax(g) = m.YMin(g) + 1
				m.YMax(g) += (m.YMax(g) - m.YMin(g)) * 0.05
			Next
			If m.XMin > m.XMax Then m.XMin = 0 : m.XMax = 1
			If m.XByIndex Then m.XMin -= 0.5 : m.XMax += 0.5
			Return m
		End Function

		Private Sub DrawChart(ByVal g As Graphics, ByVal bounds As Rectangle)
			g.SmoothingMode = SmoothingMode.AntiAlias
			Using b As New SolidBrush(Me.BackColor)
				g.FillRectangle(b, bounds)
			End Using
			Dim m As ChartMap = MapFor(bounds)
			Dim f As Font = Me.Font
			' Header
			If _header.Visible AndAlso _header.Text <> "" Then
				Using hf As New Font(If(_header.Style.Font, f), FontStyle.Bold)
					TextRenderer.DrawText(g, _header.Text, hf, New Rectangle(bounds.Left, bounds.Top + 4, bounds.Width, 22), Me.ForeColor, TextFormatFlags.HorizontalCenter)
				End Using
			End If
			' Plot frame
			g.FillRectangle(Brushes.White, m.Plot)
			g.DrawRectangle(Pens.Gray, m.Plot)
			' Y axes
			For grp As Integer = 0 To 1
				Dim ax As Axis = If(grp = 0, _area.AxisY, _area.AxisY2)
				If Not ax.Visible OrElse (grp = 1 AndAlso Not _groups(1).Visible) Then Continue For
				For k As Integer = 0 To 5
					Dim v As Double = m.YMin(grp) + (m.YMax(grp) - m.YMin(grp)) * k / 5
					Dim py As Single = m.YPixel(grp, v)
					Dim txt As String = ax.Format(v)
					Dim sz As Size = TextRenderer.MeasureText(txt, f)
					If grp = 0 Then
						TextRenderer.DrawText(g, txt, f, New Point(m.Plot.Left - sz.Width - 4, CInt(py - sz.Height / 2)), Me.ForeColor)
					Else
						TextRenderer.DrawText(g, txt, f, New Point(m.Plot.Right + 4, CInt(py - sz.Height / 2)), Me.ForeColor)
					End If
					g.DrawLine(Pens.Gainsboro, m.Plot.Left, py, m.Plot.Right, py)
				Next
				If ax.Text <> "" Then
					Dim state As GraphicsState = g.Save()
					Dim cx As Single = If(grp = 0, bounds.Left + 8, m.Plot.Right + 50)
					g.TranslateTransform(cx, m.Plot.Top + m.Plot.Height / 2.0F)
					g.RotateTransform(If(grp = 0, -90, 90))
					Using sf As New StringFormat() With {.Alignment = StringAlignment.Center}
						g.DrawString(ax.Text, f, Brushes.Black, 0, -6, sf)
					End Using
					g.Restore(state)
				End If
			Next
			' X axis annotations
			Dim axX As Axis = _area.AxisX
			If axX.Visible Then
				Dim marks As New List(Of KeyValuePair(Of Double, String))
				If axX.AnnoMethod = AnnotationMethodEnum.ValueLabels Then
					For Each vl As ValueLabel In axX.ValueLabels
						marks.Add(New KeyValuePair(Of Double, String)(vl.NumericValue, vl.Text))
					Next
				ElseIf m.XByIndex Then
					For Each gi As Integer In VisibleGroups()
						Dim s0 As ChartDataSeries = _groups(gi).ChartData.SeriesList(0)
						For i As Integer = 0 To s0.X.Length - 1
							marks.Add(New KeyValuePair(Of Double, String)(i, Convert.ToString(s0.X(i))))
						Next
						Exit For
					Next
				Else
					For k As Integer = 0 To 5
						Dim v As Double = m.XMin + (m.XMax - m.XMin) * k / 5
						marks.Add(New KeyValuePair(Of Double, String)(v, axX.Format(v)))
					Next
				End If
				For Each mk As KeyValuePair(Of Double, String) In marks
					Dim px As Single = m.XPixel(mk.Key)
					If px < m.Plot.Left - 1 OrElse px > m.Plot.Right + 1 Then Continue For
					g.DrawLine(Pens.Gray, px, m.Plot.Bottom, px, m.Plot.Bottom + 4)
					Dim state As GraphicsState = g.Save()
					g.TranslateTransform(px, m.Plot.Bottom + 6)
					g.RotateTransform(axX.AnnotationRotation)
					Using sf As New StringFormat()
						sf.Alignment = If(axX.AnnotationRotation < 0, StringAlignment.Far, StringAlignment.Center)
						If axX.AnnotationRotation < 0 Then g.RotateTransform(-2 * axX.AnnotationRotation)
						g.DrawString(mk.Value, f, Brushes.Black, 0, 0, sf)
					End Using
					g.Restore(state)
				Next
				If axX.Text <> "" Then
					TextRenderer.DrawText(g, axX.Text, f, New Rectangle(m.Plot.Left, bounds.Bottom - 18, m.Plot.Width, 16), Me.ForeColor, TextFormatFlags.HorizontalCenter)
				End If
			End If
			' Series
			Dim legendRows As New List(Of KeyValuePair(Of String, Color))
			For Each gi As Integer In VisibleGroups()
				For Each s As ChartDataSeries In _groups(gi).ChartData.SeriesList
					Dim pts As New List(Of PointF)
					Using p As New Pen(s.LineStyle.Color, 2)
						For i As Integer = 0 To s.Count - 1
							Dim pt As PointF = m.ToPixel(gi, s, i)
							If Single.IsNaN(pt.X) Then
								If pts.Count > 1 Then g.DrawLines(p, pts.ToArray())
								pts.Clear()
								Continue For
							End If
							pts.Add(pt)
							Using br As New SolidBrush(s.LineStyle.Color)
								g.FillEllipse(br, pt.X - 3, pt.Y - 3, 6, 6)
							End Using
						Next
						If pts.Count > 1 Then g.DrawLines(p, pts.ToArray())
					End Using
					If s.LegendEntry AndAlso s.Count > 0 Then legendRows.Add(New KeyValuePair(Of String, Color)(s.Label, s.LineStyle.Color))
				Next
			Next
			' Legend
			If _legend.Visible AndAlso legendRows.Count > 0 Then
				Dim ly As Integer = m.Plot.Top
				Dim lx As Integer = bounds.Right - 115
				For Each row As KeyValuePair(Of String, Color) In legendRows
					Using br As New SolidBrush(row.Value)
						g.FillRectangle(br, lx, ly + 4, 12, 8)
					End Using
					TextRenderer.DrawText(g, row.Key, f, New Point(lx + 16, ly), Me.ForeColor)
					ly += 18
				Next
			End If
			' Labels
			For Each l As Label In _labels.LabelsCollection
				If Not l.Visible OrElse l.Text = "" Then Continue For
				Dim lf As Font = If(l.Style.Font, f)
				Dim sz As Size = TextRenderer.MeasureText(l.Text, lf)
				' AttachMethod and the group, series and point indexes are ignored here, and X and
				' Y are always taken as pixels of the control. The library places DataCoordinate
				' labels at data values and DataIndex labels at the indexed point.
				Dim x As Integer = CInt(l.AttachMethodData.X) - sz.Width \ 2
				Dim y As Integer = CInt(l.AttachMethodData.Y)
				Select Case l.Compass
					Case LabelCompassEnum.North : y -= sz.Height + 4
					Case LabelCompassEnum.South : y += 4
					Case LabelCompassEnum.East : x += sz.Width \ 2 + 4 : y -= sz.Height \ 2
					Case LabelCompassEnum.West : x -= sz.Width \ 2 + 4 : y -= sz.Height \ 2
				End Select
				x = Math.Max(bounds.Left, Math.Min(x, bounds.Right - sz.Width - 1))
				y = Math.Max(bounds.Top, Math.Min(y, bounds.Bottom - sz.Height - 1))
				Dim r As New Rectangle(x, y, sz.Width, sz.Height)
				' A transparent back color, which is the default, is painted light yellow here.
				' The library leaves such a label's background see-through.
				Using br As New SolidBrush(If(l.Style.BackColor.A = 0, Color.LightYellow, l.Style.BackColor))
					g.FillRectangle(br, r)
				End Using
				If l.Style.Border.BorderStyle <> BorderStyleEnum.None Then
					Using p As New Pen(l.Style.Border.Color, l.Style.Border.Thickness)
						g.DrawRectangle(p, r)
					End Using
				End If
				Dim flags As TextFormatFlags = If(l.Style.HorizontalAlignment = AlignHorzEnum.Far, TextFormatFlags.Right, If(l.Style.HorizontalAlignment = AlignHorzEnum.Near, TextFormatFlags.Left, TextFormatFlags.HorizontalCenter))
				TextRenderer.DrawText(g, l.Text, lf, r, Color.Black, flags)
			Next
		End Sub
	End Class

End Namespace
