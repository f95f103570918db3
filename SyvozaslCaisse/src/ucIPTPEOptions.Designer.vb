<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucIPTPEOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucIPTPEOptions))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbPrinterIP = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbPrinterPort = New System.Windows.Forms.TextBox()
        Me.btCheckTPE = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbPrinterIP
        '
        resources.ApplyResources(Me.tbPrinterIP, "tbPrinterIP")
        Me.tbPrinterIP.Name = "tbPrinterIP"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'tbPrinterPort
        '
        resources.ApplyResources(Me.tbPrinterPort, "tbPrinterPort")
        Me.tbPrinterPort.Name = "tbPrinterPort"
        '
        'btCheckTPE
        '
        resources.ApplyResources(Me.btCheckTPE, "btCheckTPE")
        Me.btCheckTPE.Name = "btCheckTPE"
        Me.btCheckTPE.UseVisualStyleBackColor = True
        '
        'ucIPTPEOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btCheckTPE)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbPrinterIP)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbPrinterPort)
        Me.Name = "ucIPTPEOptions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbPrinterIP As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbPrinterPort As System.Windows.Forms.TextBox
    Friend WithEvents btCheckTPE As System.Windows.Forms.Button

End Class
