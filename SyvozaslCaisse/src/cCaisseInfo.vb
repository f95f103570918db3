Imports System.Data.Linq
Imports Syvoza.slBase
Imports Syvoza.slCaisse.ECaisse
Imports Syvoza.slTools

''' <summary>
''' Tout ce qui concerne une journée de caisse, lu dans la base: encaissements par mode de
''' règlement, CA TTC et HT, marge, remises, nombres de ventes et de pièces, dépenses, fond de
''' caisse, vendeurs, ventes annulées et contrôle de l'empreinte. Permet aussi de clôturer la caisse.
''' </summary>
''' <remarks>
''' Les montants suivent les règles de cCaisseRecap.AddRegl: les règlements par avoir, acompte et
''' carte cadeau sont retirés du CA, les acomptes versés et cartes cadeau achetées sont des totaux
''' négatifs. Les ventes annulées et les tickets remplacés par une modification (idPreviousTicket
''' renseigné) ne comptent pas.
''' </remarks>
Public Class cCaisseInfo
    Implements IDisposable

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr

    ''' <summary>Un règlement d'un ticket de la journée</summary>
    Public Class reglement
        Public type As TypeRegl
        Public montant As Double
        ''' <summary>Détail du règlement (date d'un chèque différé, code d'un bon...)</summary>
        Public libelle As String = ""
        ''' <summary>Nom de la carte ou de la devise</summary>
        Public desc As String = ""
        ''' <summary>Vrai quand le ticket du règlement est annulé</summary>
        Public annule As Boolean
    End Class

    ''' <summary>Chiffres d'un vendeur sur la journée</summary>
    Public Class cVendeurJour
        Public id As Integer
        Public nomComplet As String
        Public CA As Double
        Public remise As Double
        Public CAReel As Double
        Public nbrVentesReel As Integer
        Public nbrPiecesReel As Double
    End Class

    ''' <summary>Une vente annulée de la journée</summary>
    Public Class cVenteAnnulee
        Public nomVendeur As String
        Public montant As Double
        Public heure As Date
    End Class

    Private dc As dcCaisseDataContext
    Private caisse As ECaisse.Caisse
    Private lstTickets As New List(Of Ticket)
    Private hashTicketRegl As New Dictionary(Of Integer, List(Of reglement))

    Public idCaisse As Integer
    Public idMag As Integer
    Public dateCaisse As Date

    ' Règlements
    Public esp, espEuro, chq, chqDiff, cb, av, AvAc, acVerse, acRegl, carteCadeauAchat, carteCadeauRegl As Double
    Public hashCB As New Hashtable
    Public hashDevises As New Hashtable
    Public nbrCheques As Integer

    ' Ventes
    Public CATTC, CAHT, TVA, txTVAStats, marge, remise, PVReel As Double
    Public nbrVentes, nbrVentesReel As Integer
    Public nbrPieces, nbrPiecesReel As Double
    Public nbrPassage As Integer

    ' Dépenses
    Public depenses, depenses99 As Double
    Public lstDep As New List(Of Depense)

    Public fondCaisseVeille As Double
    Public vendeurInfo As New Dictionary(Of Integer, cVendeurJour)
    Public reglementInfo As New List(Of reglement)
    Public ventesAnnulees As New List(Of cVenteAnnulee)

    Public hasStats As Boolean
    Public isEmpreinteOK As Boolean = True

    ''' <summary>Caisse d'identifiant idCaisse</summary>
    Public Sub New(ByVal idCaisse As Integer)
        dc = New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
        Init(dc.Caisses.FirstOrDefault(Function(c) c.id = idCaisse))
    End Sub

    ''' <summary>Caisse du magasin idMag à la date donnée; CaisseExists est faux s'il n'y en a pas</summary>
    Public Sub New(ByVal idMag As Integer, ByVal dateCaisse As Date)
        dc = New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
        Init(dc.Caisses.FirstOrDefault(Function(c) c.idMag = idMag And c.date = dateCaisse.Date))
        If caisse Is Nothing Then
            Me.idMag = idMag
            Me.dateCaisse = dateCaisse.Date
        End If
    End Sub

    ''' <summary>Pour le calcul sur des données déjà chargées</summary>
    Friend Sub New(ByVal caisse As ECaisse.Caisse)
        Init(caisse)
    End Sub

    Private Sub Init(ByVal theCaisse As ECaisse.Caisse)
        caisse = theCaisse
        If caisse Is Nothing Then Exit Sub
        idCaisse = caisse.id
        idMag = caisse.idMag
        dateCaisse = caisse.date
    End Sub

    Public ReadOnly Property CaisseExists As Boolean
        Get
            Return caisse IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property isClosed As Boolean
        Get
            Return CaisseExists AndAlso caisse.closed
        End Get
    End Property

    Public ReadOnly Property heureCloture As Date?
        Get
            Return If(CaisseExists, caisse.heureCloture, Nothing)
        End Get
    End Property

    Public ReadOnly Property hasClotureFiscale As Boolean
        Get
            Return CaisseExists AndAlso caisse.clotureFiscale
        End Get
    End Property

    ''' <summary>Fond laissé en caisse à la clôture</summary>
    Public ReadOnly Property FondDeCaisse As Double
        Get
            Return If(CaisseExists, CDbl(caisse.fondCaisse.GetValueOrDefault), 0.0)
        End Get
    End Property

    ''' <summary>Espèces remises en banque, saisies à la clôture</summary>
    Public ReadOnly Property RemiseBanqueEspeces As Double
        Get
            Return If(CaisseExists, CDbl(caisse.remiseBanque.GetValueOrDefault), 0.0)
        End Get
    End Property

    Public ReadOnly Property HasDevise As Boolean
        Get
            Return hashDevises.Count <> 0
        End Get
    End Property

    ''' <summary>Commentaire de la journée, enregistré dès qu'il change</summary>
    Public Property Comment As String
        Get
            Return If(CaisseExists, caisse.comment, "")
        End Get
        Set(value As String)
            caisse.comment = value
            dc.SubmitChanges()
        End Set
    End Property

#Region "Lecture des données"

    ''' <summary>Règlements, CA, ventes, dépenses et fond de caisse de la veille</summary>
    Public Sub ProcessQuickData()
        tr.TraceFunctionEntry()
        If Not CaisseExists Then
            tr.TraceFunctionExit("caisse inexistante")
            Exit Sub
        End If

        Dim opt As New DataLoadOptions
        opt.LoadWith(Of Ticket)(Function(t) t.TicketLignes)
        opt.LoadWith(Of Ticket)(Function(t) t.TicketReglements)
        opt.LoadWith(Of Ticket)(Function(t) t.Vendeur)
        Using dcTickets As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
            dcTickets.LoadOptions = opt
            Dim lst = (From t In dcTickets.Tickets Where t.idCaisse = idCaisse Order By t.heure, t.id).ToList
            Dim deps = (From d In dc.Depenses
                        Where d.idMag = idMag And d.date >= dateCaisse And d.date < dateCaisse.AddDays(1)).ToList
            Dim veille = (From c In dc.Caisses
                          Where c.idMag = idMag And c.date < dateCaisse
                          Order By c.date Descending Select c.fondCaisse).FirstOrDefault
            ComputeData(lst, deps, CDbl(veille.GetValueOrDefault))
        End Using

        tr.TraceFunctionExit()
    End Sub

    ''' <summary>ProcessQuickData, puis passages, statistiques validées et contrôle des empreintes</summary>
    Public Sub ProcessFullData()
        tr.TraceFunctionEntry()
        ProcessQuickData()
        If CaisseExists Then
            nbrPassage = (From p In dc.Passages Where p.idCaisse = idCaisse Select CType(p.cnt, Integer?)).Sum.GetValueOrDefault
            hasStats = dc.ExecuteQuery(Of Integer)("SELECT COUNT(*) FROM dbo.StatMag WHERE idCaisse = {0}", idCaisse).First <> 0
            isEmpreinteOK = CheckEmpreinte()
        End If
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Les caisses antérieures à la mise en place des empreintes sont toujours valides; les
    ''' autres doivent avoir l'empreinte de caisse et celles de leurs tickets exactes.
    ''' </summary>
    Private Function CheckEmpreinte() As Boolean
        If dateCaisse < defs.gDateDebutVerifEmpreinte.Date Then Return True
        If caisse.empreinte <> cFootprint.ComputeCaisseEmpreinte(idCaisse) Then Return False
        For Each t In lstTickets
            If t.heure >= defs.gDateDebutVerifEmpreinte AndAlso t.empreinte <> cFootprint.ComputeTicketEmpreinte(t) Then Return False
        Next
        Return True
    End Function

#End Region

#Region "Calculs"

    Private Sub ClearData()
        esp = 0 : espEuro = 0 : chq = 0 : chqDiff = 0 : cb = 0 : av = 0 : AvAc = 0
        acVerse = 0 : acRegl = 0 : carteCadeauAchat = 0 : carteCadeauRegl = 0 : nbrCheques = 0
        CATTC = 0 : CAHT = 0 : TVA = 0 : txTVAStats = 0 : marge = 0 : remise = 0 : PVReel = 0
        nbrVentes = 0 : nbrVentesReel = 0 : nbrPieces = 0 : nbrPiecesReel = 0
        depenses = 0 : depenses99 = 0
        hashCB.Clear() : hashDevises.Clear()
        lstTickets.Clear() : lstDep.Clear() : hashTicketRegl.Clear()
        vendeurInfo.Clear() : reglementInfo.Clear() : ventesAnnulees.Clear()
    End Sub

    ''' <summary>Calcule les chiffres de la journée à partir de ses tickets (avec lignes et règlements) et dépenses</summary>
    Friend Sub ComputeData(ByVal tickets As IEnumerable(Of Ticket), ByVal deps As IEnumerable(Of Depense), ByVal fondVeille As Double)
        ClearData()
        lstTickets.AddRange(tickets)
        fondCaisseVeille = fondVeille

        Dim totalLignes, totalHT, totalAchat As Double

        For Each t In lstTickets
            Dim opt As Integer = t.optionTicket.GetValueOrDefault
            Dim annule As Boolean = (opt And TicketOptions.Annule) <> 0
            Dim remplace As Boolean = t.idPreviousTicket.HasValue
            Dim compte As Boolean = Not annule AndAlso Not remplace
            Dim totTicket As Double = t.TicketLignes.Sum(Function(l) CDbl(l.pVente))

            Dim lstRegl As New List(Of reglement)
            For Each tReg In t.TicketReglements
                Dim regl As New reglement With {.type = CType(tReg.idTypeRegl, TypeRegl), .montant = CDbl(tReg.montant),
                                                .libelle = If(tReg.libelle, ""), .desc = If(tReg.info, ""), .annule = Not compte}
                lstRegl.Add(regl)
                If Not remplace Then reglementInfo.Add(regl)
                If compte Then AddRegl(regl)
            Next
            hashTicketRegl(t.id) = lstRegl

            If annule AndAlso Not remplace Then
                ventesAnnulees.Add(New cVenteAnnulee With {.nomVendeur = GetNomVendeur(t), .montant = totTicket, .heure = t.heure})
            End If
            If Not compte Then Continue For

            CATTC += totTicket
            ' Acomptes versés et cartes cadeau achetées: totaux négatifs, comme dans cCaisseRecap
            If (opt And TicketOptions.Acompte) <> 0 Then
                acVerse -= totTicket
                Continue For
            End If
            If (opt And TicketOptions.CarteCadeau) <> 0 Then
                carteCadeauAchat -= totTicket
                Continue For
            End If

            Dim ven As cVendeurJour = Nothing
            If Not vendeurInfo.TryGetValue(t.idVendeur, ven) Then
                ven = New cVendeurJour With {.id = t.idVendeur, .nomComplet = GetNomVendeur(t)}
                vendeurInfo.Add(t.idVendeur, ven)
            End If

            nbrVentes += 1
            ven.CA += totTicket
            If totTicket > 0 Then
                nbrVentesReel += 1
                ven.nbrVentesReel += 1
            End If

            For Each l In t.TicketLignes
                Dim pv As Double = CDbl(l.pVente)
                Dim qte As Double = CDbl(l.quantite)
                Dim remLigne As Double = CDbl(l.remise.GetValueOrDefault)
                remise += remLigne
                ven.remise += remLigne
                ' Un retour (prix négatif) retire ses pièces
                nbrPieces += Math.Sign(pv) * qte
                totalLignes += pv
                totalHT += pv / (1 + CDbl(l.TVA) / 100)
                totalAchat += Math.Sign(pv) * qte * CDbl(l.pAchat)
                If pv > 0 Then
                    nbrPiecesReel += qte
                    PVReel += pv
                    ven.nbrPiecesReel += qte
                    ven.CAReel += pv
                End If
            Next
        Next

        ' Les règlements par avoir, acompte et carte cadeau ne font pas partie du CA
        CATTC = Math.Round(CATTC - av - acRegl - carteCadeauRegl, 2)
        marge = If(totalAchat = 0, 0, totalLignes / totalAchat)
        If CaisseExists AndAlso caisse.tauxTVA.HasValue Then
            ApplyTauxTva(CDbl(caisse.tauxTVA.Value))
        Else
            ' CA HT au prorata des lignes, avec le taux moyen de la journée
            CAHT = Math.Round(If(totalLignes = 0, CATTC, CATTC * totalHT / totalLignes), 2)
            TVA = Math.Round(CATTC - CAHT, 2)
            txTVAStats = If(CAHT = 0, 0, Math.Round((CATTC / CAHT - 1) * 100, 2))
        End If

        For Each d In deps
            lstDep.Add(d)
            depenses += CDbl(d.montant)
            If d.motif IsNot Nothing AndAlso d.motif.StartsWith("99") Then depenses99 += CDbl(d.montant)
        Next
    End Sub

    ''' <summary>Répartit un règlement d'une vente dans les totaux (règles de cCaisseRecap.AddRegl)</summary>
    Private Sub AddRegl(ByVal regl As reglement)
        Select Case regl.type
            Case TypeRegl.Especes
                esp += regl.montant
                espEuro += regl.montant
            Case TypeRegl.Devise
                ' Une devise sans nom compte comme des espèces
                If regl.desc.Length = 0 Then
                    esp += regl.montant
                Else
                    hashDevises(regl.desc) = CDbl(hashDevises(regl.desc)) + regl.montant
                End If
            Case TypeRegl.CarteCredit
                cb += regl.montant
                hashCB(regl.desc) = CDbl(hashCB(regl.desc)) + regl.montant
            Case TypeRegl.Cheque
                chq += regl.montant
                nbrCheques += 1
            Case TypeRegl.ChequeDiff
                ' Les chèques différés font aussi partie des chèques
                chq += regl.montant
                chqDiff += regl.montant
                nbrCheques += 1
            Case TypeRegl.Avoir
                av += regl.montant
                AvAc += regl.montant
            Case TypeRegl.Acompte
                acRegl += regl.montant
                AvAc += regl.montant
            Case TypeRegl.ChequeCadeau
                carteCadeauRegl += regl.montant
            Case TypeRegl.CarteCadeauSoldee
                ' Un montant négatif n'est que le solde restant sur la carte
                If regl.montant > 0 Then carteCadeauRegl += regl.montant
        End Select
    End Sub

    Private Shared Function GetNomVendeur(ByVal t As Ticket) As String
        If t.Vendeur Is Nothing Then Return My.Resources.TxtVendeurDivers
        Return (t.Vendeur.prenom & " " & t.Vendeur.nom).Trim
    End Function

    Private Sub ApplyTauxTva(ByVal tx As Double)
        txTVAStats = tx
        CAHT = Math.Round(CATTC / (1 + tx / 100), 2)
        TVA = Math.Round(CATTC - CAHT, 2)
    End Sub

    ''' <summary>Change le taux de TVA (en pourcentage) des statistiques de la journée</summary>
    Public Sub ChangeTauxTva(ByVal tx As Double)
        caisse.tauxTVA = CDec(tx)
        dc.SubmitChanges()
        ApplyTauxTva(tx)
    End Sub

