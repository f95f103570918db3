''' <summary>
''' Popup that slides up from the bottom right corner of the screen with a title and a text, stays,
''' then slides down. Clicking the text raises TextClick, clicking the close image hides it.
''' </summary>
Public Class TaskBarNotifier
    Inherits Form

    ''' <summary>
    ''' The animation timer moves through these states: Hidden until Show, Appearing while sliding
    ''' up, Visible for the stay, Disappearing while sliding down, and back to Hidden through Close.
    ''' </summary>
    Private Enum NotifierState
        Hidden
        Appearing
        Visible
        Disappearing
    End Enum

    Public Event TextClick As EventHandler

    ''' <summary>
    ''' Both rectangles are in client coordinates and serve for drawing and for mouse hit tests, so
    ''' moving one also moves its clickable area.
    ''' </summary>
    Public TitleRectangle As New Rectangle(8, 4, 200, 20)
    Public TextRectangle As New Rectangle(8, 28, 200, 40)
    Public NormalTitleColor As Color = Color.Black
    Public HoverTitleColor As Color = Color.Blue
    Public NormalContentColor As Color = Color.Black
    Public HoverContentColor As Color = Color.Blue
    Public CloseButtonClickEnabled As Boolean = True
    Public TitleClickEnabled As Boolean
    Public TextClickEnabled As Boolean = True
    Public DrawTextFocusRect As Boolean = True
    Public KeepVisibleOnMouseOver As Boolean = True
    Public ReShowOnMouseOver As Boolean

    Private titleText As String = ""
    Private _contentText As String = ""
    Private backBitmap As Bitmap
    Private closeBitmap As Bitmap
    Private closeLocation As Point
    Private state As NotifierState = NotifierState.Hidden
    ''' <summary>
    ''' showStep and hideStep are the pixels moved on each 10 ms tick; stayMs becomes the timer
    ''' interval of the Visible state.
    ''' </summary>
    Private showStep, hideStep, stayMs As Integer
    Private mouseOver, mouseOverTitle, mouseOverText As Boolean
    Private WithEvents tmAnim As New Windows.Forms.Timer

    Public Sub New()
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ShowInTaskbar = False
        TopMost = True
        StartPosition = FormStartPosition.Manual
        BackColor = SystemColors.Info
        Size = New Size(230, 100)
        DoubleBuffered = True
    End Sub

    ''' <summary>The text shown by the last Show.</summary>
    Public ReadOnly Property ContentText() As String
        Get
            Return _contentText
        End Get
    End Property

    Public Sub SetBackgroundBitmap(ByVal image As Image, ByVal transparencyColor As Color)
        ' The form takes the bitmap's size, so a later Show computes its steps from that height;
        ' areas in the transparency color show through the form.
        backBitmap = New Bitmap(image)
        Size = backBitmap.Size
        TransparencyKey = transparencyColor
        BackColor = transparencyColor
    End Sub

    Public Sub SetCloseBitmap(ByVal image As Image, ByVal transparencyColor As Color, ByVal position As Point)
        closeBitmap = New Bitmap(image)
        closeBitmap.MakeTransparent(transparencyColor)
        closeLocation = position
    End Sub

    ''' <summary>Shows title and content: slides up in showMs, stays stayMs, slides down in hideMs.</summary>
    Public Overloads Sub Show(ByVal title As String, ByVal content As String, ByVal showMs As Integer, ByVal stayMs As Integer, ByVal hideMs As Integer)
        titleText = title
        _contentText = content
        ' A Windows Forms timer interval must be positive, so a zero or negative stay becomes 1
        ' ms.
        Me.stayMs = Math.Max(stayMs, 1)
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        tmAnim.Interval = 10
        ' Example: a height of 100, a 10 ms interval and showMs 500 give 100 * 10 \ 500 = 2 pixels
        ' per tick, about 50 ticks. With showMs 2000 the quotient is 0, which Max raises to 1.
        showStep = Math.Max(1, Height * tmAnim.Interval \ Math.Max(showMs, 1))
        hideStep = Math.Max(1, Height * tmAnim.Interval \ Math.Max(hideMs, 1))
        ' Only a hidden popup is placed below the bottom of the working area; a Show during the
        ' stay or the slide down restarts the slide up from where the popup is.
        If state = NotifierState.Hidden Then
            SetBounds(area.Right - Width - 8, area.Bottom, Width, Height)
            MyBase.Show()
        End If
        state = NotifierState.Appearing
        tmAnim.Start()
        Invalidate()
    End Sub

    ''' <summary>Hides the popup; it can be shown again.</summary>
    Public Shadows Sub Close()
        ' Hides without disposing, so the same popup can be shown again; the timer calls this at
        ' the end of the slide down.
        tmAnim.Stop()
        state = NotifierState.Hidden
        Hide()
    End Sub

    Private Sub tmAnim_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmAnim.Tick
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Select Case state
            Case NotifierState.Appearing
                ' When the next step would pass the final position, the popup snaps to it. The
                ' next tick then comes after stayMs and ends the stay.
                If Top - showStep <= area.Bottom - Height Then
                    Top = area.Bottom - Height
                    state = NotifierState.Visible
                    tmAnim.Interval = stayMs
                Else
                    Top -= showStep
                End If
            Case NotifierState.Visible
                ' While the mouse stays over the popup, each tick returns here and the stay starts
                ' over.
                If KeepVisibleOnMouseOver AndAlso mouseOver Then Return
                state = NotifierState.Disappearing
                tmAnim.Interval = 10
            Case NotifierState.Disappearing
                ' The slide down reverses to a slide up at the 10 ms interval already set.
                If ReShowOnMouseOver AndAlso mouseOver Then
                    state = NotifierState.Appearing
                ElseIf Top + hideStep >= area.Bottom Then
                    Close()
                Else
                    Top += hideStep
                End If
        End Select
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If backBitmap IsNot Nothing Then
            e.Graphics.DrawImage(backBitmap, 0, 0, backBitmap.Width, backBitmap.Height)
        Else
            e.Graphics.DrawRectangle(SystemPens.WindowFrame, 0, 0, Width - 1, Height - 1)
        End If
        If closeBitmap IsNot Nothing Then e.Graphics.DrawImage(closeBitmap, closeLocation)
        ' The title font is a bold copy of the form font, disposed after each paint.
        Using fTitle As New Font(Font, FontStyle.Bold)
            TextRenderer.DrawText(e.Graphics, titleText, fTitle, TitleRectangle, If(mouseOverTitle, HoverTitleColor, NormalTitleColor), TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis)
        End Using
        Using fText As New Font(Font, If(mouseOverText AndAlso TextClickEnabled, FontStyle.Underline, FontStyle.Regular))
            TextRenderer.DrawText(e.Graphics, _contentText, fText, TextRectangle, If(mouseOverText, HoverContentColor, NormalContentColor), TextFormatFlags.WordBreak Or TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Using
        If DrawTextFocusRect AndAlso mouseOverText AndAlso TextClickEnabled Then ControlPaint.DrawFocusRectangle(e.Graphics, TextRectangle)
    End Sub

    ''' <summary>
    ''' Without a close image the rectangle is empty, so it contains no point and clicks never close
    ''' the popup.
    ''' </summary>
    Private ReadOnly Property CloseRectangle() As Rectangle
        Get
            If closeBitmap Is Nothing Then Return Rectangle.Empty
            Return New Rectangle(closeLocation, closeBitmap.Size)
        End Get
    End Property

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Set by any move and cleared only by MouseLeave; the timer reads it to hold or reverse
        ' the animation.
        mouseOver = True
        mouseOverTitle = TitleRectangle.Contains(e.Location)
        mouseOverText = TextRectangle.Contains(e.Location)
        Cursor = If((mouseOverText AndAlso TextClickEnabled) OrElse (CloseButtonClickEnabled AndAlso CloseRectangle.Contains(e.Location)), Cursors.Hand, Cursors.Default)
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        mouseOver = False
        mouseOverTitle = False
        mouseOverText = False
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' The close image is tested first, so a click where it overlaps the text closes the popup
        ' instead of raising TextClick.
        If CloseButtonClickEnabled AndAlso CloseRectangle.Contains(e.Location) Then
            Close()
        ElseIf TextClickEnabled AndAlso TextRectangle.Contains(e.Location) Then
            RaiseEvent TextClick(Me, EventArgs.Empty)
        End If
    End Sub
End Class
