''' <summary>
''' Liaison avec les applications qui identifient les vendeurs par leur badge (GUID du vendeur,
''' donné par SetVendeurGUID).
''' </summary>
Public NotInheritable Class cSyvozaConnector

    Private Sub New()
    End Sub

    ''' <summary>Oublie le GUID d'un vendeur désactivé: son badge ne l'identifie plus</summary>
    Public Shared Sub DeleteVendeurGuid(ByVal guid As String)
        Using dc As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
            dc.ExecuteCommand("UPDATE dbo.Vendeur SET uniqueId = NULL WHERE uniqueId = {0}", guid)
        End Using
    End Sub

End Class
