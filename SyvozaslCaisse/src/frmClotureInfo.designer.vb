Partial Class frmClotureInfo
    Inherits Syvoza.slTools.frmToolsBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClotureInfo))
        Me.neFondCaisse = New C1.Win.C1Input.C1NumericEdit
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.neRemiseEsp = New C1.Win.C1Input.C1NumericEdit
        Me.pnlRemises = New System.Windows.Forms.Panel
        CType(Me.neFondCaisse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neRemiseEsp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRemises.SuspendLayout()
        Me.SuspendLayout()
        '
        'neFondCaisse
        '
        Me.neFondCaisse.AutoOpen = False
        resources.ApplyResources(Me.neFondCaisse, "neFondCaisse")
        Me.neFondCaisse.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neFondCaisse.Name = "neFondCaisse"
        Me.neFondCaisse.PostValidation.Inherit = CType(resources.GetObject("neFondCaisse.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'neRemiseEsp
        '
        Me.neRemiseEsp.AutoOpen = False
        resources.ApplyResources(Me.neRemiseEsp, "neRemiseEsp")
        Me.neRemiseEsp.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neRemiseEsp.Name = "neRemiseEsp"
        Me.neRemiseEsp.PostValidation.Inherit = CType(resources.GetObject("neRemiseEsp.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        '
        'pnlRemises
        '
        Me.pnlRemises.Controls.Add(Me.Label2)
        Me.pnlRemises.Controls.Add(Me.neRemiseEsp)
        resources.ApplyResources(Me.pnlRemises, "pnlRemises")
        Me.pnlRemises.Name = "pnlRemises"
        '
        'frmClotureInfo
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlRemises)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.neFondCaisse)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmClotureInfo"
        CType(Me.neFondCaisse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neRemiseEsp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRemises.ResumeLayout(False)
        Me.pnlRemises.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents neFondCaisse As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents neRemiseEsp As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents pnlRemises As System.Windows.Forms.Panel
    Friend WithEvents btOK As System.Windows.Forms.Button
End Class
