<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEtiq
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
            pb = Nothing
        End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents pnlEtiq As System.Windows.Forms.Panel
	Friend WithEvents pnlEtiqFull As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucEtiq))
        Me.pnlEtiq = New System.Windows.Forms.Panel()
        Me.pnlEtiqFull = New System.Windows.Forms.Panel()
        Me.pnlEtiqFull.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlEtiq
        '
        Me.pnlEtiq.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.pnlEtiq, "pnlEtiq")
        Me.pnlEtiq.Name = "pnlEtiq"
        '
        'pnlEtiqFull
        '
        Me.pnlEtiqFull.BackColor = System.Drawing.Color.White
        Me.pnlEtiqFull.Controls.Add(Me.pnlEtiq)
        resources.ApplyResources(Me.pnlEtiqFull, "pnlEtiqFull")
        Me.pnlEtiqFull.Name = "pnlEtiqFull"
        '
        'ucEtiq
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.pnlEtiqFull)
        Me.Name = "ucEtiq"
        resources.ApplyResources(Me, "$this")
        Me.pnlEtiqFull.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
