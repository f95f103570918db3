Public Class cComboAutoComplete

    <System.Diagnostics.DebuggerNonUserCode()> _
    Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Sub New()
        MyBase.New()
        'Initialisation requise pour le Concepteur Windows Form.
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitProperties()

    End Sub


    Private Sub InitProperties()

        ' With autocompletion limited to the list, text that matches no item raises Mismatch,
        ' which beeps.
        Me.LimitToList = True
        Me.SuperBack = True
        Me.AutoCompletion = True
        Me.FlatStyle = C1.Win.C1List.FlatModeEnum.System
        Me.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownCombo
        Me.RowTracking = False
        Me.CaptionVisible = False
        Me.ColumnHeaders = False
        Me.ExtendRightColumn = True

    End Sub


#Region " Refresh "
    Public Sub RefreshCols()
        '*** Faire Cacher toutes les colonnes autres que celle de l'affichage ***
        Dim c As Integer
        For c = 0 To Me.Columns.Count - 1
            ' Call this after binding. It hides every column except DisplayMember, and only on
            ' split 0.
            If Me.Columns(c).DataField <> Me.DisplayMember Then
                Me.Splits(0).DisplayColumns(c).Visible = False
            End If
        Next

    End Sub
#End Region


    Private Sub cComboAutoComplete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyClass.KeyPress
        ' Enter moves focus forward like Tab, wrapping round. Setting Handled stops the key
        ' reaching the combo.
        If e.KeyChar = vbCr Then

            ' Throws if the control has no Parent.
            Me.Parent.SelectNextControl(Me, True, True, True, True)

            e.Handled = True
        End If

    End Sub

    Private Sub cComboAutoComplete_Mismatch(ByVal sender As Object, ByVal e As C1.Win.C1List.MismatchEventArgs) Handles MyBase.Mismatch
        Beep()
    End Sub

End Class
