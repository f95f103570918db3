' Handles the events of the fgSaisie entry grid and of the form around it. ValidateEdit checks the
' typed value for the current column and sets e.Cancel to keep the editor open with its text
' selected; AfterEdit runs only for accepted values, calling AjoutLigne or ModifQte and moving the
' editor on to the next cell. Both handlers, and RowColChange, do nothing while readingFile is
' set. The form also handles keyboard shortcuts and asks for confirmation before closing unsaved
' work. It disposes prArt and prStockArt once closed, and saves and restores four checkbox
' options.
Imports System.ComponentModel

Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slConnect
Imports Syvoza.slStock

Imports Syvoza.slTools
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports Syvoza.slConnect.Model


Partial Public Class frmSaisieCB
    Inherits Syvoza.slBase.frmBaseDlg

#Region "GridManagement"

    ''' <summary>
    ''' Column indexes of fgSaisie, and their order matters: ValidateEdit compares with &lt;=
    ''' pAchat, so empty text is refused only in modele, codeB, qte and pAchat, and KeyPressEdit
    ''' filters keys in every column before lot.
    ''' </summary>
    Private Enum coldef

        modele
        codeB
        qte

        pAchat
        pVente
        idArt

        fournStr
        modStr
        catStr
        sCatStr

        coulStr
        tailStr
        longStr

        stockMag
        stockAutre

        crit '0 -> 5
        imageFile

        pAchatExp

        obsStr

        lot
        dlu

        lastCol

    End Enum

    ''' <summary>
    ''' Any exception is caught at the end and cancels the edit, for example when CDec or CLng gets
    ''' non-numeric text.
    ''' </summary>
    Private Sub fgSaisie_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgSaisie.ValidateEdit

        Dim connection As String = ""
        Dim idArt As Long

        If Not readingFile Then

            If fgSaisie.Editor.Text.Length = 0 AndAlso e.Col <= coldef.pAchat Then e.Cancel = True : Exit Sub
            Try
                Select Case e.Col
                    Case coldef.modele
                        ' HandleModelChange returns -1 to cancel the edit silently and 0 to show
                        ' the connection text through DisplayError without cancelling. Any other
                        ' value is an article id, which then goes through the same two checks as
                        ' the codeB column.
                        idArt = _assistSaisieModel.HandleModelChange(connection)

                        Select Case idArt
                            Case -1
                                e.Cancel = True

                            Case 0
                                DisplayError(connection)

                            Case Else
                                If Not CheckArtCode(idArt.ToString, 0) Then
                                    CType(fgSaisie.Editor, TextBox).SelectAll()
                                    e.Cancel = True
                                Else
                                    ' A newly entered article is checked for a quantity of 1
                                    ' against the qteStock value of prArt. On success the id is
                                    ' written into codeB, so the row carries the code even though
                                    ' the user typed into modele.
                                    If Not CheckQuantity(e.Row, idArt, 1, prArt.DecParamValue("qteStock")) Then
                                        CType(fgSaisie.Editor, TextBox).SelectAll()
                                        e.Cancel = True
                                    Else
                                        fgSaisie.Item(e.Row, coldef.codeB) = idArt.ToString
                                    End If
                                End If
                        End Select

                    Case coldef.codeB
                        If Not CheckArtCode(fgSaisie.Editor.Text, 0) Then
                            If fgSaisie.Editor IsNot Nothing Then
                                CType(fgSaisie.Editor, TextBox).SelectAll()
                                e.Cancel = True
                            End If
                        ElseIf Not CheckQuantity(e.Row, CLng(fgSaisie.Editor.Text), 1, prArt.DecParamValue("qteStock")) Then
                            CType(fgSaisie.Editor, TextBox).SelectAll()
                            e.Cancel = True
                        End If

                    Case coldef.qte
                        ' The confirmation for 1000 or more applies only to ENV_FOURN and
                        ' SORTIE_PERTE. For example, 1500 on another bon type skips the dialog but
                        ' is still checked by CheckQuantity against the row's stockMag cell.
                        If CDec(fgSaisie.Editor.Text) >= 1000 Then
                            If typeDeBon = slBase.TypeBon.ENV_FOURN OrElse typeDeBon = slBase.TypeBon.SORTIE_PERTE Then
                                If SyvozaMessage.Show(My.Resources.LaQuantitéEntréeEstSupérieureÀ1000PiècesConfirmezVousLaModification, My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                    e.Cancel = True
                                    CType(fgSaisie.Editor, TextBox).SelectAll()
                                    Exit Sub
                                End If
                            End If
                        End If

                        If Not CheckQuantity(e.Row, CLng(fgSaisie.Item(e.Row, coldef.idArt)), CDec(fgSaisie.Editor.Text), CDec(fgSaisie.Item(e.Row, coldef.stockMag))) Then
                            e.Cancel = True
                            CType(fgSaisie.Editor, TextBox).SelectAll()
                        End If

                    Case coldef.pAchat
                        ' The typed value is compared with the value the cell holds before the
                        ' edit. With 10 in the cell, 20 asks for confirmation and 19.99 does not,
                        ' and with 0 in the cell any non-negative entry asks.
                        If CDbl(fgSaisie.Editor.Text) >= CDbl(fgSaisie.Item(e.Row, coldef.pAchat)) * 2 Then
                            If SyvozaMessage.Show(My.Resources.LePrixEntréEstPlusDe2FoisSupérieurAuPrixPrécédentConfirmezVousLaModification, My.Resources.TitleSaisieDeCodes, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                e.Cancel = True
                                CType(fgSaisie.Editor, TextBox).SelectAll()
                            End If
                        End If
                End Select

            Catch ex As Exception
                ' A failed conversion or check keeps the editor open instead of letting the bad
                ' value reach AfterEdit.
                e.Cancel = True

            End Try

        End If

    End Sub

    ''' <summary>
    ''' This runs only after ValidateEdit has accepted the value, and it chains the editor from cell
    ''' to cell so that entry can continue without the mouse.
    ''' </summary>
    Private Sub fgSaisie_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaisie.AfterEdit

        If Not readingFile Then
            Select Case e.Col
                Case coldef.modele
                    If AjoutLigne(e.Row) Then
                        ClearError()

                    Else
                        ' When AjoutLigne fails, codeB is cleared as well as modele, because
                        ' ValidateEdit filled codeB from the model, and the cursor goes back to
                        ' modele for a new try.
                        fgSaisie.Item(e.Row, coldef.codeB) = Nothing
                        fgSaisie.Item(e.Row, coldef.modele) = Nothing

                        fgSaisie.Select(e.Row, coldef.modele)

                    End If
                Case coldef.codeB
                    If AjoutLigne(e.Row) Then
                        ClearError()

                    Else
                        fgSaisie.Item(e.Row, coldef.codeB) = Nothing

                        fgSaisie.Select(e.Row, coldef.codeB)

                    End If

                Case coldef.qte
                    ' ModifQte applies the new quantity to the row. There is no failure branch
                    ' here, because CheckQuantity already ran in ValidateEdit.
                    ModifQte(e.Row)
                    ClearError()

                Case coldef.pAchat
                    ' With _isDorsatecBLC set, entry runs price, then lot, then dlu, and then
                    ' the next row. Otherwise the price is the last cell of a row.
                    If _isDorsatecBLC Then
                        fgSaisie.StartEditing(e.Row, coldef.lot)
                    Else
                        SelectRow(e.Row + 1)
                    End If

                Case coldef.lot
                    fgSaisie.StartEditing(e.Row, coldef.dlu)

                Case coldef.dlu
                    SelectRow(e.Row + 1)

            End Select

            ' The layout is adjusted after every accepted edit, whichever column it was in.
            AdjustGrid()

        End If

    End Sub

    ''' <summary>
    ''' Escape ends editing with the cancel flag set and is marked handled, so the form's own Escape
    ''' handling does not close the dialog while a cell is being edited.
    ''' </summary>
    Private Sub fgSaisie_KeyPressEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles fgSaisie.KeyPressEdit
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            fgSaisie.FinishEditing(True)
            e.Handled = True
        Else
            ' modele and the columns from lot onward take free text, and every other column
            ' accepts only the characters that IsGridCharNumeric allows.
            If e.Col <> coldef.modele AndAlso e.Col < coldef.lot Then
                If Not cTools.IsGridCharNumeric(e.KeyChar) Then
                    e.Handled = True
                End If
            End If

        End If

    End Sub

    Private Sub fgSaisie_RowColChange(sender As Object, e As System.EventArgs) Handles fgSaisie.RowColChange
        ' Refreshing is skipped during a file load so that each row filled from the file does not
        ' trigger a lookup.
        If Not readingFile Then
            RefreshArtInfo()
        End If

    End Sub

#End Region

#Region "Boutons F2 - F4"

    Private Sub btDelete_Click(sender As Object, e As System.EventArgs) Handles btDelete.Click
        DeleteLine(fgSaisie.Row)
    End Sub

    Private Sub btFillBon_Click(sender As Object, e As System.EventArgs) Handles btFillBon.Click
        SaveBonTemporaire()
    End Sub

    ''' <summary>
    ''' F2 does the same as btDelete, and F8 saves only when btFillBon is enabled. Escape cancels
    ''' the dialog only when no cell editor is open.
    ''' </summary>
    Private Sub frmSaisieCB_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                DeleteLine(fgSaisie.Row)
                e.Handled = True

            Case Keys.F7
                GetColisByName()
                e.Handled = True

            Case Keys.F8
                If btFillBon.Enabled Then SaveBonTemporaire()
                e.Handled = True

            Case Keys.F3
                LoadFile()
                e.Handled = True

            Case Keys.Escape
                If fgSaisie.Editor Is Nothing Then
                    DialogResult = Windows.Forms.DialogResult.Cancel
                End If

        End Select

    End Sub

    Private Sub frmSaisieCB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter moves to the next control inside gbInfoBon, and in tbMotif it jumps to the grid so
        ' that code entry can begin.
        If ActiveControl IsNot Nothing AndAlso e.KeyChar = vbCr Then
            If ActiveControl.Parent Is gbInfoBon Then
                SendKeys.Send(vbTab)
                e.Handled = True

            ElseIf ActiveControl Is tbMotif Then
                ActiveControl = fgSaisie
                e.Handled = True

            End If
        End If

    End Sub

    Private Sub btColisNom_Click(sender As Object, e As System.EventArgs) Handles btColisNom.Click
        GetColisByName()
    End Sub

    Private Sub btLoadFile_Click(sender As Object, e As System.EventArgs) Handles btLoadFile.Click
        LoadFile()
    End Sub

#End Region

#Region "Form Closing"

    Private Sub frmSaisieCB_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        ' The question is asked only when the grid holds more than two rows and SuccessfullySaved
        ' is false. Answering No cancels the close.
        If fgSaisie.Rows.Count > 2 And (Not SuccessfullySaved) Then
            If SyvozaMessage.Show(My.Resources.TxtVoulezVousAbandonnerLaSaisie, My.Resources.TitleAnnulation, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub frmSaisieCB_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Both objects are set to Nothing after disposal so that nothing can use them once the
        ' form is closed. ValidateEdit, for example, reads prArt.
        If prArt IsNot Nothing Then
            prArt.Dispose()
            prArt = Nothing
        End If

        If prStockArt IsNot Nothing Then
            prStockArt.Dispose()
            prStockArt = Nothing
        End If

    End Sub

#End Region

#Region "Mise de cote"

    Private Sub btSaveTemp_Click(sender As Object, e As System.EventArgs) Handles btSaveTemp.Click

        ' The dialog then closes with Cancel, and the Closing handler still runs, so its question
        ' appears unless SuccessfullySaved is set by that time.
        MiseDeCote()

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub fgSaisie_SizeChanged(sender As Object, e As System.EventArgs) Handles fgSaisie.SizeChanged

        ' The check on Visible avoids laying out the grid while the form is still being built.
        If Visible Then AdjustGrid()

    End Sub

    ''' <summary>
    ''' Holds a bon's header fields and its list of cLineBon lines, each with a code, a quantity, a
    ''' PA value, a lot and a dlu. Disposing it only clears the list.
    ''' </summary>
    Public Class cBonTemp
        Implements IDisposable

        Public Class cLineBon

            Public Sub New()

            End Sub

            Public code As Long
            Public qtt As Decimal
            Public PA As Double
            Public lot As String
            Public dlu As String

        End Class

        Public obs, mag, fourn, num As String
        Public dateBon, dateLivr As Date

        Public remise As Double
        Public typeRetro As slBase.TypeRetro
        Public margeRetro As Double

        Public lines As New List(Of cLineBon)


#Region "IDisposable Support"
        Private disposedValue As Boolean ' Détecter les appels redondants

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' disposedValue makes a second Dispose call do nothing.
            If Not disposedValue Then
                If disposing Then
                    lines.Clear()
                End If

            End If
            disposedValue = True
        End Sub

        ' Ce code a été ajouté par Visual Basic pour permettre l'implémentation correcte du modèle Supprimable.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ne modifiez pas ce code. Placez le code de nettoyage dans Dispose(disposing as Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class


#End Region


#Region "PropertiesManagement"

    Private Sub DSFourn_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSFourn.BeforeFill
        ' Both conditions are added before the fill, so only rows with type 1 and a nonzero id are
        ' loaded into DSFourn.
        e.Filter.Add(New C1.Data.FilterCondition(DSFourn, dvFourn.TableViewName, "type=" & 1))
        e.Filter.Add(New C1.Data.FilterCondition(DSFourn, dvFourn.TableViewName, "id<>0"))

    End Sub

#End Region


#Region "DialogOptions"

    ''' <summary>
    ''' The same four checkboxes must be handled here and in LoadDialogOptions, or a setting will be
    ''' saved without being restored, or restored without being saved.
    ''' </summary>
    Protected Overrides Sub SaveDialogOptions()
        gDialogOptMgr.SetOption(Me, chkPrintEtiq)
        gDialogOptMgr.SetOption(Me, chkSaisiePrix)
        gDialogOptMgr.SetOption(Me, chkPointe)
        gDialogOptMgr.SetOption(Me, chkVarQtt)
    End Sub

    Protected Overrides Sub LoadDialogOptions()
        ' The third argument is the value used when nothing has been saved yet: true for
        ' chkPrintEtiq, chkPointe and chkVarQtt, and false for chkSaisiePrix.
        gDialogOptMgr.GetOption(Me, chkPrintEtiq, True)
        gDialogOptMgr.GetOption(Me, chkSaisiePrix, False)
        gDialogOptMgr.GetOption(Me, chkPointe, True)
        gDialogOptMgr.GetOption(Me, chkVarQtt, True)
    End Sub

#End Region
End Class
