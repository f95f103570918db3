<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDetStockArt
    Inherits Syvoza.slStVt.ucDetArt


    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTxMarque As C1.Win.C1Input.C1Label
    Friend WithEvents tbPVS As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tbPV As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tbPM As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tbPA As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents lblPAText As System.Windows.Forms.Label
    Friend WithEvents lblPVText As System.Windows.Forms.Label
    Friend WithEvents lblPAMText As System.Windows.Forms.Label
    Protected Friend WithEvents lblPVSText As System.Windows.Forms.Label
    Friend WithEvents lblTxMarqueText As System.Windows.Forms.Label

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDetStockArt))
        Me.lblTxMarque = New C1.Win.C1Input.C1Label
        Me.lblPAMText = New System.Windows.Forms.Label
        Me.lblPVSText = New System.Windows.Forms.Label
        Me.tbPVS = New C1.Win.C1Input.C1NumericEdit
        Me.lblTxMarqueText = New System.Windows.Forms.Label
        Me.lblPAText = New System.Windows.Forms.Label
        Me.lblPVText = New System.Windows.Forms.Label
        Me.tbPV = New C1.Win.C1Input.C1NumericEdit
        Me.tbPM = New C1.Win.C1Input.C1NumericEdit
        Me.tbPA = New C1.Win.C1Input.C1NumericEdit
        Me.gbDet.SuspendLayout()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        CType(Me.lblTxMarque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPVS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1Sizer1
        '
        Me.C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.C1Sizer1.Controls.Add(Me.lblTxMarque)
        Me.C1Sizer1.Controls.Add(Me.lblPAMText)
        Me.C1Sizer1.Controls.Add(Me.lblPVSText)
        Me.C1Sizer1.Controls.Add(Me.tbPVS)
        Me.C1Sizer1.Controls.Add(Me.lblTxMarqueText)
        Me.C1Sizer1.Controls.Add(Me.lblPAText)
        Me.C1Sizer1.Controls.Add(Me.lblPVText)
        Me.C1Sizer1.Controls.Add(Me.tbPV)
        Me.C1Sizer1.Controls.Add(Me.tbPM)
        Me.C1Sizer1.Controls.Add(Me.tbPA)
        Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
        Me.C1Sizer1.SplitterWidth = 0
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblObs, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblCritText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblModText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblCoulText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblTailleText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblScatText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblCatText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblFournText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblCBText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblObsText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblCrit, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblCateg, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblLongText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblTaille, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblSCat, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblFourn, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblLong, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblCoul, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblMod, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblCodeB, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblEANText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblEAN, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbPA, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbPM, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbPV, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblPVText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblPAText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblTxMarqueText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbPVS, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblPVSText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblPAMText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblTxMarque, 0)
        '
        'lblCBText
        '
        resources.ApplyResources(Me.lblCBText, "lblCBText")
        '
        'lblMod
        '
        resources.ApplyResources(Me.lblMod, "lblMod")
        '
        'lblFournText
        '
        resources.ApplyResources(Me.lblFournText, "lblFournText")
        '
        'lblCoul
        '
        resources.ApplyResources(Me.lblCoul, "lblCoul")
        '
        'lblLong
        '
        resources.ApplyResources(Me.lblLong, "lblLong")
        '
        'lblTxMarque
        '
        Me.lblTxMarque.DataType = GetType(Decimal)
        Me.lblTxMarque.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblTxMarque, "lblTxMarque")
        Me.lblTxMarque.Name = "lblTxMarque"
        Me.lblTxMarque.Tag = Nothing
        '
        'lblPAMText
        '
        Me.lblPAMText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPAMText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblPAMText, "lblPAMText")
        Me.lblPAMText.Name = "lblPAMText"
        '
        'lblPVSText
        '
        Me.lblPVSText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPVSText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblPVSText, "lblPVSText")
        Me.lblPVSText.Name = "lblPVSText"
        '
        'tbPVS
        '
        resources.ApplyResources(Me.tbPVS, "tbPVS")
        Me.tbPVS.Name = "tbPVS"
        Me.tbPVS.Tag = Nothing
        '
        'lblTxMarqueText
        '
        Me.lblTxMarqueText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTxMarqueText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblTxMarqueText, "lblTxMarqueText")
        Me.lblTxMarqueText.Name = "lblTxMarqueText"
        '
        'lblPAText
        '
        Me.lblPAText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPAText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblPAText, "lblPAText")
        Me.lblPAText.Name = "lblPAText"
        '
        'lblPVText
        '
        Me.lblPVText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPVText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblPVText, "lblPVText")
        Me.lblPVText.Name = "lblPVText"
        '
        'tbPV
        '
        resources.ApplyResources(Me.tbPV, "tbPV")
        Me.tbPV.Name = "tbPV"
        Me.tbPV.Tag = Nothing
        '
        'tbPM
        '
        resources.ApplyResources(Me.tbPM, "tbPM")
        Me.tbPM.Name = "tbPM"
        Me.tbPM.Tag = Nothing
        '
        'tbPA
        '
        resources.ApplyResources(Me.tbPA, "tbPA")
        Me.tbPA.Name = "tbPA"
        Me.tbPA.Tag = Nothing
        '
        'ucDetStockArt
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "ucDetStockArt"
        Me.gbDet.ResumeLayout(False)
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        CType(Me.lblTxMarque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPVS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
