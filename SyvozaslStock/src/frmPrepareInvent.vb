' Resets inventory data for one or several stores by running stored procedures, optionally
' rebuilding theoretical stock as of a chosen date. ShowDialog picks the target stores into
' idSelMag before the form is shown. PrepareInvent asks for confirmation, then calls
' ProcessPrepareInvent once per target. ProcessPrepareInvent runs InventRAZ and, for the dated
' option, writes each stock variation row back through InventUpdateStockTheo. The OK button, F8
' and Enter in the date picker all start the same sequence.
Imports Syvoza.slTools
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slConnect

Public Class frmPrepareInvent
    Inherits frmBaseDlg

    ''' <summary>
    ''' Holds the single target store id, or -1 when several stores were selected and the selector's
    ''' list must be walked instead.
    ''' </summary>
    Private idSelMag As Integer

    Private Sub frmPrepareInvent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtpDate.Value = Now
    End Sub

    ''' <summary>
    ''' A central post lets the user pick stores and returns Cancel without showing the form if that
    ''' pick is abandoned; any other post is tied to its own store.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        If slBase.defs.MyPoste.IsCentral Then
            If gMagSelector.SelectMultiElem() Then
                lblMagT.Text = gMagSelector.Title
                If gMagSelector.SelectedElemCount = 1 Then
                    idSelMag = gMagSelector.SelectedElemId
                Else
                    idSelMag = -1
                End If
            Else
                Return Windows.Forms.DialogResult.Cancel
            End If
        Else
            idSelMag = slBase.defs.MyPoste.IdMag
            lblMagT.Text = slBase.defs.MyPoste.MagName
        End If
        ' The date stays disabled until the radio handler enables it for the dated option.
        dtpDate.Enabled = False
        Return MyBase.ShowDialog()
    End Function

    Private Sub PrepareInvent()
        ' Only a Yes answer runs anything; setting DialogResult to OK afterwards closes the
        ' dialog.
        If SyvozaMessage.Show(My.Resources.TxtATTENTION, My.Resources.TxtCetteProcedureVaReinitialiserToutesLesDonneesDInventaire, My.Resources.TxtConfirmezVousLOperation, "Préparation pour inventaire", SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Stop) = Windows.Forms.DialogResult.Yes Then
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Using stat As New frmStatus
                    If idSelMag <> -1 Then
                        stat.DisplayImage = frmStatus.StatusImageEnum.Loader
                        stat.Show(My.Resources.TxtOperationEnCours)
                        ProcessPrepareInvent(idSelMag)
                        stat.Hide()
                    Else
                        Dim magsel As C1.Data.C1DataView
                        magsel = gMagSelector.SelectedElemList()
                        Dim i As Integer
                        ' Stores are processed one after another, and the status text shows each
                        ' row's raison_sociale while it runs.
                        For i = 0 To magsel.Count - 1
                            stat.Show(String.Format(My.Resources.TxtFormatOperationEnCours0, CType(magsel(i)("raison_sociale"), String)))
                            ProcessPrepareInvent(CType(magsel(i)("id"), Integer))
                            stat.Hide()
                        Next
                    End If
                End Using
                Windows.Forms.Cursor.Current = Cursors.Default
                SyvozaMessage.Show(My.Resources.TxtFinDeLOperationDePreparation, My.Resources.TitlePreparationDInventaire, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = Windows.Forms.DialogResult.OK

            End If
    End Sub

    Private Sub ProcessPrepareInvent(ByVal idMag As Integer)
        ' Commits any text typed in the picker so that Value reflects it before it is read below.
        dtpDate.ValidateText()
        Using p As New cProcExec("InventRAZ")
            p.AddParam("idMag", idMag)
            ' With the dated option the reset uses the chosen date, otherwise the current time.
            If rbStockDate.Checked Then
                p.AddParam("datePrep", CDate(dtpDate.Value))
            Else
                p.AddParam("datePrep", Now())
            End If
            p.Exec()
        End Using

        Dim procName As String
        ' The depot variant of the variation procedure is used only when this store id equals the
        ' configured IdDepot.
        If gGlobalOptions.CanUsePR AndAlso gGlobalOptions.CanUsePR AndAlso gGlobalOptions.IdDepot = idMag Then
            procName = "InventVariationStocksDepot"
        Else
            procName = "InventVariationStocks"
        End If
        If rbStockDate.Checked Then
            Using p3 As New cProcExec(procName)
                p3.AddParam("idMag", idMag)
                p3.AddParam("dateOp", CDate(dtpDate.Value).ToShortDateString())
                p3.AddParam("dateJour", Now.ToShortDateString())
                Dim r3 As SqlClient.SqlDataReader
                r3 = p3.ExecReader()

                ' The update command is built once with placeholder values and reused for every
                ' row, changing only idArt and qtt. Reader column 0 is read as an Int64 article id
                ' and column 1 as an Int32 quantity.
                Using p4 As New cProcExec("InventUpdateStockTheo", True)
                    With p4
                        .AddParam("idArt", CType(0, Int64))
                        .AddParam("idMag", idMag)
                        .AddParam("qtt", 0)
                    End With
                    While r3.Read()
                        p4.ChangeParamValue("idArt", r3.GetInt64(0))
                        p4.ChangeParamValue("qtt", r3.GetInt32(1))
                        p4.Exec()
                    End While
                End Using

                ' The reader stays open through the whole loop and is closed only after all rows
                ' are written.
                r3.Close()
            End Using
        End If
    End Sub

    Private Sub frmPrepareInvent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F8 Then
            PrepareInvent()
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        PrepareInvent()
    End Sub

    Private Sub rbStockActuel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbStockActuel.CheckedChanged
        ' Enables the date picker exactly when the dated option is checked.
        dtpDate.Enabled = rbStockDate.Checked
    End Sub

    ''' <summary>
    ''' Enter in the date field starts the preparation just like the OK button.
    ''' </summary>
    Private Sub dtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            PrepareInvent()
        End If
    End Sub
End Class
