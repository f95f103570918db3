' Caches the ids of all mono-article categories once, at construction, and answers category checks
' from that cache. It also creates an article for a model using the ids GetCategCoulTail leaves
' for its category, and reads a model's first article with its EAN. Each database method opens and
' disposes its own data context.
Option Strict On
Option Explicit On

Imports Syvoza.slConnect.defs

Friend Class cCategMonoArtMgr

    Private _lstCategMonoArt As List(Of Integer)

    Public Sub New()
        Using dc As New dcModelDataContext(gDBConfigMgr.cxString)
            ' This is a one-time snapshot, so categories added later are not seen by this
            ' instance.
            _lstCategMonoArt = (From a In dc.CategMonoArts Select a.id).ToList
        End Using
    End Sub

    ''' <summary>
    ''' check if category is monoart
    ''' </summary>
    Public Function IsCatMonoArt(ByVal idCat As Integer) As Boolean
        ' Zero is rejected without searching the cached list.
        If idCat = 0 Then Return False
        Return _lstCategMonoArt.Contains(idCat)
    End Function

    Public Function AddArticle(ByVal idMod As Integer, ByVal idCat As Integer, ByVal EAN As String, pa As Decimal, pv As Decimal) As Int64
        Using dc = New dcModelDataContext(gDBConfigMgr.cxString)
            Dim retVal As Int64?
            Dim idTva, idTPFT As Integer?
            Dim idFT As Integer? = Nothing
            dc.GetCategCoulTail(idCat, idTva, idTPFT)
            dc.AddArticle(0, idMod, idTva, idTPFT, idFT, pa, pv, 0, EAN, 0, retVal)
            Return CType(retVal, Int64)
        End Using


    End Function

    Class MonoArtInfo
        Public IdArt As Long
        Public CodeEan As String

    End Class

    Public Function GetMonoArtInfo(ByVal idMod As Integer) As MonoArtInfo
        Using dc = New dcModelDataContext(gDBConfigMgr.cxString)
            Dim lst = From a In dc.Article Where a.idMod = idMod Select New MonoArtInfo With {.CodeEan = a.codeB_EAN, .IdArt = a.id}
            ' Returns Nothing when the model has no article; with several, no ordering fixes which
            ' one is returned.
            Return lst.FirstOrDefault
        End Using


    End Function

End Class
