' Dialog that splits an amount into up to five dated payments, each row having an amount box and a
' date picker. ShowDialog(montant) stores the amount and calls InitLignes, which puts the whole
' amount on row 1 and disables rows 3 to 5. The user either spreads it evenly with F2 or btRepart
' (Repartition), or fills rows by hand with Enter, which moves from date to amount and offers each
' new row the remaining balance. CheckTotal, shared by every validation path, compares the row
' total with the amount; a total above it keeps the dialog open, and callers read the rows back
' through the default indexer and GetDate.
Imports System.Windows.Forms
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slBase

Public Class frmCompChq
#Region "Propriétés"
    ''' <summary>
    ''' Amount passed to ShowDialog; the reference for every total check and for the remaining
    ''' balance shown.
    ''' </summary>
    Private _montantInitial As Double
    ''' <summary>
    ''' Count used by Repartition; kept between calls.
    ''' </summary>
    Private ech As Integer
    ''' <summary>
    ''' Default indexer, so a caller can write frm(i): the amount of row i for i from 1 to 5, and 0
    ''' for any other index.
    ''' </summary>
    Default Public ReadOnly Property GetEch(ByVal i As Integer) As Double
        Get
            Select Case i
                Case 1
                    Return tbEch1.Value
                Case 2
                    Return tbEch2.Value
                Case 3
                    Return tbEch3.Value
                Case 4
                    Return tbEch4.Value
                Case 5
                    Return tbEch5.Value
                Case Else
                    Return 0.0
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Date of row i from 1 to 5; any other index, or an exception while reading the picker, gives
    ''' Nothing, which for Date is its default value (DateTime.MinValue).
    ''' </summary>
    Public ReadOnly Property GetDate(ByVal i As Integer) As Date
        Get
            Try
                Select Case i
                    Case 1
                        Return dtp1.Value
                    Case 2
                        Return dtp2.Value
                    Case 3
                        Return dtp3.Value
                    Case 4
                        Return dtp4.Value
                    Case 5
                        Return dtp5.Value
                    Case Else
                        Return Nothing
                End Select
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "Méthodes publiques"
    ''' <summary>
    ''' Hides the base ShowDialog so the amount is stored and the rows are reset before the modal
    ''' loop starts; both labels show the full amount until CheckTotal updates the remaining one.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal montant As Double) As DialogResult
        SetIcon(My.Resources.cheque_16)
        HelpIndex = HelpPage.cheque
        _montantInitial = montant
        lblMontantMax.Text = _montantInitial.ToString("c")
        lblMontantRest.Text = _montantInitial.ToString("c")
        InitLignes()
        Return MyBase.ShowDialog()
    End Function
#End Region

#Region "Méthodes privées"
    ''' <summary>
    ''' Row 1 holds the whole amount dated today, and rows 2 to 5 are zero, dated one to four months
    ''' ahead. Row 2's date stays enabled so Enter can reach it, while rows 3 to 5 are disabled
    ''' until reached.
    ''' </summary>
    Private Sub InitLignes()
        ' Echeance 1
        tbEch1.Value = _montantInitial
        dtp1.Value = Today
        ' Echeance 2
        dtp2.Value = Today.AddMonths(1)
        tbEch2.Value = 0
        tbEch2.Enabled = False
        ' Echeance 3
        tbEch3.Value = 0
        tbEch3.Enabled = False
        dtp3.Value = Today.AddMonths(2)
        dtp3.Enabled = False
        ' Echeance 4
        tbEch4.Value = 0
        tbEch4.Enabled = False
        dtp4.Value = Today.AddMonths(3)
        dtp4.Enabled = False
        ' Echeance 5
        tbEch5.Value = 0
        tbEch5.Enabled = False
        dtp5.Value = Today.AddMonths(4)
        dtp5.Enabled = False
    End Sub

    Private Sub Repartition()
        ' Acts only when cTools.EnterInteger, called with the bounds 2 and 5, returns True; the
        ' rows are reset before the new split.
        If cTools.EnterInteger(My.Resources.TxtNombreDEcheances, ech, 2, 5) Then
            InitLignes()
            ' The share is rounded to a whole unit and row 1 takes the difference, so the rows add
            ' up exactly: 100 over 3 gives 33 for rows 2 and 3 and 34 for row 1. Math.Round rounds
            ' halves to even, so 250 over 4 gives 62 and row 1 gets 64.
            Dim tr As Double = Math.Round(_montantInitial / ech)
            tbEch1.Value = _montantInitial - tr * (ech - 1)
            tbEch2.Enabled = True
            tbEch2.Value = tr
            ' Each date is one month after the previous row, counted from row 1's current date
            ' rather than from today.
            dtp2.Value = dtp1.Value.AddMonths(1)
            If ech >= 3 Then
                tbEch3.Enabled = True
                tbEch3.Value = tr
                dtp3.Enabled = True
                dtp3.Value = dtp2.Value.AddMonths(1)
            End If
            If ech >= 4 Then
                tbEch4.Enabled = True
                tbEch4.Value = tr
                dtp4.Enabled = True
                dtp4.Value = dtp3.Value.AddMonths(1)
            End If
            If ech >= 5 Then
                tbEch5.Enabled = True
                tbEch5.Value = tr
                dtp5.Enabled = True
                dtp5.Value = dtp4.Value.AddMonths(1)
            End If
            ' Focus moves to OK so the split can be accepted at once.
            btOK.Select()
        End If
    End Sub

    ''' <summary>
    ''' Disabled rows hold 0, so they add nothing to the sum.
    ''' </summary>
    Private Function GetTotal() As Double
        Return slCommun.CV.CMoney(CDbl(tbEch1.Value) + CDbl(tbEch2.Value) + CDbl(tbEch3.Value) + CDbl(tbEch4.Value) + CDbl(tbEch5.Value))
    End Function

    Private Function CheckTotal() As Integer
        ' The remaining label is refreshed only while the total does not exceed the amount, so it
        ' never shows a negative balance.
        If _montantInitial - GetTotal() >= 0 Then lblMontantRest.Text = (_montantInitial - GetTotal()).ToString("c")
        ' Both sides go through CV.CMoney before comparing. Callers use the sign: positive when
        ' the rows exceed the amount, zero when they match, negative when some is left.
        Return GetTotal.CompareTo(slCommun.CV.CMoney(_montantInitial))
    End Function

    Private Sub ValidateForm()
        ' Only an excess blocks closing; a total below the amount still returns OK. Setting None
        ' keeps the dialog open after the OK click.
        If CheckTotal() > 0 Then
            SyvozaMessage.Show(My.Resources.TxtLeTotalDesMontantsEntresEstSuperieurAuMontantRestant, _
                               My.Resources.TitleErreurDeSaisie)
            Me.DialogResult = DialogResult.None
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

