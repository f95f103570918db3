' Keeps an in-memory list of label ids and names read from the database, and works on one current
' label at a time. The constructor fills the list through the GetEtiqList procedure. LoadEtiq,
' CreateEtiq or ImportEtiq set the current label, and SaveEtiq and DeleteEtiq act on it, so one of
' the first three must be called before either of those. etiqList (id to name) and etiqListArray
' (list items) are kept in step by AddEtiqToList and DeleteEtiq. CreateDefault rebuilds four
' working labels from templates whose names end in __DEFAULT__, which the list load leaves out.
Imports System
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slTools
Imports Syvoza.slBase.defs


Public Class cEtiqManager
    Implements IDisposable

    Private disposed As Boolean = False
    Private etiqList As New Hashtable
    Public etiqListArray As New ArrayList
    Private currentEtiq As cEtiq = Nothing

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                CloseEtiq()
                etiqList.Clear()
                etiqList = Nothing
                etiqListArray.Clear()
                etiqListArray = Nothing
            End If
        End If
        Me.disposed = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub New(Optional ByVal type As typeEtiqEnum = typeEtiqEnum.Aucun)
        LoadEtiqList(type)
    End Sub

    Public Function LoadEtiq(ByVal etiqId As Integer) As cEtiq
        currentEtiq = New cEtiq(etiqId)
        Return (currentEtiq)
    End Function

    Public Function SaveEtiq() As String
        ' An id of 0 marks a label not yet stored: it is inserted, given its new id and added to
        ' both lists before its controls are saved.
        If currentEtiq.GetId = 0 Then
            currentEtiq.SaveNew()
            currentEtiq.UpdateEtiqId()
            AddEtiqToList(currentEtiq.GetId, currentEtiq.name)
        End If
        currentEtiq.SaveControls()
        Return currentEtiq.name
    End Function

    Public Sub CloseEtiq()
        If Not currentEtiq Is Nothing Then
            currentEtiq.Dispose()
            currentEtiq = Nothing
        End If
    End Sub

    Public Function EtiqNameExists(ByVal etiqName As String) As Boolean
        ' Upper-casing both sides makes the match ignore case, so "abc" matches "ABC".
        For Each name As String In etiqList.Values
            If name.ToUpper = etiqName.ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function CreateEtiq(ByVal etiqName As String, ByVal etiqPageId As Integer, ByVal etiqCodeType As codeTypeEnum, ByVal etiqCode As String, ByVal etiqUtilisation As typeEtiqEnum) As cEtiq
        currentEtiq = New cEtiq(etiqPageId, etiqName, etiqCodeType, etiqCode, etiqUtilisation)
        Return (currentEtiq)
    End Function
    Public Function ImportEtiq(ByVal etiqName As String, ByVal fileName As String) As cEtiq
        currentEtiq = New cEtiq(etiqName, fileName)
        Return (currentEtiq)
    End Function

    Public Function DeleteEtiq() As Boolean
        Dim id As Integer = currentEtiq.GetId
        ' The controls are removed before the label row itself. The label is then dropped from
        ' both lists and closed, which leaves no current label.
        currentEtiq.DeleteControls()
        slCommun.SqlUtils.ExecSimpleProc("DeleteEtiq", "id", id)
        etiqList.Remove(id)
        ' Exit For right after the Remove stops the loop from enumerating the ArrayList it has
        ' just changed.
        For Each item As cListItem In etiqListArray
            If item.ID = id Then
                etiqListArray.Remove(item)
                Exit For
            End If
        Next
        CloseEtiq()
        Return True
    End Function

    Private Sub LoadEtiqList(Optional ByVal type As typeEtiqEnum = typeEtiqEnum.Aucun)
        Dim dr As SqlClient.SqlDataReader
        Dim name As String
        Dim proc As New cProcExec("GetEtiqList")
        proc.AddParam("type", type)
        dr = proc.ExecReader
        While dr.Read
            name = dr.GetString(1)
            ' Template labels whose names end in __DEFAULT__ are kept out of both lists.
            If Not name.EndsWith("__DEFAULT__") Then
                AddEtiqToList(dr.GetInt32(0), name)
            End If
        End While
        dr.Close()
        proc.Dispose()
        proc = Nothing
    End Sub

    Private Sub AddEtiqToList(ByVal id As Integer, ByVal name As String)
        etiqList.Add(id, name)
        etiqListArray.Add(New cListItem(name, id))
    End Sub


    Public Function CopyEtiq(ByVal srcName As String, ByVal destName As String) As Integer
        Dim id As Integer
        Using proc As New cProcExec("CopyEtiq")
            proc.AddParam("srcName", srcName)
            proc.AddParam("dstName", destName)
            proc.AddParam("idDest", 0, ParameterDirection.Output)
            proc.Exec()
            ' The procedure returns the new label's id through the output parameter. The id is
            ' then added to both lists under the destination name; Hashtable.Add throws if that id
            ' is already listed.
            id = proc.IntParamValue("idDest")
        End Using
        AddEtiqToList(id, destName)
        Return id
    End Function

    Public Sub CreateDefault()
        DeleteDefaultEtiq("_T14")
        DeleteDefaultEtiq("_T4")
        DeleteDefaultEtiq("_FIDEL")
        DeleteDefaultEtiq("_ARTSPE") 'pour la gestion spécifique des étiquettes article spécifiques

        CopyEtiq("__T14__DEFAULT__", "_T14")
        CopyEtiq("__T4__DEFAULT__", "_T4")
        CopyEtiq("__FIDEL__DEFAULT__", "_FIDEL")
        CopyEtiq("__ARTSPE__DEFAULT__", "_ARTSPE") 'pour la gestion spécifique des étiquettes article spécifiques
    End Sub

    Private Sub DeleteDefaultEtiq(ByVal name As String)
        Dim i As Integer
        ' Only the first case-insensitive name match is deleted. Exit For also stops enumerating
        ' etiqList after DeleteEtiq has removed that key from it.
        For Each i In etiqList.Keys
            If CType(etiqList.Item(i), String).ToUpper = name.ToUpper Then
                LoadEtiq(i)
                DeleteEtiq()
                Exit For
            End If
        Next
    End Sub

End Class
