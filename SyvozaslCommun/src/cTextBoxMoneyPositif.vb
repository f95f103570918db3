''' <summary>
''' Currency input box that accepts only amounts of zero or more and exposes its value as either a
''' Double or a Decimal.
''' </summary>
Public Class cTextBoxMoneyPositif

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        ' A Nothing container is allowed; the control is then simply not registered.
        If Not container Is Nothing Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        InitProperties()

    End Sub


    Private Sub InitProperties()

        Me.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.ResetValue
        Me.ErrorInfo.ErrorMessage = My.Resources.ErrorLeMontantDoitEtrePositif
        Me.ErrorInfo.ErrorMessageCaption = My.Resources.TxtErreurDeSaisie
        Me.ErrorInfo.ValueOnError = CDec(0)
        Me.FormatType = C1.Win.C1Input.FormatTypeEnum.Currency
        Me.Location = New System.Drawing.Point(224, 56)
        ' Lower bound 0, inclusive, with no upper bound; an entry such as -5 fails validation and,
        ' through ErrorAction and ValueOnError, is reset to 0 with the resource message shown.
        Me.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {New C1.Win.C1Input.ValueInterval(CDec(0), Nothing, True, True)})
        Me.Size = New System.Drawing.Size(80, 20)
        Me.Tag = Nothing
        Me.Value = 0.0R
        Me.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None

    End Sub

    ''' <summary>
    ''' Value and ValueDec both convert the base value on read, so the same stored amount is
    ''' available in either numeric type.
    ''' </summary>
    Public Overloads Property Value() As Double
        Get
            Return CDbl(MyBase.Value)

        End Get
        Set(ByVal Value As Double)
            MyBase.Value = Value

        End Set
    End Property
    Public Overloads Property ValueDec() As Decimal
        Get
            Return CDec(MyBase.Value)

        End Get
        Set(ByVal Value As Decimal)
            MyBase.Value = Value

        End Set
    End Property


End Class
