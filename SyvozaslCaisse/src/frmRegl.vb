' Presents a modal choice of payment type for a sale and reports the choice through the TypeRegl
' property. Callers use the shadowing ShowDialog, which disables the deferred-payment and cheque
' buttons before the form opens. A choice can come from a button click or from a digit key 1 to 7,
' which ProcessKey maps to the same types. Setting DialogResult to OK closes the dialog with typeR
' filled in. Deferred payment also needs an access-right check, and the dialog stays open if that
' check fails.
Imports Syvoza.slBase
Imports Syvoza.slTools

Public Class frmRegl
    Private typeR As TypeRegl
    Public ReadOnly Property TypeRegl() As TypeRegl
        Get
            Return typeR
        End Get
    End Property

    ''' <summary>
    ''' Declared Shadows, so the button setup runs only when called through a frmRegl reference;
    ''' calling through a Form reference skips it.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal allowDiffere As Boolean) As DialogResult

        HelpIndex = HelpPage.HelpRegl
        If allowDiffere = False Then
            btDiff.Enabled = False
            tTip.SetToolTip(btDiff, "Les ventes différées sont interdites pour les acomptes et pour les ventes contenant des articles spéciaux")
        End If
        If (slCommun.defs.gAdminOptMgr.HasRight(PosteAccess.DisableRegPaiementCheque)) Then
            btChq.Enabled = False
            tTip.SetToolTip(btChq, "Le paiement par chèque a été bloqué par votre administrateur.")
        End If
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Sub OnLocationChanged(ByVal e As System.EventArgs)
        ' The Static value is captured the first time this handler runs, and the form is pinned
        ' there while the station blocks moving the payment dialog.
        Static im As Point = Me.Location
        If (slBase.defs.MyPoste.BlocageDeplacementReglement) Then
            Me.Location = im
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the chosen type is not allowed, and the key handler then leaves the
    ''' dialog open; values outside 1..7 leave typeR unchanged.
    ''' </summary>
    Public Function ProcessKey(ByVal key As Integer) As Boolean
        Select Case key
            Case 1
                typeR = TypeRegl.Espèces
            Case 2
                ' Disabled buttons can't be clicked, but keys bypass them, so the enabled state is
                ' checked here as well.
                If btChq.Enabled() Then
                    typeR = TypeRegl.Chèque
                Else
                    Return False
                End If
            Case 3
                typeR = TypeRegl.Carte
            Case 4
                typeR = TypeRegl.Devise
            Case 5
                typeR = TypeRegl.Composé
            Case 6
                If btDiff.Enabled() Then
                    If CheckVtDiffRights() Then
                        typeR = TypeRegl.Différé
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Case 7
                typeR = TypeRegl.Devis
        End Select
        Return True
    End Function

    ''' <summary>
    ''' If the current level lacks the right, ChangeLevel is called with no argument and the right
    ''' is tested again; the saved level is restored on both branches so a raised level never
    ''' outlasts this check.
    ''' </summary>
    Private Function CheckVtDiffRights() As Boolean
        Dim savedLevel As AccessLevel
        If (slBase.defs.gAccessRights.HasAccess(UserAccess.VenteDiffere) = False) Then
            savedLevel = slBase.defs.gAccessRights.GetLevel
            slBase.defs.gAccessRights.ChangeLevel()
            If (slBase.defs.gAccessRights.HasAccess(UserAccess.VenteDiffere) = False) Then
                SyvozaMessage.Show(My.Resources.ErrorVosDroitsDAccesSontInsuffisantsPourCetteOperation, My.Resources.TitleErreurDAcces)
                slBase.defs.gAccessRights.ChangeLevel(savedLevel)
                Return False
            Else
                slBase.defs.gAccessRights.ChangeLevel(savedLevel)
                Return True
            End If
        Else
            Return True
        End If
    End Function

    Private Sub frmRegl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape and Home both cancel the dialog, leaving typeR as it was.
        If (e.KeyCode = Keys.Escape) Or (e.KeyCode = Keys.Home) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            e.Handled = True
            Exit Sub
        End If
        ' The digit is the offset from D0; for example, D3 minus D0 gives 3, which selects Carte.
        If e.KeyCode >= Keys.D1 And e.KeyCode <= Keys.D7 Then
            If ProcessKey(e.KeyCode - Keys.D0) Then
                e.Handled = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        ElseIf e.KeyCode >= Keys.NumPad1 And e.KeyCode <= Keys.NumPad7 Then
            If ProcessKey(e.KeyCode - Keys.NumPad0) Then
                e.Handled = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btEsp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEsp.Click
        typeR = slBase.TypeRegl.Espèces
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btChq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btChq.Click
        typeR = slBase.TypeRegl.Chèque
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btCarte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCarte.Click
        typeR = slBase.TypeRegl.Carte
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btDevise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDevise.Click
        typeR = slBase.TypeRegl.Devise
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btCompose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCompose.Click
        typeR = slBase.TypeRegl.Composé
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btDiff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDiff.Click
        ' A failed rights check leaves DialogResult unset, so the dialog stays open for another
        ' choice.
        If CheckVtDiffRights() Then
            typeR = slBase.TypeRegl.Différé
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btDevis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDevis.Click
        typeR = slBase.TypeRegl.Devis
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
