''' <summary>
''' Shows a modal dialog for one code that is seeded with two prices and a quantity of 1, and lets
''' the user edit them. Callers must open it through this ShowDialog overload and read the
''' properties after it returns.
''' </summary>
Public Class frmAddCode
    Public Overloads Function ShowDialog(ByVal code As String, ByVal pa As Double, ByVal pv As Double, _
    ByVal BLMode As Boolean) As DialogResult
        lblCode.Text = code
        tbPA.Value = pa
        tbPV.Value = pv
        ' Quantity resets to 1 on every opening, so no earlier value carries over.
        tbQtt.Value = 1
        ' When the checkbox is hidden, UpdateStockStat still reports its Checked state.
        chkUpdateStockStat.Visible = BLMode

        ' Blocks until the dialog closes.
        Return MyBase.ShowDialog()
    End Function

    Public ReadOnly Property PA() As Double
        Get
            Return tbPA.Value
        End Get
    End Property

    Public ReadOnly Property PV() As Double
        Get
            Return tbPV.Value
        End Get
    End Property

    Public ReadOnly Property Qtt() As Decimal
        Get
            Return tbQtt.Value
        End Get
    End Property

    Public ReadOnly Property UpdateStockStat() As Boolean
        Get
            Return chkUpdateStockStat.Checked
        End Get
    End Property
End Class
