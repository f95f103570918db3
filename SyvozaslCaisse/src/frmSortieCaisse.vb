' Lists cash withdrawals for a store and date range in a grid, and lets the user delete the
' checked ones or add a new one. FillGrid reloads the rows from the data set, and both deleting
' and adding call ProcessStartSearch afterwards to refresh the list. On a register workstation the
' constructor and PostInitializeDialog restrict the form: it is locked to that workstation's store
' and the current month, allows single selection, and hides the add button.
Imports Syvoza.slTools.cTools
Imports Syvoza.slCommun.cGridColDesc

Imports Syvoza.slBase.defs
Imports Syvoza.slCommun
Imports Syvoza.slCommun.defs
Imports C1.Win.C1FlexGrid
Imports C1.Data
Imports Syvoza.slTools
Imports Syvoza.slConnect

Public Class frmSortieCaisse
    Inherits Syvoza.slBaseGrid.frmBaseRech

    ''' <summary>
    ''' Grid column indexes; the members must stay in the same order as the descriptors in
    ''' myColList, since each value is used directly as a column index.
    ''' </summary>
    Private Enum coldef
        id
        sel
        dateSortie
        motif
        montant
        mag
        lastCol
    End Enum

    Public Sub New()
        ' Cet appel est requis par le concepteur Windows Form.
        InitializeComponent()
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.ColList = myColList
        fgAllowEdit = True
        ' On a register workstation, the date selector stays visible only for users who have the
        ' right to see deleted baskets.
        If slBase.defs.MyPoste.IsCaisse Then
            RevertToOldLevel = True
            AutoSearch = True
            elemSel.SingleSelection = True

            If Not slBase.defs.gAccessRights.HasAccess(slBase.UserAccess.SeeDeletedPanier) Then
                ucDateSel.Visible = False
            End If
            btAdd.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' One descriptor per coldef member, in the same order.
    ''' </summary>
    Private myColList As New List(Of cGridColDesc) From {
        New cGridColDesc("Id", gridColType.label, 1),
        New cGridColDesc(My.Resources.TxtSelection, gridColType.check, 4),
        New cGridColDesc(My.Resources.TxtDateSortie, gridColType.Date),
        New cGridColDesc(My.Resources.TxtMotif, gridColType.text),
        New cGridColDesc(My.Resources.TxtMontant, gridColType.curr, 2),
        New cGridColDesc(My.Resources.TxtMagasin, gridColType.text)
    }

    Public Overloads Function ShowDialog() As DialogResult
        ' When CheckRights(False) fails, the form is never shown and the caller receives Abort.
        If CheckRights(False) Then
            SetIcon(My.Resources.SortieCaisse_16)
            If Not gAccessRights.HasAccess(slBase.UserAccess.ExportCaisse) Then
                btPrint.Visible = False
            End If

            Return MyBase.ShowDialog()
        Else
            Return Windows.Forms.DialogResult.Abort
        End If
    End Function

    Protected Overrides Sub PostInitializeDialog()
        ' The store filter is fixed to the workstation's store and the range defaults to the
        ' current month; the store column is hidden because every row belongs to that one store.
        If slBase.defs.MyPoste.IsCaisse Then
            gMagSelector.MonoSelection = MyPoste.IdMag
            elemSel.Visible = False
            elemSel.MonoSelectionId = MyPoste.IdMag
            ucDateSel.StartDate(FirstDayOfMonth(Now))
            ucDateSel.EndDate(LastDayOfMonth(Now))
            fgResult.Cols(coldef.mag).Visible = False
        End If
        InitializeDialog()
    End Sub

    Protected Overrides Function FillGrid() As Integer
        ' Saves the date selection before the data set is refilled.
        ucDateSel.Store()
        Dim CurrRow As C1DataRow

        BeginDatabaseSearch()
        ' Clearing before Fill leaves only the rows of the current query.
        DSDepenses.Clear()
        DSDepenses.Fill()
        EndDatabaseSearch()

        For cnt As Integer = 0 To dvDepenses.Count - 1
            ' The fraction grows by 1/Count per row; with 4 rows it reports 0, 0.25, 0.5 and 0.75.
            ' With no rows the loop never runs, so nothing is divided by zero.
            StepProgressBar(cnt / dvDepenses.Count)
            CurrRow = dvDepenses.Item(cnt)
            ' The selection column is not filled here.
            With fgResult.Rows.Add
                .Item(coldef.id) = CurrRow.Item("id")
                .Item(coldef.montant) = CurrRow.Item("montant")
                .Item(coldef.mag) = CurrRow.Item("nomMag")
                .Item(coldef.dateSortie) = CurrRow.Item("dateSortie")
                .Item(coldef.motif) = CurrRow.Item("motif")
            End With
        Next
        ' The row count goes back to the base search.
        Return dvDepenses.Count
    End Function

    Private Sub DeleteSortie()
        Dim NbSel As Integer = CountCheckedRows()
        If NbSel = 0 Then
            Exit Sub
        End If

        ' A single procedure object serves every checked row; the id parameter is created with a
        ' placeholder and replaced before each Exec.
        Dim del As New cProcExec("DeleteDepense")

        del.AddParam("id", 0)

        Dim msgTxt As String
        If NbSel = 1 Then
            msgTxt = My.Resources.TxtVoulezVousReellementSupprimerLaLigneSelectionnee
        Else
            msgTxt = String.Format(My.Resources.TxtFormatVoulezVousReellementSupprimerLes0LignesSelectionnees, NbSel)
        End If
        If SyvozaMessage.Show(msgTxt, My.Resources.TxtConfirmation, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each rSup As Row In CheckedRows()
                ' Each row has its own error handler, so one failed delete shows its message and
                ' the loop moves on to the remaining rows.
                Try
                    del.ChangeParamValue("id", CInt(rSup.Item(coldef.id)))
                    del.Exec()
                Catch ex As Exception
                    SyvozaMessage.Show(ex.Message, Me.Text, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next
            ' The list refreshes after all attempts, including any that failed.
            ProcessStartSearch()
        End If

        ' Disposed on every path past the zero-selection check, whether or not the user confirmed.
        del.Dispose()
        del = Nothing

    End Sub

    Private Sub AddSortie()
        ' rep stays None if the user cancels the store picker, so no refresh happens.
        Dim rep As DialogResult = Windows.Forms.DialogResult.None
        Using CurrSortie As New frmDepense
            If slBase.defs.MyPoste.IsCaisse Then
                rep = CurrSortie.ShowDialog(slBase.defs.MyPoste.IdMag)
            ElseIf gMagSelector.SelectedElemCount = 1 Then
                rep = CurrSortie.ShowDialog(gMagSelector.SelectedElemId)
            Else
                Dim IdMag As Integer
                Using f As New frmCombo
                    If f.ShowDialog(My.Resources.TxtSelectionDuMagasin, gMagSelector.ElemList(), "raison_sociale", "id") = DialogResult.OK Then
                        IdMag = CInt(f.ResultValue)
                        rep = CurrSortie.ShowDialog(IdMag)
                    End If
                End Using
            End If
        End Using

        If rep = Windows.Forms.DialogResult.OK Then
            ProcessStartSearch()
        End If
    End Sub

    Protected Overrides Sub PrepareHeaders()
        SetDefaultHeaderTable(ucDateSel)
    End Sub

    Private Sub frmRechBon_KeyDown(ByVal sender As Object, ByVal e As system.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F2 deletes only while the delete button is both enabled and visible, which matches what
        ' clicking it allows.
        If e.KeyCode = Keys.F2 AndAlso btDeleteSel.Enabled AndAlso btDeleteSel.Visible Then
            DeleteSortie()
            e.Handled = True
        End If
    End Sub

    Private Sub btDeleteSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteSel.Click
        DeleteSortie()
    End Sub

    Private Sub ucDateSel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucDateSel.ValueChanged
        ' A new date range disables the action buttons.
        EnableActionButtons(False)
    End Sub

    Private Sub btAdd_Click(sender As Object, e As EventArgs) Handles btAdd.Click
        AddSortie()
    End Sub
End Class
