Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports System.Data.SqlClient

''' <summary>
''' Checklist of the article criteria for the distribution reports: the ticked ids become the
''' user's criteria filter (FilterCrit), which the report procedures read when filtercrit is 1.
''' </summary>
Public Class frmMultiCritList
    Inherits frmChkList

    Private title As String

    Public Shadows Function ShowDialog() As DialogResult
        Dim crits As New ArrayList
        SqlUtils.FillListItems(crits, "SELECT id, nom FROM Critere ORDER BY nom")
        Return MyBase.ShowDialog(My.Resources.TxtCritere, crits, "Value", "ID")
    End Function

    ''' <summary>
    ''' "Aucun filtrage" when all criteria are ticked, else "Critères: A / B".
    ''' </summary>
    Public ReadOnly Property GetCritTitle() As String
        Get
            Return title
        End Get
    End Property

    Protected Overrides Sub ValidateSelection()
        Dim sp As New cStringSeparator(" / ")

        ' The user's criteria filter is emptied, then gets one row per ticked criterion.
        Utils.EmptyFilter(slBase.FilterTableType.FLTCRIT)
        Using cx As New SqlConnection(slConnect.defs.gDBConfigMgr.cxString)
            cx.Open()
            For Each crit As cListItem In Result
                Using cmd As New SqlCommand("INSERT INTO FilterCrit (id, uId) VALUES (@id, @uId)", cx)
                    cmd.Parameters.AddWithValue("@id", crit.ID)
                    cmd.Parameters.AddWithValue("@uId", slConnect.defs.gDBConfigMgr.userId)
                    cmd.ExecuteNonQuery()
                End Using
                sp.AddElement(crit.Value)
            Next
        End Using

        If chkAll.Checked Then title = My.Resources.TxtAucunFiltrage Else title = String.Format(My.Resources.TxtFormatCriteres0, sp.Build())
    End Sub
End Class
