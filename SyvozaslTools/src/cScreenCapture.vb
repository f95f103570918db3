''' <summary>
''' Screenshot of the whole screen (all monitors), saved to a file; ExceptionMail attaches it to the
''' error mail.
''' </summary>
Public NotInheritable Class cScreenCapture
    Private Sub New()
    End Sub

    Public Shared Sub CaptureScreenToFile(ByVal fileName As String, ByVal format As Imaging.ImageFormat)
        Dim area As Rectangle = SystemInformation.VirtualScreen
        Using bmp As New Bitmap(area.Width, area.Height)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.CopyFromScreen(area.Location, Point.Empty, area.Size)
            End Using
            bmp.Save(fileName, format)
        End Using
    End Sub
End Class
