''' <summary>
''' Consultation des acomptes ou des avoirs en cours. C'est la liste de frmAvoirs (mêmes filtres,
''' client, tous les magasins, avoirs expirés, observation), ouverte en consultation: rien n'y
''' est choisi, seul Fermer la quitte.
''' </summary>
Public Class frmAvAc

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' acompte True lists deposits, False credit notes; frmAvoirs takes the opposite flag.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal acompte As Boolean) As DialogResult
        btOK.Visible = False
        btCancel.Text = "&Fermer"

        Return MyBase.ShowDialog(Not acompte)
    End Function

End Class
