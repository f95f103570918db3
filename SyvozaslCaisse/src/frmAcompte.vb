Imports Syvoza.slTools

''' <summary>
''' Saisie d'un acompte ou d'une carte cadeau: code barre de la carte, montant versé et observation.
''' Sur OK, l'appelant ouvre la saisie de vente avec ces valeurs (frmVente.ShowDialog(codeB, montant,
''' obs, isCarteCadeau)), qui enregistre l'acompte ou la carte cadeau avec la vente.
''' </summary>
Public Class frmAcompte

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Code barre saisi ou scanné; lu après un retour OK</summary>
    Public ReadOnly Property CodeBarre() As Long
        Get
            Return CLng(tbCodeBarre.Text.Trim)
        End Get
    End Property

    Public ReadOnly Property Montant() As Double
        Get
            Return CDbl(tbMontant.Value)
        End Get
    End Property

    Public ReadOnly Property Obs() As String
        Get
            Return tbObs.Text.Trim
        End Get
    End Property

    ''' <summary>Vrai pour la vente d'une carte cadeau, faux pour un acompte</summary>
    Public ReadOnly Property IsCarteCadeau() As Boolean
        Get
            Return chkCarteCadeau.Checked
        End Get
    End Property

    Public Overloads Function ShowDialog() As DialogResult
        SetIcon(My.Resources.CaisseAcompte_16)

        Return MyBase.ShowDialog()
    End Function

    Private Sub ValidateForm()
        Dim code As Long

        ' btOK has no DialogResult of its own (under Mono it would close the dialog before this
        ' check): OK is set here only, None keeps the dialog open for correction.
        If Not Long.TryParse(tbCodeBarre.Text.Trim, code) OrElse code <= 0 Then
            SyvozaMessage.Show(My.Resources.ErrorCodeBarreInvalide, My.Resources.TitleErreurDeSaisie)
            tbCodeBarre.Select()
            DialogResult = Windows.Forms.DialogResult.None

        ElseIf Not IsNumeric(tbMontant.Value) OrElse CDec(tbMontant.Value) <= 0 Then
            SyvozaMessage.Show(My.Resources.TxtVousDevezEntrerDesMontantsValides, My.Resources.TitleErreurDeSaisie)
            tbMontant.Select()
            DialogResult = Windows.Forms.DialogResult.None

        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the barcode to the amount and to the note, then validates like OK.
    ''' </summary>
    Private Sub frmAcompte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = vbCr Then
            If Me.ActiveControl Is tbCodeBarre Then
                tbMontant.Select()
                e.Handled = True

            ElseIf Me.ActiveControl Is tbMontant Then
                tbObs.Select()
                e.Handled = True

            ElseIf Me.ActiveControl Is tbObs Then
                ValidateForm()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

End Class
