Imports Syvoza.slStVt

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaisieBLIG_Modele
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaisieBLIG_Modele))
        Me.lblModDesc = New System.Windows.Forms.Label()
        Me.ucCTLBon1 = New ucCTLBonSaisieBLIG()
        Me.pnBas = New System.Windows.Forms.Panel()
        Me.UcSaisieArt2 = New ucSaisieArt()
        Me.cbDisplayType = New System.Windows.Forms.ComboBox()
        Me.lblDisplay = New System.Windows.Forms.Label()
        Me.lblMissingArt = New System.Windows.Forms.Label()
        Me.btCancelEdit = New System.Windows.Forms.Button()
        Me.btAddToRecap = New System.Windows.Forms.Button()
        Me.pnBas.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblModDesc
        '
        resources.ApplyResources(Me.lblModDesc, "lblModDesc")
        Me.lblModDesc.ForeColor = System.Drawing.Color.Blue
        Me.lblModDesc.Name = "lblModDesc"
        '
        'ucCTLBon1
        '
        resources.ApplyResources(Me.ucCTLBon1, "ucCTLBon1")
        Me.ucCTLBon1.Name = "ucCTLBon1"
        Me.ucCTLBon1.PrixAchat = 0.0R
        Me.ucCTLBon1.PrixVente = 0.0R
        '
        'pnBas
        '
        Me.pnBas.Controls.Add(Me.UcSaisieArt2)
        Me.pnBas.Controls.Add(Me.cbDisplayType)
        Me.pnBas.Controls.Add(Me.lblDisplay)
        Me.pnBas.Controls.Add(Me.lblMissingArt)
        Me.pnBas.Controls.Add(Me.btCancelEdit)
        Me.pnBas.Controls.Add(Me.btAddToRecap)
        resources.ApplyResources(Me.pnBas, "pnBas")
        Me.pnBas.Name = "pnBas"
        '
        'UcSaisieArt2
        '
        resources.ApplyResources(Me.UcSaisieArt2, "UcSaisieArt2")
        Me.UcSaisieArt2.Name = "UcSaisieArt2"
        '
        'cbDisplayType
        '
        resources.ApplyResources(Me.cbDisplayType, "cbDisplayType")
        Me.cbDisplayType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDisplayType.Name = "cbDisplayType"
        '
        'lblDisplay
        '
        resources.ApplyResources(Me.lblDisplay, "lblDisplay")
        Me.lblDisplay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDisplay.ForeColor = System.Drawing.Color.Blue
        Me.lblDisplay.Name = "lblDisplay"
        '
        'lblMissingArt
        '
        resources.ApplyResources(Me.lblMissingArt, "lblMissingArt")
        Me.lblMissingArt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblMissingArt.ForeColor = System.Drawing.Color.Red
        Me.lblMissingArt.Name = "lblMissingArt"
        Me.tTip.SetToolTip(Me.lblMissingArt, resources.GetString("lblMissingArt.ToolTip"))
        '
        'btCancelEdit
        '
        resources.ApplyResources(Me.btCancelEdit, "btCancelEdit")
        Me.btCancelEdit.Name = "btCancelEdit"
        '
        'btAddToRecap
        '
        resources.ApplyResources(Me.btAddToRecap, "btAddToRecap")
        Me.btAddToRecap.Name = "btAddToRecap"
        '
        'frmSaisieBLIG_Modele
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ucCTLBon1)
        Me.Controls.Add(Me.pnBas)
        Me.Controls.Add(Me.lblModDesc)
        Me.Name = "frmSaisieBLIG_Modele"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        Me.pnBas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblModDesc As Windows.Forms.Label
    Protected Friend WithEvents ucCTLBon1 As ucCTLBonSaisieBLIG
    Protected Friend WithEvents pnBas As Windows.Forms.Panel
    Protected Friend WithEvents cbDisplayType As Windows.Forms.ComboBox
    Protected Friend WithEvents lblDisplay As Windows.Forms.Label
    Protected Friend WithEvents lblMissingArt As Windows.Forms.Label
    Protected Friend WithEvents btCancelEdit As Windows.Forms.Button
    Protected Friend WithEvents btAddToRecap As Windows.Forms.Button
    Protected Friend WithEvents UcSaisieArt2 As ucSaisieArt
End Class
