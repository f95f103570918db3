''' <summary>
''' Choice of the print orientation: portrait, landscape or automatic.
''' </summary>
Public Class ucOrientation
    Inherits System.Windows.Forms.UserControl

    Private rbPortrait As New RadioButton With {.Text = "Portrait", .AutoSize = True}
    Private rbLandscape As New RadioButton With {.Text = "Paysage", .AutoSize = True}
    ''' <summary>
    ''' Automatic starts checked, so Orientation gives ModeAuto until it is set.
    ''' </summary>
    Private rbAuto As New RadioButton With {.Text = "Automatique", .AutoSize = True, .Checked = True}

    Public Sub New()
        MyBase.New()
        Me.Size = New Size(160, 100)
        Dim gb As New GroupBox With {.Text = "Orientation", .Dock = DockStyle.Fill}
        Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown}
        ' All three share one container, which makes checking one uncheck the other two.
        flow.Controls.AddRange(New Control() {rbPortrait, rbLandscape, rbAuto})
        gb.Controls.Add(flow)
        Me.Controls.Add(gb)
    End Sub

    Public Property Orientation() As defs.EPrintMode
        Get
            ' Portrait is tested first, then landscape, and any other state, including none
            ' checked, reads as ModeAuto.
            If rbPortrait.Checked Then Return defs.EPrintMode.ModePortrait
            If rbLandscape.Checked Then Return defs.EPrintMode.ModeLandscape
            Return defs.EPrintMode.ModeAuto
        End Get
        Set(ByVal value As defs.EPrintMode)
            ' Each button takes its own comparison. A value matching none of the three unchecks
            ' all of them, and the getter then returns ModeAuto.
            rbPortrait.Checked = (value = defs.EPrintMode.ModePortrait)
            rbLandscape.Checked = (value = defs.EPrintMode.ModeLandscape)
            rbAuto.Checked = (value = defs.EPrintMode.ModeAuto)
        End Set
    End Property
End Class
