''' <summary>
''' Modal dialog that collects a PA and a PV, either in one same-price panel or, for variable
''' prices, in a panel where the user keeps prices (editing only the new-coul pair) or forces new
''' ones. Callers must use the ShowDialog overload, which stores the mode flags that Load uses to
''' choose and size the visible panel, then read PA, PV and ForceNew once it returns OK. CanViewPA
''' and the wManageFournPrices right decide what is shown and editable, and the properties reapply
''' those checks. ComputePV derives a PV from the supplier row, margin boxes track PV/PA, and
''' FormClosing refuses OK while an active PA box is zero.
''' </summary>
Public Class frmPAPV

    ''' <summary>
    ''' True for the variable-price layout; read by Load, the properties and ForceNew, so it must be
    ''' set before the form loads.
    ''' </summary>
    Private varPrice As Boolean
    ''' <summary>
    ''' True when the caller reports an empty coul, which keeps the new-coul PA/PV panel in use
    ''' under keep-prices.
    ''' </summary>
    Private newCoul As Boolean
    ''' <summary>
    ''' Set only when the dialog opens with a zero PA while PA is viewable; it makes each PA box's
    ''' Validated handler overwrite its PV with ComputePV.
    ''' </summary>
    Private shouldComputePV As Boolean
    ''' <summary>
    ''' Supplier row giving marge and rounding settings to ComputePV; when Nothing, ComputePV
    ''' returns the PA unchanged.
    ''' </summary>
    Private rowFourn As C1.Data.C1DataRow

    ' Initialisation
    Public Sub New(ByVal fournRow As C1.Data.C1DataRow)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        rowFourn = fournRow
    End Sub

    ' Initialise et affiche la saisie des prix
    Public Overloads Function ShowDialog(ByVal _pa As Double, ByVal _pv As Double, ByVal variablePrice As Boolean, ByVal hasEmptyCoul As Boolean, ByVal modeModif As Boolean) As DialogResult
        ' Both flags are stored before MyBase.ShowDialog because the Load handler reads varPrice
        ' to pick the panel.
        varPrice = variablePrice
        newCoul = hasEmptyCoul

        If slCommun.Utils.CanViewPA Then
            If varPrice Then
                If newCoul Then
                    tbPANewCoul.Value = _pa
                    tbPVNewCoul.Value = _pv
                    Me.ActiveControl = tbPANewCoul
                Else
                    ' No empty coul: only the force-new fields can change prices, so focus starts
                    ' on the forced PA.
                    pnlNewCoul.Visible = False
                    Me.ActiveControl = tbPAForce
                End If
                ' The forced fields are filled in both sub-cases so switching to force-new starts
                ' from the current prices.
                tbPAForce.Value = _pa
                ' #948 mettre le PV par défaut
                tbPVForce.Value = _pv
                tbPAForce.SelectAll()
            Else
                Me.ActiveControl = tbPA
                tbPA.Value = _pa
                tbPV.Value = _pv
                tbPA.SelectAll()
            End If
            ' A zero PA means no price yet; PV is then filled from PA as soon as a PA box is
            ' validated.
            If _pa = 0 Then
                ' Dans ce cas on calcule automatiquement le PV
                shouldComputePV = True
            End If

            ' Dans le cas où l'utilisateur pas le droit de changer les prix: pas le droit de saisir PV, et bouton Calculer PV grisé.
            If Not slCommun.defs.gAdminOptMgr.HasRight(slBase.PosteAccess.wManageFournPrices) Then
                tbPV.Enabled = False
                tbPVNewCoul.Enabled = False
                tbPVForce.Enabled = False
                btComputePV1.Enabled = False
                btComputePV2.Enabled = False
            End If
        Else
            ' PA cannot be viewed, yet tbPA is still loaded so the PA property, which reads tbPA
            ' in the same-price case, returns the caller's value.
            tbPA.Value = _pa
            If slCommun.defs.gAdminOptMgr.HasRight(slBase.PosteAccess.wManageFournPrices) Then
                If varPrice Then
                    ' Every PA and margin control is hidden, leaving only a PV field; CheckPA then
                    ' skips the hidden PA boxes.
                    pnlNewCoul.Visible = False
                    tbPAForce.Visible = False
                    lblPAForce.Visible = False
                    tbMargeForce.Visible = False
                    lblMargeForce.Visible = False
                    tbPVForce.Value = _pv
                    tbPVForce.SelectAll()
                Else
                    tbPA.Visible = False
                    lblPA.Visible = False
                    tbMarge.Visible = False
                    lblMarge.Visible = False
                    tbPV.Value = _pv
                    tbPV.SelectAll()
                End If
            Else
                ' Without the right there is nothing to edit: the dialog is never shown and OK
                ' returns at once, so Load does not run and the properties report the caller's
                ' values with ForceNew equal to Not varPrice.
                tbPV.Value = _pv
                rbForceNew.Checked = False
                Return DialogResult.OK
            End If
        End If
        ' Both warnings are shown only when the caller opens the dialog in modification mode.
        lblWarn1.Visible = modeModif
        lblWarn2.Visible = modeModif

        Return MyBase.ShowDialog
    End Function

    '' Chargement
    Private Sub frmPAPV_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only one of the two panels is kept; the client area is cut to that panel's height and
        ' the panel moved to the top-left corner.
        If varPrice Then
            pnlSamePrice.Visible = False

            ' Keep-prices is the default choice, and checking it runs UpdateDisplay through its
            ' CheckedChanged handler.
            rbKeepPrices.Checked = True

            Me.ClientSize = New Size(Me.ClientSize.Width, pnlVariablePrice.Height)
            pnlVariablePrice.Left = 0
            pnlVariablePrice.Top = 0

            ' Escape is bound to the cancel button of the panel that is actually visible.
            Me.CancelButton = btCancel2
        Else
            pnlVariablePrice.Visible = False

            Me.ClientSize = New Size(Me.ClientSize.Width, pnlSamePrice.Height)
            pnlSamePrice.Top = 0
            pnlSamePrice.Left = 0

            Me.CancelButton = btCancel1
        End If
    End Sub

    '' Met à jour l'affichage
    Private Sub UpdateDisplay()
        ' The two radio choices enable mutually exclusive panels.
        pnlNewCoul.Enabled = Not rbForceNew.Checked
        pnlForcePrice.Enabled = rbForceNew.Checked

        ' The button is on only with the price right and force-new chosen.
        btComputePV1.Enabled = slCommun.defs.gAdminOptMgr.HasRight(slBase.PosteAccess.wManageFournPrices) AndAlso rbForceNew.Checked
    End Sub

    '' Retourne le PA
    Public ReadOnly Property PA() As Double
        Get
            ' Variable prices under keep-prices with no empty coul yield 0, as does any
            ' variable-price case where PA cannot be viewed.
            If slCommun.Utils.CanViewPA Then
                If varPrice Then
                    If rbForceNew.Checked Then
                        Return tbPAForce.Value
                    Else
                        If newCoul Then
                            Return tbPANewCoul.Value
                        Else
                            Return 0
                        End If
                    End If
                Else
                    Return tbPA.Value
                End If
            Else
                If varPrice Then
                    Return 0
                Else
                    Return tbPA.Value
                End If
            End If
        End Get
    End Property

    '' Retourne le PV
    Public ReadOnly Property PV() As Double
        Get
            ' Without the price right, variable prices always yield 0, whatever was typed.
            If Not slCommun.defs.gAdminOptMgr.HasRight(slBase.PosteAccess.wManageFournPrices) Then
                If varPrice Then
                    Return 0
                Else
                    Return tbPV.Value
                End If
            Else
                If varPrice Then
                    If rbForceNew.Checked Then
                        Return tbPVForce.Value
                    ElseIf newCoul Then
                        Return tbPVNewCoul.Value
                    Else
                        Return 0
                    End If
                Else
                    Return tbPV.Value
                End If
            End If
        End Get
    End Property

    '' Retourne s'il faut forcer les nouveaux prix
    Public ReadOnly Property ForceNew() As Boolean
        Get
            ' Same-price entries always force; variable prices force only with the price right and
            ' force-new checked.
            If Not slCommun.defs.gAdminOptMgr.HasRight(slBase.PosteAccess.wManageFournPrices) Then
                Return Not varPrice
            Else
                Return Not varPrice OrElse rbForceNew.Checked
            End If
        End Get
    End Property

    '' Vérifie que le PA est renseigné
    Private Function CheckPA(ByVal ctrl As C1.Win.C1Input.C1TextBox) As Boolean
        ' A cancelled dialog skips the check, so a zero PA never blocks cancelling.
        If DialogResult <> DialogResult.Cancel Then
            ' Visible is also False when a parent panel is hidden, and Enabled when it is disabled,
            ' so only PA fields on the active panel are checked.
            If ctrl.Visible AndAlso ctrl.Enabled Then
                ' Only an exact zero is refused; the message is shown and focus goes back to the
                ' offending box.
                If CDbl(ctrl.Value) = 0 Then
                    slTools.SyvozaMessage.Show(My.Resources.TxtLePrixDAchatNePeutEtreNul, My.Resources.TitleErreurDeSaisie)
                    ctrl.Select()
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    '' Calcule le PV d'après le PA saisi
    Private Function ComputePV(ByVal PA As Double) As Double
        ' Without a supplier row PV simply equals PA.
        If rowFourn Is Nothing Then
            ' sinon, soit ça a déjà été vérifié, soit cas éventuel
            Return PA
        End If

        ' marge is a multiplier on PA; a zero marge reads as False, so PA is returned unchanged.
        Dim marge As Double = rowFourn("marge")
        If marge Then
            ' have marge
            ' There should be a type & sens & unit if there is a marge
            Dim type As slBase.TypeArrondi = rowFourn("type_arrondi")
            Dim sens As slBase.SensArrondi = rowFourn("formule_arrondi")
            ' Example: PA 10 with marge 1.8 passes 18 to ComputeArrondiValue along with the row's
            ' type, sens and unite.
            Dim unite As Integer = rowFourn("unite_arrondi")

            ' Compute PV
            Return slCommun.Utils.ComputeArrondiValue(PA * marge, type, sens, unite)
        End If

        Return PA
    End Function

    '' Vérifie le PA à la fermeture
    Private Sub frmPAPV_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only an OK close is validated; cancel and the window close box pass straight through.
        If Not DialogResult.OK = DialogResult Then Return

        ' Check PA
        Dim hasError As Boolean = Not CheckPA(tbPA) OrElse _
            Not CheckPA(tbPANewCoul) OrElse _
            Not CheckPA(tbPAForce)

        ' All three PA boxes are checked, but CheckPA ignores those hidden or disabled in the
        ' current layout.
        If hasError Then
            ' Cancelling the close and clearing DialogResult keeps the dialog open for correction.
            e.Cancel = True
            ' Annule fermeture
            DialogResult = DialogResult.None
            Return
        End If
    End Sub

    Private Sub tbPANewCoul_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPANewCoul.Validated
        If shouldComputePV Then
            ' An empty box holds DBNull, which must not reach ComputePV.
            If tbPANewCoul.Value IsNot DBNull.Value Then
                tbPVNewCoul.Value = ComputePV(tbPANewCoul.Value)
            End If
        End If
    End Sub

    Private Sub tbPAForce_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPAForce.Validated
        If shouldComputePV Then
            If tbPAForce.Value IsNot DBNull.Value Then
                tbPVForce.Value = ComputePV(tbPAForce.Value)
            End If
        End If
    End Sub

    '' Calcule le PV d'après le PA
    Private Sub tbPA_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPA.Validated
        If shouldComputePV Then
            If tbPA.Value IsNot DBNull.Value Then
                tbPV.Value = ComputePV(tbPA.Value)
            End If
        End If
    End Sub

    '' Arrêter la saisie avec la touche Entree
    Private Sub frmPAPV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter moves from a PA box to its PV box, and from a PV box commits the typed text with
        ' ValidateText before accepting, so the PA, PV and ForceNew properties read the final
        ' value.
        If CStr(e.KeyChar) = ControlChars.Cr Then
            If Me.ActiveControl Is tbPA Then
                tbPV.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is tbPV Then
                tbPV.ValidateText()
                DialogResult = DialogResult.OK
                e.Handled = True
            ElseIf Me.ActiveControl Is tbPAForce Then
                tbPVForce.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is tbPVForce Then
                tbPVForce.ValidateText()
                DialogResult = DialogResult.OK
                e.Handled = True
            ElseIf Me.ActiveControl Is tbPANewCoul Then
                tbPVNewCoul.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is tbPVNewCoul Then
                tbPVNewCoul.ValidateText()
                DialogResult = DialogResult.OK
                e.Handled = True
            ElseIf Me.ActiveControl Is rbKeepPrices Then
                ' On keep-prices, Enter goes to the new-coul fields when that panel is shown;
                ' otherwise it accepts directly.
                If pnlNewCoul.Visible Then
                    If tbPANewCoul.Visible Then
                        tbPANewCoul.Select()
                    Else
                        tbPVNewCoul.Select()
                    End If
                    e.Handled = True
                Else
                    DialogResult = DialogResult.OK
                    e.Handled = True
                End If
            ElseIf Me.ActiveControl Is rbForceNew Then
                ' On force-new, focus goes to the forced PA, or to the forced PV when the PA box
                ' is hidden.
                If tbPAForce.Visible Then
                    tbPAForce.Select()
                Else
                    tbPVForce.Select()
                End If
                e.Handled = True
            End If
        End If
    End Sub

    '' Bouton OK
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK1.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btOK2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK2.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub rbKeepPrices_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbKeepPrices.CheckedChanged
        ' CheckedChanged fires for both the newly checked and unchecked buttons, so only the
        ' checked one updates the layout.
        If rbKeepPrices.Checked Then
            UpdateDisplay()

            If newCoul Then
                tbPANewCoul.Select()
            Else
                btOK2.Select()
            End If
        End If
    End Sub

    Private Sub rbForceNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbForceNew.CheckedChanged
        If rbForceNew.Checked Then
            UpdateDisplay()

            tbPAForce.Select()
        End If
    End Sub

    Private Sub btComputePV2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btComputePV2.Click
        If tbPA.Value IsNot DBNull.Value Then
            tbPV.Value = ComputePV(tbPA.Value)
        End If
    End Sub

    Private Sub btComputePV1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btComputePV1.Click
        ' The value is written to whichever PA/PV pair the selected radio choice enables.
        If rbKeepPrices.Checked Then
            If tbPANewCoul.Value IsNot DBNull.Value Then
                tbPVNewCoul.Value = ComputePV(tbPANewCoul.Value)
            End If
        ElseIf rbForceNew.Checked Then
            If tbPAForce.Value IsNot DBNull.Value Then
                tbPVForce.Value = ComputePV(tbPAForce.Value)
            End If
        End If
    End Sub

    Private Sub btCancel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel2.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btCancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel1.Click
        DialogResult = DialogResult.Cancel
    End Sub

    '' Calcul de la marge
    Private Sub tbPANewCoul_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPANewCoul.ValueChanged
        ComputeMargePAPVNewCoul()
    End Sub

    Private Sub tbPVNewCoul_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPVNewCoul.ValueChanged
        ComputeMargePAPVNewCoul()
    End Sub

    Private Sub ComputeMargePAPVNewCoul()
        ' Margin is PV/PA rounded to two decimals: PA 3 and PV 10 give 3.33; an empty box or a
        ' zero PA shows 0 instead of dividing.
        If tbPANewCoul.Value IsNot DBNull.Value AndAlso tbPVNewCoul.Value IsNot DBNull.Value Then
            If CDbl(tbPANewCoul.Value) = 0 Then
                tbMargeNewCoul.Value = 0
            Else
                tbMargeNewCoul.Value = Math.Round(CDbl(tbPVNewCoul.Value) / CDbl(tbPANewCoul.Value), 2)
            End If
        Else
            tbMargeNewCoul.Value = 0
        End If
    End Sub

    Private Sub tbPAForce_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPAForce.ValueChanged
        ComputeMargePAPVForce()
    End Sub

    Private Sub tbPVForce_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPVForce.ValueChanged
        ComputeMargePAPVForce()
    End Sub

    Private Sub ComputeMargePAPVForce()
        If tbPAForce.Value IsNot DBNull.Value AndAlso tbPVForce.Value IsNot DBNull.Value Then
            If CDbl(tbPAForce.Value) = 0 Then
                tbMargeForce.Value = 0
            Else
                tbMargeForce.Value = Math.Round(CDbl(tbPVForce.Value) / CDbl(tbPAForce.Value), 2)
            End If
        Else
            tbMargeForce.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' The same-price pair recomputes on TextChanged, unlike the variable-price pairs, which use
    ''' ValueChanged.
    ''' </summary>
    Private Sub tbPA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPA.TextChanged
        ComputeMargePAPV()
    End Sub

    Private Sub tbPV_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPV.TextChanged
        ComputeMargePAPV()
    End Sub

    Private Sub ComputeMargePAPV()
        If tbPA.Value IsNot DBNull.Value AndAlso tbPV.Value IsNot DBNull.Value Then
            If CDbl(tbPA.Value) = 0 Then
                tbMarge.Value = 0
            Else
                ' Example: PA 10 and PV 25 show a margin of 2.5.
                tbMarge.Value = Math.Round(CDbl(tbPV.Value) / CDbl(tbPA.Value), 2)
            End If
        Else
            tbMarge.Value = 0
        End If
    End Sub
End Class
