' Builds and saves an internal order for a single article in one step. The caller opens the dialog
' with an article id and its buy and sell prices. Confirming with OK or F8 writes the order header
' and its one line inside a single transaction, logs the operation, then commits. If any step
' fails, everything is rolled back. The chosen sender shop is saved with the dialog options and
' restored from them.
Imports Syvoza.slConnect
Imports Syvoza.slConnect.defs
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.Utils

Public Class FrmExpressOrder
    ''' <summary>
    ''' Purchase and sale prices from the caller. They are written unchanged into the order line and
    ''' used for the logged amount.
    ''' </summary>
    Private _pa As Double
    Private _pv As Double
    Public Overloads Function ShowDialog(ByVal idArt As Long, ByVal pa As Double, ByVal pv As Double) As DialogResult
        Me.tbIdArt.Value = idArt
        Me.tbMotif.Text = My.Resources.Txt_Commande_de_produis_manquants
        Me.tbQuantité.Value = 1
        Me.dtpDate.Value = Now
        _pa = pa
        _pv = pv

        ' The designer's selector is taken off the form and replaced by a ucMagSel built from it.
        ' The new control is added back to the form before it is set up for single selection and
        ' given its title.
        Me.Controls.Remove(Me.UcBaseElemSel1)
        Me.UcBaseElemSel1 = New ucMagSel(Me.UcBaseElemSel1)
        Me.Controls.Add(Me.UcBaseElemSel1)
        Me.UcBaseElemSel1.InitSelectionMode()
        Me.UcBaseElemSel1.Title = "&Expéditeur:"

        Me.tbQuantité.Select()
        Return MyBase.ShowDialog()
    End Function

    Private Sub ValidateForm()
        Try
            gTxMgr.StartTransaction()
            ' The order number is computed inside the transaction, so a failure later on rolls it
            ' back with the rest of the order.
            Dim num As Integer = CalculateNumBon(TypeNumerotationBon.InternalOrderHead, MyPoste.IdMag)

            Dim idCom As Integer
            Using p As New cProcExec("AddBC")
                ' The selected sender shop is passed as idMag, and the workstation's own shop as
                ' idFourn.
                p.AddParam("idMag", Me.UcBaseElemSel1.MonoSelectionId)
                p.AddParam("idFourn", MyPoste.IdMag)
                p.AddParam("numero", num)
                p.AddParam("dateCom", Now.ToShortDateString)
                p.AddParam("dateLiv", CDate(Me.dtpDate.Value).ToShortDateString)
                p.AddParam("dateRegl", CDate(Me.dtpDate.Value).ToShortDateString)
                p.AddParam("remise", 0)
                p.AddParam("comRetro", 1)
                p.AddParam("obs", Me.tbMotif.Text)
                p.AddParam("tempo", 0)
                p.AddParam("id", 0, ParameterDirection.Output)
                p.Exec()
                ' The new order id comes back through the output parameter and links the order
                ' line to its header.
                idCom = p.IntParamValue("id")
            End Using

            Using p As New cProcExec("AddLigneCom")
                p.AddParam("idCom", idCom)
                p.AddParam("idArt", CDbl(Me.tbIdArt.Value))
                p.AddParam("qte", CDec(Me.tbQuantité.Value))
                p.AddParam("PA", _pa)
                p.AddParam("PV", _pv)
                p.AddParam("PAExp", 0D)
                p.Exec()
            End Using
            ' The logged amount is quantity times purchase price, so 3 units at 2.5 log 7.5.
            LogOperation(MyPoste.IdMag, String.Format("Création express du bon de commande interne N°{0} vers {1} - {2}", num, MyPoste.MagName, Me.tbMotif.Text), CDbl(CDec(Me.tbQuantité.Value)) * _pa, CDec(Me.tbQuantité.Value), TypeOperation.Creation, idCom, False, False)
            gTxMgr.CommitTransaction()
            ' DialogResult is set to OK only after the commit, so a failed save never closes the
            ' dialog as confirmed.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            gTxMgr.RollbackTransaction()
            ' The original exception is kept as the inner exception of the error that is thrown.
            Throw New SyvozaException(My.Resources.ErreurDeCréationDuBonDeCommandeInterne, ex)
        End Try
    End Sub

    Private Sub frmAddAvAc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Select Case e.KeyChar
            Case vbCr
                ' Enter acts as Tab only for controls whose tab order lies between the selector
                ' and the date picker. Elsewhere Enter keeps its default behaviour.
                If Me.ActiveControl.TabIndex >= Me.UcBaseElemSel1.TabIndex AndAlso Me.ActiveControl.TabIndex <= Me.dtpDate.TabIndex Then
                    SendKeys.Send(vbTab)
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub frmAddAvAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F8
                ' Focus moves to OK first so that the control being edited loses focus before the
                ' values are read.
                Me.ActiveControl = Me.btOK
                ValidateForm()
                e.Handled = True
        End Select
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    Protected Overrides Sub SaveDialogOptions()
        gDialogOptMgr.SetOption(Me, "IdExpediteur", Me.UcBaseElemSel1.MonoSelectionId.ToString)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        ' With no saved option the default "-1" is used.
        Me.UcBaseElemSel1.MonoSelectionId = CInt(gDialogOptMgr.GetOption(Me, "IdExpediteur", "-1"))
    End Sub
End Class
