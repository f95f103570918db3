Imports Syvoza.slConnect

''' <summary>
''' Groups of suppliers (procedure GetFournGroupe: supplier name and group name), read once on
''' first use. The till summary totals the sales of a grouped supplier under the group name.
''' </summary>
Public Class cFournGroupMgr
    Private groups As Dictionary(Of String, String)

    ''' <summary>Group name of the supplier, Nothing when it belongs to no group.</summary>
    Public Function GetGroupe(ByVal fourn As String) As String
        If groups Is Nothing Then
            groups = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Using Proc As New cProcExec("GetFournGroupe")
                Dim reader As SqlClient.SqlDataReader = Proc.ExecReader()
                While reader.Read
                    groups(reader.GetString(0)) = reader.GetString(1)
                End While
                reader.Close()
            End Using
        End If
        Dim groupe As String = Nothing
        If fourn IsNot Nothing Then groups.TryGetValue(fourn, groupe)
        Return groupe
    End Function
End Class
