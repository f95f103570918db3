' Shows a modal numeric-entry dialog built on a C1 numeric edit control. Every ShowDialog overload
' funnels into the four-argument one. That overload sets the format type, and when a lower or
' upper bound is given it adds a value interval and a formatted error message to post-validation
' before showing the form. The OK handler keeps the dialog open while the value is DBNull. Result
' reads that empty state as 0, and its setter can prefill a value before showing.
Imports System.Windows.Forms
Imports C1.Win.C1Input
Public Class frmEnterNumber

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Overloads Function ShowDialog(ByVal title As String) As DialogResult
        Return ShowDialog(title, FormatTypeEnum.GeneralNumber, Nothing, Nothing)
    End Function
    Overloads Function ShowDialog(ByVal title As String, ByVal numberType As FormatTypeEnum) As DialogResult
        Return ShowDialog(title, numberType, Nothing, Nothing)
    End Function
    Overloads Function ShowDialog(ByVal title As String, ByVal numberType As FormatTypeEnum, ByVal min As Object) As DialogResult
        Return ShowDialog(title, numberType, min, Nothing)
    End Function
    Overloads Function ShowDialog(ByVal title As String, ByVal numberType As FormatTypeEnum, ByVal min As Object, ByVal max As Object) As DialogResult
        Me.Text = title
        neText.FormatType = numberType
        If min IsNot Nothing Or max IsNot Nothing Then
            Dim ints As ValueInterval
            ' The two flags record which bounds were supplied, so an omitted bound leaves that
            ' side of the interval open.
            ints = New ValueInterval(min, max, min IsNot Nothing, max IsNot Nothing)
            neText.PostValidation.Intervals.Add(ints)

            ' With only a lower bound, the "greater than" message is used; otherwise the "between"
            ' message gets both bounds. Percent bounds are held as fractions and multiplied by 100
            ' for display, e.g. min 0.05 and max 1 read as 5 and 100.
            If max Is Nothing Then
                If numberType = FormatTypeEnum.Percent Then
                    neText.PostValidation.ErrorMessage = String.Format(My.Resources.Resources.TxtErreurDeSaisieLaValeurDoitEtreSuperieureA0, (CType(min, Double) * 100))
                Else
                    neText.PostValidation.ErrorMessage = String.Format(My.Resources.Resources.TxtErreurDeSaisieLaValeurDoitEtreSuperieureA0, CType(min, Double))
                End If
            Else
                If numberType = FormatTypeEnum.Percent Then
                    neText.PostValidation.ErrorMessage = String.Format(My.Resources.Resources.TxtErreurDeSaisieLaValeurDoitEtreCompriseEntre0Et1, (CType(min, Double) * 100), (CType(max, Double) * 100))
                Else
                    neText.PostValidation.ErrorMessage = String.Format(My.Resources.Resources.TxtErreurDeSaisieLaValeurDoitEtreCompriseEntre0Et1, CType(min, Double), (CType(max, Double)))
                End If
            End If
        End If
        neText.SelectAll()
        Return MyBase.ShowDialog()
    End Function
    Property Result() As Object
        Get
            ' An emptied editor holds DBNull, which is reported as a boxed Integer 0 rather than a
            ' Double.
            If neText.Value Is System.DBNull.Value Then
                Return 0
            Else
                Return neText.Value
            End If
        End Get
        Set(ByVal val As Object)
            neText.Value = val
        End Set
    End Property
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If neText.Value Is System.DBNull.Value Then
            ' Beeping and resetting DialogResult to None keep the form open until a value is
            ' entered.
            Beep()
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub


End Class
