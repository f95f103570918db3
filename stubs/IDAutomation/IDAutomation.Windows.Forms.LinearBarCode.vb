' Stand-in for IDAutomation's LinearBarCode Windows Forms control, written from the callers in this
' code base: only the members they use. ZXing.Net encodes the data into bars (EAN-13, interleaved
' 2 of 5, else Code 128); the control draws them at the X dimension and bar height given in
' centimetres, with the human-readable text under them, turned by quarter turns, and sizes itself
' to the picture. BMPPicture is that picture.
Imports System.Globalization
Imports ZXing
Imports ZXing.Common

Namespace IDAutomation.Windows.Forms.LinearBarCode

	''' <summary>The symbologies the callers use, with the numbers they store.</summary>
	Public Enum Symbologies
		Code128 = 0
		EAN13 = 7
		Interleaved2of5 = 10
	End Enum

	''' <summary>A linear barcode control.</summary>
	Public Class Barcode
		Inherits Control

		Private _symbology As Symbologies = Symbologies.Code128
		Private _data As String = ""
		Private _checkCharacter As Boolean
		Private _checkInText As Boolean
		Private _showText As Boolean = True
		Private _barHeightCM As String = "1"
		Private _xDimensionCM As String = "0.03"
		Private _topMarginCM As String = "0.2"
		Private _leftMarginCM As String = "0.2"
		Private _textMarginCM As String = "0.1"
		Private _rotation As Integer
		Private _picture As Bitmap

		Public Sub New()
			Me.BackColor = Color.White
			Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
			Redraw()
		End Sub

		Public Property SymbologyID() As Symbologies
			Get
				Return _symbology
			End Get
			Set(ByVal value As Symbologies)
				_symbology = value
				Redraw()
			End Set
		End Property

		Public Property DataToEncode() As String
			Get
				Return _data
			End Get
			Set(ByVal value As String)
				_data = If(value, "")
				Redraw()
			End Set
		End Property

		''' <summary>Adds the check digit (EAN-13 always has one; 2 of 5 gets a modulo 10 digit).</summary>
		Public Property CheckCharacter() As Boolean
			Get
				Return _checkCharacter
			End Get
			Set(ByVal value As Boolean)
				_checkCharacter = value
				Redraw()
			End Set
		End Property

		Public Property CheckCharacterInText() As Boolean
			Get
				Return _checkInText
			End Get
			Set(ByVal value As Boolean)
				_checkInText = value
				Redraw()
			End Set
		End Property

		Public Property ShowText() As Boolean
			Get
				Return _showText
			End Get
			Set(ByVal value As Boolean)
				_showText = value
				Redraw()
			End Set
		End Property

		Public Property BarHeightCM() As String
			Get
				Return _barHeightCM
			End Get
			Set(ByVal value As String)
				_barHeightCM = value
				Redraw()
			End Set
		End Property

		''' <summary>The width of the narrowest bar.</summary>
		Public Property XDimensionCM() As String
			Get
				Return _xDimensionCM
			End Get
			Set(ByVal value As String)
				_xDimensionCM = value
				Redraw()
			End Set
		End Property

		Public Property TopMarginCM() As String
			Get
				Return _topMarginCM
			End Get
			Set(ByVal value As String)
				_topMarginCM = value
				Redraw()
			End Set
		End Property

		Public Property LeftMarginCM() As String
			Get
				Return _leftMarginCM
			End Get
			Set(ByVal value As String)
				_leftMarginCM = value
				Redraw()
			End Set
		End Property

		''' <summary>The gap between the bars and the text.</summary>
		Public Property TextMarginCM() As String
			Get
				Return _textMarginCM
			End Get
			Set(ByVal value As String)
				_textMarginCM = value
				Redraw()
			End Set
		End Property

		''' <summary>Quarter turns clockwise (0 to 3).</summary>
		Public Property RotationAngle() As Integer
			Get
				Return _rotation
			End Get
			Set(ByVal value As Integer)
				_rotation = ((value Mod 4) + 4) Mod 4
				Redraw()
			End Set
		End Property

		''' <summary>The barcode as drawn.</summary>
		Public ReadOnly Property BMPPicture() As Image
			Get
				Return _picture
			End Get
		End Property

		Private Shared Function Cm(ByVal s As String, ByVal def As Double) As Double
			Dim v As Double
			If Double.TryParse(If(s, "").Replace(","c, "."c), NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return v
			Return def
		End Function

		Private Function Pixels(ByVal cmValue As Double) As Integer
			Return CInt(Math.Round(cmValue / 2.54 * 96))
		End Function

		''' <summary>The data as encoded and the text shown under the bars.</summary>
		Private Sub Prepare(ByRef contents As String, ByRef text As String, ByRef format As BarcodeFormat)
			contents = _data
			text = _data
			Select Case _symbology
				Case Symbologies.EAN13
					format = BarcodeFormat.EAN_13
					Dim digits As String = contents
					If digits.Length = 12 AndAlso digits.All(AddressOf Char.IsDigit) Then
						digits &= Mod10(digits, 3).ToString()
					End If
					contents = digits
					text = If(_checkInText OrElse digits.Length <> 13, digits, digits.Substring(0, 12))
				Case Symbologies.Interleaved2of5
					format = BarcodeFormat.ITF
					Dim digits As String = contents
					If _checkCharacter AndAlso digits.All(AddressOf Char.IsDigit) AndAlso digits.Length > 0 Then
						digits &= Mod10(digits, 3).ToString()
					End If
					' Interleaved 2 of 5 pairs the digits: an odd count gets a leading zero.
					If digits.Length Mod 2 = 1 Then digits = "0" & digits
					contents = digits
					text = If(_checkInText OrElse Not _checkCharacter OrElse digits = "", digits, digits.Substring(0, digits.Length - 1))
				Case Else
					format = BarcodeFormat.CODE_128
			End Select
		End Sub

		''' <summary>The modulo 10 check digit, the rightmost digit weighted by w, then 1, w, 1...</summary>
		Private Shared Function Mod10(ByVal digits As String, ByVal w As Integer) As Integer
			Dim sum As Integer = 0
			Dim weight As Integer = w
			For i As Integer = digits.Length - 1 To 0 Step -1
				sum += (AscW(digits(i)) - 48) * weight
				weight = If(weight = w, 1, w)
			Next
			Return (10 - sum Mod 10) Mod 10
		End Function

		''' <summary>Draws the barcode picture and fits the control to it.</summary>
		Private Sub Redraw()
			Dim contents As String = Nothing
			Dim text As String = Nothing
			Dim format As BarcodeFormat
			Prepare(contents, text, format)
			Dim modules As BitMatrix = Nothing
			Try
				If contents <> "" Then modules = New MultiFormatWriter().encode(contents, format, 0, 0, New Dictionary(Of EncodeHintType, Object) From {{EncodeHintType.MARGIN, 0}})
			Catch ex As ArgumentException
				' Data this symbology cannot encode: the text alone is shown.
				modules = Nothing
			End Try
			Dim x As Integer = Math.Max(1, Pixels(Cm(_xDimensionCM, 0.03)))
			Dim barH As Integer = Math.Max(1, Pixels(Cm(_barHeightCM, 1)))
			Dim left As Integer = Pixels(Cm(_leftMarginCM, 0.2))
			Dim top As Integer = Pixels(Cm(_topMarginCM, 0.2))
			Dim gap As Integer = Pixels(Cm(_textMarginCM, 0.1))
			Dim font As New Font(FontFamily.GenericSansSerif, 8.0F)
			Dim textH As Integer = If(_showText, TextRenderer.MeasureText(If(text = "", " ", text), font).Height, 0)
			Dim barsW As Integer = If(modules Is Nothing, 0, modules.Width * x)
			Dim w As Integer = Math.Max(barsW, If(_showText, TextRenderer.MeasureText(text, font).Width, 0)) + 2 * left
			Dim h As Integer = top + barH + If(_showText, gap + textH, 0) + top
			Dim bmp As New Bitmap(Math.Max(1, w), Math.Max(1, h))
			Using g As Graphics = Graphics.FromImage(bmp)
				g.Clear(Color.White)
				If modules IsNot Nothing Then
					Dim x0 As Integer = (w - barsW) \ 2
					For i As Integer = 0 To modules.Width - 1
						If modules(i, 0) Then g.FillRectangle(Brushes.Black, x0 + i * x, top, x, barH)
					Next
				End If
				If _showText Then
					TextRenderer.DrawText(g, text, font, New Rectangle(0, top + barH + gap, w, textH), Color.Black, Color.White, TextFormatFlags.HorizontalCenter)
				End If
			End Using
			font.Dispose()
			Select Case _rotation
				Case 1 : bmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
				Case 2 : bmp.RotateFlip(RotateFlipType.Rotate180FlipNone)
				Case 3 : bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
			End Select
			Dim old As Bitmap = _picture
			_picture = bmp
			Me.Size = bmp.Size
			If old IsNot Nothing Then old.Dispose()
			Me.Invalidate()
		End Sub

		''' <summary>Repaints at the size of the picture: the control keeps its own size.</summary>
		Public Overrides Sub Refresh()
			If _picture IsNot Nothing Then Me.Size = _picture.Size
			MyBase.Refresh()
		End Sub

		Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
			MyBase.OnPaint(e)
			If _picture IsNot Nothing Then e.Graphics.DrawImageUnscaled(_picture, 0, 0)
		End Sub

		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing AndAlso _picture IsNot Nothing Then
				_picture.Dispose()
				_picture = Nothing
			End If
			MyBase.Dispose(disposing)
		End Sub
	End Class

End Namespace
