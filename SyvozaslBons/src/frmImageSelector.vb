' Previews files from the configured image directory so one can be chosen. Load binds the file
' list to lstImages, and each selection rebuilds a full path for DisplayPict, which keeps a single
' Bitmap in myImage and disposes the previous one first. Callers then read ImageFileName and
' ImageName.
Imports Syvoza.slBase
Imports Syvoza.slTools

Partial Public Class frmImageSelector
    Inherits frmBaseDlg

    Private myImage As Bitmap
    Private currentImage As String
    Private imageList As ArrayList

    Private Sub frmImageSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Liste les images disponibles dans le répertoire prévu à cet effet !
        If Not My.Computer.FileSystem.DirectoryExists(slCommun.Utils.ImageDirectory) Then
            SyvozaMessage.Show(String.Format(My.Resources.TxtFormatLeRepertoireDImages0NExistePasOperationInterrompue, slCommun.Utils.ImageDirectory), My.Resources.TitleErreurDeConfiguration, Nothing, MessageBoxIcon.Error)
            ' Closing here leaves imageList as Nothing, which the Leave handler checks before
            ' clearing it.
            Me.Close()
            Exit Sub
        End If
        imageList = New ArrayList(My.Computer.FileSystem.GetFiles(slCommun.Utils.ImageDirectory))
        For i As Integer = 0 To imageList.Count - 1
            ' Entries must stay names that rebuild the file's path when joined to the directory
            ' with a backslash at selection.
            imageList(i) = cTools.SubstringAfter(CStr(imageList(i)), "\")
        Next
        lstImages.DataSource = imageList
    End Sub


    Private Sub lstImages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstImages.SelectedIndexChanged
        Me.DisplayPict(slCommun.Utils.ImageDirectory & "\" & CStr(lstImages.SelectedValue))
    End Sub

    Private Sub DisplayPict(ByVal theFile As String)
        If Not myImage Is Nothing Then myImage.Dispose()
        Try
            myImage = New Bitmap(theFile)
            pbImage.Image = myImage
            ' Set only after a successful load, so after a failed file ImageFileName still returns
            ' the previous image's path.
            Me.currentImage = theFile
            erp.SetError(Me.Label1, "")
        Catch ex As ArgumentException
            Call ClearPict()
            erp.SetError(Me.Label1, String.Format(My.Resources.TxtFormatFichier0ImpossibleAAfficher, theFile))
        End Try
    End Sub

    Private Sub ClearPict()
        If Not myImage Is Nothing Then myImage.Dispose()
        pbImage.Image = Nothing
    End Sub

    Public ReadOnly Property ImageFileName() As String
        Get
            Return Me.currentImage
        End Get
    End Property

    Public ReadOnly Property ImageName() As String
        Get
            ' Returns the list entry text rather than the path, whether or not that image loaded.
            Return CStr(Me.lstImages.SelectedValue)
        End Get
    End Property

    Private Sub frmImageSelector_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If Not myImage Is Nothing Then myImage.Dispose()
        If imageList Is Nothing Then Exit Sub
        imageList.Clear()
        imageList = Nothing
    End Sub
End Class
