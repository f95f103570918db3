' Renders a text string as a QR code image in a picture box and shows it as a modal dialog;
' ShowDialog draws the code before opening the form.
Imports QRCoder
Public Class frmVendeurBarCode
    Inherits slBase.frmBaseDlg
    Public Overloads Function ShowDialog(ByVal txt As String) As DialogResult
        RenderQrCode(txt)
        Return MyBase.ShowDialog()
    End Function

    Private Sub RenderQrCode(ByVal txt As String)
        ' Level L is the lowest error correction, giving the fewest modules for a given text.
        Dim eccLevel As QRCodeGenerator.ECCLevel = QRCodeGenerator.ECCLevel.L
        Using qrGenerator As New QRCodeGenerator()
            Using qrCodeData As QRCodeData = qrGenerator.CreateQrCode(txt, eccLevel, False, False)
                Using qrcode As New QRCode(qrCodeData)
                    ' 20 pixels per module; the bitmap is kept after the generator objects are
                    ' disposed.
                    Me.pictureBoxQRCode.Image = qrcode.GetGraphic(20)
                    Me.pictureBoxQRCode.Size = New System.Drawing.Size(Me.pictureBoxQRCode.Width, Me.pictureBoxQRCode.Height)
                    Me.pictureBoxQRCode.SizeMode = PictureBoxSizeMode.CenterImage
                    ' This later setting replaces CenterImage, so the code is stretched to fill
                    ' the box.
                    Me.pictureBoxQRCode.SizeMode = PictureBoxSizeMode.StretchImage
                End Using
            End Using
        End Using
    End Sub
End Class
