' Keeps page formats from the EtiqFormat table in a C1DataSet and mirrors each row as a cEtiqPage
' in a Hashtable keyed by id. Load fills the data set and asks the server to create default data
' when the table is empty. GetEtiqPage reloads everything when an id is missing. PreserveEtiqPage
' copies a page into its existing row or into a new one, and Save writes the changes to the
' database and then rekeys pages whose id changed.
Imports C1.Data
Imports System.Globalization
Imports Syvoza.slTools
Imports System.ComponentModel

Public Class cEtiqPageManager
    Private etiqPageList As New Hashtable
    Private DSEtiqFormat As C1DataSet
    Private dvEtiqFormat As C1DataView

    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return DSEtiqFormat.HasChanges
        End Get
    End Property

    Public Sub New()
        DSEtiqFormat = New C1DataSet
        DSEtiqFormat.DataLibrary = "slDataLibrary"
        DSEtiqFormat.DataSetDef = "DSEtiqFormat"
        DSEtiqFormat.Locale = New CultureInfo("fr-FR")
        DSEtiqFormat.Name = "DSEtiqFormat"
        DSEtiqFormat.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        DSEtiqFormat.FillOnRequest = False

        dvEtiqFormat = New C1DataView
        dvEtiqFormat.DataSet = DSEtiqFormat
        dvEtiqFormat.Sort = "id"
        dvEtiqFormat.TableName = "EtiqFormat"

    End Sub

    Public Sub dispose()
        etiqPageList.Clear()
        etiqPageList = Nothing
        dvEtiqFormat.Dispose()
        dvEtiqFormat = Nothing
        DSEtiqFormat.Dispose()
        DSEtiqFormat = Nothing
    End Sub

    Public Function GetEtiqPage(ByVal etiqPageId As Integer) As cEtiqPage
        ' On a miss, both the Hashtable and the data set are cleared and reloaded, so pending
        ' edits in the data set are dropped. An id still absent after the reload returns Nothing.
        If etiqPageList.Contains(etiqPageId) Then
            Return CType(etiqPageList.Item(etiqPageId), cEtiqPage)
        Else
            etiqPageList.Clear()
            DSEtiqFormat.Clear()
            Load()
            If etiqPageList.Contains(etiqPageId) Then
                Return CType(etiqPageList.Item(etiqPageId), cEtiqPage)
            Else
                Return Nothing
            End If
        End If
    End Function

    Public Function CreateEtiqPage(ByVal etiqPageName As String) As cEtiqPage
        Dim page As cEtiqPage
        Dim i As Integer
        ' Returns Nothing if a page with that name already exists, ignoring case. The new page is
        ' not listed until PreserveEtiqPage is called.
        For Each i In etiqPageList.Keys
            page = CType(etiqPageList.Item(i), cEtiqPage)
            If page.pageName.ToUpper = etiqPageName.ToUpper Then
                Return Nothing
            End If
        Next
        page = New cEtiqPage
        page.pageName = etiqPageName
        Return page
    End Function
    Public Function CountEtiqUsingFormat(ByVal etiqPageId As Integer) As Integer
        ' A negative id answers 0 without querying the database.
        If etiqPageId < 0 Then
            Return 0
        Else
            Dim retVal As Integer
            retVal = slCommun.SqlUtils.ExecReturnProc("GetEtiqCountWithFormat", "idFormat", etiqPageId, "cnt", 0)
            Return retVal
        End If
    End Function
    Public Function DeleteEtiqPage(ByVal etiqPageId As Integer) As Boolean
        If etiqPageList.Contains(etiqPageId) Then
            etiqPageList.Remove(etiqPageId)
            ' Find searches on the view's id sort set in the constructor.
            dvEtiqFormat.Delete(dvEtiqFormat.Find(etiqPageId))
            dvEtiqFormat.Refresh()
            Return True
        End If
        Return False
    End Function

    Public Function GetEtiqPageList() As ArrayList
        Dim listArray As New ArrayList
        Dim i As Integer
        ' The view is sorted by name only while building the list. It is then set back to id,
        ' because Find in the other methods searches the sort column.
        dvEtiqFormat.Sort = "nom"
        For i = 0 To dvEtiqFormat.Count - 1
            listArray.Add(New cListItem(CType(dvEtiqFormat(i).Item("nom"), String), CType(dvEtiqFormat(i).Item("id"), Integer)))
        Next
        dvEtiqFormat.Sort = "id"
        Return listArray
    End Function

    Public Sub PreserveEtiqPage(ByVal etiqPage As cEtiqPage)
        Dim index As Integer
        index = dvEtiqFormat.Find(etiqPage.PageId)
        If index >= 0 Then
            etiqPage.SaveData(dvEtiqFormat(index))
        Else
            Dim row As C1DataRow
            ' The page is keyed by the id the new row carries. Save rekeys it if that id is no
            ' longer found after the update.
            row = dvEtiqFormat.AddNew()
            etiqPageList.Add(CType(row.Item("id"), Integer), etiqPage)
            etiqPage.SaveData(row)
            row.EndEdit()
            dvEtiqFormat.Refresh()
        End If
    End Sub

    Public Sub Load()
        Dim i As Integer
        Dim page As cEtiqPage
        DSEtiqFormat.Fill()
        If dvEtiqFormat.Count = 0 Then
            slCommun.SqlUtils.ExecSimpleProc("CreateDefaultEtiqData")
            DSEtiqFormat.Fill()
        End If
        For i = 0 To dvEtiqFormat.Count - 1
            page = New cEtiqPage
            page.LoadData(dvEtiqFormat(i))
            etiqPageList.Add(page.PageId, page)
        Next
    End Sub

    Public Sub Save()
        If DSEtiqFormat.HasChanges() Then
            Dim loopModef As Boolean = True
            Dim key As Integer
            Dim j As Integer
            Dim page As cEtiqPage
            'Sauvegarde des données
            Dim dsc As C1DataSet = DSEtiqFormat.GetChanges(New String() {dvEtiqFormat.TableName}, DataRowStateEnum.Deleted)
            If Not dsc Is Nothing Then
                dsc.Update()
            End If
            DSEtiqFormat.Update()
            'Remplacement des ID en clé de hashable si nécessaire
            While loopModef
                loopModef = False
                For Each key In etiqPageList.Keys
                    If dvEtiqFormat.Find(key) < 0 Then
                        page = CType(etiqPageList.Item(key), cEtiqPage)
                        For j = 0 To dvEtiqFormat.Count - 1
                            If CType(dvEtiqFormat(j).Item("nom"), String) = page.pageName Then
                                etiqPageList.Remove(key)
                                etiqPageList.Add(CType(dvEtiqFormat(j).Item("id"), Integer), page)
                                loopModef = True
                                GoTo skipLoop
                            End If
                        Next
                        GoTo skipLoop
                    End If
                Next
skipLoop:
            End While
        End If
    End Sub

End Class
