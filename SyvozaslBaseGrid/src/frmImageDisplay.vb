' Dialog that shows an image or an error message in its place. Each of its three methods first
' disposes any current image, so the picture box never holds more than one bitmap. It then sets
' the error label, its tooltip and the window title to match.
Imports Syvoza.slCommun

Public Class frmImageDisplay : Inherits slBase.frmBaseDlg

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Resets the dialog to empty, with no error and the default title.
    ''' </summary>
    Friend Sub ClearImage()
        If Not Me.pbModelImage.Image Is Nothing Then
            Me.pbModelImage.Image.Dispose()
            Me.pbModelImage.Image = Nothing
        End If
        Me.lblError.Visible = False
        Me.tt.SetToolTip(lblError, "")
        Me.Text = "Modèle"
    End Sub

    Friend Sub ChangeImage(ByVal picture As System.Drawing.Bitmap, Optional ByVal title As String = "")
        ' The bitmap passed in is then owned by the picture box; the next ClearImage, ChangeImage
        ' or SetError disposes it.
        If Not Me.pbModelImage.Image Is Nothing Then Me.pbModelImage.Image.Dispose()
        Me.lblError.Visible = False
        Me.tt.SetToolTip(lblError, "")
        Me.Text = title
        Me.pbModelImage.Image = picture
    End Sub

    Friend Sub SetError(ByVal err As cModelImageViewer.ImageViewerErrorEnum, ByVal description As String)
        If Not Me.pbModelImage.Image Is Nothing Then
            Me.pbModelImage.Image.Dispose()
            Me.pbModelImage.Image = Nothing
        End If
        ' NoImage puts the description in the title; FileNotFound appends it to the message and
        ' sets the title to "Erreur".
        Select Case err
            Case cModelImageViewer.ImageViewerErrorEnum.NoImage
                lblError.Text = "Ce modèle n'est pas associé à une image."
                Me.Text = description
            Case cModelImageViewer.ImageViewerErrorEnum.FileNotFound
                lblError.Text = "Fichier non trouvé." & vbCrLf & description
                Me.Text = "Erreur"
        End Select
        ' The tooltip repeats the whole message so it can be read on hover.
        Me.tt.SetToolTip(lblError, lblError.Text)
        lblError.Visible = True
    End Sub

End Class
