' Manages one floating window that shows a model's image, and the bitmap currently loaded for it.
' ShowImageWindow must run first, because ClearImage and DisplayModelImage do nothing while no
' window exists. DisplayModelImage sets the model on gModInfo, reads its name and image file, then
' either loads the bitmap or shows an error in the window. HideImageWindow keeps the window's size
' and position so the next ShowImageWindow restores them, and both methods update
' MyPoste.ViewModelImage.
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun.defs

Public Class cModelImageViewer
    Implements IDisposable

    ' Dispose
    Private disposed As Boolean
    ''' <summary>
    ''' Closes and releases the window, then disposes the last loaded bitmap.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                If Not frmImage Is Nothing Then
                    frmImage.Close()
                    frmImage.Dispose()
                    frmImage = Nothing
                End If
                If Not currentImage Is Nothing Then currentImage.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Ne pas modifier. Placez le code de nettoyage ci-dessus dans Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Enum ImageViewerErrorEnum
        NoError
        NoImage
        FileNotFound
    End Enum

    Private frmImage As frmImageDisplay
    Private currentImageFile As String
    Private modelName As String
    Private currentImage As Bitmap
    Private frmSize As Size
    Private frmLoc As Point
    ''' <summary>
    ''' Keeps the unset frmSize and frmLoc from being applied the first time the window opens.
    ''' </summary>
    Private firstLaunch As Boolean = True

    Public Sub ShowImageWindow(ByVal parentForm As Form)
        ' Only one window exists at a time, so a second call is a no-op.
        If Not frmImage Is Nothing Then Exit Sub
        frmImage = New frmImageDisplay
        frmImage.ClearImage()
        frmImage.Show()
        frmImage.Owner = parentForm
        If Not firstLaunch Then
            frmImage.Size = frmSize
            frmImage.Location = frmLoc
        Else
            firstLaunch = False
        End If
        MyPoste.ViewModelImage = True
        ' Focus goes back to the parent, so opening the viewer does not take input away from it.
        parentForm.Focus()
    End Sub

    Public Sub HideImageWindow(ByVal closingParent As Boolean)
        ' When the parent is closing, the flag keeps its True value, so it still records that the
        ' viewer was open.
        If Not closingParent Then MyPoste.ViewModelImage = False
        ' The flag above is updated even when no window is open.
        If frmImage Is Nothing Then Exit Sub
        frmSize = frmImage.Size
        frmLoc = frmImage.Location
        frmImage.Close()
        frmImage.Dispose()
        frmImage = Nothing
    End Sub

    Public Sub ClearImage()
        If Not frmImage Is Nothing Then frmImage.ClearImage()
    End Sub

    Public Sub DisplayModelImage(ByVal idMod As Integer)
        If Not frmImage Is Nothing Then
            Dim err As ImageViewerErrorEnum = BuildImageFile(idMod)
            Select Case err
                Case ImageViewerErrorEnum.NoError
                    BuildImage()
                    frmImage.ChangeImage(currentImage, modelName)
                Case ImageViewerErrorEnum.NoImage
                    frmImage.SetError(err, modelName)
                Case ImageViewerErrorEnum.FileNotFound
                    frmImage.SetError(err, currentImageFile)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A Nothing file name gives NoImage, which is shown with the model name. An empty name gives
    ''' FileNotFound, which is shown with that file name.
    ''' </summary>
    Private Function BuildImageFile(ByVal idMod As Integer) As ImageViewerErrorEnum
        gModInfo.Model = idMod
        modelName = gModInfo.ModelName
        ' Création des chemins pour l'image et la miniature
        currentImageFile = gModInfo.ModelImageFileName
        If currentImageFile Is Nothing Then Return ImageViewerErrorEnum.NoImage
        If currentImageFile.Length = 0 Then Return ImageViewerErrorEnum.FileNotFound
        Return ImageViewerErrorEnum.NoError
    End Function

    ''' <summary>
    ''' Charge l'image du modèle sélectionné
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BuildImage()
        ' The previous bitmap is disposed, so at most one stays loaded. Exceptions from the Bitmap
        ' constructor are caught neither here nor in DisplayModelImage.
        If Not currentImage Is Nothing Then currentImage.Dispose()
        currentImage = New Bitmap(currentImageFile)
    End Sub

End Class
