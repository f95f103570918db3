<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterPercentTouch
    Inherits slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnterPercentTouch))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.neText = New C1.Win.C1Input.C1NumericEdit()
        Me.NumpadButton1 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton13 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton6 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton2 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton12 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton10 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton5 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton4 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton7 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton3 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton8 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton9 = New Syvoza.slCaisse.NumpadButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.NumpadButton18 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton17 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton14 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton16 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton15 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton11 = New Syvoza.slCaisse.NumpadButton()
        CType(Me.neText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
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
        'neText
        '
        Me.neText.AutoOpen = False
        resources.ApplyResources(Me.neText, "neText")
        '
        'neText.Calculator
        '
        Me.neText.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.neText.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neText.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.neText.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.neText.Name = "neText"
        Me.neText.PostValidation.Inherit = CType(resources.GetObject("neText.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        '
        'NumpadButton1
        '
        resources.ApplyResources(Me.NumpadButton1, "NumpadButton1")
        Me.NumpadButton1.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumpadButton1.KeyValue = "7"
        Me.NumpadButton1.Name = "NumpadButton1"
        '
        'NumpadButton13
        '
        Me.NumpadButton13.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.NumpadButton13, 2)
        resources.ApplyResources(Me.NumpadButton13, "NumpadButton13")
        Me.NumpadButton13.KeyValue = "{Backspace}"
        Me.NumpadButton13.Name = "NumpadButton13"
        Me.NumpadButton13.Tag = "←"
        '
        'NumpadButton6
        '
        Me.NumpadButton6.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton6, "NumpadButton6")
        Me.NumpadButton6.KeyValue = "8"
        Me.NumpadButton6.Name = "NumpadButton6"
        '
        'NumpadButton2
        '
        Me.NumpadButton2.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton2, "NumpadButton2")
        Me.NumpadButton2.KeyValue = "9"
        Me.NumpadButton2.Name = "NumpadButton2"
        '
        'NumpadButton12
        '
        Me.NumpadButton12.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.NumpadButton12, 2)
        resources.ApplyResources(Me.NumpadButton12, "NumpadButton12")
        Me.NumpadButton12.KeyValue = "0"
        Me.NumpadButton12.Name = "NumpadButton12"
        '
        'NumpadButton10
        '
        Me.NumpadButton10.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton10, "NumpadButton10")
        Me.NumpadButton10.KeyValue = ","
        Me.NumpadButton10.Name = "NumpadButton10"
        '
        'NumpadButton5
        '
        Me.NumpadButton5.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton5, "NumpadButton5")
        Me.NumpadButton5.KeyValue = "4"
        Me.NumpadButton5.Name = "NumpadButton5"
        '
        'NumpadButton4
        '
        Me.NumpadButton4.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton4, "NumpadButton4")
        Me.NumpadButton4.KeyValue = "5"
        Me.NumpadButton4.Name = "NumpadButton4"
        '
        'NumpadButton7
        '
        Me.NumpadButton7.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton7, "NumpadButton7")
        Me.NumpadButton7.KeyValue = "3"
        Me.NumpadButton7.Name = "NumpadButton7"
        '
        'NumpadButton3
        '
        Me.NumpadButton3.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton3, "NumpadButton3")
        Me.NumpadButton3.KeyValue = "6"
        Me.NumpadButton3.Name = "NumpadButton3"
        '
        'NumpadButton8
        '
        Me.NumpadButton8.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton8, "NumpadButton8")
        Me.NumpadButton8.KeyValue = "2"
        Me.NumpadButton8.Name = "NumpadButton8"
        '
        'NumpadButton9
        '
        Me.NumpadButton9.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton9, "NumpadButton9")
        Me.NumpadButton9.KeyValue = "1"
        Me.NumpadButton9.Name = "NumpadButton9"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton18, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton17, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton14, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton16, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton15, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton13, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton11, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton6, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton12, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton10, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton5, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton4, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton7, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton3, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton8, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton9, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'NumpadButton18
        '
        Me.NumpadButton18.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton18, "NumpadButton18")
        Me.NumpadButton18.KeyValue = "60"
        Me.NumpadButton18.Name = "NumpadButton18"
        '
        'NumpadButton17
        '
        Me.NumpadButton17.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton17, "NumpadButton17")
        Me.NumpadButton17.KeyValue = "50"
        Me.NumpadButton17.Name = "NumpadButton17"
        '
        'NumpadButton14
        '
        Me.NumpadButton14.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton14, "NumpadButton14")
        Me.NumpadButton14.KeyValue = "40"
        Me.NumpadButton14.Name = "NumpadButton14"
        '
        'NumpadButton16
        '
        Me.NumpadButton16.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton16, "NumpadButton16")
        Me.NumpadButton16.KeyValue = "20"
        Me.NumpadButton16.Name = "NumpadButton16"
        '
        'NumpadButton15
        '
        Me.NumpadButton15.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton15, "NumpadButton15")
        Me.NumpadButton15.KeyValue = "30"
        Me.NumpadButton15.Name = "NumpadButton15"
        '
        'NumpadButton11
        '
        Me.NumpadButton11.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumpadButton11, "NumpadButton11")
        Me.NumpadButton11.KeyValue = "10"
        Me.NumpadButton11.Name = "NumpadButton11"
        '
        'frmEnterPercentTouch
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.neText)
        Me.Name = "frmEnterPercentTouch"
        CType(Me.neText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents neText As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents NumpadButton1 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton13 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents NumpadButton18 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton17 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton14 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton16 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton15 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton11 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton6 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton2 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton12 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton10 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton5 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton4 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton7 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton3 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton8 As Syvoza.slCaisse.NumpadButton
    Friend WithEvents NumpadButton9 As Syvoza.slCaisse.NumpadButton
End Class
