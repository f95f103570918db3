' A modal dialog collects either one article number or an inclusive range of article numbers, plus
' a quantity. Two radio buttons choose the mode and enable only the matching inputs. The OK
' button, F8, and Enter on the quantity field all run the same validation. That validation sets
' DialogResult to OK only when every check passes. Callers should read Quantite, FirstArt and
' LastArt only after ShowDialog returns OK, because the getters cast the control values directly
' and would fail on DBNull.
Imports Syvoza.slTools

Public Class frmEtiqArtSelection
    Inherits Syvoza.slBase.frmBaseDlg


    Public ReadOnly Property Quantite() As Integer
        Get
            Return CInt(tbQuantite.Value)
        End Get
    End Property

    ''' <summary>
    ''' In single mode FirstArt and LastArt both return the single number, so callers can treat
    ''' every result as a range. For example, entering 42 yields the range 42 to 42.
    ''' </summary>
    Public ReadOnly Property FirstArt() As Long
        Get
            If rbArt.Checked Then
                Return CLng(tbArt.Value)
            Else
                Return CLng(tbArtFrom.Value)
            End If
        End Get
    End Property

    Public ReadOnly Property LastArt() As Long
        Get
            If rbArt.Checked Then
                Return CLng(tbArt.Value)
            Else
                Return CLng(tbArtTo.Value)
            End If
        End Get
    End Property


    Public Overloads Function ShowDialog() As DialogResult
        ' Focus starts on the single article field before the base dialog is shown.
        tbArt.Select()
        Return MyBase.ShowDialog()
    End Function

    Private Sub ChangeSelection()
        ' Enabled follows each radio button's Checked state, so the disabled fields are the ones
        ' CheckResult ignores.
        Me.tbArt.Enabled = Me.rbArt.Checked
        Me.tbArtFrom.Enabled = Me.rbRange.Checked
        Me.tbArtTo.Enabled = Me.rbRange.Checked
    End Sub

    Private Sub ValidateForm()
        If CheckResult() Then
            Me.DialogResult = DialogResult.OK
        Else
            ' None keeps the dialog open so the user can correct the field that CheckResult has
            ' just focused.
            Me.DialogResult = DialogResult.None
        End If
    End Sub


    Private Function CheckResult() As Boolean
        'pour enregistrer la modif sur le controle
        btOK.Select()

        ' Checks stop at the first failure, and each one shows a message and focuses the offending
        ' field. The single-number branch rejects an empty field, then any value that is zero or
        ' negative.
        If rbArt.Checked = True Then
            If tbArt.Value Is DBNull.Value Then
                SyvozaMessage.Show(My.Resources.ErrorVousDevezEntrerUnNumeroDArticleValide, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                tbArt.Select()
                Return False
            Else
                If CLng(tbArt.Value) <= 0 Then
                    tbArt.Select()
                    SyvozaMessage.Show(My.Resources.ErrorLeNumeroDArticleDoitEtrePositif, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
        Else
            If tbArtFrom.Value Is DBNull.Value Then
                SyvozaMessage.Show(My.Resources.ErrorVousDevezEntrerDeuxNumerosDArticleValides, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                tbArtFrom.Select()
                Return False
            End If
            If tbArtTo.Value Is DBNull.Value Then
                SyvozaMessage.Show(My.Resources.ErrorVousDevezEntrerDeuxNumerosDArticleValides, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                tbArtTo.Select()
                Return False
            End If
            If CLng(tbArtFrom.Value) <= 0 Then
                SyvozaMessage.Show(My.Resources.ErrorLesNumerosDArticlesDoiventEtrePositifs, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                tbArtFrom.Select()
                Return False
            End If
            If CLng(tbArtTo.Value) <= 0 Then
                SyvozaMessage.Show(My.Resources.ErrorLesNumerosDArticlesDoiventEtrePositifs, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                tbArtTo.Select()
                Return False
            End If
            ' An inverted range such as 10 to 5 is rejected, while equal bounds such as 7 to 7
            ' pass.
            If CLng(tbArtFrom.Value) > CLng(tbArtTo.Value) Then
                SyvozaMessage.Show(My.Resources.ErrorLeNumeroDArticleFinalDoitEtreSuperieurAuNumeroDArticle, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                tbArtFrom.Select()
                Return False
            End If
        End If

        ' The quantity is checked in both modes, after the article checks. It must be filled and
        ' greater than zero.
        If tbQuantite.Value Is DBNull.Value Then
            SyvozaMessage.Show(My.Resources.ErrorVousDevezEntrerUneValeurValideDeQuantite, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            tbQuantite.Select()
            Return False
        Else
            If CInt(tbQuantite.Value) <= 0 Then
                SyvozaMessage.Show(My.Resources.ErrorLaQuantiteDoitEtrePositive, My.Resources.TitleErreurDeSaisie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                tbQuantite.Select()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub rbArt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbArt.CheckedChanged
        ChangeSelection()
    End Sub

    Private Sub rbRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRange.CheckedChanged
        ChangeSelection()
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    Private Sub frmEtiqArtSelection_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F8 Then
            ' Moving focus to btOK before validating commits any pending edit, just as CheckResult
            ' does with btOK.Select.
            Me.ActiveControl = btOK
            ValidateForm()
        End If
    End Sub

    Private Sub frmEtiqArtSelection_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter moves to the next field like Tab. It validates only when the quantity field is
        ' active, and Handled stops that Enter from being processed further.
        If e.KeyChar = vbCr Then
            If Me.ActiveControl Is tbQuantite Then
                ValidateForm()
                e.Handled = True
            Else
                SendKeys.Send(vbTab)
            End If
        End If

    End Sub
End Class
