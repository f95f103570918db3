<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucConditionnement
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucConditionnement))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblQtt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbQtt = New C1.Win.C1Input.C1TextBox()
        Me.tbEAN = New C1.Win.C1Input.C1TextBox()
        Me.tbNom = New C1.Win.C1Input.C1TextBox()
        Me.tTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.tbQtt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEAN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbNom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblQtt, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tbQtt, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tbEAN, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tbNom, 5, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblQtt
        '
        resources.ApplyResources(Me.lblQtt, "lblQtt")
        Me.lblQtt.Name = "lblQtt"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'tbQtt
        '
        Me.tbQtt.DataType = GetType(Decimal)
        resources.ApplyResources(Me.tbQtt, "tbQtt")
        Me.tbQtt.Name = "tbQtt"
        '
        'tbEAN
        '
        Me.tbEAN.ErrorInfo.ShowErrorMessage = CType(resources.GetObject("tbEAN.ErrorInfo.ShowErrorMessage"), Boolean)
        resources.ApplyResources(Me.tbEAN, "tbEAN")
        Me.tbEAN.Name = "tbEAN"
        '
        'tbNom
        '
        resources.ApplyResources(Me.tbNom, "tbNom")
        Me.tbNom.Name = "tbNom"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ucConditionnement
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ucConditionnement"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.tbQtt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEAN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbNom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblQtt As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents tbQtt As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbEAN As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbNom As C1.Win.C1Input.C1TextBox
    Friend WithEvents tTip As ToolTip
    Friend WithEvents ErrorProvider1 As ErrorProvider
End Class
