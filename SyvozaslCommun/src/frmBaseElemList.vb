' Loads the FournMagSimple rows of DS that match the DSFilterString set by each subclass, plus an
' optional excluded id and extendedFilter, and shows them as a single-choice list with
' raison_sociale displayed and id as the value. When the dialog is confirmed, the filter table for
' filterType is emptied and the chosen id is stored there with the current user id, unless
' NoStorage is set. Subclasses assign DS, dvElem, dvFilter and filterType before this code uses
' them.
Imports C1.Data
Imports Syvoza.slConnect.defs

Public Class frmBaseElemList

    Protected filterType As slBase.FilterTableType
    Protected DSFilterString As String
    Protected DS As C1.Data.C1DataSet
    Protected dvElem, dvFilter As C1DataView
    Protected extendedFilter As FilterCondition = Nothing
    Private _NoMagStorage As Boolean

    Property NoStorage() As Boolean
        Get
            Return _NoMagStorage
        End Get
        Set(ByVal Value As Boolean)
            _NoMagStorage = Value
        End Set
    End Property

    Overloads Function ShowDialog(ByVal titre As String) As System.Windows.Forms.DialogResult
        Return ShowDialog(titre, 0, 0)
    End Function

    Overloads Function ShowDialog(ByVal titre As String, ByVal excludedId As Integer) As System.Windows.Forms.DialogResult
        Return ShowDialog(titre, excludedId, 0)
    End Function

    Overloads Function ShowDialog(ByVal titre As String, ByVal excludedId As Integer, ByVal defaultId As Integer) As System.Windows.Forms.DialogResult
        Dim tables(0) As String

        tables(0) = "FournMagSimple"

        Dim Filters As New FilterConditions

        Filters.Add(New FilterCondition(DS, "FournMagSimple", DSFilterString))
        If excludedId <> 0 Then
            Filters.Add(New FilterCondition(DS, "FournMagSimple", "id<>" & excludedId))
        End If
        If Not extendedFilter Is Nothing Then Filters.Add(extendedFilter)

        DS.Fill(Filters, tables)

        ' A defaultId of 0 or less leaves the default selection unset, and any error while setting
        ' DefaultSelection is ignored.
        If defaultId > 0 Then
            Try
                DefaultSelection = defaultId
            Catch ex As Exception

            End Try
        End If
        Return ShowDialog(titre, dvElem, "raison_sociale", "id")
    End Function

    Protected Overrides Sub ProcessOK()
        MyBase.ProcessOK()

        ' With NoStorage set, the choice is returned only through ResultValue and the filter table
        ' is left untouched.
        If _NoMagStorage Then Exit Sub

        Utils.EmptyFilter(filterType)
        Dim row As C1DataRow = dvFilter.AddNew()
        row("id") = ResultValue
        row("uId") = gDBConfigMgr.userId
        row.EndEdit()

        DS.Update()
    End Sub
End Class