#End Region

#Region "Règlements des tickets"

    Public Function ticketRegl(ByVal idTicket As Integer) As List(Of reglement)
        Dim lst As List(Of reglement) = Nothing
        If hashTicketRegl.TryGetValue(idTicket, lst) Then Return lst
        Return New List(Of reglement)
    End Function

    Public Function CountTicketRegl(ByVal idTicket As Integer) As Integer
        Return ticketRegl(idTicket).Count
    End Function

    ''' <summary>Modes de règlement d'un ticket, par exemple "Espèces + C.C."</summary>
    Public Function GetModeRegl(ByVal idTicket As Integer) As String
        Return String.Join(" + ", ticketRegl(idTicket).Select(Function(r) slBase.Utils.GetTypeReglStr(r.type)))
    End Function

#End Region

#Region "Avoirs et acomptes"

    Private Function IdsTicketsComptes() As List(Of Integer)
        Return (From t In lstTickets
                Where (t.optionTicket.GetValueOrDefault And TicketOptions.Annule) = 0 AndAlso Not t.idPreviousTicket.HasValue
                Select t.id).ToList
    End Function

    ''' <summary>Avoirs et acomptes émis par les ventes de la journée (montants négatifs), par numéro</summary>
    Public Function GetAvAcEmis() As Dictionary(Of String, Double)
        Dim ids = IdsTicketsComptes()
        Return (From a In dc.AvAcs Where ids.Contains(a.idTicket.GetValueOrDefault)).ToDictionary(Function(a) CStr(a.id), Function(a) -CDbl(a.montant))
    End Function

    ''' <summary>Avoirs et acomptes utilisés par les ventes de la journée, par numéro</summary>
    Public Function GetAvAcUtils() As Dictionary(Of String, Double)
        Dim ids = IdsTicketsComptes()
        Return (From a In dc.AvAcs Where a.isCadeau = 0 AndAlso ids.Contains(a.idTicketUtil.GetValueOrDefault)).ToDictionary(Function(a) CStr(a.id), Function(a) CDbl(a.montant))
    End Function

    ''' <summary>Bons (bons de mairie, bons cadeau) utilisés par les ventes de la journée, par numéro</summary>
    Public Function GetBonMairieUtils() As Dictionary(Of String, Double)
        Dim ids = IdsTicketsComptes()
        Return (From a In dc.AvAcs Where a.isCadeau <> 0 AndAlso ids.Contains(a.idTicketUtil.GetValueOrDefault)).ToDictionary(Function(a) CStr(a.id), Function(a) CDbl(a.montant))
    End Function

