Imports Microsoft.VisualBasic
Imports System

Public Class ucMaxRemise

    Private max As cMaxRemise

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Must run before Formule, which reads and updates the cMaxRemise object created here.
    ''' </summary>
    Public Sub Initialize(ByVal strMaxRemise As String)

        max = New cMaxRemise(strMaxRemise)
        Me.chkUseMaxRemise.Checked = max.UseMaxRemise
        Me.tbMaxRemise.Value = max.MaxRemise
        Me.tbPassword.Text = max.Password
        Me.chkAllowMagChange.Checked = max.AllowMagChange
        ' Set directly because CheckedChanged does not fire when Checked keeps its previous value.
        Me.gbOpbMaxRemise.Enabled = Me.chkUseMaxRemise.Checked

        If Not slBase.defs.MyPoste Is Nothing AndAlso slBase.defs.MyPoste.IsCaisse Then
            ' on ne peut pas interdir le changement de magasin pour les postes de caisse,
            ' car sinon, ils sont isolés. Donc, on masque le controle pour eviter de propager
            ' une option sur laquelle l'utilisateur ne peut rien faire.
            Me.chkAllowMagChange.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Writes the control values back onto the object from Initialize and returns its formatted
    ''' string.
    ''' </summary>
    Public Function Formule() As String

        Formule = ""
        max.UseMaxRemise = Me.chkUseMaxRemise.Checked
        max.MaxRemise = CType(Me.tbMaxRemise.Value, Double)
        max.Password = Me.tbPassword.Text
        max.AllowMagChange = Me.chkAllowMagChange.Checked
        Formule = max.Format

    End Function

    Private Sub chkUseMaxRemise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseMaxRemise.CheckedChanged

        Me.gbOpbMaxRemise.Enabled = chkUseMaxRemise.Checked

    End Sub

End Class
