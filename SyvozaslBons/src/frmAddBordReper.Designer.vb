<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddBordReper
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddBordReper))
        Me.lblMarch = New System.Windows.Forms.Label()
        Me.grdMarch = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.numNbCover = New System.Windows.Forms.NumericUpDown()
        CType(Me.grdMarch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNbCover, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMarch
        '
        Me.lblMarch.Location = New System.Drawing.Point(14, 8)
        Me.lblMarch.Name = "lblMarch"
        Me.lblMarch.Size = New System.Drawing.Size(550, 28)
        Me.lblMarch.TabIndex = 0
        Me.lblMarch.Text = "Sélectionner le marquage ou la photo "
        Me.lblMarch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdMarch
        '
        Me.grdMarch.Location = New System.Drawing.Point(14, 83)
        Me.grdMarch.Name = "grdMarch"
        Me.grdMarch.Size = New System.Drawing.Size(550, 589)
        Me.grdMarch.TabIndex = 1
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(411, 713)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 33)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(489, 713)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 33)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(-1, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(579, 25)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "OU Photo : (entrer le nombre de pages)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numNbCover
        '
        Me.numNbCover.Location = New System.Drawing.Point(233, 61)
        Me.numNbCover.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.numNbCover.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.numNbCover.Name = "numNbCover"
        Me.numNbCover.Size = New System.Drawing.Size(120, 20)
        Me.numNbCover.TabIndex = 5
        Me.numNbCover.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'frmAddBordReper
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(578, 758)
        Me.Controls.Add(Me.numNbCover)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.grdMarch)
        Me.Controls.Add(Me.lblMarch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddBordReper"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Marquage"
        CType(Me.grdMarch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNbCover, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMarch As System.Windows.Forms.Label
    Friend WithEvents grdMarch As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numNbCover As System.Windows.Forms.NumericUpDown

End Class
