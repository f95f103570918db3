' Exports a C1FlexGrid to a file chosen by the user, with a message box reporting any failure.
' ExportGrid offers several formats and hands the grid and path to cGridExport. ExportExcelGrid
' writes Excel directly through the grid's SaveExcel while a status form is shown. Both methods
' are Shared, so the instance Dispose pattern plays no part in them.
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports C1.Win.C1FlexGrid
Public Class cExport
    Implements IDisposable

    ' Dispose
    Private disposed As Boolean
    ''' <summary>
    ''' The class holds no resources, so this only sets the disposed flag.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
            End If
        End If
        Me.disposed = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Ne pas modifier. Placez le code de nettoyage ci-dessus dans Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Lance l'appel de la fiche d'exportation de grille
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ExportGrid(ByVal fg As C1FlexGrid)
        Try
            ' The path, including the extension picked from this filter, is passed unchanged to
            ' cGridExport, which does the actual writing.
            Dim path As String = cTools.GetSaveFileName("Adobe PDF (*.pdf)|*.pdf|Image jpeg (*.jpg)|*.jpg|HTML (*.htm)|*.htm|Fichier Excel (*.xls)|*.xls", "Sélection du fichier d'exportation")
            ' A Nothing path skips the export without showing any message.
            If Not path Is Nothing Then
                Using fge As New cGridExport
                    fge.ExportGrid(fg, path)
                End Using
            End If
        Catch ex As Exception
            ' Any exception from the file dialog or the export lands here and is reported with its
            ' full detailed text.
            SyvozaMessage.Show("Une erreur s'est produite durant l'exportation. Vérifiez que le fichier n'est pas ouvert.", _
                "Texte détaillé de l'erreur:", cTools.GetFullExceptionText(ex), "Erreur d'exportation", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lance l'appel de la fiche d'exportation de grille vers Excel
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ExportExcelGrid(ByVal fg As C1FlexGrid)
        Try
            Dim path As String = cTools.GetSaveFileName("Fichier Excel (*.xls)|*.xls", "Sélection du fichier d'exportation")
            If Not path Is Nothing Then
                ' If SaveExcel throws, Hide is skipped, but Using still disposes the status form.
                Using frmS As New frmStatus
                    frmS.Show("Exportation en cours ...")
                    ' The workbook gets a single sheet named "Export".
                    fg.SaveExcel(path, "Export", FileFlags.AsDisplayed)
                    frmS.Hide()
                End Using
            End If
        Catch ex As Exception
            SyvozaMessage.Show("Une erreur s'est produite durant l'exportation. Vérifiez que le fichier n'est pas ouvert.", _
                "Texte détaillé de l'erreur:", cTools.GetFullExceptionText(ex), "Erreur d'exportation", SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
