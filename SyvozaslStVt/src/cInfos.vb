' Keeps an ordered list of id/name pairs with positional lookups and a name-to-id hash. The
' collections must stay aligned by position, so entries enter only through Add, which refuses a
' repeated name before anything is appended. The derived list keeps a further parallel list of
' document ids, one per position.
Imports Syvoza.slTools.cTools


Public Class cInfoList
    Private alPosName As New ArrayList
    Private alPosId As New ArrayList
    Private htNameId As New Hashtable

    Public Overridable Sub Clear()
        alPosName.Clear()
        alPosId.Clear()
        htNameId.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return alPosName.Count
        End Get
    End Property

    Public Function Add(ByVal id As Integer, ByVal name As String) As Boolean
        Try
            ' The hash insert comes first: a duplicate or Nothing name raises an ArgumentException
            ' (or a subclass of it), and False is returned before either list grows.
            htNameId.Add(name, id)
        Catch ex As ArgumentException
            Return False
        End Try
        alPosName.Add(name)
        alPosId.Add(id)
        Return True
    End Function

    Public Function GetNameFromPos(ByVal position As Integer) As String
        Return CType(alPosName.Item(position), String)
    End Function
    Public Function GetIdFromPos(ByVal position As Integer) As Integer
        Return CType(alPosId.Item(position), Integer)
    End Function
    Public Function GetPosFromId(ByVal id As Integer) As Integer
        ' Only names are unique, so the first matching position is returned; an unknown id gives
        ' -1.
        Return alPosId.IndexOf(id)
    End Function
    Public Function GetIdFromName(ByVal name As String) As Integer
        ' Hashtable returns Nothing for a missing key, so -1 marks an unknown name.
        If htNameId.Item(name) Is Nothing Then
            Return -1
        Else
            Return CType(htNameId.Item(name), Integer)
        End If
    End Function

End Class

Public Class cInfoListDestBon
    Inherits cInfoList

    ''' <summary>
    ''' Stays aligned with the base positions only when entries are added through the three-argument
    ''' Add.
    ''' </summary>
    Private alPosIdBon As New ArrayList

    Public Function Add(ByVal id As Integer, ByVal name As String, ByVal idBon As Integer) As Boolean
        If MyBase.Add(id, name) Then
            alPosIdBon.Add(idBon)
            Return True
        End If
        Return False
    End Function

    Public Function AddIdBonInfo(ByVal position As Integer, ByVal idBon As Integer) As Boolean
        ' A position equal to Count is accepted and appends; Insert shifts any later ids down by
        ' one.
        If position > Count Then
            Dim ex As New SyvozaException("AddIdBonInfo: Position invalide")
            ex.AddParam("position", position)
            Throw ex
        End If
        alPosIdBon.Insert(position, idBon)
        Return True
    End Function
    Public Function GetIdBonFromPos(ByVal position As Integer) As Integer
        Return CType(alPosIdBon.Item(position), Integer)
    End Function
    Public Function GetIdBonFromIdDest(ByVal idDestBon As Integer) As Integer
        ' An unknown id gives position -1, and the ArrayList then throws on that index.
        Return GetIdBonFromPos(GetPosFromId(idDestBon))
    End Function

End Class
