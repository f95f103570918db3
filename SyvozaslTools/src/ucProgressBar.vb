''' <summary>
''' Progress bar that writes its percentage over the bar, in ProgressBarFont.
''' </summary>
Public Class ucProgressBar
    Inherits UserControl

    Private _minimum As Integer = 0
    Private _maximum As Integer = 100
    Private _value As Integer = 0
    Private _barColor As Color = Color.Blue

    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint and OptimizedDoubleBuffer leaves all drawing to
        ' OnPaint and draws it off-screen, so the bar does not flicker; ResizeRedraw repaints on
        ' any resize, because the bar width and the centred text both depend on ClientSize.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        BackColor = SystemColors.Window
    End Sub

    Public Property Minimum() As Integer
        Get
            Return _minimum
        End Get
        Set(ByVal value As Integer)
            _minimum = value
            Invalidate()
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return _maximum
        End Get
        Set(ByVal value As Integer)
            _maximum = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Kept between Minimum and Maximum.</summary>
    Public Property Value() As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            ' The clamp happens only when Value is set; changing Minimum or Maximum afterwards
            ' leaves _value where it was, so OnPaint may then get a ratio outside 0 to 1.
            _value = Math.Max(_minimum, Math.Min(_maximum, value))
            Invalidate()
        End Set
    End Property

    Public Property ProgressBarColor() As Color
        Get
            Return _barColor
        End Get
        Set(ByVal value As Color)
            _barColor = value
            Invalidate()
        End Set
    End Property

    Public Property ProgressBarFont() As Font
        Get
            ' ProgressBarFont reads and writes the control's own Font, so setting either one
            ' changes the same font.
            Return Font
        End Get
        Set(ByVal value As Font)
            Font = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim range As Integer = _maximum - _minimum
        ' A range of zero or less gives ratio 0 instead of dividing by zero. Example: Minimum 0,
        ' Maximum 200 and Value 50 give 0.25, so a client area 200 pixels wide gets a 50-pixel bar
        ' and the text "25 %".
        Dim ratio As Double = If(range > 0, (_value - _minimum) / range, 0)
        Dim bar As New Rectangle(0, 0, CInt(ClientSize.Width * ratio), ClientSize.Height)
        Using br As New SolidBrush(_barColor)
            e.Graphics.FillRectangle(br, bar)
        End Using
        ' CInt rounds to the nearest whole number, ties to even: a ratio of 0.125 gives 12.5,
        ' shown as 12.
        Dim text As String = CInt(ratio * 100) & " %"
        ' The text is drawn in the bar colour over the empty part and in white over the bar.
        TextRenderer.DrawText(e.Graphics, text, Font, ClientRectangle, _barColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        ' The clip is set only after the first drawing, so that drawing covers the whole width;
        ' the second drawing then repaints only the letters that lie over the filled part.
        e.Graphics.SetClip(bar)
        TextRenderer.DrawText(e.Graphics, text, Font, ClientRectangle, Color.White, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub
End Class
