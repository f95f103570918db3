<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucFileSelector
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
        Me.tbFileName = New System.Windows.Forms.TextBox
        Me.lblDesc = New System.Windows.Forms.Label
        Me.btFindFile = New System.Windows.Forms.Button
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbFileName
        '
        Me.tbFileName.Location = New System.Drawing.Point(181, 1)
        Me.tbFileName.Margin = New System.Windows.Forms.Padding(1)
        Me.tbFileName.Name = "tbFileName"
        Me.tbFileName.Size = New System.Drawing.Size(256, 20)
        Me.tbFileName.TabIndex = 1
        '
        'lblDesc
        '
        Me.lblDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDesc.Location = New System.Drawing.Point(3, 0)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(174, 22)
        Me.lblDesc.TabIndex = 0
        Me.lblDesc.Text = "Label"
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btFindFile
        '
        Me.btFindFile.BackgroundImage = My.Resources.Resources.find
        Me.btFindFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btFindFile.Location = New System.Drawing.Point(444, 0)
        Me.btFindFile.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.btFindFile.Name = "btFindFile"
        Me.btFindFile.Size = New System.Drawing.Size(22, 22)
        Me.btFindFile.TabIndex = 2
        Me.btFindFile.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.ColumnCount = 3
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 262.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel.Controls.Add(Me.lblDesc, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.tbFileName, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.btFindFile, 2, 0)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 1
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(472, 22)
        Me.TableLayoutPanel.TabIndex = 0
        '
        'ucFileSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(350, 22)
        Me.Name = "ucFileSelector"
        Me.Size = New System.Drawing.Size(472, 22)
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btFindFile As System.Windows.Forms.Button
    Friend WithEvents tbFileName As System.Windows.Forms.TextBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel

End Class