#End Region

#Region "Clôture"

    ''' <summary>
    ''' Écarts entre la clôture saisie (comptage) et les encaissements de la journée, une ligne par
    ''' écart; Nothing s'il n'y en a pas.
    ''' </summary>
    Public Function GetClotureErrors(ByVal cloture As CaisseCloture) As String
        Dim errors As New cStringSeparator(vbCrLf)

        Dim espCompte As Double = CDbl(cloture.espBillets.GetValueOrDefault + cloture.espPieces.GetValueOrDefault)
        Dim espAttendu As Double = Math.Round(fondCaisseVeille + esp - depenses, 2)
        If espCompte <> espAttendu Then
            errors.AddElementFormat("Espèces: {0:c} comptées, {1:c} attendues", espCompte, espAttendu)
        End If
        If cloture.nbrCheque.GetValueOrDefault <> nbrCheques OrElse CDbl(cloture.totalCheque.GetValueOrDefault) <> Math.Round(chq, 2) Then
            errors.AddElementFormat("Chèques: {0} pour {1:c} comptés, {2} pour {3:c} enregistrés",
                                    cloture.nbrCheque.GetValueOrDefault, cloture.totalCheque.GetValueOrDefault, nbrCheques, chq)
        End If
        AddEcarts(errors, "Carte", cloture.listeCB, hashCB)
        If CDbl(cloture.totalCB.GetValueOrDefault) <> Math.Round(cb, 2) Then
            errors.AddElementFormat("Cartes: {0:c} comptées, {1:c} enregistrées", cloture.totalCB.GetValueOrDefault, cb)
        End If
        AddEcarts(errors, "Devise", cloture.listeDevises, hashDevises)

        If errors.Count = 0 Then Return Nothing
        Return errors.Build()
    End Function

    ''' <summary>Compare une liste "nom|montant;nom|montant" saisie à la clôture avec les totaux par nom</summary>
    Private Shared Sub AddEcarts(ByVal errors As cStringSeparator, ByVal titre As String, ByVal liste As String, ByVal totaux As Hashtable)
        Dim comptes As New Dictionary(Of String, Double)
        If Not String.IsNullOrEmpty(liste) Then
            For Each cpl In liste.Split(";"c)
                Dim f = cpl.Split("|"c)
                If f.Length = 2 AndAlso f(0).Length <> 0 Then comptes(f(0)) = CDbl(f(1))
            Next
        End If
        Dim noms As New SortedSet(Of String)(comptes.Keys)
        For Each k As String In totaux.Keys
            noms.Add(k)
        Next
        For Each nom In noms
            Dim compte As Double = If(comptes.ContainsKey(nom), comptes(nom), 0.0)
            Dim enregistre As Double = Math.Round(CDbl(totaux(nom)), 2)
            If compte <> enregistre Then
                errors.AddElementFormat("{0} {1}: {2:c} compté, {3:c} enregistré", titre, nom, compte, enregistre)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clôture la caisse avec le fond laissé pour le lendemain (et les espèces remises en banque),
    ''' puis enregistre son empreinte. Faux si la caisse n'existe pas ou est déjà clôturée.
    ''' </summary>
    Public Function CaisseCloseCaisse(ByVal fond As Decimal, Optional ByVal remiseBanque As Decimal = 0D) As Boolean
        tr.TraceFunctionEntry()
        If Not CaisseExists OrElse caisse.closed Then
            tr.TraceFunctionExit(False)
            Return False
        End If
        caisse.closed = True
        caisse.heureCloture = Now
        caisse.fondCaisse = fond
        caisse.remiseBanque = remiseBanque
        dc.SubmitChanges()
        cFootprint.SaveCaisseEmpreinte(idCaisse)
        dc.Refresh(RefreshMode.OverwriteCurrentValues, caisse)
        tr.TraceFunctionExit(True)
        Return True
    End Function

#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        If dc IsNot Nothing Then dc.Dispose()
        dc = Nothing
        GC.SuppressFinalize(Me)
    End Sub

End Class
