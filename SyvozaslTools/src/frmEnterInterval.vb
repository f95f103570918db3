' Dialog that asks for a numeric range, a start in tbDe and an end in tbA. SetFormat gives both
' boxes the same number format and optional bounds before the dialog is shown. OK, or Enter in the
' end box, runs ValidateForm. It keeps the dialog open by setting DialogResult to None when a box
' is empty or the start is above the end. Enter in the start box only moves focus to the end box.
Imports C1.Win.C1Input

Public Class frmEnterInterval

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "NumericText control seting functions"

    Public Property De() As Object
        Get
            Return tbDe.Value
        End Get
        Set(ByVal Value As Object)
            tbDe.Value = Value
        End Set
    End Property

    Public Property A() As Object
        Get
            Return tbA.Value
        End Get
        Set(ByVal Value As Object)
            tbA.Value = Value
        End Set
    End Property

    Public Sub SetFormat(ByVal numberType As C1.Win.C1Input.FormatTypeEnum)
        SetFormat(numberType, Nothing, Nothing)
    End Sub

    Public Sub SetFormat(ByVal numberType As C1.Win.C1Input.FormatTypeEnum, ByVal min As Object, ByVal max As Object)
        SetControlFormat(tbDe, numberType, min, max)
        SetControlFormat(tbA, numberType, min, max)
    End Sub

    ''' <summary>
    ''' Currency switches the box to Double and Hexadecimal to Integer; other format types keep the
    ''' box's current data type. A bound passed as Nothing leaves that side open.
    ''' </summary>
    Private Shared Sub SetControlFormat(ByVal ctrl As C1NumericEdit, ByVal numberType As C1.Win.C1Input.FormatTypeEnum, ByVal min As Object, ByVal max As Object)
        Select Case numberType
            Case FormatTypeEnum.Currency
                ctrl.DataType = GetType(Double)
            Case FormatTypeEnum.Hexadecimal
                ctrl.DataType = GetType(Integer)
        End Select

        ctrl.FormatType = numberType
        ' Bounds are added only when at least one is given, so the one-argument SetFormat adds no
        ' range check.
        If min IsNot Nothing Or max IsNot Nothing Then
            Dim mv As ValueInterval = New ValueInterval(min, max, min IsNot Nothing, max IsNot Nothing)
            ctrl.PostValidation.Intervals.Add(mv)
            ' An open side shows as infinity in the message; min 0 with no max gives 0 and
            ' positive infinity. A given bound must convert to Double.
            Dim lo As Double = If(min Is Nothing, Double.NegativeInfinity, CDbl(min))
            Dim hi As Double = If(max Is Nothing, Double.PositiveInfinity, CDbl(max))
            ' Percent bounds are scaled by 100 for the message only, so bounds 0 and 1 read as 0
            ' and 100, while the check itself keeps 0 and 1.
            If numberType = FormatTypeEnum.Percent Then
                ctrl.PostValidation.ErrorMessage = String.Format(My.Resources.TxtErreurDeSaisieLaValeurDoitEtreCompriseEntre0Et1, lo * 100, hi * 100)
            Else
                ctrl.PostValidation.ErrorMessage = String.Format(My.Resources.TxtErreurDeSaisieLaValeurDoitEtreCompriseEntre0Et1, lo, hi)
            End If
        End If
    End Sub

#End Region

    Private Sub ValidateForm()
        ' An empty box holds DBNull, and it must be tested before CDbl, which would fail on it.
        If tbDe.Value Is DBNull.Value OrElse tbA.Value Is DBNull.Value Then
            SyvozaMessage.Show(My.Resources.TxtLaSaisieDesValeursEstObligatoire, _
                               My.Resources.TxtErreurDeSaisie, _
                               SyvozaMessageBoxButtons.OK, _
                               MessageBoxIcon.Error)
            DialogResult = Windows.Forms.DialogResult.None
        ElseIf CDbl(tbDe.Value) > CDbl(tbA.Value) Then
            SyvozaMessage.Show(My.Resources.TxtLaValeurDeDepartDoitEtreInferieureOuEgaleALaValeurDeFin, _
                               My.Resources.TxtErreurDeSaisie, _
                               SyvozaMessageBoxButtons.OK, _
                               MessageBoxIcon.Error)
            DialogResult = Windows.Forms.DialogResult.None
        Else
            DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If
    End Sub

    Private Sub frmEnterInterval_KeyPress(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter in the end box commits its typed text with ValidateText before ValidateForm reads
        ' tbA.Value. Marking the key handled stops it from being processed further.
        If e.KeyChar = vbCr Then
            If ActiveControl Is tbDe Then
                ActiveControl = tbA
                e.Handled = True
            ElseIf ActiveControl Is tbA Then
                tbA.ValidateText()
                ValidateForm()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

End Class
