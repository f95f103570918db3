Option Explicit On
''' <summary>
''' Draws eight small white labels around one selected control as resize handles and lets the user
''' drag the handles to resize it or drag the control itself to move it. The handles are hidden
''' while a drag is in progress and are repositioned and shown again on mouse up.
''' </summary>
Public Class PickBox
    Private Const BOX_SIZE As Integer = 6
    Private BOX_COLOR As System.Drawing.Color = Color.White
    Private m_control As Control
    Private m_controlChanged As Boolean = False
    Private m_controlSizeable As Boolean = True
    ''' <summary>
    ''' Eight handles, indexed clockwise from the top left corner. Each label's TabIndex equals its
    ''' index, and lbl_MouseMove uses it to decide which edges move.
    ''' </summary>
    Private lbl(7) As Label
    ''' <summary>
    ''' Control bounds captured on handle mouse down. Resizing is computed from these, not from the
    ''' bounds that change during the drag.
    ''' </summary>
    Private startl, startt As Integer
    Private startw, starth As Integer
    Private startx, starty As Integer
    ''' <summary>
    ''' Shared by handle resizing and body moving. Both mouse up handlers clear it.
    ''' </summary>
    Private dragging As Boolean
    ''' <summary>
    ''' One cursor per handle index. Opposite corners share a diagonal cursor, and opposite edges
    ''' share a straight one.
    ''' </summary>
    Private arrArrow() As Cursor = {Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, Cursors.SizeWE, _
                                       Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, Cursors.SizeWE}
    Private oldCursor As Cursor
    'Minimum size for controle
    Private Const MIN_SIZE As Integer = 10
    Public Event ControlFormChanged()
    Public Sub New()
        Dim i As Integer
        For i = 0 To 7
            lbl(i) = New Label()
            lbl(i).TabIndex = i
            lbl(i).FlatStyle = FlatStyle.Flat
            lbl(i).BorderStyle = BorderStyle.FixedSingle
            lbl(i).BackColor = BOX_COLOR
            lbl(i).Cursor = arrArrow(i)
            lbl(i).Text = ""
            lbl(i).BringToFront()
            AddHandler lbl(i).MouseDown, New MouseEventHandler(AddressOf lbl_MouseDown)
            AddHandler lbl(i).MouseMove, New MouseEventHandler(AddressOf lbl_MouseMove)
            AddHandler lbl(i).MouseUp, New MouseEventHandler(AddressOf lbl_MouseUp)
        Next
    End Sub
    ''' <summary>
    ''' Returns False and does nothing if ctrl is already selected. Otherwise it releases any
    ''' previous control first, so only one control carries the mouse handlers at a time. ctrl must
    ''' have a Parent, because the handles are added to it.
    ''' </summary>
    Public Function SelectControl(ByVal ctrl As Control, Optional ByVal allowSizeChange As Boolean = True) As Boolean
        Dim i As Integer
        If m_control IsNot Nothing Then
            If m_control Is ctrl Then
                Return False
            End If
            UnselectControl()
        End If

        m_control = ctrl
        m_controlSizeable = allowSizeChange
        AddHandler m_control.MouseDown, New MouseEventHandler(AddressOf ctl_MouseDown)
        AddHandler m_control.MouseMove, New MouseEventHandler(AddressOf ctl_MouseMove)
        AddHandler m_control.MouseUp, New MouseEventHandler(AddressOf ctl_MouseUp)
        For i = 0 To 7
            ' The handles become siblings of the control, so their Left and Top use the same
            ' coordinate space as the control's bounds.
            m_control.Parent.Controls().Add(lbl(i))
            lbl(i).BringToFront()
        Next
        MoveHandles()
        ShowHandles()
        ' Saved so that UnselectControl can restore the cursor replaced by SizeAll.
        oldCursor = m_control.Cursor
        m_control.Cursor = Cursors.SizeAll
        Return True
    End Function
    Public Sub UnselectControl()
        HideHandles()
        If m_control IsNot Nothing Then
            ' Set focus to the control
            m_control.Select()
            m_control.Cursor = oldCursor
            ' A new delegate to the same method on the same instance compares equal, so this
            ' removes the handler added in SelectControl.
            RemoveHandler m_control.MouseDown, New MouseEventHandler(AddressOf ctl_MouseDown)
            RemoveHandler m_control.MouseMove, New MouseEventHandler(AddressOf ctl_MouseMove)
            RemoveHandler m_control.MouseUp, New MouseEventHandler(AddressOf ctl_MouseUp)
            m_control = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Call after the control's bounds are changed from outside, so the handles follow it.
    ''' </summary>
    Public Sub RefreshControl()
        MoveHandles()
    End Sub

    ''' <summary>
    ''' Set by any drag step. Only CancelChanges clears it, and selecting another control does not.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return m_controlChanged
        End Get
    End Property

    ''' <summary>
    ''' Clears only the flag. The control's bounds are not restored.
    ''' </summary>
    Public Sub CancelChanges()
        m_controlChanged = False
    End Sub
    Public Function GetSelectedControl() As Control
        Return m_control
    End Function

    Private Sub ShowHandles()
        Dim i As Integer
        If m_control IsNot Nothing Then
            For i = 0 To 7
                lbl(i).Visible = True
            Next
        End If
    End Sub
    Private Sub HideHandles()
        Dim i As Integer
        For i = 0 To 7
            lbl(i).Visible = False
        Next
    End Sub
    ''' <summary>
    ''' Centers each handle on a corner or edge midpoint. Example: Left=20, Top=30, Width=100,
    ''' Height=40 gives a=14, b=24, w=106, h=46. Handle 0 is at 17,27 and spans to 23,33 around
    ''' corner 20,30. Handle 2 is at 117,27 around the right edge at 120.
    ''' </summary>
    Private Sub MoveHandles()
        If m_control IsNot Nothing Then
            Dim w, h, i, a, b, e As Integer
            a = m_control.Left - BOX_SIZE
            b = m_control.Top - BOX_SIZE
            w = m_control.Width + BOX_SIZE
            h = m_control.Height + BOX_SIZE
            e = 3
            Dim tabL() As Integer = {a + e, a + w \ 2, a + w - e, a + w - e, a + w - e, a + w \ 2, a + e, a + e}
            Dim tabT() As Integer = {b + e, b + e, b + e, b + h \ 2, b + h - e, b + h - e, b + h - e, b + h \ 2}
            For i = 0 To 7
                lbl(i).SetBounds(tabL(i), tabT(i), BOX_SIZE, BOX_SIZE)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Only the control's bounds are saved here. The handle stays put while hidden, so later e.X
    ''' and e.Y are offsets from the handle's own origin.
    ''' </summary>
    Private Sub lbl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left AndAlso m_controlSizeable Then
            dragging = True
            startl = m_control.Left
            startt = m_control.Top
            startw = m_control.Width
            starth = m_control.Height
            HideHandles()
        End If
    End Sub
    Private Sub lbl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If m_controlSizeable Then
            Dim l, t, w, h As Integer
            l = m_control.Left
            t = m_control.Top
            w = m_control.Width
            h = m_control.Height
            If dragging Then
                Select Case CType(sender, Label).TabIndex()
                    Case 0 ' Top left
                        ' The left edge follows the mouse but stops MIN_SIZE short of the fixed
                        ' right edge. Example: startl=20, startw=100 gives l=min(20+e.X, 110).
                        ' e.X=-5 gives l=15, w=105. e.X=95 gives l=110, w=10.
                        l = IIf(startl + e.X < startl + startw - MIN_SIZE, startl + e.X, startl + startw - MIN_SIZE)
                        t = IIf(startt + e.Y < startt + starth - MIN_SIZE, startt + e.Y, startt + starth - MIN_SIZE)
                        w = startl + startw - l
                        h = startt + starth - t
                    Case 1 ' Top
                        t = IIf(startt + e.Y < startt + starth - MIN_SIZE, startt + e.Y, startt + starth - MIN_SIZE)
                        h = startt + starth - t
                    Case 2 ' Top right
                        ' Right and bottom edges grow by the mouse offset, with the size floored
                        ' at MIN_SIZE.
                        w = IIf(startw + e.X > MIN_SIZE, startw + e.X, MIN_SIZE)
                        t = IIf(startt + e.Y < startt + starth - MIN_SIZE, startt + e.Y, startt + starth - MIN_SIZE)
                        h = startt + starth - t
                    Case 3 ' Right
                        w = IIf(startw + e.X > MIN_SIZE, startw + e.X, MIN_SIZE)
                    Case 4 ' Bottom right
                        w = IIf(startw + e.X > MIN_SIZE, startw + e.X, MIN_SIZE)
                        h = IIf(starth + e.Y > MIN_SIZE, starth + e.Y, MIN_SIZE)
                    Case 5 ' Bottom
                        h = IIf(starth + e.Y > MIN_SIZE, starth + e.Y, MIN_SIZE)
                    Case 6 ' Bottom left
                        l = IIf(startl + e.X < startl + startw - MIN_SIZE, startl + e.X, startl + startw - MIN_SIZE)
                        w = startl + startw - l
                        h = IIf(starth + e.Y > MIN_SIZE, starth + e.Y, MIN_SIZE)
                    Case 7 ' Left
                        l = IIf(startl + e.X < startl + startw - MIN_SIZE, startl + e.X, startl + startw - MIN_SIZE)
                        w = startl + startw - l
                End Select
                ' Clamps only at the parent's top and left. A negative l shrinks w by the
                ' overshoot so the right edge stays fixed: l=-4, w=50 becomes l=0, w=46.
                w = IIf(l < 0, w + l, w)
                l = IIf(l < 0, 0, l)
                h = IIf(t < 0, h + t, h)
                t = IIf(t < 0, 0, t)
                m_control.SetBounds(l, t, w, h)
                m_controlChanged = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles are placed at the new bounds before being shown. ControlFormChanged is raised on
    ''' every left button release, even without movement.
    ''' </summary>
    Private Sub lbl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left AndAlso m_controlSizeable Then
            dragging = False
            MoveHandles()
            ShowHandles()
            RaiseEvent ControlFormChanged()
        End If
    End Sub
    ''' <summary>
    ''' Stores the grab point in the control's own coordinates.
    ''' </summary>
    Private Sub ctl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            dragging = True
            startx = e.X
            starty = e.Y
            HideHandles()
        End If
    End Sub

    Private Sub ctl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If dragging Then
            Dim l, t, w, h As Integer
            ' The control moves with the mouse, so e.X stays relative to a moving origin, and
            ' subtracting startx keeps the grab point under the cursor. Example: startx=10 and
            ' e.X=15 move the control 5 pixels right.
            l = m_control.Left + e.X - startx
            t = m_control.Top + e.Y - starty
            w = m_control.Width
            h = m_control.Height
            ' Keeps the control inside the parent's client area. With a parent width of 300 and
            ' w=100, l=250 becomes 200. The l<0 test is made first.
            l = IIf(l < 0, 0, IIf(l + w > m_control.Parent.ClientRectangle.Width, m_control.Parent.ClientRectangle.Width - w, l))
            t = IIf(t < 0, 0, IIf(t + h > m_control.Parent.ClientRectangle.Height, m_control.Parent.ClientRectangle.Height - h, t))
            m_control.Left = l
            m_control.Top = t
            m_controlChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors lbl_MouseUp for a body move.
    ''' </summary>
    Private Sub ctl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            dragging = False
            MoveHandles()
            ShowHandles()
            RaiseEvent ControlFormChanged()
        End If
    End Sub
End Class
