' Fixed-rate loyalty scheme whose rate comes from the caller rather than stored settings, so the
' formula is just the scheme code and no spend is tracked or expires. ComputeFidelite spreads a
' rate-based discount across every line of the sale and stores its total in montantRemise for
' GetRemiseVente.
Imports Syvoza.slCommun

Public Class ucFidelTauxFixe
    Inherits ucBaseFidel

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

    ''' <summary>
    ''' Nothing is read from the formula; the rate arrives as ComputeFidelite's taux argument.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal formule As String)
    End Sub

    Public Overrides Function GetFormule() As String
        Return CStr(3) + "|"
    End Function

    Public Overrides Function GetReadableFormule(Optional ByVal ticket As Boolean = False) As String
        If ticket Then
            Return ""
        Else
            Return "Taux de remise fixe paramétré dans la fiche du client."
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
        Return ""
    End Function

    Public Overrides Function DateDepassee(ByVal dateAchat As Date) As Boolean
        Return False
    End Function

    Public Overrides Sub ComputeFidelite(ByVal artList As Collections.SortedList, ByVal bidon As Integer, ByVal taux As Double, ByVal bidon2 As Date)
        Dim lg As ligneVente
        Dim a As Integer
        Dim remise, total, cumulRemiseArticles As Double
        total = 0
        cumulRemiseArticles = 0
        For Each lg In artList.Values
            total = Math.Round(total + lg.pVendu, 2)
        Next
        montantRemise = Math.Round(total * taux, 2)

        ' Keys are expected to run from 1 to Count; every line but the last gets its own
        ' rate-based share.
        For a = 1 To artList.Count - 1
            lg = artList.Item(a)
            remise = CV.CMoney(lg.pVendu * taux)
            lg.remise = remise
            lg.pVendu -= remise
            cumulRemiseArticles += remise
            lg.utilise = True
        Next
        lg = artList.Item(artList.Count)
        ' The last line absorbs the remainder so line discounts sum exactly to montantRemise, e.g.
        ' 2.00 minus CV.CMoney of 1.005.
        Dim remDernierArticle As Double = montantRemise - cumulRemiseArticles
        lg.remise = remDernierArticle
        lg.pVendu -= remDernierArticle
        lg.utilise = True
    End Sub

    Public Overrides Function AnnulReprise(ByVal montantVente As Double, ByVal montantRemise As Double) As Double
        ' Reversal returns the sale amount unchanged.
        Return montantVente
    End Function

End Class
