' Stand-in for ComponentOne's C1.C1Preview (the print document object model), written from the
' callers in this code base: only the members they use. A C1PrintDocument holds render objects
' (RenderTable, RenderText, RenderArea, RenderImage, RenderRichText) with their styles; Generate
' lays them out into pages in millimetres (text measured with System.Drawing, tables split
' between rows, their header rows repeated, page footers with [PageNo] and [PageCount]); the
' pages are drawn on a Graphics for the preview, printed through System.Drawing.Printing, and
' exported by file extension: .pdf (each page as an image), .jpg/.png/.bmp/.gif (page images),
' .htm/.html (the texts and tables) and .xls (the texts and tables as an XML spreadsheet).
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace C1.C1Preview

#Region "Enums"

	Public Enum UnitTypeEnum
		Document = 0
		Mm = 1
		Cm = 2
		Inch = 3
		Point = 4
		Pixel = 5
		Twip = 6
	End Enum

	Public Enum AlignHorzEnum
		Left = 0
		Center = 1
		Right = 2
		Justify = 3
	End Enum

	Public Enum ImageAlignVertEnum
		Top = 0
		Center = 1
		Bottom = 2
	End Enum

	Public Enum FlowAlignEnum
		Near = 0
		Center = 1
		Far = 2
	End Enum

	Public Enum SplitBehaviorEnum
		SplitIfNeeded = 0
		Never = 1
	End Enum

	Public Enum PageBreakBehaviorEnum
		Auto = 0
		Before = 1
		After = 2
		Remove = 3
	End Enum

	Public Enum BreakEnum
		None = 0
		Page = 1
	End Enum

	Public Enum PageScalingEnum
		ActualSize = 0
		FitToPage = 1
	End Enum

#End Region

