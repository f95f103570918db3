' Loyalty scheme that grants an immediate discount once the customer's running spend, carried in
' from earlier purchases and grown by each line of the current sale, reaches a threshold. Its
' three settings (threshold, months, rate) sit in tbFidMontant, tbFidMois and tbFidReduc, which
' Initialize fills from a pipe-separated formula and GetFormule writes back. ComputeFidelite must
' run before GetRemiseVente and GetStatusFidelite, since it sets the montantRemise and
' totalCourant values they report.
Imports Syvoza.slCommun
Imports Syvoza.slTools

Public Class ucFidelImmCA
    Inherits ucBaseFidel

    ''' <summary>
    ''' Spend counted toward the threshold: the carried total plus this sale's lines, reset to zero
    ''' whenever a discount is granted.
    ''' </summary>
    Private totalCourant As Double

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Public Overrides ReadOnly Property ApplyFormuleImmediatly() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub Initialize(ByVal formule As String)
        ' With no stored formula the defaults are a threshold of 1, one month and a 0.1 rate.
        If formule Is Nothing Then
            tbFidMontant.Value = 1
            tbFidMois.Value = 1
            tbFidReduc.Value = 0.1
        Else
            Dim formuleItems() As String = formule.Split("|"c)
            ' Item 0 holds the scheme code from GetFormule and is not read; any count other than
            ' four is rejected.
            If formuleItems.Length <> 4 Then
                Throw New cTools.SyvozaException(My.Resources.ErrorFormuleDeFideliteImmediateSurLeCAIncorrecte)
            Else
                ' CDbl follows the current culture, so either separator is first mapped to the current decimal separator; the retry parses with a period under the invariant culture.
                Dim sep As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                Try
                    tbFidMontant.Value = CDbl(formuleItems(1).Replace(",", sep).Replace(".", sep))
                    tbFidMois.Value = CInt(formuleItems(2))
                    tbFidReduc.Value = CDbl(formuleItems(3).Replace(",", sep).Replace(".", sep))
                Catch ex As Exception
                    tbFidMontant.Value = Double.Parse(formuleItems(1).Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
                    tbFidMois.Value = CInt(formuleItems(2))
                    tbFidReduc.Value = Double.Parse(formuleItems(3).Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
                End Try
            End If
        End If
    End Sub

    Public Overrides Function GetFormule() As String
        ' CStr uses the current culture, so a value may read 2|150,5|1|0,1, which Initialize
        ' accepts with either separator.
        Return String.Format("{0}|{1}|{2}|{3}", 2, CStr(tbFidMontant.Value), CStr(tbFidMois.Value), CStr(tbFidReduc.Value))
    End Function

    Public Overrides Function GetReadableFormule(Optional ByVal ticket As Boolean = False) As String
        If ticket Then
            Dim retour As String = String.Format("{0:c} " + My.Resources.TxtDAchats + " -> {1:p}", tbFidMontant.Value, tbFidReduc.Value)
            If Me.totalCourant <> 0 Then retour += vbCrLf + String.Format(My.Resources.TxtValableJusquAu + " {0:" + My.Application.Culture.DateTimeFormat.ShortDatePattern + "}", DateMaxRemiseFidelite)
            Return retour
        Else
            Return String.Format(My.Resources.TxtCDAchatsEn1MoisDonnentDroitAUneReductionImmediateDe2P, tbFidMontant.Value, tbFidMois.Value, tbFidReduc.Value)
        End If
    End Function

    Public Overrides Function GetRemiseVente(Optional ByVal ticket As Boolean = False) As String
        If montantRemise = 0 Then
            Return ""
        Else
            If ticket Then
                Return String.Format(My.Resources.TxtRemise + ": {0:c}.", montantRemise)
            Else
                Return String.Format(My.Resources.TxtLeMontantDeLaRemiseSurCetteVenteSeraDe0C, montantRemise)
            End If
        End If
    End Function

    Public Overrides Function GetStatusFidelite() As String
        Return String.Format(My.Resources.TxtMontantCourant0C, Me.totalCourant)
    End Function


    Public Overrides Function DateDepassee(ByVal dateAchat As Date) As Boolean
        ' True when the purchase date plus the configured months falls before now.
        Return dateAchat.AddMonths(CInt(tbFidMois.Value)) < Now
    End Function

    Public Overrides Sub ComputeFidelite(ByVal artList As Collections.SortedList, ByVal qte As Integer, ByVal tot As Double, ByVal datePremierAchat As Date)
        Dim lg As ligneVente
        Dim startArticle As Integer = -1
        Dim totalReference As Double = 0
        dateMaxProchaineRemise = datePremierAchat.AddMonths(CInt(tbFidMois.Value))
        montantRemise = 0
        Me.totalCourant = tot

        Dim totalDisponible As Double = 0
        For Each lg In artList.Values
            totalDisponible = Math.Round(totalDisponible + lg.pVendu, 2)
        Next
        ' startArticle marks the first line of the block not yet discounted, and totalReference
        ' sums that block's prices.
        For Each artIndex As Integer In artList.Keys
            If startArticle = -1 Then startArticle = artIndex
            lg = artList.Item(artIndex)
            Me.totalCourant += lg.pVendu
            totalReference += lg.pVendu
            If Me.totalCourant >= CDbl(tbFidMontant.Value) Then
                Dim montRemise_local As Double = CV.CMoney(Me.totalCourant * CDbl(tbFidReduc.Value))
                ' The discount is based on the carried total but taken only from this block's
                ' lines, so it is skipped when they cannot absorb it and the test repeats on the
                ' next line.
                If montRemise_local > totalReference Then Continue For
                montantRemise += montRemise_local
                totalDisponible -= montRemise_local
                Dim cumulRemiseArticles As Double = 0
                Dim tauxRemise As Double = montRemise_local / totalReference
                For a As Integer = startArticle To artIndex - 1
                    lg = artList.Item(a)
                    Dim remiseLigne As Double = CV.CMoney(lg.pVendu * tauxRemise)
                    lg.remise = remiseLigne
                    lg.pVendu -= remiseLigne
                    cumulRemiseArticles += remiseLigne
                    lg.utilise = True
                Next
                lg = artList.Item(artIndex)
                ' The last line takes the remainder, so line discounts always add up to the
                ' block's discount.
                Dim remDernierArticle As Double = montRemise_local - cumulRemiseArticles
                lg.remise = remDernierArticle
                lg.pVendu -= remDernierArticle
                lg.utilise = True
                ' Resetting opens a new block, so later lines can earn a further discount.
                Me.totalCourant = 0
                totalReference = 0
                startArticle = -1
                dateMaxProchaineRemise = Now.AddMonths(CInt(tbFidMois.Value))
            End If
        Next
    End Sub

    Public Overrides Function AnnulReprise(ByVal montantVente As Double, ByVal montantRemise As Double) As Double
        ' Reversal is delegated to the base computation with this scheme's rate.
        Return Me.ComputePourcentAnnulReprise(montantVente, montantRemise, CDbl(Me.tbFidReduc.Value))
    End Function

End Class
