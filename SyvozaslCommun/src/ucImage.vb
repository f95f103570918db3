''' <summary>
''' Picture of a model or an article, scaled to fit the control with its proportions kept.
''' </summary>
Public Class ucImage
    Inherits System.Windows.Forms.UserControl

    Private pb As New PictureBox

    Public Sub New()
        MyBase.New()
        pb.Dock = DockStyle.Fill
        pb.SizeMode = PictureBoxSizeMode.Zoom
        Me.Controls.Add(pb)
    End Sub

    Public Property Image() As Image
        Get
            Return pb.Image
        End Get
        Set(ByVal value As Image)
            pb.Image = value
        End Set
    End Property
End Class
