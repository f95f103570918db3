''' <summary>
''' Bon d'achat généré automatiquement par une vente (affiché par lblBonAchatAuto de la saisie des
''' ventes).
''' </summary>
Public Class cBonAchatAuto
End Class
