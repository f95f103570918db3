' Edits and applies an immediate per-item loyalty rule: a number of items, a period in months and
' a discount rate, stored as the formula "1|items|months|rate". Initialize fills the three fields
' from a formula or from defaults, and GetFormule writes them back in the same order.
' ComputeFidelite walks the sale lines and adds their quantities to a carried-over count. Each
' time the threshold is reached, it spreads the discount over that batch of lines and resets the
' counters. The fields it sets (montantRemise, nbArtCourant) then feed the status, receipt and
' description texts.
Imports Syvoza.slTools

Public Class ucFidelImmArt
    Inherits slFidele.ucBaseFidel

    Private nbArtCourant As Integer

    Public Overrides ReadOnly Property ApplyFormuleImmediatly() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub Initialize(ByVal formule As String)
        If formule Is Nothing Then
            ' With no formula the rule defaults to 1 item, 1 month and a 0.1 rate.
            tbFidNb.Value = 1
            tbFidMois.Value = 1
            tbFidReduc.Value = 0.1
            Return
        End If

        Dim ss As String()
        ss = formule.Split("|"c)
        ' Exactly four fields are required; the first is ignored on reading, and GetFormule always
        ' writes it as 1.
        If ss.Length <> 4 Then
            Throw New cTools.SyvozaException(My.Resources.ErrorFormuleDeFideliteImmediateSurLesArticlesIncorrecte)
        End If
        tbFidNb.Value = ss(1)
        tbFidMois.Value = ss(2)
        tbFidReduc.Value = ss(3)
    End Sub


    Public Overrides Function GetFormule() As String
        Dim fidNbr, fidpc, fidMois As String

        fidNbr = tbFidNb.Value
        fidMois = tbFidMois.Value
        fidpc = tbFidReduc.Value

        ' For 3 items, 2 months and rate 0.1, this gives "1|3|2|0.1".
        Return String.Format("{0}|{1}|{2}|{3}", 1, fidNbr, fidMois, fidpc)
    End Function

    'Retourne une description en langage claire de la formule
    Public Overrides Function GetReadableFormule(Optional ByVal ticket As Boolean = False) As String
        If ticket Then
            Dim s As String
            s = String.Format("{0} " & My.Resources.TxtArticles & " -> {1:p}", tbFidNb.Value, tbFidReduc.Value)
            ' The validity line is added only while an item count is in progress.
            If Me.nbArtCourant <> 0 Then
                s += vbCrLf + String.Format(My.Resources.TxtValableJusquAu + " {0:" + My.Application.Culture.DateTimeFormat.ShortDatePattern + "}", Me.DateMaxRemiseFidelite)
            End If
            Return s
        Else
            Return String.Format(My.Resources.TxtArticlesEn1MoisDonnentDroitAUneReductionImmediateDe2P, tbFidNb.Value, tbFidMois.Value, tbFidReduc.Value)
        End If
    End Function

    'Retourne une information sur la remise en vente
    Public Overrides Function GetRemiseVente(Optional ByVal ticket As Boolean = False) As String
        ' Gives an empty text when the last computation granted no discount.
        If montantRemise = 0.0 Then Return ""

        If ticket Then
            Return String.Format(My.Resources.TxtRemise + ": {0:c}.", Me.montantRemise)
        Else
            Return String.Format(My.Resources.TxtLeMontantDeLaRemiseSurCetteVenteSeraDe0C, Me.montantRemise)
        End If
    End Function

    Public Overrides Function GetStatusFidelite() As String
        Return String.Format(My.Resources.TxtNbrArticlesCourant0, Me.nbArtCourant)
    End Function

    'Indique si la date est dépassée
    Public Overrides Function DateDepassee(ByVal dateAchat As Date) As Boolean
        ' A purchase is expired when its date plus the configured number of months is earlier than
        ' now.
        Return dateAchat.AddMonths(tbFidMois.Value) < Now
    End Function

    'Calcule la fidélité et fixe la remise dans chaque ligneVente
    'A partir d'une liste de ligneVente (artList) elle peut faire plusieurs fois passer 
    'la fidélité. Il suppose que la liste de ligneVente comprend non encore de remise
    'Lorsque des articles achetés ne donne pas lieu à une réduction dans ce cas, la date
    'de validité n'est pas renouvelée et la remise n'est pas affectée.

    Public Overrides Sub ComputeFidelite(ByVal artList As SortedList, ByVal qte As Integer, ByVal tot As Double, ByVal datePremierAchat As Date)

        Dim ndx As Integer
        Dim i As Integer
        Dim lv As ligneVente
        Dim ndxDebut As Integer = -1
        Dim montantVenteCourant As Double = 0
        Dim remiseCourante As Double
        Dim coeffRemise As Double
        Dim debit As Double
        Dim u As Double

        ' The deadline starts from the first purchase and is renewed only when a discount is
        ' granted.
        dateMaxProchaineRemise = datePremierAchat.AddMonths(tbFidMois.Value)

        montantRemise = 0
        ' qte and tot are the count and amount carried over from earlier purchases, so the first
        ' batch can complete sooner.
        nbArtCourant = qte

        Dim montantVente As Double = tot
        Dim montant As Double = 0
        Dim n As Integer = 0
        For Each lv In artList.Values
            montant = Math.Round(montant + lv.pVendu, 2)
            n += lv.qte
        Next

        For Each ndx In artList.Keys
            If ndxDebut = -1 Then ndxDebut = ndx
            lv = DirectCast(artList(ndx), ligneVente)
            nbArtCourant += lv.qte
            montantVente += lv.pVendu
            montantVenteCourant += lv.pVendu
            If nbArtCourant >= CDbl(tbFidNb.Value) Then
                remiseCourante = Math.Round(montantVente * CDbl(tbFidReduc.Value), 2)
                ' The cap compares the discount only with the current lines' amount. A larger
                ' discount is skipped and counting continues.
                If remiseCourante > montantVenteCourant Then Continue For
                Me.montantRemise += remiseCourante
                montant -= remiseCourante
                ' This coefficient scales each line's price, for example 7 / 20 = 0.35.
                coeffRemise = remiseCourante / montantVenteCourant
                debit = 0
                'on repartit la remise sur chacun des articles
                For i = ndxDebut To ndx - 1
                    lv = DirectCast(artList(i), ligneVente)
                    u = Math.Round(lv.pVendu * coeffRemise, 2)
                    lv.remise = u
                    lv.pVendu -= u
                    debit += u
                    lv.utilise = True
                Next
                'on applique la remise au dernier article
                lv = DirectCast(artList(ndx), ligneVente)
                ' The last line takes the remainder, so the rounded per-line shares add up to
                ' exactly remiseCourante.
                u = remiseCourante - debit
                lv.remise = u
                lv.pVendu -= u
                lv.utilise = True
                ' Counters restart for the next batch; the carried-over tot counts only once.
                montantVente = 0.0
                nbArtCourant = 0
                montantVenteCourant = 0.0
                ndxDebut = -1
                dateMaxProchaineRemise = Now.AddMonths(tbFidMois.Value)
            End If
        Next

    End Sub

    Public Overrides Function AnnulReprise(ByVal montantVente As Double, ByVal montantRemise As Double) As Double
        ' The cancel/return figure comes from the base helper using this rule's rate.
        Return ComputePourcentAnnulReprise(montantVente, montantRemise, tbFidReduc.Value)
    End Function

End Class
