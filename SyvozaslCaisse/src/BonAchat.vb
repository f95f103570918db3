''' <summary>
''' Bon d'achat utilisé sur un ticket: un montant, ou un pourcentage quand le montant est nul.
''' </summary>
Public Class BonAchat
    Public codeBon As String
    Public label As String
    Public montant As Double
    ''' <summary>Fraction (0.1 pour 10 %)</summary>
    Public pourcent As Double
End Class
