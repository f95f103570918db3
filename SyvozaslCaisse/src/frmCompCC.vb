' Dialog for choosing a card payment type and entering its amount. ShowDialog fills the grid from
' the pipe-separated card list in global options and preselects the entry matching
' initialSelection. In direct-payment mode it hides the amount. The Enter key, the OK button and
' grid clicks all lead to ValidateForm, which sets DialogResult to OK or keeps the dialog open.
' When frmVente.AIRTAG is set and the mode is not direct, an extra gift-card row is added;
' choosing it skips amount entry and goes through CheckAirtag. Callers read Montant and Libelle
' after the dialog closes.
Imports C1.Win.C1FlexGrid

Public Class frmCompCC
    Inherits slBase.frmBaseDlg

    Public ReadOnly Property Montant() As Double
        Get
            Return CDbl(Me.tbCCMontant.Value)
        End Get
    End Property

    Public ReadOnly Property Libelle() As String
        Get
            ' Reads column 0 of the current grid row, so it returns whichever entry the selection
            ' rests on when the dialog closes.
            Return CStr(Me.fgCreditCard(Me.fgCreditCard.Row, 0))
        End Get
    End Property

    Dim _reglDirect As Boolean
    Dim _montantInitial As Double

    Public Overloads Function ShowDialog(ByVal montant As Double, ByVal reglDirect As Boolean, ByVal initialSelection As String) As DialogResult
        Me.SetIcon(My.Resources.credit_card_16)
        Me.HelpIndex = slBase.HelpPage.GereModesRegl

        _montantInitial = montant
        _reglDirect = reglDirect

        ' Stays 0 when no entry equals initialSelection, so the first row is preselected. If
        ' several entries match, the last one wins.
        Dim totrow As Integer = 0

        ' An empty option string still splits into one empty entry, so this loop always adds at
        ' least one row.
        Dim op() As String = Syvoza.slCommun.defs.gGlobalOptions.CardList.Split(CChar("|"))
        Dim r As Row

        slCommun.Utils.SetGridVisualStyle(Me.fgCreditCard)

        Me.fgCreditCard.Rows.Count = 0
        For Each t As String In op
            r = Me.fgCreditCard.Rows.Add()
            r(0) = t
            r.Height = 30

            If t = initialSelection Then
                totrow = r.Index
            End If
        Next t
        If frmVente.AIRTAG AndAlso Not reglDirect Then
            ' ajout de la carte cadeau airtag
            r = Me.fgCreditCard.Rows.Add()
            r(0) = "CARTE_CADEAU_AIRTAG"
            r.Height = 30
        End If
        Me.fgCreditCard.Select(totrow, 0)
        Me.tbCCMontant.Value = montant

        ' In direct mode a single row is the only possible choice, so OK is returned without
        ' showing the form, and Libelle then reads that row. In non-direct mode with AIRTAG on,
        ' the gift-card row means the count is at least 2.
        If Me.fgCreditCard.Rows.Count = 1 Then
            If Not _reglDirect Then
                Me.tbCCMontant.Select()
            Else
                Return DialogResult.OK
            End If
        End If

        ' REGLEMENT DIRECT
        If _reglDirect Then
            Me.tbCCMontant.Visible = False
            Me.lblMontant.Visible = False
        End If

        Return MyBase.ShowDialog()
    End Function

    Private Sub HandleEnterKey()
        ' In direct mode Enter accepts at once, whatever control has focus, because there is no
        ' amount to check.
        If _reglDirect Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        If Me.ActiveControl Is Me.fgCreditCard Then
            If frmVente.AIRTAG AndAlso Me.Libelle = "CARTE_CADEAU_AIRTAG" Then
                ' On sauvegarde directement la carte cadeau airtag
                CheckAirtag()
            Else
                Me.tbCCMontant.Select()
            End If
        Else
            Me.tbCCMontant.ValidateText()
            ' A zero amount is ignored and the dialog stays open.
            If Me.tbCCMontant.Value <> 0 Then ValidateForm()
        End If


    End Sub

    Private Sub ValidateForm()
        ' For example, with 50 remaining and 60 entered, the user is warned, the box is reset to
        ' 50 and the dialog stays open. Direct mode skips this check.
        If Not _reglDirect AndAlso Me.tbCCMontant.Value > _montantInitial Then

            slTools.SyvozaMessage.Show(My.Resources.TxtLeMontantNePeutEtreSuperieurAuMontantRestant,
                                       My.Resources.TxtReglement,
                                       slTools.SyvozaMessageBoxButtons.Ok,
                                       MessageBoxIcon.Exclamation)
            Me.tbCCMontant.Value = _montantInitial
            Me.tbCCMontant.Select()
            Me.DialogResult = Windows.Forms.DialogResult.None

        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub CheckAirtag()
        If frmVente.AIRTAG AndAlso Me.Libelle = "CARTE_CADEAU_AIRTAG" Then
            Dim v As Double = _montantInitial
            ' carte airtag, on sauvegarde directement la carte
            If frmVente.WriteAIRTAG_AttenteCarte(v) Then
                Me.tbCCMontant.Value = v
                ValidateForm()  ' appel de OK
            Else
                ' Closing a modal form this way ends the dialog without an OK result.
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    Private Sub frmCompCC_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If CStr(e.KeyChar) = vbCr Then
            Me.HandleEnterKey()
            e.Handled = True
        End If
    End Sub

    Private Sub fgCreditCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgCreditCard.Click
        ' MouseRow is negative when the click is outside any row, so only a click on a real row
        ' accepts in direct mode.
        If _reglDirect AndAlso Me.fgCreditCard.MouseRow >= 0 Then
            ValidateForm()
        Else
            CheckAirtag()
        End If
    End Sub

    Private Sub fgCreditCard_RowColChange(sender As Object, e As EventArgs) Handles fgCreditCard.RowColChange
        ' The gift-card row takes its amount from CheckAirtag, so the amount box is locked while
        ' that row is selected.
        If Me.Visible AndAlso ' le contrôle est parfois appelé alors que la fenêtre n'est pas visible !
           frmVente.AIRTAG AndAlso
           Me.Libelle = "CARTE_CADEAU_AIRTAG" Then
            ' si carte airtag, on n'autorise pas la saisie de montant
            Me.tbCCMontant.Enabled = False
        Else
            Me.tbCCMontant.Enabled = True
        End If
    End Sub
End Class
