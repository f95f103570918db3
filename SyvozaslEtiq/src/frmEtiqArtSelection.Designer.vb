<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEtiqArtSelection
    Inherits Syvoza.slBase.frmBaseDlg

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbArt As System.Windows.Forms.RadioButton
    Friend WithEvents rbRange As System.Windows.Forms.RadioButton
    Friend WithEvents tbArt As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbArtFrom As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbArtTo As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbQuantite As C1.Win.C1Input.C1TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEtiqArtSelection))
        Me.rbArt = New System.Windows.Forms.RadioButton
        Me.rbRange = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbArtTo = New C1.Win.C1Input.C1TextBox
        Me.tbArtFrom = New C1.Win.C1Input.C1TextBox
        Me.tbArt = New C1.Win.C1Input.C1TextBox
        Me.tbQuantite = New C1.Win.C1Input.C1TextBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.tbArtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbArtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbQuantite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbArt
        '
        Me.rbArt.Checked = True
        resources.ApplyResources(Me.rbArt, "rbArt")
        Me.rbArt.Name = "rbArt"
        Me.rbArt.TabStop = True
        '
        'rbRange
        '
        resources.ApplyResources(Me.rbRange, "rbRange")
        Me.rbRange.Name = "rbRange"
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbArtTo)
        Me.GroupBox1.Controls.Add(Me.tbArtFrom)
        Me.GroupBox1.Controls.Add(Me.tbArt)
        Me.GroupBox1.Controls.Add(Me.rbRange)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.rbArt)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'tbArtTo
        '
        Me.tbArtTo.DataType = GetType(Long)
        resources.ApplyResources(Me.tbArtTo, "tbArtTo")
        Me.tbArtTo.Name = "tbArtTo"
        Me.tbArtTo.Tag = Nothing
        '
        'tbArtFrom
        '
        Me.tbArtFrom.DataType = GetType(Long)
        resources.ApplyResources(Me.tbArtFrom, "tbArtFrom")
        Me.tbArtFrom.Name = "tbArtFrom"
        Me.tbArtFrom.Tag = Nothing
        '
        'tbArt
        '
        Me.tbArt.DataType = GetType(Long)
        resources.ApplyResources(Me.tbArt, "tbArt")
        Me.tbArt.Name = "tbArt"
        Me.tbArt.Tag = Nothing
        '
        'tbQuantite
        '
        Me.tbQuantite.DataType = GetType(Integer)
        resources.ApplyResources(Me.tbQuantite, "tbQuantite")
        Me.tbQuantite.Name = "tbQuantite"
        Me.tbQuantite.Tag = Nothing
        '
        'frmEtiqArtSelection
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.tbQuantite)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.Label3)
        Me.Name = "frmEtiqArtSelection"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.tbArtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbArtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbQuantite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
