' Shows a change dialog with the amount to return in a currency and in euro, labels the currency
' option with the given name, and reports which option was chosen.
Imports Syvoza.slTools
Imports Syvoza.slBase

Public Class frmCompDeviseRendu
    Inherits frmBaseDlg

    Public ReadOnly Property IsRenduEuro() As Boolean
        Get
            Return rbEuro.Checked()
        End Get
    End Property

    Public Overloads Function ShowDialog(ByVal montantD As Double, ByVal montantE As Double, ByVal devise As String) As System.Windows.Forms.DialogResult
        SetIcon(My.Resources.Dollar_16)
        HelpIndex = HelpPage.Caisse
        neRendreD.Value = montantD
        neRendreE.Value = montantE
        ' The currency option shows the name passed by the caller.
        rbDevise.Text = devise
        Return MyBase.ShowDialog()
    End Function

End Class
