Imports System.Windows.Forms
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports C1.Win.C1Input

''' <summary>
''' Boite de dialgue pour le choix du mode de modification du prix de vente
''' </summary>
Public Class frmModifPrix

    Private cnt As Integer
    ''' <summary>
    ''' Index 0 is never used; slots 1 to 5 are filled in ShowDialog, so PAMRef must not be read
    ''' before that call.
    ''' </summary>
    Private rbList(5) As RadioButton

    ''' <summary>
    ''' Executer seulement sur l'ensemble sélectionné ou sur l'ensemble visible
    ''' </summary>
    Public ReadOnly Property ApplyToSelection() As Boolean
        Get
            ' Without a selection the box is hidden and stays unchecked, so this is False and the
            ' change targets all displayed items.
            Return chkOnlySelected.Checked
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the average purchase price when neither sale price option is checked, i.e.
    ''' when rbPAM is chosen.
    ''' </summary>
    Friend ReadOnly Property PriceToChange() As PriceToChange
        Get
            If rbPrixVente.Checked Then Return PriceToChange.PrixVente
            If rbPrixVenteSolde.Checked Then Return PriceToChange.PrixVenteSolde
            Return PriceToChange.PrixAchatMoyen
        End Get
    End Property

    ''' <summary>
    ''' Retourne True s'il s'agit de remettre à zéro la remise
    ''' </summary>
    Public ReadOnly Property RAZ() As Boolean
        Get
            Return rbRAZ.Checked
        End Get
    End Property

    ''' <summary>
    ''' Retourne True s'il s'agit de r'affecter les prix de ventes
    ''' </summary>
    Public ReadOnly Property FixedPrice() As Boolean
        Get
            Return rbPrixFixe.Checked
        End Get
    End Property

    ''' <summary>
    ''' Retourne True s'il s'agit d'une remise en % par rapport au PV
    ''' </summary>
    Public ReadOnly Property PercentPV() As Boolean
        Get
            Return rbPercentPV.Checked
        End Get
    End Property

    ''' <summary>
    ''' Retourne True s'il s'agit d'une remise en % par rapport au prix
    ''' d'achat moyen
    ''' </summary>
    Public ReadOnly Property MargePA() As Boolean
        Get
            Return rbMargePA.Checked
        End Get
    End Property

    ''' <summary>
    ''' Retourne la valeur saisie
    ''' </summary>
    Public ReadOnly Property Value() As Double
        Get
            ' Can hold DBNull, and converting it to Double throws; btOK only ensures a value when
            ' neither RAZ nor rbPAM is chosen.
            Return tbPrice.Value
        End Get
    End Property
    Public ReadOnly Property PercentPAM() As Double
        Get
            ' Checked for DBNull by btOK whenever rbPAM and rbPAMPAM are chosen.
            Return tbPAMPercent.Value
        End Get
    End Property

    Public ReadOnly Property PAMRef() As Integer
        Get
            If rbPA.Checked = True Then Return PrixFormule.PrixAchat
            If rbPAMPAM.Checked = True Then Return PrixFormule.PrixAchatMoyen
            ' Returns the index (1 to 5) of the checked resale price formula; if nothing is
            ' checked, the Integer default 0 is returned.
            For i As Integer = 1 To 5
                If rbList(i).Checked Then Return i
            Next
        End Get
    End Property

    ''' <summary>
    ''' Must be used instead of the base ShowDialog, because it fills rbList and stores cnt for the
    ''' confirmation message.
    ''' </summary>
    Overloads Function ShowDialog(ByVal hasSel As Boolean, ByVal cnt As Integer) As DialogResult
        Me.cnt = cnt
        If hasSel Then
            Me.chkOnlySelected.Checked = True
            Me.lblRemiseTout.Visible = False
        Else
            Me.chkOnlySelected.Visible = False
        End If

        ' Users above the Directeur level cannot change the average purchase price;
        ' rbPrixVenteSolde stays the default choice.
        If gAccessRights.GetLevel > AccessRightsLevel.Directeur Then Me.rbPAM.Visible = False
        ' Hidden at start because the default choice is rbPrixVenteSolde; SetPAM shows it.
        pnlPAM.Visible = False

        rbList(1) = rbPrixDeRevente1
        rbList(2) = rbPrixDeRevente2
        rbList(3) = rbPrixDeRevente3
        rbList(4) = rbPrixDeRevente4
        rbList(5) = rbPrixDeRevente5

        For i As Integer = 1 To 5
            ' A formula cannot be picked when resale prices are not allowed or when it has a
            ' dependency.
            If Not gGlobalOptions.CanUsePR OrElse gPrixReventeMgr.FormuleRevente(i).Dependency Then rbList(i).Enabled = False
        Next

        Return MyBase.ShowDialog()
    End Function

    Private Sub frmPVSolde_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UcArrondi1.InitControl()
        ' Libellé de la boîte de dialogue
        UcArrondi1.Title = My.Resources.TxtArrondi
    End Sub
    ''' <summary>
    ''' Applies the rounding settings chosen in UcArrondi1.
    ''' </summary>
    Public Function ComputeArrondi(ByVal val As Double) As Double
        Return UcArrondi1.ComputeValue(val)
    End Function
    ' Calage du bouton radio sur le mode de modification (Prix fixe ou pourcentage)
    Private Sub SetRemiseParam()
        ' Test du mode de remise
        If Me.FixedPrice Then
            ' Mise à jour du type saisi
            Me.gbPrix.Text = My.Resources.TxtPrixDeVente
            ' Type formaté
            Me.tbPrice.FormatType = FormatTypeEnum.Currency
        ElseIf Me.PercentPV Then
            ' Mise à jour du type saisi
            Me.gbPrix.Text = My.Resources.TxtPourcentage
            ' Type formaté
            Me.tbPrice.FormatType = FormatTypeEnum.Percent
        ElseIf Me.MargePA Then
            ' Mise à jour du type saisi
            Me.gbPrix.Text = My.Resources.ButtonMarge
            ' Type formaté
            tbPrice.FormatType = FormatTypeEnum.GeneralNumber
        End If
        ' Activation ou désactivation en foction du mode retenu
        Me.gbPrix.Enabled = Not Me.RAZ
        ' Activation ou désactivation du mode arrondi
        Me.UcArrondi1.Enabled = rbPercentPV.Checked Or rbMargePA.Checked
    End Sub

    ''' <summary>
    ''' Each type option change reruns SetRemiseParam, which only reads the current state, so extra
    ''' calls are harmless.
    ''' </summary>
    Private Sub rbPercentPV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPercentPV.CheckedChanged
        SetRemiseParam()
    End Sub

    Private Sub rbPercentPA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMargePA.CheckedChanged
        SetRemiseParam()
    End Sub

    Private Sub rbPV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPrixFixe.CheckedChanged
        SetRemiseParam()
    End Sub
    Private Sub rbRAZ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbRAZ.CheckedChanged
        SetRemiseParam()
    End Sub


    Private Sub rbPAMPAM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPAMPAM.CheckedChanged
        tbPAMPercent.Enabled = rbPAMPAM.Checked
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' Test si l'entrée est vide et que ce n'est pas une RAZ
        If tbPrice.Value Is DBNull.Value AndAlso Not Me.RAZ AndAlso Not rbPAM.Checked Then
            ' Message d'erreur
            SyvozaMessage.Show(My.Resources.ErrorVousDevezEntrerUneValeurDeRemise, My.Resources.TitleModificationDesPrix, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            ' btOK has DialogResult OK, so without resetting it to None the form would close
            ' despite the error.
            DialogResult = DialogResult.None
            Exit Sub
        End If
        If rbPAM.Checked AndAlso rbPAMPAM.Checked AndAlso tbPAMPercent.Value Is DBNull.Value Then
            SyvozaMessage.Show(My.Resources.ErrorVousDevezEntrerUneValeurDeRemise, My.Resources.TitleModificationDesPrix, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = DialogResult.None
            Exit Sub
        End If
        If chkOnlySelected.Visible AndAlso chkOnlySelected.Checked Then

        Else   ' Message de confirmation de l'application de la remise à tout le stock
            ' Answering No keeps the dialog open; the change is irreversible and applies to cnt
            ' lines.
            If SyvozaMessage.Show(String.Format(My.Resources.TxtFormatModificationDe0Lignes, Me.cnt), My.Resources.TxtLaModificationEnCoursSAppliqueraATousLesArticlesAffiches, My.Resources.TxtCetteOperationEstIrreversible + vbCrLf + vbCrLf + My.Resources.TxtConfirmezVousLOperation, CStr(IIf(PriceToChange = PriceToChange.PrixAchatMoyen, My.Resources.TitleModificationDesPrix, IIf(PriceToChange = PriceToChange.PrixVente, My.Resources.TitleModificationPrixDeVente, My.Resources.TitleModificationPrixDeVenteSolde))), SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                ' Arret
                DialogResult = DialogResult.None
                Exit Sub
            End If
        End If
    End Sub

    Private Sub SetPrixRemise()
        pnlPV_PVS.Visible = True
        pnlPAM.Visible = False

        If PriceToChange = PriceToChange.PrixVente Then
            ' Reset is not offered for the sale price, so switch away from it first to avoid
            ' leaving a disabled option checked.
            If rbRAZ.Checked Then rbPercentPV.Checked = True
            rbRAZ.Enabled = False
            rbPercentPV.Text = My.Resources.TxtPourcentPV
        Else
            rbRAZ.Enabled = True
            rbPercentPV.Text = My.Resources.TxtPourcentRemisePV
        End If

    End Sub
    Private Sub SetPAM()
        pnlPV_PVS.Visible = False
        pnlPAM.Visible = True

    End Sub

    Private Sub rbPrixVenteSolde_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPrixVenteSolde.CheckedChanged
        SetPrixRemise()
    End Sub

    Private Sub rbPrixVente_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPrixVente.CheckedChanged
        SetPrixRemise()
    End Sub

    Private Sub rbPAM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPAM.CheckedChanged
        SetPAM()
    End Sub
End Class
