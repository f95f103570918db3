<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucNumpad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucNumpad))
        Me.NumpadButton13 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton11 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton10 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton12 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton7 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton8 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton9 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton3 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton4 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton5 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton2 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton6 = New Syvoza.slCaisse.NumpadButton()
        Me.NumpadButton1 = New Syvoza.slCaisse.NumpadButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NumpadButton13
        '
        Me.NumpadButton13.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton13, "NumpadButton13")
        Me.NumpadButton13.KeyValue = Global.Microsoft.VisualBasic.ChrW(123) & "Backspace" & Global.Microsoft.VisualBasic.ChrW(125)
        Me.NumpadButton13.Name = "NumpadButton13"
        Me.TableLayoutPanel1.SetRowSpan(Me.NumpadButton13, 2)
        Me.NumpadButton13.Tag = "←"
        '
        'NumpadButton11
        '
        Me.NumpadButton11.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton11, "NumpadButton11")
        Me.NumpadButton11.KeyValue = Global.Microsoft.VisualBasic.ChrW(123) & "Enter" & Global.Microsoft.VisualBasic.ChrW(125)
        Me.NumpadButton11.Name = "NumpadButton11"
        Me.TableLayoutPanel1.SetRowSpan(Me.NumpadButton11, 2)
        Me.NumpadButton11.Tag = Global.Microsoft.VisualBasic.ChrW(61496).ToString()
        '
        'NumpadButton10
        '
        Me.NumpadButton10.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton10, "NumpadButton10")
        Me.NumpadButton10.KeyValue = ","
        Me.NumpadButton10.Name = "NumpadButton10"
        '
        'NumpadButton12
        '
        Me.NumpadButton12.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TableLayoutPanel1.SetColumnSpan(Me.NumpadButton12, 2)
        resources.ApplyResources(Me.NumpadButton12, "NumpadButton12")
        Me.NumpadButton12.KeyValue = "0"
        Me.NumpadButton12.Name = "NumpadButton12"
        '
        'NumpadButton7
        '
        Me.NumpadButton7.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton7, "NumpadButton7")
        Me.NumpadButton7.KeyValue = "3"
        Me.NumpadButton7.Name = "NumpadButton7"
        '
        'NumpadButton8
        '
        Me.NumpadButton8.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton8, "NumpadButton8")
        Me.NumpadButton8.KeyValue = "2"
        Me.NumpadButton8.Name = "NumpadButton8"
        '
        'NumpadButton9
        '
        Me.NumpadButton9.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton9, "NumpadButton9")
        Me.NumpadButton9.KeyValue = "1"
        Me.NumpadButton9.Name = "NumpadButton9"
        '
        'NumpadButton3
        '
        Me.NumpadButton3.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton3, "NumpadButton3")
        Me.NumpadButton3.KeyValue = "6"
        Me.NumpadButton3.Name = "NumpadButton3"
        '
        'NumpadButton4
        '
        Me.NumpadButton4.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton4, "NumpadButton4")
        Me.NumpadButton4.KeyValue = "5"
        Me.NumpadButton4.Name = "NumpadButton4"
        '
        'NumpadButton5
        '
        Me.NumpadButton5.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton5, "NumpadButton5")
        Me.NumpadButton5.KeyValue = "4"
        Me.NumpadButton5.Name = "NumpadButton5"
        '
        'NumpadButton2
        '
        Me.NumpadButton2.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton2, "NumpadButton2")
        Me.NumpadButton2.KeyValue = "9"
        Me.NumpadButton2.Name = "NumpadButton2"
        '
        'NumpadButton6
        '
        Me.NumpadButton6.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.NumpadButton6, "NumpadButton6")
        Me.NumpadButton6.KeyValue = "8"
        Me.NumpadButton6.Name = "NumpadButton6"
        '
        'NumpadButton1
        '
        resources.ApplyResources(Me.NumpadButton1, "NumpadButton1")
        Me.NumpadButton1.BackColor = System.Drawing.Color.DarkGray
        Me.NumpadButton1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NumpadButton1.KeyValue = "7"
        Me.NumpadButton1.Name = "NumpadButton1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton11, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.NumpadButton13, 3, 0)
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
        'ucNumpad
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ucNumpad"
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents NumpadButton6 As NumpadButton
    Friend WithEvents NumpadButton3 As NumpadButton
    Friend WithEvents NumpadButton4 As NumpadButton
    Friend WithEvents NumpadButton5 As NumpadButton
    Friend WithEvents NumpadButton7 As NumpadButton
    Friend WithEvents NumpadButton8 As NumpadButton
    Friend WithEvents NumpadButton9 As NumpadButton
    Friend WithEvents NumpadButton10 As NumpadButton
    Friend WithEvents NumpadButton12 As NumpadButton
    Friend WithEvents NumpadButton11 As NumpadButton
    Friend WithEvents NumpadButton13 As NumpadButton
    Friend WithEvents NumpadButton2 As NumpadButton
    Friend WithEvents NumpadButton1 As NumpadButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
