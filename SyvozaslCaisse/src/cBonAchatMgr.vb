Imports System.Data.SqlClient
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs

''' <summary>
''' Bons d'achat utilisés par les ventes (tables BonAchat et BonAchatTicket). L'annulation d'une
''' vente libère ses bons et garde leur trace sous l'identifiant de ticket négatif; la reprise de la
''' vente les reprend, sauf si l'un d'eux a servi entre-temps à une autre vente.
''' </summary>
''' <remarks>
''' Les requêtes passent par la connexion et la transaction en cours de gTxMgr, car l'annulation et
''' la reprise font partie de la transaction de modification de la vente.
''' </remarks>
Public NotInheritable Class cBonAchatMgr

    Private Sub New()
    End Sub

    Private Shared Function NewCommand(ByVal sql As String, ByVal idTicket As Integer) As SqlCommand
        Dim cx = slConnect.defs.gTxMgr.cx
        If cx.State <> ConnectionState.Open Then cx.Open()
        Dim cmd As New SqlCommand(sql, cx, slConnect.defs.gTxMgr.CurrentTransaction)
        cmd.Parameters.AddWithValue("@idTicket", idTicket)
        Return cmd
    End Function

    ''' <summary>Bons utilisés par le ticket (identifiant négatif pour une vente annulée)</summary>
    Public Shared Function GetBonsUsedByTicketId(ByVal idTicket As Integer) As List(Of BonAchat)
        Dim lst As New List(Of BonAchat)
        Using cmd = NewCommand("SELECT b.codeBon, b.label, b.montant, b.pourcent FROM dbo.BonAchat b " &
                               "JOIN dbo.BonAchatTicket bt ON bt.idBon = b.id WHERE bt.idTicket = @idTicket ORDER BY b.id", idTicket)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    lst.Add(New BonAchat With {.codeBon = CStr(rd("codeBon")), .label = If(rd.IsDBNull(1), "", CStr(rd("label"))),
                                               .montant = CDbl(rd("montant")), .pourcent = CDbl(rd("pourcent"))})
                End While
            End Using
        End Using
        Return lst
    End Function

    ''' <summary>Annulation de la vente: ses bons redeviennent utilisables</summary>
    Public Shared Sub AnnulationBonsVente(ByVal idTicket As Integer)
        Using cmd = NewCommand("UPDATE dbo.BonAchat SET utilise = 0 WHERE id IN (SELECT idBon FROM dbo.BonAchatTicket WHERE idTicket = @idTicket); " &
                               "UPDATE dbo.BonAchatTicket SET idTicket = -@idTicket WHERE idTicket = @idTicket", idTicket)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Reprise d'une vente annulée: ses bons sont de nouveau utilisés par elle. Faux, sans rien
    ''' changer, si l'un d'eux a été utilisé par une autre vente depuis l'annulation.
    ''' </summary>
    Public Shared Function RepriseBonsVente(ByVal idTicket As Integer) As Boolean
        Using cmd = NewCommand("SELECT COUNT(*) FROM dbo.BonAchat b JOIN dbo.BonAchatTicket bt ON bt.idBon = b.id " &
                               "WHERE bt.idTicket = -@idTicket AND b.utilise = 1", idTicket)
            If CInt(cmd.ExecuteScalar()) <> 0 Then Return False
        End Using
        Using cmd = NewCommand("UPDATE dbo.BonAchat SET utilise = 1 WHERE id IN (SELECT idBon FROM dbo.BonAchatTicket WHERE idTicket = -@idTicket); " &
                               "UPDATE dbo.BonAchatTicket SET idTicket = @idTicket WHERE idTicket = -@idTicket", idTicket)
            cmd.ExecuteNonQuery()
        End Using
        Return True
    End Function

    ''' <summary>Imprime les bons d'achat utilisés, à la suite du ticket</summary>
    Public Shared Sub PrintTicket(ByVal tp As cTicketPrinter, ByVal lst As List(Of BonAchat))
        For Each bon In lst
            tp.PrintLn("Bon d'achat N° " & bon.codeBon, TicketLineMode.IsBold)
            If Not String.IsNullOrEmpty(bon.label) Then tp.PrintLn(bon.label)
            ' Un montant nul indique un bon en pourcentage
            If bon.montant = 0 Then
                tp.PrintLn(String.Format("Pourcentage: {0:p}", bon.pourcent))
            Else
                tp.PrintLn(String.Format("Montant: {0:c}", bon.montant))
            End If
        Next
    End Sub

End Class
