' Loyalty scheme used when no formula is defined: every member returns a neutral value, so the
' customer gets no discount, no status text and no expiry. Initialize and ComputeFidelite do
' nothing, so RemiseFidelite keeps the base value 0.
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports Syvoza.slBase
Partial Public Class ucFidelAucun
    Inherits ucBaseFidel

    Public Sub New()
                MyBase.New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent()

    End Sub

    Public Overrides ReadOnly Property ApplyFormuleImmediatly() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides Sub Initialize(ByVal formule As String)
    End Sub
    Public Overrides Function GetFormule() As String
        ' Gives the formula number 0 with nothing after the separator.
        Return CStr(0) & "|"            ' tjs le même format : Num|NumArt|NumClient
    End Function
    Public Overrides Function GetReadableFormule(Optional ByVal ticket As Boolean = False) As String
        ' Prints nothing on the ticket; the screen shows a no-formula message instead.
        If ticket Then Return ""
        Return My.Resources.TxtPasDeFormuleDefinie
    End Function
    Public Overrides Function GetRemiseVente(Optional ByVal ticket As Boolean = False) As String
        Return ""
    End Function
    Public Overrides Function GetStatusFidelite() As String
        Return ""
    End Function
    Public Overrides Function DateDepassee(ByVal dateAchat As Date) As Boolean
        ' With no formula there is nothing to expire.
        Return False
    End Function
    Public Overrides Sub ComputeFidelite(ByVal artList As SortedList, _
                                         ByVal qte As Integer, _
                                         ByVal tot As Double, _
                                         ByVal datePremierAchat As Date)
    End Sub
    Public Overrides Function AnnulReprise(ByVal montantVente As Double, _
                                           ByVal montantRemise As Double) As Double
        ' No discount was ever granted, so the sale amount comes back unchanged and montantRemise
        ' is ignored.
        Return montantVente
    End Function
End Class