#End Region

#Region "Gestionnaires d'événements"
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    Private Sub btRepart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRepart.Click
        Repartition()
    End Sub

    Private Sub frmCompChq_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F2 spreads the amount, and F8 accepts the form from anywhere.
        If e.KeyCode = Keys.F2 Then
            Repartition()
        ElseIf e.KeyCode = Keys.F8 Then
            If Me.ActiveControl Is tbEch1 OrElse _
               Me.ActiveControl Is tbEch2 OrElse _
               Me.ActiveControl Is tbEch3 OrElse _
               Me.ActiveControl Is tbEch4 OrElse _
               Me.ActiveControl Is tbEch5 Then
                ' Commits the typed text first so Value reflects it; a zero in the focused amount
                ' box makes F8 do nothing.
                CType(Me.ActiveControl, C1.Win.C1Input.C1NumericEdit).ValidateText()
                If CDbl(CType(Me.ActiveControl, C1.Win.C1Input.C1NumericEdit).Value) <> 0 Then
                    ValidateForm()
                End If
            Else
                ValidateForm()
            End If
        End If
    End Sub

    Private Sub frmCompChq_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = vbCr Then
            ' Enter walks the rows in order, date then amount, and e.Handled stops the key from
            ' reaching the focused control.
            If Me.ActiveControl Is dtp1 Then
                tbEch1.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is dtp2 Then
                dtp3.Enabled = True
                tbEch2.Enabled = True
                ' The row is offered what is left, counting its own current value: with 300 in
                ' total and 100 on row 1, row 2 gets 300 - 100 + 0 = 200. The next row's date is
                ' enabled beforehand.
                tbEch2.Value = CStr(_montantInitial - GetTotal() + CDbl(tbEch2.Value))
                tbEch2.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is dtp3 Then
                dtp4.Enabled = True
                tbEch3.Enabled = True
                tbEch3.Value = CStr(_montantInitial - GetTotal() + CDbl(tbEch3.Value))
                tbEch3.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is dtp4 Then
                dtp5.Enabled = True
                tbEch4.Enabled = True
                tbEch4.Value = CStr(_montantInitial - GetTotal() + CDbl(tbEch4.Value))
                tbEch4.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is dtp5 Then
                tbEch5.Enabled = True
                tbEch5.Value = CStr(_montantInitial - GetTotal() + CDbl(tbEch5.Value))
                tbEch5.Select()
                e.Handled = True
            ElseIf Me.ActiveControl Is tbEch1 Then
                tbEch1.ValidateText()
                ValidateValues(tbEch1, dtp2)
                e.Handled = True
            ElseIf Me.ActiveControl Is tbEch2 Then
                tbEch2.ValidateText()
                ValidateValues(tbEch2, dtp3)
                e.Handled = True
            ElseIf Me.ActiveControl Is tbEch3 Then
                tbEch3.ValidateText()
                ValidateValues(tbEch3, dtp4)
                e.Handled = True
            ElseIf Me.ActiveControl Is tbEch4 Then
                tbEch4.ValidateText()
                ValidateValues(tbEch4, dtp5)
                e.Handled = True
            ElseIf Me.ActiveControl Is tbEch5 Then
                tbEch5.ValidateText()
                ' The last row has no next date, so a total still below the amount leaves focus on
                ' this box.
                ValidateValues(tbEch5, Nothing)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A zero amount is ignored. A total equal to the amount closes with OK, and one above it shows
    ''' an error and stays. One below it enables and focuses the next row's date, whose own Enter
    ''' then fills in the balance.
    ''' </summary>
    Private Sub ValidateValues(ByVal tbCtrl As C1.Win.C1Input.C1NumericEdit, ByVal nextCtrl As C1.Win.C1Input.C1DateEdit)
        Dim r As Integer
        tbCtrl.ValidateText()
        If CDbl(tbCtrl.Value) <> 0 Then
            r = CheckTotal()
            If r = 0 Then
                Me.DialogResult = DialogResult.OK
            ElseIf r > 0 Then
                SyvozaMessage.Show(My.Resources.TxtLeTotalDesMontantsEntresEstSuperieurAuMontantRestant, _
                                   My.Resources.TitleErreurDeSaisie)
            Else
                If Not nextCtrl Is Nothing Then
                    nextCtrl.Enabled = True
                    nextCtrl.Select()
                End If
            End If
        End If
    End Sub

#End Region

End Class
