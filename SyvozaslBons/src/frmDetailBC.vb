' Detail dialog for a supplier order, built on frmDetailBaseBC and adjusting its hooks: ShowDialog
' binds the state combo before handing over to the base dialog, InitializeDialog hides the gain
' and margin controls, and PrepareGrid hides grid column 2. The order state is held in lblEtat,
' which is filled from the first row of dvBon. It is mirrored into cbEtat in both directions,
' guarded by the shared changing flag. Double-clicking the source label changes the order's store
' through a stored procedure and closes the dialog with OK on success.
Imports Syvoza.slBaseGrid.defs
Imports Syvoza.slBase
Imports Syvoza.slCommun.defs
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slConnect

Public Class frmDetailBC
	Inherits frmDetailBaseBC

    ''' <summary>
    ''' IDs 0, 1 and 2 are the state values stored in etat. The combo displays Value and binds ID,
    ''' so a stored state of 2 selects the third entry.
    ''' </summary>
    Private listEtatCommande() As ListItem = {New ListItem(My.Resources.TxtStandard, 0), New ListItem(My.Resources.TxtAcceptation, 1), New ListItem(My.Resources.TxtRefus, 2)}

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        modeDeBon = ModeBon.Standard
        TypeDeBon = TypeBon.CommandeFournisseur
        typeBonText = My.Resources.TxtCommandeFournisseur
    End Sub

    ''' <summary>
    ''' The combo gets its display, value and data source here, before the base dialog runs with the
    ''' given order and print mode.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idBon As Integer, ByVal printMode As AutoPrintMode) As System.Windows.Forms.DialogResult
        Me.cbEtat.DisplayMember = "Value"
        Me.cbEtat.ValueMember = "ID"

        Me.cbEtat.DataSource = Me.listEtatCommande

        Return MyBase.ShowDialog(idBon, printMode)
    End Function

    Protected Overrides Sub InitializeDialog()
        Me.lblGainGlobal.Visible = False
        Me.lblMargeGlobale.Visible = False
        Me.lblTGainGlobal.Visible = False
        Me.lblTMargeGlobale.Visible = False
        Me.chkAffichageDesPrixDachatExpediteur.Visible = False
        ' When order numbers are assigned automatically, the number box is read-only.
        Me.tbNum.ReadOnly = gGlobalOptions.AutoNumBC
        MyBase.InitializeDialog()
    End Sub

    Protected Overrides Sub RefreshPrintModeBoundControls()

        Me.lblEtat.Value = Me.dvBon(0)("etat")

        MyBase.RefreshPrintModeBoundControls()
    End Sub
    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()

        Me.fgResult.Cols(2).Visible = False
    End Sub
    Private Sub ChangeMag()
        ' Unsaved edits block the store change until the user validates the order.
        If DataHasChanged() Then
            SyvozaMessage.Show(My.Resources.TxtValidezLesModificationsSurLeBonAvantDEffectuerUnChangement, My.Resources.TitleChangementDeMagasin, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim magText As String = ""
        Dim idMag As Integer
        Using frm As New frmMagList
            frm.NoStorage = True
            ' Cancelling the store picker leaves the order untouched.
            If frm.ShowDialog(My.Resources.TxtNouveauMagasin, gMagSelector.SelectedElemId) = Windows.Forms.DialogResult.Cancel Then Exit Sub
            magText = frm.Result
            idMag = frm.ResultValue
        End Using
        Dim cnt As Integer
        Using proc As New cProcExec("ChangeComMag")
            proc.AddParam("idBon", Me.IdBon)
            proc.AddParam("newMagId", idMag)
            ' cnt is an output parameter, read back after Exec.
            proc.AddParam("cnt", 0, ParameterDirection.Output)

            proc.Exec()
            cnt = proc.IntParamValue("cnt")
        End Using
        ' A zero count logs the change with the values in columns 12 and 11 of the total row, then
        ' closes the dialog with OK. Any other count shows an error and leaves the dialog open.
        If cnt = 0 Then
            Utils.LogOperation(Me.idSource, String.Format(My.Resources.TxtFormatChangementDeMagasinDuBonDeCommandeN01Du2DdMMYyVers3, Me.tbNum.Text, Me.lblDest.Value, Me.lblDate.Value, magText), Me.fgResult(Me.totalRow, 12), Me.fgResult(Me.totalRow, 11), TypeOperation.Modify, Me.IdBon, False, False)
            Me.OKPressed = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            SyvozaMessage.Show(My.Resources.ErrorCeBonAEteEnPartieLivreVousNePouvezPasChangerLeMagasin, My.Resources.TitleChangementDeMagasin, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub lblSource_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSource.DoubleClick
        ChangeMag()
    End Sub

    Private Sub lblEtat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEtat.ValueChanged
        ' The changing flag stops the two handlers from re-triggering each other. A null state
        ' leaves the combo as it is.
        If changing Or (Me.lblEtat.Value Is DBNull.Value) Then Return

        changing = True
        Me.cbEtat.SelectedValue = CInt(Me.lblEtat.Value)
        changing = False
    End Sub

    Private Sub cbEtat_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEtat.SelectedValueChanged
        ' Selections made while the form is initialising are not written back to lblEtat.
        If changing Or initializingForm Then Return

        changing = True
        Me.lblEtat.Value = Me.cbEtat.SelectedValue
        changing = False
    End Sub
End Class
