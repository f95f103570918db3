Imports Syvoza.slCommun

Partial Public MustInherit Class ucBaseFidel
    Inherits System.Windows.Forms.UserControl
    Protected montantRemise As Double = 0
    Protected dateMaxProchaineRemise As Date

    Public MustOverride Function GetFormule() As String
    Public MustOverride Function GetReadableFormule(Optional ByVal ticket As Boolean = False) As String
    Public MustOverride Function GetRemiseVente(Optional ByVal ticket As Boolean = False) As String
    Public MustOverride Function GetStatusFidelite() As String
    Public MustOverride Function DateDepassee(ByVal dateAchat As Date) As Boolean
    Public MustOverride Sub ComputeFidelite(ByVal artList As SortedList, ByVal qte As Integer, ByVal tot As Double, ByVal datePremierAchat As Date)
    Public MustOverride Function AnnulReprise(ByVal montantVente As Double, _
                                              ByVal montantRemise As Double) As Double
    ''' <summary>
    ''' Indique si la formule peut être appliquée immédiatement à la feuille
    ''' courante
    ''' Si False, l'utilisateur devra entrer Num et NumClient
    ''' </summary>
    Public MustOverride ReadOnly Property ApplyFormuleImmediatly() As Boolean
    Public MustOverride Sub Initialize(ByVal formule As String)

    ''' <summary>
    ''' Stays 0 unless a subclass sets montantRemise, for example in ComputeFidelite.
    ''' </summary>
    Public ReadOnly Property RemiseFidelite() As Double
        Get
            Return montantRemise
        End Get
    End Property
    ''' <summary>
    ''' Holds the Date default (1 January 0001) until a subclass assigns dateMaxProchaineRemise.
    ''' </summary>
    Public ReadOnly Property DateMaxRemiseFidelite() As Date
        Get
            Return dateMaxProchaineRemise
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent()
    End Sub

    ''' <summary>
    ''' The montantRemise parameter hides the protected field of the same name.
    ''' </summary>
    Protected Function ComputePourcentAnnulReprise(ByVal montantVente As Double, _
                                              ByVal montantRemise As Double, _
                                              ByVal taux As Double) As Double
        ' A zero rate would make 1/taux infinite, so the discount is simply added back in
        ' full.
        If taux = 0 Then
            Return montantVente + montantRemise
        Else
            ' la remise devrait être égale à RemiseFidelite; la recalculer quand même,
            ' au cas où !
            Return CV.CMoney(montantVente + montantRemise * (1 - (1 / taux)))
        End If
    End Function
End Class
