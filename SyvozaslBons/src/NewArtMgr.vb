Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports C1.Data

''' <summary>
''' Keeps articles created in memory under temporary negative ids, along with their per-store
''' prices, until SaveArticleList writes them to the database and RefreshLignesBonDV swaps the
''' temporary ids for real ones in a view.
''' </summary>
Public Class cNewArtMgr
    Implements IDisposable

    Private _disposed As Boolean
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                ' Clears both collections on an explicit Dispose; a second call does nothing
                ' because _disposed is already set.
                _newArtList.Clear()
                _stockArtList.Clear()
            End If
        End If
        _disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Starts at 0 and only goes down, so the first article gets -1, the next -2, and so on;
    ''' negative ids never collide with database ids.
    ''' </summary>
    Public LastId As Long
    ''' <summary>
    ''' Sorted ascending by key, so the most recently added article (most negative id) comes first.
    ''' </summary>
    Private ReadOnly _newArtList As New SortedDictionary(Of Long, cNewArt)
    ''' <summary>
    ''' Keyed by the string "idArt,idMag", for example "-3,12", giving one price entry per article
    ''' and store.
    ''' </summary>
    Private ReadOnly _stockArtList As New Dictionary(Of String, cArtStock)

    Private _newEANList As List(Of String)
    Private ReadOnly _reactivatedArtList As New List(Of Long)

    Public ReadOnly Property NewEANList As List(Of String)
        Get
            Return _newEANList
        End Get
    End Property

    Public ReadOnly Property ReactivatedArtList As List(Of Long)
        Get
            Return _reactivatedArtList
        End Get
    End Property

    Public ReadOnly Property HasNewArt As Boolean
        Get
            Return _newArtList.Count <> 0
        End Get
    End Property

    Public Function AddArticle(newArt As cNewArt) As Long
        LastId -= 1
        newArt.id = LastId
        ' Add throws if the id is already present, for instance after LastId has been raised by
        ' DeleteNewArtAfter while that id was still stored.
        _newArtList.Add(LastId, newArt)
        Return LastId
    End Function

    Public Sub AddEAN(num As String)
        If NewEANList Is Nothing Then _newEANList = New List(Of String)
        NewEANList.Add(num)
    End Sub

    Public Sub AddStockArt(newArtStock As cArtStock)
        _stockArtList.Add($"{newArtStock.idArt},{newArtStock.idMag}", newArtStock)
    End Sub

    Public Sub UpdateArtStock(idArt As Long, idMag As Integer, pa As Double, pv As Double, pvs As Double)
        ' The indexer throws KeyNotFoundException if AddStockArt was not called first for this
        ' article and store.
        Dim ArtStock As cArtStock = _stockArtList($"{idArt},{idMag}")
        ArtStock.pam = pa
        ArtStock.pv = pv
        ArtStock.pvs = pvs
        ' The purchase price is copied to the article itself, because SaveArticleList sends
        ' dernierPA from cNewArt and not from the stock entry.
        _newArtList(idArt).dernierPA = pa
    End Sub

    Public Sub AddPR(idArt As Long, prList As Double())
        ' Copies into the article's existing six-slot array starting at index 0; a source longer
        ' than six elements throws.
        prList.CopyTo(_newArtList(idArt).prList, 0)
    End Sub

    Public Function GetPR(idArt As Long) As Double()
        Return _newArtList(idArt).prList
    End Function

    Public Sub AddArtToModelDV(idMod As Integer, dv As C1DataView)
        Dim newRow As C1DataRow
        For Each newArt As cNewArt In _newArtList.Values
            If newArt.idMod <> idMod Then Continue For
            For i = 0 To gMagSelector.SelectedElemCount - 1
                Dim idMag = CInt(gMagSelector.SelectedElemList(i)("id"))
                ' Every selected store needs a stock entry for each article of the model,
                ' otherwise the indexer throws.
                Dim ArtStock As cArtStock = _stockArtList($"{newArt.id},{idMag}")
                newRow = dv.AddNew
                newRow("idArt") = newArt.id
                newRow("idMod") = newArt.idMod
                newRow("idCoul") = newArt.idCoul
                newRow("idTail") = newArt.idTail
                newRow("idLong") = newArt.idLong
                newRow("dernierPA") = newArt.dernierPA
                newRow("codeB_EAN") = newArt.codeB_EAN
                newRow("idMag") = idMag
                ' New articles start with no quantity; only prices come from the stock entry.
                newRow("quantite") = 0
                newRow("prixVente") = ArtStock.pv
                newRow("prixAchatMoy") = ArtStock.pam
                newRow("PVSolde") = ArtStock.pvs
                newRow.EndEdit()
            Next
        Next
    End Sub

    Public Sub DeleteNewArtAfter(idArt As Long)
        ' Removes every article added after idArt (more negative ids). For example, with LastId -5
        ' and idArt -2, it deletes -5, -4 and -3 and sets LastId to -2, so the next article gets
        ' -3 again.
        If LastId < idArt Then
            Dim stop0 As Boolean = True
            While stop0
                stop0 = False
                ' Enumeration restarts after each removal because changing the dictionary during
                ' For Each throws.
                For Each i As Long In _newArtList.Keys
                    If i < idArt Then
                        DeleteNewArt(i)
                        stop0 = True
                        Exit For
                    End If
                Next
            End While
            LastId = idArt
        End If
    End Sub

    Public Sub DeleteNewArt(idArt As Long)
        For i = 0 To gMagSelector.SelectedElemCount - 1
            ' Removes stock entries only for the stores that are selected now.
            _stockArtList.Remove($"{idArt},{CInt(gMagSelector.SelectedElemList(i)("id"))}")
        Next
        ' Only one matching EAN occurrence is removed.
        If NewEANList IsNot Nothing AndAlso NewEANList.Contains(_newArtList(idArt).codeB_EAN) Then
            NewEANList.Remove(_newArtList(idArt).codeB_EAN)
        End If
        _newArtList.Remove(idArt)
    End Sub

    Public Sub RemoveUnlinkedArt(dv As C1DataView)
        If HasNewArt Then
            Dim col As New ArrayList
            For Each newArt As cNewArt In _newArtList.Values
                Dim i As Integer
                For i = 0 To dv.Count - 1
                    ' Exit For leaves i below dv.Count, so i equals dv.Count only when no row
                    ' references this article.
                    If CInt(dv(i)("idArt")) = newArt.id Then Exit For
                Next
                If i = dv.Count Then col.Add(newArt.id)
            Next
            ' Deletion is deferred to this second loop because removing from _newArtList while
            ' enumerating it would throw.
            For Each i As Integer In col
                DeleteNewArt(i)
            Next
            col = Nothing
        End If
    End Sub

    Public Sub SaveArticleList()
        If HasNewArt Then
            ' Prices sent to the database are taken from the first selected store only.
            Dim refMag As Integer = CInt(gMagSelector.SelectedElemList(0)("id"))
            ' Each procedure is built once with placeholder values and reused for every article by
            ' changing its parameter values.
            Dim cpArt = New cProcExec("AddArticle")
            cpArt.AddParam("idMod", 0)
            cpArt.AddParam("idCoul", 0)
            cpArt.AddParam("idTail", 0)
            cpArt.AddParam("idLong", 0)
            cpArt.AddParam("dernierPA", 0D)
            cpArt.AddParam("pv", 0D)
            cpArt.AddParam("pvs", 0D)
            cpArt.AddParam("codeB", "", 15)
            cpArt.AddParam("id", 0L, ParameterDirection.InputOutput)
            Dim cpEAN = New cProcExec("UpdateEAN")
            cpEAN.AddParam("id", 0L)
            cpEAN.AddParam("code", "", 15)
            Dim cp_pvr As cProcExec = Nothing
            If CanUsePR() AndAlso MyPoste.EnterPReventeOnNewArt Then
                cp_pvr = New cProcExec("UpdatePVR")
                cp_pvr.AddParam("idArt", 0L)
                cp_pvr.AddParam("numPR", 0)
                cp_pvr.AddParam("value", 0D)
            End If
            Dim ArtStock As cArtStock
            Dim newArt As cNewArt
            Dim id As Long
            Dim keys As List(Of Long) = _newArtList.Keys.ToList
            Try
            ' Walks keys from last to first; because keys are ascending, -1 is saved first, in
            ' creation order.
            For i = keys.Count - 1 To 0 Step -1
                id = keys(i)
                newArt = _newArtList(id)
                ArtStock = _stockArtList($"{id},{refMag}")
                cpArt.ChangeParamValue("idMod", newArt.idMod)
                cpArt.ChangeParamValue("idCoul", newArt.idCoul)
                cpArt.ChangeParamValue("idTail", newArt.idTail)
                If newArt.idLong = 0 Then
                    ' An idLong of 0 is sent as a database null.
                    cpArt.ChangeParamValue("idLong", DBNull.Value)
                Else
                    cpArt.ChangeParamValue("idLong", newArt.idLong)
                End If
                cpArt.ChangeParamValue("dernierPA", newArt.dernierPA)
                cpArt.ChangeParamValue("pv", ArtStock.pv)
                cpArt.ChangeParamValue("pvs", ArtStock.pvs)
                cpArt.ChangeParamValue("codeB", newArt.codeB_EAN)
                cpArt.Exec()
                newArt.idReal = cpArt.LngParamValue("id")
                ' A negative returned id indicates an existing article that was reactivated. Its
                ' sign is flipped, it is recorded, and the EAN and resale price steps are skipped.
                If newArt.idReal < 0 Then
                    newArt.idReal = -newArt.idReal
                    _reactivatedArtList.Add(newArt.idReal)
                    Continue For
                End If
                ' Barcodes starting with "NOUVEAU" are placeholders, replaced here by one built
                ' from the real id.
                If newArt.codeB_EAN.StartsWith("NOUVEAU") Then
                    cpEAN.ChangeParamValue("id", newArt.idReal)
                    cpEAN.ChangeParamValue("code", BuildEAN(newArt.idReal))
                    cpEAN.Exec()
                End If
                If cp_pvr Is Nothing Then Continue For
                ' Only slots 1 to 5 are sent, and zero values are skipped, so slot 0 of prList is
                ' never saved.
                For n As Integer = 1 To 5
                    If newArt.prList(n) = 0 Then Continue For
                    cp_pvr.ChangeParamValue("idArt", newArt.idReal)
                    cp_pvr.ChangeParamValue("numPR", n)
                    cp_pvr.ChangeParamValue("value", newArt.prList(n))
                    cp_pvr.Exec()
                Next
            Next
            Finally
            ' The Finally block disposes the procedures even if an Exec call throws partway
            ' through the list.
            cpArt.Dispose()
            cpArt = Nothing
            cpEAN.Dispose()
            cpEAN = Nothing
            If cp_pvr IsNot Nothing Then
                cp_pvr.Dispose()
                cp_pvr = Nothing
            End If
            End Try
        End If
    End Sub

    Public Sub RefreshLignesBonDV(dv As C1DataView)
        If HasNewArt Then
            Dim sort = dv.Sort
            Dim id As Long
            ' Sorting is cleared so that rewriting idArt does not reorder rows while they are
            ' walked by index; the original sort is restored afterwards.
            dv.Sort = ""
            For i = 0 To dv.Count - 1
                id = CLng(dv(i)("idArt"))
                If id < 0 Then
                    ' SaveArticleList must have run first, otherwise idReal is still 0.
                    dv(i)("idArt") = _newArtList(CInt(id)).idReal
                    dv(i).EndEdit()
                End If
            Next
            dv.Sort = sort
        End If
    End Sub
End Class

Public Class cNewArt
    Public id As Long
    Public idReal As Long
    Public idMod As Integer
    Public idCoul As Integer
    Public idTail As Integer
    Public idLong As Integer
    Public dernierPA As Double
    Public codeB_EAN As String
    ''' <summary>
    ''' New Double(5) allocates six elements, indexes 0 to 5.
    ''' </summary>
    Public prList As Double() = New Double(5) {}
End Class

Public Class cArtStock
    Public idArt As Long
    Public idMag As Integer
    Public pv As Double
    Public pvs As Double
    ''' <summary>
    ''' Filled from the purchase price passed to UpdateArtStock.
    ''' </summary>
    Public pam As Double
End Class
