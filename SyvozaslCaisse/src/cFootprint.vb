Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Text
Imports Syvoza.slCaisse.ECaisse

''' <summary>
''' Empreinte fiscale (SHA-256) des tickets et des caisses: calcul, enregistrement et contrôle.
''' L'empreinte d'un ticket couvre son en-tête, ses lignes et ses règlements; celle d'une caisse
''' couvre la journée et la liste de ses tickets, si bien qu'un ticket ajouté ou supprimé hors de la
''' caisse la rend invalide.
''' </summary>
''' <remarks>
''' Les lectures passent par la connexion et la transaction en cours de gTxMgr, pour voir les
''' modifications faites dans la même transaction que l'enregistrement de l'empreinte.
''' </remarks>
Public NotInheritable Class cFootprint

    Private Sub New()
    End Sub

    Private Shared Function OpenContext() As dcCaisseDataContext
        Dim dc As New dcCaisseDataContext(slConnect.defs.gTxMgr.cx)
        dc.Transaction = slConnect.defs.gTxMgr.CurrentTransaction
        Return dc
    End Function

    Private Shared Function Hash(ByVal data As String) As String
        Using sha As SHA256 = SHA256.Create()
            Dim bytes = sha.ComputeHash(Encoding.UTF8.GetBytes(data))
            Return BitConverter.ToString(bytes).Replace("-", "")
        End Using
    End Function

    Private Shared Function Fmt(ByVal value As Object) As String
        If value Is Nothing Then Return ""
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
        If TypeOf value Is Decimal OrElse TypeOf value Is Double Then Return CDec(value).ToString("0.00", CultureInfo.InvariantCulture)
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Empreinte d'un ticket à partir de ses données, lignes et règlements compris</summary>
    Friend Shared Function ComputeTicketEmpreinte(ByVal t As Ticket) As String
        Dim sb As New StringBuilder
        sb.Append(String.Join("|", Fmt(t.id), Fmt(t.idCaisse), Fmt(t.idVendeur), Fmt(t.heure), Fmt(t.montant),
                              Fmt(t.optionTicket), Fmt(t.idFidel), Fmt(t.idPreviousTicket), Fmt(t.detaxeInfo)))
        For Each l In t.TicketLignes.OrderBy(Function(x) x.id)
            sb.Append(";L").Append(String.Join("|", Fmt(l.idArticle), Fmt(l.quantite), Fmt(l.pVente), Fmt(l.remise),
                                               Fmt(l.idTypeRemise), Fmt(l.TVA), Fmt(l.pAchat)))
        Next
        For Each r In t.TicketReglements.OrderBy(Function(x) x.id)
            sb.Append(";R").Append(String.Join("|", Fmt(r.idTypeRegl), Fmt(r.montant), Fmt(r.libelle), Fmt(r.info)))
        Next
        Return Hash(sb.ToString)
    End Function

    ''' <summary>Empreinte d'une caisse à partir de sa journée et des identifiants de ses tickets</summary>
    Friend Shared Function ComputeCaisseEmpreinte(ByVal c As ECaisse.Caisse, ByVal idTickets As IEnumerable(Of Integer)) As String
        Return Hash(String.Join("|", Fmt(c.id), Fmt(c.idMag), Fmt(c.date.Date), String.Join(",", idTickets.OrderBy(Function(i) i))))
    End Function

    ''' <summary>Empreinte calculée du ticket; Nothing si le ticket n'existe pas</summary>
    Public Shared Function ComputeTicketEmpreinte(ByVal idTicket As Integer) As String
        Using dc = OpenContext()
            Dim t = dc.Tickets.FirstOrDefault(Function(x) x.id = idTicket)
            If t Is Nothing Then Return Nothing
            Return ComputeTicketEmpreinte(t)
        End Using
    End Function

    ''' <summary>Empreinte calculée de la caisse; Nothing si la caisse n'existe pas</summary>
    Public Shared Function ComputeCaisseEmpreinte(ByVal idCaisse As Integer) As String
        Using dc = OpenContext()
            Dim c = dc.Caisses.FirstOrDefault(Function(x) x.id = idCaisse)
            If c Is Nothing Then Return Nothing
            Return ComputeCaisseEmpreinte(c, From t In dc.Tickets Where t.idCaisse = idCaisse Select t.id)
        End Using
    End Function

    ''' <summary>
    ''' Enregistre l'empreinte du ticket, et celle de sa caisse quand saveCaisse est vrai (ticket
    ''' ajouté à la caisse).
    ''' </summary>
    Public Shared Sub SaveTicketEmpreinte(ByVal idTicket As Integer, ByVal saveCaisse As Boolean)
        Using dc = OpenContext()
            Dim t = dc.Tickets.First(Function(x) x.id = idTicket)
            t.empreinte = ComputeTicketEmpreinte(t)
            If saveCaisse Then
                Dim c = t.Caisse
                c.empreinte = ComputeCaisseEmpreinte(c, From x In dc.Tickets Where x.idCaisse = c.id Select x.id)
            End If
            dc.SubmitChanges()
        End Using
    End Sub

    ''' <summary>Enregistre l'empreinte de la caisse (à la clôture)</summary>
    Public Shared Sub SaveCaisseEmpreinte(ByVal idCaisse As Integer)
        Using dc = OpenContext()
            Dim c = dc.Caisses.First(Function(x) x.id = idCaisse)
            c.empreinte = ComputeCaisseEmpreinte(c, From x In dc.Tickets Where x.idCaisse = idCaisse Select x.id)
            dc.SubmitChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Date de mise en place des empreintes: heure du premier ticket qui en a une. Date.MaxValue
    ''' tant qu'aucun ticket n'a d'empreinte (rien n'est alors contrôlé).
    ''' </summary>
    Public Shared Function GetStartDate() As Date
        Using dc = OpenContext()
            Dim first = (From t In dc.Tickets Where t.empreinte IsNot Nothing Select CType(t.heure, Date?)).Min
            Return first.GetValueOrDefault(Date.MaxValue)
        End Using
    End Function

End Class
