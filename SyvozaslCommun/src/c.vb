''' <summary>
''' Constants shared with the stored procedures.
''' </summary>
Public NotInheritable Class c
    Private Sub New()
    End Sub

    ' Article id sent to and given back by the procedures for "no article": a code looked up by its
    ' barcode alone, or a code that was not found.
    Public Const idArtInvalid As Long = -1
End Class
