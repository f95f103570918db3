<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartEtiq
    Inherits Syvoza.slBase.frmBaseDlg

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCount = New System.Windows.Forms.Label
        Me.lblRow = New System.Windows.Forms.Label
        Me.nudRow = New System.Windows.Forms.NumericUpDown
        Me.lblMaxRow = New System.Windows.Forms.Label
        Me.lblCol = New System.Windows.Forms.Label
        Me.nudCol = New System.Windows.Forms.NumericUpDown
        Me.lblMaxCol = New System.Windows.Forms.Label
        Me.chkSkipLastRow = New System.Windows.Forms.CheckBox
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        CType(Me.nudRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCount
        '
        Me.lblCount.Location = New System.Drawing.Point(12, 12)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(296, 20)
        '
        'lblRow
        '
        Me.lblRow.Location = New System.Drawing.Point(12, 44)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(140, 20)
        Me.lblRow.Text = "Ligne de départ :"
        '
        'nudRow
        '
        Me.nudRow.Location = New System.Drawing.Point(156, 42)
        Me.nudRow.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRow.Name = "nudRow"
        Me.nudRow.Size = New System.Drawing.Size(60, 20)
        Me.nudRow.TabIndex = 0
        Me.nudRow.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblMaxRow
        '
        Me.lblMaxRow.Location = New System.Drawing.Point(224, 44)
        Me.lblMaxRow.Name = "lblMaxRow"
        Me.lblMaxRow.Size = New System.Drawing.Size(84, 20)
        '
        'lblCol
        '
        Me.lblCol.Location = New System.Drawing.Point(12, 72)
        Me.lblCol.Name = "lblCol"
        Me.lblCol.Size = New System.Drawing.Size(140, 20)
        Me.lblCol.Text = "Colonne de départ :"
        '
        'nudCol
        '
        Me.nudCol.Location = New System.Drawing.Point(156, 70)
        Me.nudCol.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCol.Name = "nudCol"
        Me.nudCol.Size = New System.Drawing.Size(60, 20)
        Me.nudCol.TabIndex = 1
        Me.nudCol.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblMaxCol
        '
        Me.lblMaxCol.Location = New System.Drawing.Point(224, 72)
        Me.lblMaxCol.Name = "lblMaxCol"
        Me.lblMaxCol.Size = New System.Drawing.Size(84, 20)
        '
        'chkSkipLastRow
        '
        Me.chkSkipLastRow.Location = New System.Drawing.Point(12, 100)
        Me.chkSkipLastRow.Name = "chkSkipLastRow"
        Me.chkSkipLastRow.Size = New System.Drawing.Size(296, 22)
        Me.chkSkipLastRow.TabIndex = 2
        Me.chkSkipLastRow.Text = "Ne pas imprimer sur la dernière ligne"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(152, 134)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 25)
        Me.btOK.TabIndex = 3
        Me.btOK.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(233, 134)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 25)
        Me.btCancel.TabIndex = 4
        Me.btCancel.Text = "Annuler"
        '
        'frmStartEtiq
        '
        Me.AcceptButton = Me.btOK
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(320, 171)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.nudRow)
        Me.Controls.Add(Me.lblMaxRow)
        Me.Controls.Add(Me.lblCol)
        Me.Controls.Add(Me.nudCol)
        Me.Controls.Add(Me.lblMaxCol)
        Me.Controls.Add(Me.chkSkipLastRow)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Name = "frmStartEtiq"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Première étiquette à imprimer"
        CType(Me.nudRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents lblRow As System.Windows.Forms.Label
    Friend WithEvents nudRow As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMaxRow As System.Windows.Forms.Label
    Friend WithEvents lblCol As System.Windows.Forms.Label
    Friend WithEvents nudCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMaxCol As System.Windows.Forms.Label
    Friend WithEvents chkSkipLastRow As System.Windows.Forms.CheckBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
