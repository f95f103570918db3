' Two plain data holders for a sale. The ticket ids use Nullable(Of Integer) so a missing ticket
' can be stored as Nothing. cVenteUtilStateInfo keeps only the ticket id, the quantities and the
' amounts.
Imports Syvoza.slConnect.cDBConn

Public Class cVenteInfo
    Public idTicket, idPreviousTicket As Nullable(Of Integer)
    Public numVente As Nullable(Of Integer)
    Public vendTime As IDate
    Public vendeur As String
    Public qteVendue, qteSuppl As Integer
    Public pvTotal, pvOffert, remise As Double
End Class

Public Class cVenteUtilStateInfo
    Public idTicket As Nullable(Of Integer)
    Public qteVendue, qteSuppl As Integer
    Public pvTotal, pvOffert, remise As Double
End Class