#Region "Units"

	''' <summary>A length: "10mm", "2cm", "1in", "12pt", "98%parent", "auto", or a number in the
	''' document's default unit.</summary>
	Public Structure Unit
		Friend Enum Kinds
		  Empty = 0
		  Absolute = 1
		  DocumentUnits = 2
		  PercentParent = 3
		  Auto = 4
		End Enum

		Private ReadOnly _value As Double
		Private ReadOnly _units As UnitTypeEnum
		Friend ReadOnly Kind As Kinds

		Public Sub New(ByVal s As String)
			Dim t As String = If(s, "").Trim().ToLowerInvariant()
			If t = "" OrElse t = "auto" Then
				Kind = If(t = "", Kinds.Empty, Kinds.Auto)
				Return
			End If
			Dim m As RegularExpressions.Match = RegularExpressions.Regex.Match(t, "^([-+]?[0-9]*\.?[0-9]+)\s*(mm|cm|in|pt|px|twip|%parent|%)?$")
			' Only a plain number, with or without one of these units, "auto" or empty text parses
			' here, and anything else throws; ComponentOne's Unit also accepts expressions that
			' refer to other objects, such as "prev.bottom" or "parent.width", which this stub
			' rejects.
			If Not m.Success Then Throw New FormatException("Unité invalide: " & s)
			_value = Double.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)
			Select Case m.Groups(2).Value
				Case "mm" : _units = UnitTypeEnum.Mm : Kind = Kinds.Absolute
				Case "cm" : _units = UnitTypeEnum.Cm : Kind = Kinds.Absolute
				Case "in" : _units = UnitTypeEnum.Inch : Kind = Kinds.Absolute
				Case "pt" : _units = UnitTypeEnum.Point : Kind = Kinds.Absolute
				Case "px" : _units = UnitTypeEnum.Pixel : Kind = Kinds.Absolute
				Case "twip" : _units = UnitTypeEnum.Twip : Kind = Kinds.Absolute
				Case "%parent", "%" : Kind = Kinds.PercentParent
				Case Else : _units = UnitTypeEnum.Document : Kind = Kinds.DocumentUnits
			End Select
		End Sub

		Public Sub New(ByVal value As Double, ByVal units As UnitTypeEnum)
			_value = value
			_units = units
			Kind = If(units = UnitTypeEnum.Document, Kinds.DocumentUnits, Kinds.Absolute)
		End Sub

		''' <summary>The number, in the unit it was given in.</summary>
		Public ReadOnly Property Value() As Double
			Get
				Return _value
			End Get
		End Property

		Public ReadOnly Property Units() As UnitTypeEnum
			Get
				Return _units
			End Get
		End Property

		Friend ReadOnly Property IsEmpty() As Boolean
			Get
				Return Kind = Kinds.Empty
			End Get
		End Property

		Friend ReadOnly Property IsFixed() As Boolean
			Get
				Return Kind = Kinds.Absolute OrElse Kind = Kinds.DocumentUnits
			End Get
		End Property

		''' <summary>The length in millimetres; a percentage is of the parent's length.</summary>
		Friend Function ToMm(ByVal defaultUnit As UnitTypeEnum, ByVal parentMm As Double) As Double
			Select Case Kind
				Case Kinds.Absolute : Return Utils.ConvertUnits(_value, _units, UnitTypeEnum.Mm, 96, 96)
				Case Kinds.DocumentUnits : Return Utils.ConvertUnits(_value, If(defaultUnit = UnitTypeEnum.Document, UnitTypeEnum.Mm, defaultUnit), UnitTypeEnum.Mm, 96, 96)
				Case Kinds.PercentParent : Return If(Double.IsNaN(parentMm), 0, parentMm * _value / 100.0)
				Case Else : Return 0
			End Select
		End Function

		Public Shared Widening Operator CType(ByVal s As String) As Unit
			Return New Unit(s)
		End Operator

		Public Shared Widening Operator CType(ByVal d As Double) As Unit
			Return New Unit(d, UnitTypeEnum.Document)
		End Operator

		Public Overrides Function ToString() As String
			Select Case Kind
				Case Kinds.Empty : Return ""
				Case Kinds.Auto : Return "auto"
				Case Kinds.PercentParent : Return _value.ToString(CultureInfo.InvariantCulture) & "%parent"
				Case Else : Return _value.ToString(CultureInfo.InvariantCulture) & If(Kind = Kinds.Absolute, _units.ToString().ToLowerInvariant(), "")
			End Select
		End Function
	End Structure

	Public NotInheritable Class Utils
		Private Sub New()
		End Sub

		Private Shared Function PerInch(ByVal u As UnitTypeEnum, ByVal dpi As Double) As Double
			Select Case u
				Case UnitTypeEnum.Mm : Return 25.4
				Case UnitTypeEnum.Cm : Return 2.54
				Case UnitTypeEnum.Inch : Return 1
				Case UnitTypeEnum.Point : Return 72
				Case UnitTypeEnum.Twip : Return 1440
				Case UnitTypeEnum.Pixel : Return If(dpi > 0, dpi, 96)
				Case Else : Return 25.4
			End Select
		End Function

		''' <summary>Converts a length between units; the dpi are those of pixels on each side.</summary>
		Public Shared Function ConvertUnits(ByVal value As Double, ByVal fromUnit As UnitTypeEnum, ByVal toUnit As UnitTypeEnum, ByVal fromDpi As Double, ByVal toDpi As Double) As Double
			Return value / PerInch(fromUnit, fromDpi) * PerInch(toUnit, toDpi)
		End Function
	End Class

#End Region

#Region "Styles"

	''' <summary>A line: its width, colour and dash.</summary>
	Public Class LineDef
		Public ReadOnly Property Width() As Unit
		Public ReadOnly Property Color() As Color
		Public ReadOnly Property DashStyle() As DashStyle

		Public Sub New(ByVal width As Unit, ByVal color As Color)
			Me.New(width, color, DashStyle.Solid)
		End Sub

		Public Sub New(ByVal width As Unit, ByVal color As Color, ByVal dashStyle As DashStyle)
			Me.Width = width
			Me.Color = color
			Me.DashStyle = dashStyle
		End Sub

		''' <summary>A thin black line.</summary>
		Public Shared ReadOnly Property [Default]() As LineDef = New LineDef("0.2mm", Color.Black)

		''' <summary>No line.</summary>
		Public Shared ReadOnly Property Empty() As LineDef = New LineDef("0mm", Color.Transparent)

		Friend Sub Draw(ByVal g As Canvas, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
			Dim w As Double = Width.ToMm(UnitTypeEnum.Mm, 0)
			If w <= 0 OrElse Color.A = 0 Then Return
			Using p As New Pen(Color, Math.Max(1.0F, g.P(w)))
				p.DashStyle = DashStyle
				g.G.DrawLine(p, g.P(x1), g.P(y1), g.P(x2), g.P(y2))
			End Using
		End Sub
	End Class

	''' <summary>Four sides of a length (padding, spacing); a side left unset comes from elsewhere.</summary>
	Public Class Thickness
		Friend L, T, R, B As Unit

		Public WriteOnly Property All() As Unit
			Set(ByVal value As Unit)
				L = value : T = value : R = value : B = value
			End Set
		End Property

		Public Property Left() As Unit
			Get
				Return L
			End Get
			Set(ByVal value As Unit)
				L = value
			End Set
		End Property

		Public Property Top() As Unit
			Get
				Return T
			End Get
			Set(ByVal value As Unit)
				T = value
			End Set
		End Property

		Public Property Right() As Unit
			Get
				Return R
			End Get
			Set(ByVal value As Unit)
				R = value
			End Set
		End Property

		Public Property Bottom() As Unit
			Get
				Return B
			End Get
			Set(ByVal value As Unit)
				B = value
			End Set
		End Property

		Friend Function Side(ByVal i As Integer) As Unit
			Select Case i
				Case 0 : Return L
				Case 1 : Return T
				Case 2 : Return R
				Case Else : Return B
			End Select
		End Function

		Friend Function Copy() As Thickness
			Return CType(Me.MemberwiseClone(), Thickness)
		End Function
	End Class

	''' <summary>Lines on four sides (borders), plus inner lines for a table's grid lines.</summary>
	Public Class Borders
		Friend Sides(3) As LineDef

		Public WriteOnly Property All() As LineDef
			Set(ByVal value As LineDef)
				For i As Integer = 0 To 3
					Sides(i) = value
				Next
			End Set
		End Property

		Public Property Left() As LineDef
			Get
				Return Sides(0)
			End Get
			Set(ByVal value As LineDef)
				Sides(0) = value
			End Set
		End Property

		Public Property Top() As LineDef
			Get
				Return Sides(1)
			End Get
			Set(ByVal value As LineDef)
				Sides(1) = value
			End Set
		End Property

		Public Property Right() As LineDef
			Get
				Return Sides(2)
			End Get
			Set(ByVal value As LineDef)
				Sides(2) = value
			End Set
		End Property

		Public Property Bottom() As LineDef
			Get
				Return Sides(3)
			End Get
			Set(ByVal value As LineDef)
				Sides(3) = value
			End Set
		End Property

		Friend Function Copy() As Borders
			Dim b As Borders = CType(Me.MemberwiseClone(), Borders)
			b.Sides = CType(Sides.Clone(), LineDef())
			Return b
		End Function
	End Class

	Public Class GridLines
		Inherits Borders
	End Class

	Public Class ImageAlign
		Public Property AlignVert() As ImageAlignVertEnum = ImageAlignVertEnum.Center
		Public Property StretchHorz() As Boolean
		Public Property StretchVert() As Boolean
	End Class

	Public Class StyleCollection
		Inherits System.Collections.ObjectModel.Collection(Of Style)

		Private ReadOnly _owner As Style

		Friend Sub New(ByVal owner As Style)
			_owner = owner
		End Sub

		''' <summary>Adds a style that takes its values from the owner's.</summary>
		Public Overloads Function Add() As Style
			Dim s As New Style()
			s.Parent = _owner
			Me.Add(s)
			Return s
		End Function
	End Class

	''' <summary>The look of an object. A value not set comes from Parent; the font, text colour and
	''' alignment also come from AmbientParent and from the style of the object's container.</summary>
	Public Class Style
		Private _props As New Dictionary(Of String, Object)
		Private _padding As New Thickness()
		Private _spacing As New Thickness()
		Private _borders As New Borders()
		Private _gridLines As New GridLines()
		Private _imageAlign As New ImageAlign()
		Private _children As StyleCollection
		Friend Container As Style

		Public Property Parent() As Style
		Public Property AmbientParent() As Style

		Private Function GetP(ByVal name As String) As Object
			Dim v As Object = Nothing
			_props.TryGetValue(name, v)
			Return v
		End Function

		Private Sub SetP(ByVal name As String, ByVal value As Object)
			_props(name) = value
		End Sub

		''' <summary>The value set on this style or, for an ambient value, on its ambient chain.</summary>
		Friend Function Find(ByVal name As String, ByVal ambient As Boolean) As Object
			Dim seen As New HashSet(Of Style)
			Dim s As Style = Me
			Dim queue As New List(Of Style) From {Me}
			While queue.Count > 0
				s = queue(0)
				queue.RemoveAt(0)
				If s Is Nothing OrElse seen.Contains(s) Then Continue While
				seen.Add(s)
				Dim v As Object = s.GetP(name)
				If v IsNot Nothing Then Return v
				queue.Add(s.Parent)
				If ambient Then
					queue.Add(s.AmbientParent)
					queue.Add(s.Container)
				End If
			End While
			Return Nothing
		End Function

		''' <summary>A side of a thickness, borders or grid lines, looked up through Parent.</summary>
		Friend Function FindSide(ByVal what As String, ByVal i As Integer) As Object
			Dim s As Style = Me
			Dim n As Integer = 0
			While s IsNot Nothing AndAlso n < 20
				Select Case what
					Case "Padding" : If Not s._padding.Side(i).IsEmpty Then Return s._padding.Side(i)
					Case "Spacing" : If Not s._spacing.Side(i).IsEmpty Then Return s._spacing.Side(i)
					Case "Borders" : If s._borders.Sides(i) IsNot Nothing Then Return s._borders.Sides(i)
					Case "GridLines" : If s._gridLines.Sides(i) IsNot Nothing Then Return s._gridLines.Sides(i)
				End Select
				s = s.Parent
				n += 1
			End While
			Return Nothing
		End Function

		Friend Function HasImage() As Boolean
			Return GetP("BackgroundImage") IsNot Nothing
		End Function

		Public ReadOnly Property Children() As StyleCollection
			Get
				If _children Is Nothing Then _children = New StyleCollection(Me)
				Return _children
			End Get
		End Property

		''' <summary>The font used, with the bold, size and underline set on the style.</summary>
		Public Property Font() As Font
			Get
				Return EffectiveFont()
			End Get
			Set(ByVal value As Font)
				SetP("Font", value)
			End Set
		End Property

		Friend Function EffectiveFont() As Font
			Dim f As Font = TryCast(Find("Font", True), Font)
			If f Is Nothing Then f = New Font("Arial", 10)
			Dim size As Object = Find("FontSize", True)
			Dim bold As Object = Find("FontBold", True)
			Dim under As Object = Find("FontUnderline", True)
			If size Is Nothing AndAlso bold Is Nothing AndAlso under Is Nothing Then Return f
			Dim st As FontStyle = f.Style
			If bold IsNot Nothing Then st = If(CBool(bold), st Or FontStyle.Bold, st And Not FontStyle.Bold)
			If under IsNot Nothing Then st = If(CBool(under), st Or FontStyle.Underline, st And Not FontStyle.Underline)
			Return New Font(f.FontFamily, If(size Is Nothing, f.SizeInPoints, CSng(size)), st, GraphicsUnit.Point)
		End Function

		Public Property FontSize() As Single
			Get
				Return EffectiveFont().SizeInPoints
			End Get
			Set(ByVal value As Single)
				SetP("FontSize", value)
			End Set
		End Property

		Public Property FontBold() As Boolean
			Get
				Return EffectiveFont().Bold
			End Get
			Set(ByVal value As Boolean)
				SetP("FontBold", value)
			End Set
		End Property

		Public Property FontUnderline() As Boolean
			Get
				Return EffectiveFont().Underline
			End Get
			Set(ByVal value As Boolean)
				SetP("FontUnderline", value)
			End Set
		End Property

		Public Property BackColor() As Color
			Get
				Dim v As Object = Find("BackColor", False)
				Return If(v Is Nothing, Color.Transparent, CType(v, Color))
			End Get
			Set(ByVal value As Color)
				SetP("BackColor", value)
			End Set
		End Property

		Public Property TextColor() As Color
			Get
				Dim v As Object = Find("TextColor", True)
				Return If(v Is Nothing, Color.Black, CType(v, Color))
			End Get
			Set(ByVal value As Color)
				SetP("TextColor", value)
			End Set
		End Property

		Public Property TextAlignHorz() As AlignHorzEnum
			Get
				Dim v As Object = Find("TextAlignHorz", True)
				Return If(v Is Nothing, AlignHorzEnum.Left, CType(v, AlignHorzEnum))
			End Get
			Set(ByVal value As AlignHorzEnum)
				SetP("TextAlignHorz", value)
			End Set
		End Property

		Public Property WordWrap() As Boolean
			Get
				Dim v As Object = Find("WordWrap", True)
				Return v Is Nothing OrElse CBool(v)
			End Get
			Set(ByVal value As Boolean)
				SetP("WordWrap", value)
			End Set
		End Property

		''' <summary>Where the object sits across its parent when narrower than it.</summary>
		Public Property FlowAlign() As FlowAlignEnum
			Get
				Dim v As Object = Find("FlowAlign", False)
				Return If(v Is Nothing, FlowAlignEnum.Near, CType(v, FlowAlignEnum))
			End Get
			Set(ByVal value As FlowAlignEnum)
				SetP("FlowAlign", value)
			End Set
		End Property

		''' <summary>Where the children sit across this object when they set no FlowAlign.</summary>
		Public Property FlowAlignChildren() As FlowAlignEnum
			Get
				Dim v As Object = Find("FlowAlignChildren", False)
				Return If(v Is Nothing, FlowAlignEnum.Near, CType(v, FlowAlignEnum))
			End Get
			Set(ByVal value As FlowAlignEnum)
				SetP("FlowAlignChildren", value)
			End Set
		End Property

		Friend Function OwnFlowAlign() As Object
			Return Find("FlowAlign", False)
		End Function

		Public Property BackgroundImage() As Image
			Get
				Return TryCast(Find("BackgroundImage", False), Image)
			End Get
			Set(ByVal value As Image)
				SetP("BackgroundImage", value)
			End Set
		End Property

		Public ReadOnly Property BackgroundImageAlign() As ImageAlign
			Get
				Return _imageAlign
			End Get
		End Property

		Public ReadOnly Property Padding() As Thickness
			Get
				Return _padding
			End Get
		End Property

		Public ReadOnly Property Spacing() As Thickness
			Get
				Return _spacing
			End Get
		End Property

		Public ReadOnly Property Borders() As Borders
			Get
				Return _borders
			End Get
		End Property

		Public ReadOnly Property GridLines() As GridLines
			Get
				Return _gridLines
			End Get
		End Property

		Friend Function Copy() As Style
			Dim s As Style = CType(Me.MemberwiseClone(), Style)
			s._props = New Dictionary(Of String, Object)(_props)
			s._padding = _padding.Copy()
			s._spacing = _spacing.Copy()
			s._borders = _borders.Copy()
			s._gridLines = CType(_gridLines.Copy(), GridLines)
			s._children = Nothing
			Return s
		End Function
	End Class

	''' <summary>Looks a value up through a list of styles, the first that has it winning.</summary>
	Friend Class StyleChain
		Public ReadOnly Styles As New List(Of Style)

		Public Sub New(ByVal ParamArray styles() As Style)
			For Each s As Style In styles
				If s IsNot Nothing Then Me.Styles.Add(s)
			Next
		End Sub

		Public Function Find(ByVal name As String, ByVal ambient As Boolean) As Object
			For Each s As Style In Styles
				Dim v As Object = s.Find(name, ambient)
				If v IsNot Nothing Then Return v
			Next
			Return Nothing
		End Function

		Public Function Side(ByVal what As String, ByVal i As Integer) As Object
			For Each s As Style In Styles
				Dim v As Object = s.FindSide(what, i)
				If v IsNot Nothing Then Return v
			Next
			Return Nothing
		End Function

		Public Function SideMm(ByVal what As String, ByVal i As Integer, ByVal ctx As LayoutContext) As Double
			Dim v As Object = Side(what, i)
			If v Is Nothing Then Return 0
			Return CType(v, Unit).ToMm(ctx.DefaultUnit, ctx.PageWidth)
		End Function

		Public Function Font() As Font
			' Each style of the chain in turn is asked; the first one giving a value wins.
			Dim f As Font = TryCast(Find("Font", True), Font)
			If f Is Nothing Then f = New Font("Arial", 10)
			Dim size As Object = Find("FontSize", True)
			Dim bold As Object = Find("FontBold", True)
			Dim under As Object = Find("FontUnderline", True)
			If size Is Nothing AndAlso bold Is Nothing AndAlso under Is Nothing Then Return f
			Dim st As FontStyle = f.Style
			If bold IsNot Nothing Then st = If(CBool(bold), st Or FontStyle.Bold, st And Not FontStyle.Bold)
			If under IsNot Nothing Then st = If(CBool(under), st Or FontStyle.Underline, st And Not FontStyle.Underline)
			Return New Font(f.FontFamily, If(size Is Nothing, f.SizeInPoints, CSng(size)), st, GraphicsUnit.Point)
		End Function

		Public Function Value(Of T)(ByVal name As String, ByVal ambient As Boolean, ByVal def As T) As T
			Dim v As Object = Find(name, ambient)
			If v Is Nothing Then Return def
			Return CType(v, T)
		End Function
	End Class

#End Region

#Region "Render objects"

	Public Class RenderObjectCollection
		Inherits System.Collections.ObjectModel.Collection(Of RenderObject)

		Private ReadOnly _owner As RenderObject

		Friend Sub New(ByVal owner As RenderObject)
			_owner = owner
		End Sub

		Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RenderObject)
			MyBase.InsertItem(index, item)
			item.Style.Container = _owner.Style
		End Sub
	End Class

	''' <summary>Base of every object put into a document.</summary>
	Public Class RenderObject
		Implements ICloneable

		Private _style As New Style()
		Private _children As RenderObjectCollection

		Protected Sub New()
			_children = New RenderObjectCollection(Me)
		End Sub

		Public Property Name() As String = ""
		Public Property X() As Unit
		Public Property Y() As Unit
		Public Property Width() As Unit
		Public Property Height() As Unit
		Public Property BreakBefore() As BreakEnum = BreakEnum.None
		Public Property SplitVertBehavior() As SplitBehaviorEnum = SplitBehaviorEnum.SplitIfNeeded
		''' <summary>
		''' SplitHorzBehavior is stored but never read in this stub, so content wider than the page
		''' is not carried onto further pages, as ComponentOne can do.
		''' </summary>
		Public Property SplitHorzBehavior() As SplitBehaviorEnum = SplitBehaviorEnum.SplitIfNeeded

		Public ReadOnly Property Style() As Style
			Get
				Return _style
			End Get
		End Property

		Public ReadOnly Property Children() As RenderObjectCollection
			Get
				Return _children
			End Get
		End Property

		''' <summary>A copy of the object, its style and its children.</summary>
		Public Overridable Function Clone() As Object Implements ICloneable.Clone
			Dim c As RenderObject = CType(Me.MemberwiseClone(), RenderObject)
			c._style = _style.Copy()
			c._children = New RenderObjectCollection(c)
			For Each ch As RenderObject In _children
				c._children.Add(CType(ch.Clone(), RenderObject))
			Next
			Return c
		End Function

		''' <summary>Lays the object's own content out in the width given (padding excluded).</summary>
		Friend Overridable Function LayoutContent(ByVal ctx As LayoutContext, ByVal chain As StyleChain, ByVal width As Double, ByVal height As Double) As List(Of Band)
			Return Layout.Flow(ctx, Me, chain, width, height)
		End Function

		''' <summary>The width the object takes when none is set, or NaN to fill its parent.</summary>
		Friend Overridable Function NaturalWidth(ByVal ctx As LayoutContext, ByVal chain As StyleChain, ByVal avail As Double) As Double
			Return Double.NaN
		End Function
	End Class

	Public Class RenderArea
		Inherits RenderObject

		Public Sub New()
		End Sub

		Public Sub New(ByVal doc As C1PrintDocument)
		End Sub
	End Class

	Public Class RenderText
		Inherits RenderObject

		Public Property Text() As String = ""

		Public Sub New()
		End Sub

		Public Sub New(ByVal doc As C1PrintDocument)
		End Sub

		Public Sub New(ByVal text As String)
			Me.Text = text
		End Sub

		Public Sub New(ByVal text As String, ByVal font As Font, ByVal textColor As Color, ByVal textAlignHorz As AlignHorzEnum)
			Me.Text = text
			Me.Style.Font = font
			Me.Style.TextColor = textColor
			Me.Style.TextAlignHorz = textAlignHorz
		End Sub

		Friend Overrides Function LayoutContent(ByVal ctx As LayoutContext, ByVal chain As StyleChain, ByVal width As Double, ByVal height As Double) As List(Of Band)
			Dim txt As String = Text
			Dim h As Double = Layout.MeasureText(txt, chain, width)
			If Not Double.IsNaN(height) Then h = height
			' The whole text is one band, and a band is never split, so a text taller than the
			' page area runs past its bottom margin; ComponentOne splits a text object between
			' pages when its SplitVertBehavior allows it.
			Dim b As New Band(h, Sub(g, x, y, page) Layout.DrawText(g, page.Expand(txt), chain, x, y, width, h))
			b.Texts.Add(txt)
			Return New List(Of Band) From {b}
		End Function

		Friend Overrides Function NaturalWidth(ByVal ctx As LayoutContext, ByVal chain As StyleChain, ByVal avail As Double) As Double
			Return Double.NaN
		End Function
	End Class

	''' <summary>Text given as RTF, shown as its plain text.</summary>
	Public Class RenderRichText
		Inherits RenderText

		Public Sub New(ByVal rtf As String)
			' Only the plain text of the RTF is kept, so fonts, colours and other formatting in it
			' are lost; ComponentOne draws the rich text with its formatting.
			Me.Text = RtfToText(rtf)
		End Sub

		Private Shared Function RtfToText(ByVal rtf As String) As String
			If String.IsNullOrEmpty(rtf) OrElse Not rtf.TrimStart().StartsWith("{\rtf") Then Return If(rtf, "")
			Using box As New RichTextBox()
				box.Rtf = rtf
				Return box.Text
			End Using
		End Function
	End Class

	Public Class RenderImage
		Inherits RenderObject

		Public Property Image() As Image

		Public Sub New()
		End Sub

		Public Sub New(ByVal doc As C1PrintDocument)
		End Sub

		Public Sub New(ByVal image As Image)
			Me.Image = image
		End Sub

		Friend Overrides Function NaturalWidth(ByVal ctx As LayoutContext, ByVal chain As StyleChain, ByVal avail As Double) As Double
			If Image Is Nothing Then Return 0
			Return Math.Min(avail, Image.Width / Math.Max(1.0F, Image.HorizontalResolution) * 25.4)
		End Function

		Friend Overrides Function LayoutContent(ByVal ctx As LayoutContext, ByVal chain As StyleChain, ByVal width As Double, ByVal height As Double) As List(Of Band)
			Dim img As Image = Image
			Dim h As Double = height
			If Double.IsNaN(h) Then h = If(img Is Nothing OrElse img.Width = 0, 0, width * img.Height / img.Width)
			Dim b As New Band(h, Sub(g, x, y, page)
									 If img IsNot Nothing AndAlso width > 0 AndAlso h > 0 Then g.G.DrawImage(img, g.Rect(x, y, width, h))
								 End Sub)
			Return New List(Of Band) From {b}
		End Function
	End Class

#End Region

#Region "Tables"

	''' <summary>A row or a column of a table.</summary>
	Public Class TableVector
		Private ReadOnly _style As New Style()
		Private ReadOnly _cellStyle As New Style()

		Public ReadOnly Property Style() As Style
			Get
				Return _style
			End Get
		End Property

		''' <summary>The style of the cells of this row or column.</summary>
		Public ReadOnly Property CellStyle() As Style
			Get
				Return _cellStyle
			End Get
		End Property

		Public Property Visible() As Boolean = True
	End Class

	Public Class TableRow
		Inherits TableVector

		Public Property Height() As Unit
		''' <summary>
		''' PageBreakBehavior and CanSplit are stored but never read by this stub's layout: a table
		''' breaks pages only between row bands, and it splits a row only when a cell's object gives
		''' several bands, whereas ComponentOne uses both settings when it paginates.
		''' </summary>
		Public Property PageBreakBehavior() As PageBreakBehaviorEnum = PageBreakBehaviorEnum.Auto
		Public Property CanSplit() As Boolean
	End Class

	Public Class TableCol
		Inherits TableVector

		Public Property Width() As Unit
	End Class

	Public Class TableCell
		Private ReadOnly _style As New Style()

		Friend Sub New(ByVal table As RenderTable)
			_style.Container = table.Style
		End Sub

		Public Property Text() As String = ""
		Public Property SpanCols() As Integer = 1
		Public Property SpanRows() As Integer = 1
		Public Property RenderObject() As RenderObject

		Public ReadOnly Property Style() As Style
			Get
				Return _style
			End Get
		End Property

		Friend Function Copy(ByVal table As RenderTable) As TableCell
			Dim c As New TableCell(table)
			c.Text = Text
			c.SpanCols = SpanCols
			c.SpanRows = SpanRows
			If RenderObject IsNot Nothing Then c.RenderObject = CType(RenderObject.Clone(), RenderObject)
			Return c
		End Function
	End Class

	''' <summary>The cells of a table; asking for a cell makes its row and column exist.</summary>
	Public Class TableCellCollection
		Private ReadOnly _table As RenderTable
		Friend Cells As New Dictionary(Of Long, TableCell)

		Friend Sub New(ByVal table As RenderTable)
			_table = table
		End Sub

		Friend Shared Function Key(ByVal row As Integer, ByVal col As Integer) As Long
			Return CLng(row) * 100000L + col
		End Function

		Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As TableCell
			Get
				_table.Rows.Ensure(row)
				_table.Cols.Ensure(col)
				Dim c As TableCell = Nothing
				If Not Cells.TryGetValue(Key(row, col), c) Then
					c = New TableCell(_table)
					Cells(Key(row, col)) = c
				End If
				Return c
			End Get
		End Property

		Friend Function Peek(ByVal row As Integer, ByVal col As Integer) As TableCell
			Dim c As TableCell = Nothing
			Cells.TryGetValue(Key(row, col), c)
			Return c
		End Function
	End Class

	''' <summary>The rows or the columns of a table; asking for one makes it and those before it exist.</summary>
	Public Class TableVectorCollection(Of T As {TableVector, New})
		Friend ReadOnly List As New List(Of T)

		Public Property Count() As Integer
			Get
				Return List.Count
			End Get
			Set(ByVal value As Integer)
				Ensure(value - 1)
				While List.Count > value
					List.RemoveAt(List.Count - 1)
				End While
			End Set
		End Property

		Default Public ReadOnly Property Item(ByVal index As Integer) As T
			Get
				Ensure(index)
				Return List(index)
			End Get
		End Property

		Friend Sub Ensure(ByVal index As Integer)
			While List.Count <= index
				List.Add(New T())
			End While
		End Sub
	End Class

	Public Class TableRowCollection
		Inherits TableVectorCollection(Of TableRow)

		Private ReadOnly _table As RenderTable

		Friend Sub New(ByVal table As RenderTable)
			_table = table
		End Sub

		''' <summary>Inserts count empty rows at index; the rows below and their cells move down.</summary>
		Public Sub Insert(ByVal index As Integer, ByVal count As Integer)
			Ensure(index - 1)
			For i As Integer = 1 To count
				List.Insert(index, New TableRow())
			Next
			Dim moved As New Dictionary(Of Long, TableCell)
			For Each kv As KeyValuePair(Of Long, TableCell) In _table.Cells.Cells
				Dim r As Integer = CInt(kv.Key \ 100000L)
				Dim c As Integer = CInt(kv.Key Mod 100000L)
				moved(TableCellCollection.Key(If(r >= index, r + count, r), c)) = kv.Value
			Next
			_table.Cells.Cells = moved
		End Sub
	End Class

	Public Class TableColCollection
		Inherits TableVectorCollection(Of TableCol)
	End Class

	''' <summary>A run of rows sharing a style.</summary>
	Public Class TableVectorGroup
		''' <summary>
		''' A group here carries only a style. ComponentOne's row groups also take a Header setting
		''' that repeats them at the top of each page; this stub has no such member.
		''' </summary>
		Private ReadOnly _style As New Style()
		Friend ReadOnly First As Integer
		Friend ReadOnly Count As Integer

		Friend Sub New(ByVal first As Integer, ByVal count As Integer)
			Me.First = first
			Me.Count = count
		End Sub

		Public ReadOnly Property Style() As Style
			Get
				Return _style
			End Get
		End Property
	End Class

	Public Class TableVectorGroupCollection
		Friend ReadOnly Groups As New List(Of TableVectorGroup)

		''' <summary>The group of count rows from first, made when first asked for.</summary>
		Default Public ReadOnly Property Item(ByVal first As Integer, ByVal count As Integer) As TableVectorGroup
			Get
				For Each g As TableVectorGroup In Groups
					If g.First = first AndAlso g.Count = count Then Return g
				Next
				Dim n As New TableVectorGroup(first, count)
				Groups.Add(n)
				Return n
			End Get
		End Property
	End Class

	Public Class RenderTable
		Inherits RenderObject

		Private _cells As TableCellCollection
		Private _rows As TableRowCollection
		Private _cols As New TableColCollection()
		Private _cellStyle As New Style()
		Private _rowGroups As New TableVectorGroupCollection()
		''' <summary>The first rows, drawn again at the top of each page the table runs onto.</summary>
		Friend HeaderRows As Integer

		Public Sub New()
			_cells = New TableCellCollection(Me)
			_rows = New TableRowCollection(Me)
		End Sub

		Public Sub New(ByVal doc As C1PrintDocument)
			Me.New()
		End Sub

		Public ReadOnly Property Cells() As TableCellCollection
			Get
				Return _cells
			End Get
		End Property

		Public ReadOnly Property Rows() As TableRowCollection
			Get
				Return _rows
			End Get
		End Property

		Public ReadOnly Property Cols() As TableColCollection
			Get
				Return _cols
			End Get
		End Property

		''' <summary>The style of every cell of the table.</summary>
		Public ReadOnly Property CellStyle() As Style
			Get
				Return _cellStyle
			End Get
		End Property

		Public ReadOnly Property RowGroups() As TableVectorGroupCollection
			Get
				Return _rowGroups
			End Get
		End Property

		Public Overrides Function Clone() As Object
			Dim t As RenderTable = CType(MyBase.Clone(), RenderTable)
			t._cells = New TableCellCollection(t)
			t._rows = New TableRowCollection(t)
			t._rows.Count = _rows.Count
			t._cols = New TableColCollection()
			t._cols.Count = _cols.Count
			For i As Integer = 0 To _cols.Count - 1
				t._cols(i).Width = _cols(i).Width
			Next
			For i As Integer = 0 To _rows.Count - 1
				t._rows(i).Height = _rows(i).Height
			Next
			For Each kv As KeyValuePair(Of Long, TableCell) In _cells.Cells
				t._cells.Cells(kv.Key) = kv.Value.Copy(t)
			Next
			t._cellStyle = _cellStyle.Copy()
			Return t
		End Function

		''' <summary>Widths of the columns in millimetres for a table of the given width.</summary>
		Friend Function ColumnWidths(ByVal ctx As LayoutContext, ByVal width As Double) As Double()
			Dim n As Integer = _cols.Count
			Dim w(n - 1) As Double
			Dim fixedSum As Double = 0
			Dim free As Integer = 0
			For i As Integer = 0 To n - 1
				Dim u As Unit = _cols(i).Width
				If u.IsEmpty OrElse u.Kind = Unit.Kinds.Auto Then
					w(i) = Double.NaN
					free += 1
				Else
					w(i) = u.ToMm(ctx.DefaultUnit, width)
					fixedSum += w(i)
				End If
			Next
			Dim share As Double = If(free > 0, Math.Max(0, width - fixedSum) / free, 0)
			For i As Integer = 0 To n - 1
				If Double.IsNaN(w(i)) Then w(i) = share
			Next
			Return w
		End Function

		Friend Overrides Function NaturalWidth(ByVal ctx As LayoutContext, ByVal chain As StyleChain, ByVal avail As Double) As Double
			' With every column at a fixed width, the table is as wide as its columns.
			If _cols.Count = 0 Then Return Double.NaN
			Dim sum As Double = 0
			For Each c As TableCol In _cols.List
				If Not c.Width.IsFixed Then Return Double.NaN
				sum += c.Width.ToMm(ctx.DefaultUnit, avail)
			Next
			Return sum
		End Function

		Friend Overrides Function LayoutContent(ByVal ctx As LayoutContext, ByVal chain As StyleChain, ByVal width As Double, ByVal height As Double) As List(Of Band)
			Return Layout.Table(ctx, Me, chain, width)
		End Function

		Friend Function GroupStyles(ByVal row As Integer) As IEnumerable(Of Style)
			Return From g In _rowGroups.Groups Where row >= g.First AndAlso row < g.First + g.Count Select g.Style
		End Function
	End Class

#End Region

#Region "Layout"

	''' <summary>What a page is laid out for.</summary>
	Friend Class LayoutContext
		Public DefaultUnit As UnitTypeEnum = UnitTypeEnum.Mm
		Public PageWidth As Double
		Public PageHeight As Double
	End Class

	''' <summary>The page a band is drawn on: its number and the count, for [PageNo] and [PageCount].</summary>
	Friend Class PageInfo
		Public PageNo As Integer
		Public PageCount As Integer

		Public Function Expand(ByVal text As String) As String
			If text Is Nothing Then Return ""
			Return text.Replace("[PageNo]", PageNo.ToString()).Replace("[PageCount]", PageCount.ToString())
		End Function
	End Class

	''' <summary>A Graphics measuring in pixels at a resolution, drawn on in millimetres.</summary>
	Friend Class Canvas
		Public ReadOnly G As Graphics
		Public ReadOnly Dpi As Single

		Public Sub New(ByVal g As Graphics, ByVal dpi As Single)
			Me.G = g
			Me.Dpi = dpi
		End Sub

		Public Function P(ByVal mm As Double) As Single
			Return CSng(mm * Dpi / 25.4)
		End Function

		Public Function Rect(ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal h As Double) As RectangleF
			Return New RectangleF(P(x), P(y), P(w), P(h))
		End Function

		''' <summary>The font sized in pixels at this resolution.</summary>
		Public Shared Function PixelFont(ByVal f As Font, ByVal dpi As Single) As Font
			Return New Font(f.FontFamily, f.SizeInPoints * dpi / 72.0F, f.Style, GraphicsUnit.Pixel)
		End Function
	End Class

	Friend Delegate Sub BandDrawer(ByVal g As Canvas, ByVal x As Double, ByVal y As Double, ByVal page As PageInfo)

	''' <summary>A horizontal slice of laid-out content that is never split across pages.</summary>
	Friend Class Band
		Public Height As Double
		Public Draw As BandDrawer
		Public BreakBefore As Boolean
		''' <summary>Drawn first on a page that this band starts (its table's header rows).</summary>
		Public Header As Band
		Public ReadOnly Texts As New List(Of String)

		Public Sub New(ByVal height As Double, ByVal draw As BandDrawer)
			Me.Height = height
			Me.Draw = draw
		End Sub

		''' <summary>One band drawing the given ones one under the other.</summary>
		Public Shared Function Join(ByVal bands As List(Of Band)) As Band
			Dim parts As List(Of Band) = New List(Of Band)(bands)
			Dim h As Double = parts.Sum(Function(b) b.Height)
			Dim j As New Band(h, Sub(g, x, y, page)
									 Dim yy As Double = y
									 For Each p As Band In parts
										 p.Draw(g, x, yy, page)
										 yy += p.Height
									 Next
								 End Sub)
			For Each p As Band In parts
				j.Texts.AddRange(p.Texts)
			Next
			j.BreakBefore = parts.Count > 0 AndAlso parts(0).BreakBefore
			Return j
		End Function
	End Class

	Friend NotInheritable Class Layout
		Private Sub New()
		End Sub

		Private Shared ReadOnly _measure As Graphics = MakeMeasure()

		Private Shared Function MakeMeasure() As Graphics
			Dim bmp As New Bitmap(10, 10)
			Return Graphics.FromImage(bmp)
		End Function

		Private Shared Function TextFormat(ByVal chain As StyleChain) As StringFormat
			Dim sf As New StringFormat(StringFormat.GenericTypographic)
			sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
			If Not chain.Value(Of Boolean)("WordWrap", True, True) Then sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap
			Select Case chain.Value(Of AlignHorzEnum)("TextAlignHorz", True, AlignHorzEnum.Left)
				Case AlignHorzEnum.Center : sf.Alignment = StringAlignment.Center
				Case AlignHorzEnum.Right : sf.Alignment = StringAlignment.Far
				' Justify falls through to left alignment in this stub; ComponentOne spreads
				' justified lines over the full width.
				Case Else : sf.Alignment = StringAlignment.Near
			End Select
			Return sf
		End Function

		Friend Shared Function MeasureText(ByVal text As String, ByVal chain As StyleChain, ByVal width As Double) As Double
			Dim f As Font = chain.Font()
			Dim t As String = If(String.IsNullOrEmpty(text), " ", text.Replace("[PageNo]", "999").Replace("[PageCount]", "999"))
			SyncLock _measure
				Using sf As StringFormat = TextFormat(chain)
					' Measured in pixels at 300 dpi, returned in millimetres.
					Using pf As Font = Canvas.PixelFont(f, 300)
						Dim sz As SizeF = _measure.MeasureString(t, pf, New SizeF(CSng(Math.Max(1, width) * 300 / 25.4), 10000000.0F), sf)
						Return Math.Max(sz.Height, pf.GetHeight(_measure)) * 25.4 / 300
					End Using
				End Using
			End SyncLock
		End Function

		Friend Shared Sub DrawText(ByVal g As Canvas, ByVal text As String, ByVal chain As StyleChain, ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double)
			If String.IsNullOrEmpty(text) Then Return
			Dim f As Font = chain.Font()
			Using sf As StringFormat = TextFormat(chain)
				Using b As New SolidBrush(chain.Value(Of Color)("TextColor", True, Color.Black))
					Using pf As Font = Canvas.PixelFont(f, g.Dpi)
						g.G.DrawString(text, pf, b, g.Rect(x, y, Math.Max(1, width), Math.Max(1, height) + 0.5), sf)
					End Using
				End Using
			End Using
		End Sub

		''' <summary>Lays out an object in the width of its parent: spacing, width, flow alignment,
		''' padding, background and borders around its content.</summary>
		Friend Shared Function LayoutObject(ByVal ctx As LayoutContext, ByVal ro As RenderObject, ByVal ambient As StyleChain, ByVal availW As Double, ByVal availH As Double, ByVal parentFlow As FlowAlignEnum) As List(Of Band)
			Dim own As New StyleChain(ro.Style)
			Dim chain As New StyleChain(ro.Style)
			chain.Styles.AddRange(ambient.Styles)
			Dim sp(3), pd(3) As Double
			For i As Integer = 0 To 3
				sp(i) = own.SideMm("Spacing", i, ctx)
				pd(i) = own.SideMm("Padding", i, ctx)
			Next
			Dim room As Double = Math.Max(0, availW - sp(0) - sp(2))
			Dim w As Double
			If ro.Width.IsEmpty OrElse ro.Width.Kind = Unit.Kinds.Auto Then
				w = ro.NaturalWidth(ctx, chain, room)
				If Double.IsNaN(w) Then w = room Else w += pd(0) + pd(2)
			Else
				w = ro.Width.ToMm(ctx.DefaultUnit, availW)
			End If
			Dim h As Double = Double.NaN
			If Not ro.Height.IsEmpty AndAlso ro.Height.Kind <> Unit.Kinds.Auto Then h = ro.Height.ToMm(ctx.DefaultUnit, availH)
			Dim flow As FlowAlignEnum = parentFlow
			Dim ownFlow As Object = ro.Style.OwnFlowAlign()
			If ownFlow IsNot Nothing Then flow = CType(ownFlow, FlowAlignEnum)
			Dim offX As Double = sp(0)
			If w < room Then
				If flow = FlowAlignEnum.Center Then offX = sp(0) + (room - w) / 2
				If flow = FlowAlignEnum.Far Then offX = sp(0) + room - w
			End If
			Dim innerW As Double = Math.Max(0, w - pd(0) - pd(2))
			Dim innerH As Double = If(Double.IsNaN(h), Double.NaN, Math.Max(0, h - pd(1) - pd(3)))
			Dim content As List(Of Band) = ro.LayoutContent(ctx, chain, innerW, innerH)
			If Not Double.IsNaN(h) OrElse ro.SplitVertBehavior = SplitBehaviorEnum.Never Then
				If content.Count <> 1 Then content = New List(Of Band) From {Band.Join(content)}
				If Not Double.IsNaN(innerH) Then content(0).Height = innerH
			End If
			If content.Count = 0 Then content.Add(New Band(0, Sub(g, x, y, page) Return))
			Dim back As Color = own.Value(Of Color)("BackColor", False, Color.Transparent)
			Dim borders(3) As LineDef
			For i As Integer = 0 To 3
				borders(i) = TryCast(own.Side("Borders", i), LineDef)
			Next
			Dim result As New List(Of Band)
			Dim heads As New Dictionary(Of Band, Band)
			For k As Integer = 0 To content.Count - 1
				Dim inner As Band = content(k)
				Dim first As Boolean = (k = 0)
				Dim last As Boolean = (k = content.Count - 1)
				Dim topGap As Double = If(first, sp(1) + pd(1), 0)
				Dim boxTop As Double = If(first, sp(1), 0)
				Dim bandH As Double = topGap + inner.Height + If(last, pd(3) + sp(3), 0)
				Dim boxH As Double = bandH - boxTop - If(last, sp(3), 0)
				Dim b As New Band(bandH, Sub(g, x, y, page)
											 Dim bx As Double = x + offX
											 Dim by As Double = y + boxTop
											 ' Only the object's BackColor is painted here, not
											 ' its BackgroundImage; this stub draws background
											 ' images for table cells alone, in DrawCellBack,
											 ' whereas ComponentOne draws them for any render
											 ' object.
											 If back.A > 0 Then
												 Using br As New SolidBrush(back)
													 g.G.FillRectangle(br, g.Rect(bx, by, w, boxH))
												 End Using
											 End If
											 inner.Draw(g, bx + pd(0), y + topGap, page)
											 If borders(0) IsNot Nothing Then borders(0).Draw(g, bx, by, bx, by + boxH)
											 If borders(2) IsNot Nothing Then borders(2).Draw(g, bx + w, by, bx + w, by + boxH)
											 If first AndAlso borders(1) IsNot Nothing Then borders(1).Draw(g, bx, by, bx + w, by)
											 If last AndAlso borders(3) IsNot Nothing Then borders(3).Draw(g, bx, by + boxH, bx + w, by + boxH)
										 End Sub)
				b.Texts.AddRange(inner.Texts)
				b.BreakBefore = inner.BreakBefore
				Dim ih As Band = inner.Header
				If ih IsNot Nothing AndAlso Not heads.ContainsKey(ih) Then
					heads(ih) = New Band(ih.Height, Sub(g, x, y, page) ih.Draw(g, x + offX + pd(0), y, page))
					heads(ih).Texts.AddRange(ih.Texts)
				End If
				If ih IsNot Nothing Then b.Header = heads(ih)
				result.Add(b)
			Next
			If ro.BreakBefore = BreakEnum.Page Then result(0).BreakBefore = True
			Return result
		End Function

		''' <summary>The children of an object one under the other, or at their X and Y when set.</summary>
		Friend Shared Function Flow(ByVal ctx As LayoutContext, ByVal ro As RenderObject, ByVal chain As StyleChain, ByVal width As Double, ByVal height As Double) As List(Of Band)
			Dim result As New List(Of Band)
			' When any child has X or Y set, every child is placed by its own X and Y, and an
			' unset one counts as 0, so a sibling with no position lands at the top-left corner;
			' ComponentOne keeps children without a position in the flow after the previous one.
			Dim placed As Boolean = ro.Children.Any(Function(c) Not c.X.IsEmpty OrElse Not c.Y.IsEmpty)
			Dim childFlow As FlowAlignEnum = ro.Style.FlowAlignChildren
			If placed Then
				' Children at given places: one band as high as the object or its lowest child.
				Dim items As New List(Of Tuple(Of Double, Double, Band))
				Dim bottom As Double = 0
				For Each c As RenderObject In ro.Children
					Dim cx As Double = c.X.ToMm(ctx.DefaultUnit, width)
					Dim cy As Double = c.Y.ToMm(ctx.DefaultUnit, height)
					Dim bands As List(Of Band) = LayoutObject(ctx, c, chain, width - cx, If(Double.IsNaN(height), Double.NaN, height - cy), FlowAlignEnum.Near)
					Dim j As Band = Band.Join(bands)
					items.Add(Tuple.Create(cx, cy, j))
					bottom = Math.Max(bottom, cy + j.Height)
				Next
				Dim h As Double = If(Double.IsNaN(height), bottom, height)
				Dim b As New Band(h, Sub(g, x, y, page)
										 For Each it As Tuple(Of Double, Double, Band) In items
											 it.Item3.Draw(g, x + it.Item1, y + it.Item2, page)
										 Next
									 End Sub)
				For Each it As Tuple(Of Double, Double, Band) In items
					b.Texts.AddRange(it.Item3.Texts)
				Next
				result.Add(b)
				Return result
			End If
			For Each c As RenderObject In ro.Children
				result.AddRange(LayoutObject(ctx, c, chain, width, Double.NaN, childFlow))
			Next
			Return result
		End Function

		''' <summary>A table: one band a row (rows joined by a cell spanning them), a row holding a
		''' split object giving one band for each of the object's bands.</summary>
		Friend Shared Function Table(ByVal ctx As LayoutContext, ByVal t As RenderTable, ByVal chain As StyleChain, ByVal width As Double) As List(Of Band)
			Dim result As New List(Of Band)
			Dim nRows As Integer = t.Rows.Count
			Dim nCols As Integer = t.Cols.Count
			If nRows = 0 OrElse nCols = 0 Then Return result
			Dim cw As Double() = t.ColumnWidths(ctx, width)
			Dim cx(nCols) As Double
			For i As Integer = 0 To nCols - 1
				cx(i + 1) = cx(i) + cw(i)
			Next
			Dim tableLines(3) As LineDef
			For i As Integer = 0 To 3
				tableLines(i) = TryCast(New StyleChain(t.Style).Side("GridLines", i), LineDef)
			Next
			' Cells covered by another cell's span are not drawn.
			Dim covered As New HashSet(Of Long)
			For r As Integer = 0 To nRows - 1
				For c As Integer = 0 To nCols - 1
					Dim cell As TableCell = t.Cells.Peek(r, c)
					If cell Is Nothing OrElse covered.Contains(TableCellCollection.Key(r, c)) Then Continue For
					For rr As Integer = r To Math.Min(nRows - 1, r + Math.Max(1, cell.SpanRows) - 1)
						For cc As Integer = c To Math.Min(nCols - 1, c + Math.Max(1, cell.SpanCols) - 1)
							If rr <> r OrElse cc <> c Then covered.Add(TableCellCollection.Key(rr, cc))
						Next
					Next
				Next
			Next
			' Lay out every cell.
			Dim cellBands As New Dictionary(Of Long, List(Of Band))
			Dim cellChains As New Dictionary(Of Long, StyleChain)
			Dim cellPad As New Dictionary(Of Long, Double())
			Dim rowH(nRows - 1) As Double
			Dim spanEnd(nRows - 1) As Integer
			For r As Integer = 0 To nRows - 1
				spanEnd(r) = r
			Next
			For r As Integer = 0 To nRows - 1
				Dim row As TableRow = t.Rows(r)
				For c As Integer = 0 To nCols - 1
					If covered.Contains(TableCellCollection.Key(r, c)) Then Continue For
					Dim cell As TableCell = t.Cells.Peek(r, c)
					Dim styles As New List(Of Style)
					If cell IsNot Nothing Then styles.Add(cell.Style)
					styles.Add(row.CellStyle)
					styles.Add(t.Cols(c).CellStyle)
					styles.Add(row.Style)
					styles.Add(t.Cols(c).Style)
					styles.AddRange(t.GroupStyles(r))
					styles.Add(t.CellStyle)
					Dim cc As New StyleChain(styles.ToArray())
					cc.Styles.AddRange(chain.Styles)
					Dim span As Integer = If(cell Is Nothing, 1, Math.Max(1, cell.SpanCols))
					Dim w As Double = cx(Math.Min(nCols, c + span)) - cx(c)
					Dim pad(3) As Double
					For i As Integer = 0 To 3
						pad(i) = New StyleChain(styles.ToArray()).SideMm("Padding", i, ctx)
					Next
					Dim innerW As Double = Math.Max(0, w - pad(0) - pad(2))
					Dim rowFixed As Double = If(row.Height.IsFixed, row.Height.ToMm(ctx.DefaultUnit, Double.NaN), Double.NaN)
					Dim bands As List(Of Band)
					If cell IsNot Nothing AndAlso cell.RenderObject IsNot Nothing Then
						Dim innerH As Double = If(Double.IsNaN(rowFixed), Double.NaN, Math.Max(0, rowFixed - pad(1) - pad(3)))
						bands = LayoutObject(ctx, cell.RenderObject, cc, innerW, innerH, FlowAlignEnum.Near)
					Else
						Dim txt As String = If(cell Is Nothing, "", cell.Text)
						Dim th As Double = If(String.IsNullOrEmpty(txt), 0, MeasureText(txt, cc, innerW))
						Dim b As New Band(th, Sub(g, x, y, page) DrawText(g, page.Expand(txt), cc, x, y, innerW, th))
						If Not String.IsNullOrEmpty(txt) Then b.Texts.Add(txt)
						bands = New List(Of Band) From {b}
					End If
					Dim k As Long = TableCellCollection.Key(r, c)
					cellBands(k) = bands
					cellChains(k) = cc
					cellPad(k) = pad
					Dim contentH As Double = bands.Sum(Function(b) b.Height) + pad(1) + pad(3)
					Dim rspan As Integer = If(cell Is Nothing, 1, Math.Max(1, cell.SpanRows))
					If rspan = 1 Then
						rowH(r) = Math.Max(rowH(r), contentH)
					Else
						spanEnd(r) = Math.Max(spanEnd(r), Math.Min(nRows - 1, r + rspan - 1))
					End If
				Next
				If row.Height.IsFixed Then rowH(r) = row.Height.ToMm(ctx.DefaultUnit, Double.NaN)
			Next
			' Rows spanned by a cell grow the last of them when the cell needs more room.
			For r As Integer = 0 To nRows - 1
				For c As Integer = 0 To nCols - 1
					Dim cell As TableCell = t.Cells.Peek(r, c)
					If cell Is Nothing OrElse cell.SpanRows <= 1 OrElse Not cellBands.ContainsKey(TableCellCollection.Key(r, c)) Then Continue For
					Dim last As Integer = Math.Min(nRows - 1, r + cell.SpanRows - 1)
					Dim need As Double = cellBands(TableCellCollection.Key(r, c)).Sum(Function(b) b.Height) + cellPad(TableCellCollection.Key(r, c))(1) + cellPad(TableCellCollection.Key(r, c))(3)
					Dim have As Double = 0
					For rr As Integer = r To last
						have += rowH(rr)
					Next
					If need > have Then rowH(last) += need - have
				Next
			Next
			' Row groups joined by a spanning cell.
			Dim r0 As Integer = 0
			Dim headBands As Integer = 0
			While r0 < nRows
				If r0 <= t.HeaderRows AndAlso t.HeaderRows < nRows Then headBands = result.Count
				Dim r1 As Integer = spanEnd(r0)
				Dim rr As Integer = r0
				While rr <= r1
					r1 = Math.Max(r1, spanEnd(rr))
					rr += 1
				End While
				Dim rowTops(r1 - r0 + 1) As Double
				For i As Integer = r0 To r1
					rowTops(i - r0 + 1) = rowTops(i - r0) + rowH(i)
				Next
				Dim groupStart As Integer = r0
				Dim groupEnd As Integer = r1
				' A single row whose one cell holds a split object gives several bands.
				Dim splitKey As Long = -1
				If r0 = r1 Then
					For c As Integer = 0 To nCols - 1
						Dim k As Long = TableCellCollection.Key(r0, c)
						If cellBands.ContainsKey(k) AndAlso cellBands(k).Count > 1 Then splitKey = k
					Next
				End If
				If splitKey >= 0 Then
					Dim parts As List(Of Band) = cellBands(splitKey)
					Dim pad As Double() = cellPad(splitKey)
					Dim sc As Integer = CInt(splitKey Mod 100000L)
					For p As Integer = 0 To parts.Count - 1
						Dim part As Band = parts(p)
						Dim firstPart As Boolean = (p = 0)
						Dim lastPart As Boolean = (p = parts.Count - 1)
						Dim othersH As Double = 0
						If firstPart Then
							For c As Integer = 0 To nCols - 1
								Dim k As Long = TableCellCollection.Key(r0, c)
								If k <> splitKey AndAlso cellBands.ContainsKey(k) Then othersH = Math.Max(othersH, cellBands(k).Sum(Function(b) b.Height) + cellPad(k)(1) + cellPad(k)(3))
							Next
						End If
						Dim top As Double = If(firstPart, pad(1), 0)
						Dim bh As Double = Math.Max(othersH, top + part.Height + If(lastPart, pad(3), 0))
						Dim rowIdx As Integer = r0
						Dim bandDraw As BandDrawer = Sub(g, x, y, page)
														 If firstPart Then
															 DrawRowCells(g, t, x, y, rowIdx, rowIdx, New Double() {0, bh}, cx, cellBands, cellChains, cellPad, covered, tableLines, page, splitKey)
														 End If
														 DrawCellBack(g, cellChains(splitKey), x + cx(sc), y, cx(Math.Min(nCols, sc + Math.Max(1, t.Cells.Peek(rowIdx, sc).SpanCols))) - cx(sc), bh)
														 part.Draw(g, x + cx(sc) + pad(0), y + top, page)
													 End Sub
						Dim nb As New Band(bh, bandDraw)
						nb.Texts.AddRange(part.Texts)
						result.Add(nb)
					Next
				Else
					Dim tops As Double() = rowTops
					Dim gh As Double = rowTops(rowTops.Length - 1)
					Dim nb As New Band(gh, Sub(g, x, y, page) DrawRowCells(g, t, x, y, groupStart, groupEnd, tops, cx, cellBands, cellChains, cellPad, covered, tableLines, page, -1))
					For i As Integer = r0 To r1
						For c As Integer = 0 To nCols - 1
							Dim k As Long = TableCellCollection.Key(i, c)
							If cellBands.ContainsKey(k) Then
								For Each b As Band In cellBands(k)
									nb.Texts.AddRange(b.Texts)
								Next
							End If
						Next
					Next
					result.Add(nb)
				End If
				r0 = r1 + 1
			End While
			If headBands > 0 Then
				Dim head As Band = Band.Join(result.GetRange(0, headBands))
				For i As Integer = headBands To result.Count - 1
					result(i).Header = head
				Next
			End If
			Return result
		End Function

		Private Shared Sub DrawCellBack(ByVal g As Canvas, ByVal cc As StyleChain, ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal h As Double)
			Dim back As Color = cc.Value(Of Color)("BackColor", False, Color.Transparent)
			If back.A > 0 Then
				Using br As New SolidBrush(back)
					g.G.FillRectangle(br, g.Rect(x, y, w, h))
				End Using
			End If
			' BackgroundImageAlign is ignored, so the picture is always scaled and centred as
			' below; ComponentOne places it by that style's alignment and stretch settings.
			Dim img As Image = TryCast(cc.Find("BackgroundImage", False), Image)
			If img IsNot Nothing AndAlso w > 0 AndAlso h > 0 Then
				' The picture fills the cell, keeping its proportions, centred.
				Dim ratio As Double = Math.Min(w / img.Width, h / img.Height)
				Dim iw As Double = img.Width * ratio
				Dim ih As Double = img.Height * ratio
				g.G.DrawImage(img, g.Rect(x + (w - iw) / 2, y + (h - ih) / 2, iw, ih))
			End If
		End Sub

		''' <summary>Draws the cells of rows first to last: background, content, cell borders and
		''' the table's grid lines.</summary>
		Private Shared Sub DrawRowCells(ByVal g As Canvas, ByVal t As RenderTable, ByVal x As Double, ByVal y As Double, ByVal first As Integer, ByVal last As Integer, ByVal tops As Double(), ByVal cx As Double(), ByVal cellBands As Dictionary(Of Long, List(Of Band)), ByVal cellChains As Dictionary(Of Long, StyleChain), ByVal cellPad As Dictionary(Of Long, Double()), ByVal covered As HashSet(Of Long), ByVal tableLines As LineDef(), ByVal page As PageInfo, ByVal skipContent As Long)
			Dim nCols As Integer = cx.Length - 1
			For r As Integer = first To last
				For c As Integer = 0 To nCols - 1
					Dim k As Long = TableCellCollection.Key(r, c)
					If covered.Contains(k) OrElse Not cellBands.ContainsKey(k) Then Continue For
					Dim cell As TableCell = t.Cells.Peek(r, c)
					Dim cs As Integer = If(cell Is Nothing, 1, Math.Max(1, cell.SpanCols))
					Dim rs As Integer = If(cell Is Nothing, 1, Math.Max(1, cell.SpanRows))
					Dim x0 As Double = x + cx(c)
					Dim x1 As Double = x + cx(Math.Min(nCols, c + cs))
					Dim y0 As Double = y + tops(r - first)
					Dim y1 As Double = y + tops(Math.Min(last, r + rs - 1) - first + 1)
					Dim cc As StyleChain = cellChains(k)
					If k <> skipContent Then
						DrawCellBack(g, cc, x0, y0, x1 - x0, y1 - y0)
						Dim pad As Double() = cellPad(k)
						Dim yy As Double = y0 + pad(1)
						For Each b As Band In cellBands(k)
							b.Draw(g, x0 + pad(0), yy, page)
							yy += b.Height
						Next
					End If
					Dim row As TableRow = t.Rows(r)
					For side As Integer = 0 To 3
						Dim ld As LineDef = TryCast(cc.Side("Borders", side), LineDef)
						If ld Is Nothing Then ld = TryCast(New StyleChain(row.Style, t.Cols(c).Style).Side("GridLines", side), LineDef)
						If ld Is Nothing Then ld = tableLines(side)
						If ld Is Nothing Then Continue For
						Select Case side
							Case 0 : ld.Draw(g, x0, y0, x0, y1)
							Case 1 : ld.Draw(g, x0, y0, x1, y0)
							Case 2 : ld.Draw(g, x1, y0, x1, y1)
							Case 3 : ld.Draw(g, x0, y1, x1, y1)
						End Select
					Next
				Next
			Next
		End Sub
	End Class

#End Region

#Region "Document"

	Public Class PageEventArgs
		Inherits EventArgs

		Public ReadOnly Property PageIndex() As Integer

		Public Sub New(ByVal pageIndex As Integer)
			Me.PageIndex = pageIndex
		End Sub
	End Class

	Public Class C1PageSettings
		Public Property TopMargin() As Unit = "10mm"
		Public Property BottomMargin() As Unit = "10mm"
		Public Property LeftMargin() As Unit = "10mm"
		Public Property RightMargin() As Unit = "10mm"
		Public Property Landscape() As Boolean
		''' <summary>Paper size in millimetres, portrait (A4 unless taken from a printer).</summary>
		Public Property PaperWidth() As Double = 210
		Public Property PaperHeight() As Double = 297

		''' <summary>Takes the paper, orientation and margins of a printer's page settings.</summary>
		Public Sub AssignFrom(ByVal ps As PageSettings)
			Try
				Dim w As Double = ps.PaperSize.Width * 0.254
				Dim h As Double = ps.PaperSize.Height * 0.254
				If w > 0 AndAlso h > 0 Then
					PaperWidth = Math.Min(w, h)
					PaperHeight = Math.Max(w, h)
				End If
				Landscape = ps.Landscape
				TopMargin = New Unit(ps.Margins.Top * 0.254, UnitTypeEnum.Mm)
				BottomMargin = New Unit(ps.Margins.Bottom * 0.254, UnitTypeEnum.Mm)
				LeftMargin = New Unit(ps.Margins.Left * 0.254, UnitTypeEnum.Mm)
				RightMargin = New Unit(ps.Margins.Right * 0.254, UnitTypeEnum.Mm)
			Catch ex As InvalidPrinterException
				' No such printer: the settings stay as they are.
			End Try
		End Sub
	End Class

	Public Class PageLayout
		Public Property PageSettings() As C1PageSettings = New C1PageSettings()
		Public Property PageHeader() As RenderObject
		Public Property PageFooter() As RenderObject
	End Class

	Public Class PageLayouts
		''' <summary>The layout of the last page, for what it sets (its footer).</summary>
		Public Property LastPage() As PageLayout
	End Class

	Public Class DocumentInfo
		Public Property Title() As String = ""
	End Class

	''' <summary>A page made by Generate: the bands placed on it and their tops in millimetres.</summary>
	Friend Class LaidPage
		Public ReadOnly Items As New List(Of KeyValuePair(Of Band, Double))
	End Class

	''' <summary>A document of render objects, laid out into pages.</summary>
	Public Class C1PrintDocument
		Inherits Component

		Private ReadOnly _body As New RenderArea()
		Private ReadOnly _style As New Style()
		Private ReadOnly _pageLayout As New PageLayout()
		Private ReadOnly _pageLayouts As New PageLayouts()
		Private ReadOnly _info As New DocumentInfo()
		Private _pages As List(Of LaidPage)
		Private _footer, _lastFooter, _header As Band
		Private _ctx As LayoutContext

		Public Event PageChanged(ByVal sender As C1PrintDocument, ByVal e As PageEventArgs)

		Public Sub New()
			_body.Style.Container = _style
		End Sub

		Public ReadOnly Property Body() As RenderArea
			Get
				Return _body
			End Get
		End Property

		Public ReadOnly Property Style() As Style
			Get
				Return _style
			End Get
		End Property

		Public ReadOnly Property PageLayout() As PageLayout
			Get
				Return _pageLayout
			End Get
		End Property

		Public ReadOnly Property PageLayouts() As PageLayouts
			Get
				Return _pageLayouts
			End Get
		End Property

		Public ReadOnly Property DocumentInfo() As DocumentInfo
			Get
				Return _info
			End Get
		End Property

		Public Property DefaultUnit() As UnitTypeEnum = UnitTypeEnum.Mm
		Public Property DisableUserReflow() As Boolean

		''' <summary>The number of pages of the last Generate.</summary>
		Public ReadOnly Property PageCount() As Integer
			Get
				If _pages Is Nothing Then Generate()
				Return _pages.Count
			End Get
		End Property

		Private ReadOnly Property Settings() As C1PageSettings
			Get
				Return _pageLayout.PageSettings
			End Get
		End Property

		Friend ReadOnly Property PageSizeMm() As SizeF
			Get
				Dim s As C1PageSettings = Settings
				If s.Landscape Then Return New SizeF(CSng(s.PaperHeight), CSng(s.PaperWidth))
				Return New SizeF(CSng(s.PaperWidth), CSng(s.PaperHeight))
			End Get
		End Property

		Private Function MarginMm(ByVal u As Unit, ByVal parent As Double) As Double
			Return u.ToMm(DefaultUnit, parent)
		End Function

		''' <summary>Lays the body out into pages, the page footer at the bottom of each.</summary>
		Public Sub Generate()
			Dim size As SizeF = PageSizeMm
			Dim s As C1PageSettings = Settings
			_ctx = New LayoutContext() With {.DefaultUnit = DefaultUnit, .PageWidth = size.Width, .PageHeight = size.Height}
			Dim contentW As Double = size.Width - MarginMm(s.LeftMargin, size.Width) - MarginMm(s.RightMargin, size.Width)
			Dim contentH As Double = size.Height - MarginMm(s.TopMargin, size.Height) - MarginMm(s.BottomMargin, size.Height)
			Dim ambient As New StyleChain(_body.Style, _style)
			_header = LayoutMargin(_pageLayout.PageHeader, ambient, contentW)
			_footer = LayoutMargin(_pageLayout.PageFooter, ambient, contentW)
			' Only the footer of PageLayouts.LastPage is used, and its header and page settings
			' are ignored here, whereas ComponentOne applies the whole last-page layout.
			_lastFooter = If(_pageLayouts.LastPage Is Nothing, Nothing, LayoutMargin(_pageLayouts.LastPage.PageFooter, ambient, contentW))
			Dim room As Double = contentH - If(_header Is Nothing, 0, _header.Height) - If(_footer Is Nothing, 0, _footer.Height)
			Dim pages As New List(Of LaidPage) From {New LaidPage()}
			Dim y As Double = 0
			For Each child As RenderObject In _body.Children
				For Each b As Band In Layout.LayoutObject(_ctx, child, ambient, contentW, Double.NaN, _body.Style.FlowAlignChildren)
					Dim current As LaidPage = pages(pages.Count - 1)
					If current.Items.Count > 0 AndAlso (b.BreakBefore OrElse y + b.Height > room + 0.01) Then
						pages.Add(New LaidPage())
						y = 0
						RaiseEvent PageChanged(Me, New PageEventArgs(pages.Count - 1))
						If b.Header IsNot Nothing Then
							pages(pages.Count - 1).Items.Add(New KeyValuePair(Of Band, Double)(b.Header, 0))
							y = b.Header.Height
						End If
					End If
					pages(pages.Count - 1).Items.Add(New KeyValuePair(Of Band, Double)(b, y))
					y += b.Height
				Next
			Next
			' The last page's own footer must find room under the content, else it goes on a new page.
			If _lastFooter IsNot Nothing Then
				Dim lastRoom As Double = contentH - If(_header Is Nothing, 0, _header.Height) - _lastFooter.Height
				If y > lastRoom + 0.01 Then pages.Add(New LaidPage())
			End If
			_pages = pages
		End Sub

		Private Function LayoutMargin(ByVal ro As RenderObject, ByVal ambient As StyleChain, ByVal width As Double) As Band
			If ro Is Nothing Then Return Nothing
			Return Band.Join(Layout.LayoutObject(_ctx, ro, ambient, width, Double.NaN, FlowAlignEnum.Near))
		End Function

		''' <summary>Draws a page on a Graphics measuring in pixels of the given resolution from
		''' the page's corner.</summary>
		Friend Sub DrawPage(ByVal graphics As Graphics, ByVal index As Integer, ByVal dpi As Single)
			Dim g As New Canvas(graphics, dpi)
			If _pages Is Nothing Then Generate()
			Dim size As SizeF = PageSizeMm
			Dim s As C1PageSettings = Settings
			Dim left As Double = MarginMm(s.LeftMargin, size.Width)
			Dim top As Double = MarginMm(s.TopMargin, size.Height)
			Dim bottom As Double = size.Height - MarginMm(s.BottomMargin, size.Height)
			Dim info As New PageInfo() With {.PageNo = index + 1, .PageCount = _pages.Count}
			graphics.SmoothingMode = SmoothingMode.AntiAlias
			graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
			Dim bodyTop As Double = top
			If _header IsNot Nothing Then
				_header.Draw(g, left, top, info)
				bodyTop += _header.Height
			End If
			For Each it As KeyValuePair(Of Band, Double) In _pages(index).Items
				it.Key.Draw(g, left, bodyTop + it.Value, info)
			Next
			Dim footer As Band = If(index = _pages.Count - 1 AndAlso _lastFooter IsNot Nothing, _lastFooter, _footer)
			If footer IsNot Nothing Then footer.Draw(g, left, bottom - footer.Height, info)
		End Sub

		''' <summary>The page drawn on a white bitmap at the given resolution.</summary>
		Friend Function PageImage(ByVal index As Integer, ByVal dpi As Single) As Bitmap
			Dim size As SizeF = PageSizeMm
			Dim bmp As New Bitmap(Math.Max(1, CInt(size.Width / 25.4 * dpi)), Math.Max(1, CInt(size.Height / 25.4 * dpi)))
			bmp.SetResolution(dpi, dpi)
			Using g As Graphics = Graphics.FromImage(bmp)
				g.Clear(Color.White)
				DrawPage(g, index, dpi)
			End Using
			Return bmp
		End Function

		''' <summary>The texts laid out on a page, for a search.</summary>
		Friend Function PageTexts(ByVal index As Integer) As IEnumerable(Of String)
			If _pages Is Nothing Then Generate()
			Return _pages(index).Items.SelectMany(Function(it) it.Key.Texts)
		End Function

		''' <summary>Prints every page on the printer of the settings.</summary>
		Public Sub Print(ByVal printerSettings As PrinterSettings)
			Generate()
			Using pd As New PrintDocument()
				If printerSettings IsNot Nothing Then pd.PrinterSettings = printerSettings
				pd.DocumentName = _info.Title
				Dim size As SizeF = PageSizeMm
				pd.DefaultPageSettings.Landscape = Settings.Landscape
				pd.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)
				Dim index As Integer = 0
				Dim first As Integer = 0
				Dim last As Integer = _pages.Count - 1
				If pd.PrinterSettings.PrintRange = PrintRange.SomePages Then
					first = Math.Max(0, pd.PrinterSettings.FromPage - 1)
					last = Math.Min(last, pd.PrinterSettings.ToPage - 1)
				End If
				index = first
				AddHandler pd.PrintPage, Sub(sender, e)
											  e.Graphics.PageUnit = GraphicsUnit.Pixel
											  Dim dpi As Single = e.Graphics.DpiX
											  e.Graphics.TranslateTransform(-e.PageSettings.HardMarginX / 100.0F * dpi, -e.PageSettings.HardMarginY / 100.0F * dpi)
											  DrawPage(e.Graphics, index, dpi)
											  index += 1
											  e.HasMorePages = index <= last
										  End Sub
				pd.Print()
			End Using
		End Sub

		Public Sub Print()
			Print(New PrinterSettings())
		End Sub

		''' <summary>Writes the document to a file, in the format its extension names.</summary>
		Public Sub Export(ByVal fileName As String)
			If _pages Is Nothing Then Generate()
			Select Case Path.GetExtension(fileName).ToLowerInvariant()
				Case ".pdf" : ExportPdf(fileName)
				Case ".jpg", ".jpeg" : ExportImages(fileName, ImageFormat.Jpeg)
				Case ".png" : ExportImages(fileName, ImageFormat.Png)
				Case ".bmp" : ExportImages(fileName, ImageFormat.Bmp)
				Case ".gif" : ExportImages(fileName, ImageFormat.Gif)
				Case ".htm", ".html" : File.WriteAllText(fileName, HtmlExport.Html(Me), Encoding.UTF8)
				Case ".xls", ".xml" : File.WriteAllText(fileName, HtmlExport.Spreadsheet(Me), Encoding.UTF8)
				Case Else : Throw New NotSupportedException("Format d'exportation non pris en charge: " & fileName)
			End Select
		End Sub

		''' <summary>Each page as an image; the pages after the first get their number in the name.</summary>
		Private Sub ExportImages(ByVal fileName As String, ByVal format As ImageFormat)
			For i As Integer = 0 To _pages.Count - 1
				Dim name As String = If(i = 0, fileName, Path.Combine(Path.GetDirectoryName(Path.GetFullPath(fileName)), Path.GetFileNameWithoutExtension(fileName) & "_" & (i + 1).ToString() & Path.GetExtension(fileName)))
				Using bmp As Bitmap = PageImage(i, 150)
					bmp.Save(name, format)
				End Using
			Next
		End Sub

		''' <summary>A PDF file with a page for each page, drawn as a JPEG image at 200 dpi.</summary>
		Private Sub ExportPdf(ByVal fileName As String)
			' Each page goes into the PDF as a picture, so its text cannot be selected or searched
			' in a PDF viewer; ComponentOne's PDF export writes text and lines as such.
			Dim size As SizeF = PageSizeMm
			Dim wPt As String = (size.Width / 25.4 * 72).ToString("0.##", CultureInfo.InvariantCulture)
			Dim hPt As String = (size.Height / 25.4 * 72).ToString("0.##", CultureInfo.InvariantCulture)
			Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
				Dim offsets As New List(Of Long)
				Dim write As Action(Of String) = Sub(s)
													  Dim bytes As Byte() = Encoding.ASCII.GetBytes(s)
													  fs.Write(bytes, 0, bytes.Length)
												  End Sub
				Dim n As Integer = _pages.Count
				' Objects: 1 catalog, 2 page tree, then for each page: page, content, image.
				write("%PDF-1.4" & vbLf)
				offsets.Add(fs.Position)
				write("1 0 obj << /Type /Catalog /Pages 2 0 R >> endobj" & vbLf)
				offsets.Add(fs.Position)
				Dim kids As New StringBuilder()
				For i As Integer = 0 To n - 1
					kids.Append((3 + i * 3).ToString() & " 0 R ")
				Next
				write("2 0 obj << /Type /Pages /Count " & n.ToString() & " /Kids [" & kids.ToString() & "] >> endobj" & vbLf)
				For i As Integer = 0 To n - 1
					Dim pageObj As Integer = 3 + i * 3
					Dim jpeg As Byte()
					Dim pw, ph As Integer
					Using bmp As Bitmap = PageImage(i, 200)
						pw = bmp.Width
						ph = bmp.Height
						Using ms As New MemoryStream()
							bmp.Save(ms, ImageFormat.Jpeg)
							jpeg = ms.ToArray()
						End Using
					End Using
					Dim content As String = "q " & wPt & " 0 0 " & hPt & " 0 0 cm /Im0 Do Q"
					offsets.Add(fs.Position)
					write(pageObj.ToString() & " 0 obj << /Type /Page /Parent 2 0 R /MediaBox [0 0 " & wPt & " " & hPt & "] /Resources << /XObject << /Im0 " & (pageObj + 2).ToString() & " 0 R >> >> /Contents " & (pageObj + 1).ToString() & " 0 R >> endobj" & vbLf)
					offsets.Add(fs.Position)
					write((pageObj + 1).ToString() & " 0 obj << /Length " & content.Length.ToString() & " >> stream" & vbLf & content & vbLf & "endstream endobj" & vbLf)
					offsets.Add(fs.Position)
					write((pageObj + 2).ToString() & " 0 obj << /Type /XObject /Subtype /Image /Width " & pw.ToString() & " /Height " & ph.ToString() & " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length " & jpeg.Length.ToString() & " >> stream" & vbLf)
					fs.Write(jpeg, 0, jpeg.Length)
					write(vbLf & "endstream endobj" & vbLf)
				Next
				Dim xref As Long = fs.Position
				Dim sb As New StringBuilder()
				sb.Append("xref" & vbLf & "0 " & (offsets.Count + 1).ToString() & vbLf & "0000000000 65535 f " & vbLf)
				For Each o As Long In offsets
					sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
				Next
				sb.Append("trailer << /Size " & (offsets.Count + 1).ToString() & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref.ToString() & vbLf & "%%EOF" & vbLf)
				write(sb.ToString())
			End Using
		End Sub
	End Class

	''' <summary>The texts and tables of a document as HTML, or as an XML spreadsheet.</summary>
	Friend NotInheritable Class HtmlExport
		Private Sub New()
		End Sub

		Private Shared Function Esc(ByVal s As String) As String
			Return Net.WebUtility.HtmlEncode(If(s, "")).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>")
		End Function

		Friend Shared Function Html(ByVal doc As C1PrintDocument) As String
			Dim sb As New StringBuilder()
			sb.Append("<html><head><meta charset=""utf-8""><title>" & Esc(doc.DocumentInfo.Title) & "</title></head><body>" & vbLf)
			For Each ro As RenderObject In doc.Body.Children
				AppendHtml(sb, ro)
			Next
			sb.Append("</body></html>" & vbLf)
			Return sb.ToString()
		End Function

		Private Shared Sub AppendHtml(ByVal sb As StringBuilder, ByVal ro As RenderObject)
			' Only texts, images and tables are written, with no fonts, colours, positions or page
			' breaks; ComponentOne's HTML export reproduces the look of the laid-out pages.
			If TypeOf ro Is RenderText Then
				sb.Append("<p>" & Esc(CType(ro, RenderText).Text) & "</p>" & vbLf)
			ElseIf TypeOf ro Is RenderImage Then
				Dim img As Image = CType(ro, RenderImage).Image
				If img IsNot Nothing Then
					Using ms As New MemoryStream()
						Using bmp As New Bitmap(img)
							bmp.Save(ms, ImageFormat.Png)
						End Using
						sb.Append("<p><img src=""data:image/png;base64," & Convert.ToBase64String(ms.ToArray()) & """></p>" & vbLf)
					End Using
				End If
			ElseIf TypeOf ro Is RenderTable Then
				Dim t As RenderTable = CType(ro, RenderTable)
				sb.Append("<table border=""1"" cellspacing=""0"" cellpadding=""2"">" & vbLf)
				For r As Integer = 0 To t.Rows.Count - 1
					sb.Append("<tr>")
					For c As Integer = 0 To t.Cols.Count - 1
						Dim cell As TableCell = t.Cells.Peek(r, c)
						If cell Is Nothing Then
							sb.Append("<td></td>")
							Continue For
						End If
						sb.Append("<td colspan=""" & Math.Max(1, cell.SpanCols).ToString() & """>")
						If cell.RenderObject IsNot Nothing Then AppendHtml(sb, cell.RenderObject) Else sb.Append(Esc(cell.Text))
						sb.Append("</td>")
						c += Math.Max(1, cell.SpanCols) - 1
					Next
					sb.Append("</tr>" & vbLf)
				Next
				sb.Append("</table>" & vbLf)
			Else
				For Each ch As RenderObject In ro.Children
					AppendHtml(sb, ch)
				Next
			End If
		End Sub

		Friend Shared Function Spreadsheet(ByVal doc As C1PrintDocument) As String
			Dim rows As New List(Of List(Of String))
			For Each ro As RenderObject In doc.Body.Children
				CollectRows(rows, ro)
			Next
			Dim sb As New StringBuilder()
			sb.Append("<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf)
			sb.Append("<?mso-application progid=""Excel.Sheet""?>" & vbLf)
			sb.Append("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">" & vbLf)
			sb.Append("<Worksheet ss:Name=""Export""><Table>" & vbLf)
			For Each row As List(Of String) In rows
				sb.Append("<Row>")
				For Each v As String In row
					Dim d As Double
					If Double.TryParse(v, NumberStyles.Float, CultureInfo.CurrentCulture, d) Then
						sb.Append("<Cell><Data ss:Type=""Number"">" & d.ToString(CultureInfo.InvariantCulture) & "</Data></Cell>")
					Else
						sb.Append("<Cell><Data ss:Type=""String"">" & Security.SecurityElement.Escape(If(v, "")) & "</Data></Cell>")
					End If
				Next
				sb.Append("</Row>" & vbLf)
			Next
			sb.Append("</Table></Worksheet></Workbook>" & vbLf)
			Return sb.ToString()
		End Function

		Private Shared Sub CollectRows(ByVal rows As List(Of List(Of String)), ByVal ro As RenderObject)
			If TypeOf ro Is RenderText Then
				rows.Add(New List(Of String) From {CType(ro, RenderText).Text})
			ElseIf TypeOf ro Is RenderTable Then
				Dim t As RenderTable = CType(ro, RenderTable)
				For r As Integer = 0 To t.Rows.Count - 1
					Dim row As New List(Of String)
					For c As Integer = 0 To t.Cols.Count - 1
						Dim cell As TableCell = t.Cells.Peek(r, c)
						If cell IsNot Nothing AndAlso cell.RenderObject IsNot Nothing Then
							If row.Any(Function(s) s <> "") Then rows.Add(row)
							row = New List(Of String)
							CollectRows(rows, cell.RenderObject)
						Else
							row.Add(If(cell Is Nothing, "", cell.Text))
						End If
					Next
					If row.Count > 0 Then rows.Add(row)
				Next
			Else
				For Each ch As RenderObject In ro.Children
					CollectRows(rows, ch)
				Next
			End If
		End Sub
	End Class

#End Region

End Namespace
