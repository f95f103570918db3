<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDetArtBon
    Inherits Syvoza.slStVt.ucDetArt

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbCQRes As C1.Win.C1Input.C1Label
    Friend WithEvents tbCQRec As C1.Win.C1Input.C1Label
    Friend WithEvents lblTQ As System.Windows.Forms.Label
    Friend WithEvents tbCQ As C1.Win.C1Input.C1Label
    Friend WithEvents tbCPV As C1.Win.C1Input.C1Label
    Friend WithEvents tbCPA As C1.Win.C1Input.C1Label
    Friend WithEvents lblPVText As System.Windows.Forms.Label
    Friend WithEvents lblQResText As System.Windows.Forms.Label
    Friend WithEvents lblQRecText As System.Windows.Forms.Label
    Friend WithEvents lblPAText As System.Windows.Forms.Label
    Friend WithEvents lblTStock As System.Windows.Forms.Label
    Friend WithEvents tbCQStock As C1.Win.C1Input.C1Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDetArtBon))
        Me.lblPVText = New System.Windows.Forms.Label()
        Me.tbCQRes = New C1.Win.C1Input.C1Label()
        Me.tbCQRec = New C1.Win.C1Input.C1Label()
        Me.lblQResText = New System.Windows.Forms.Label()
        Me.lblQRecText = New System.Windows.Forms.Label()
        Me.lblTQ = New System.Windows.Forms.Label()
        Me.lblPAText = New System.Windows.Forms.Label()
        Me.tbCQ = New C1.Win.C1Input.C1Label()
        Me.tbCPV = New C1.Win.C1Input.C1Label()
        Me.tbCPA = New C1.Win.C1Input.C1Label()
        Me.lblTStock = New System.Windows.Forms.Label()
        Me.tbCQStock = New C1.Win.C1Input.C1Label()
        Me.gbDet.SuspendLayout()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        CType(Me.tbCQRes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCQRec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCQ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCPA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCQStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblScatText
        '
        resources.ApplyResources(Me.lblScatText, "lblScatText")
        '
        'lblFourn
        '
        resources.ApplyResources(Me.lblFourn, "lblFourn")
        '
        'lblTailleText
        '
        resources.ApplyResources(Me.lblTailleText, "lblTailleText")
        '
        'lblCoulText
        '
        resources.ApplyResources(Me.lblCoulText, "lblCoulText")
        '
        'lblSCat
        '
        resources.ApplyResources(Me.lblSCat, "lblSCat")
        '
        'lblTaille
        '
        resources.ApplyResources(Me.lblTaille, "lblTaille")
        '
        'lblLongText
        '
        resources.ApplyResources(Me.lblLongText, "lblLongText")
        '
        'lblCateg
        '
        resources.ApplyResources(Me.lblCateg, "lblCateg")
        '
        'lblModText
        '
        resources.ApplyResources(Me.lblModText, "lblModText")
        '
        'lblCritText
        '
        resources.ApplyResources(Me.lblCritText, "lblCritText")
        '
        'lblCrit
        '
        resources.ApplyResources(Me.lblCrit, "lblCrit")
        '
        'lblCatText
        '
        resources.ApplyResources(Me.lblCatText, "lblCatText")
        '
        'lblObs
        '
        resources.ApplyResources(Me.lblObs, "lblObs")
        '
        'lblObsText
        '
        resources.ApplyResources(Me.lblObsText, "lblObsText")
        '
        'lblEAN
        '
        resources.ApplyResources(Me.lblEAN, "lblEAN")
        '
        'lblEANText
        '
        resources.ApplyResources(Me.lblEANText, "lblEANText")
        '
        'lblCodeB
        '
        resources.ApplyResources(Me.lblCodeB, "lblCodeB")
        '
        'C1Sizer1
        '
        Me.C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.C1Sizer1.Controls.Add(Me.tbCQStock)
        Me.C1Sizer1.Controls.Add(Me.lblTStock)
        Me.C1Sizer1.Controls.Add(Me.lblPVText)
        Me.C1Sizer1.Controls.Add(Me.tbCQRes)
        Me.C1Sizer1.Controls.Add(Me.tbCQRec)
        Me.C1Sizer1.Controls.Add(Me.lblQResText)
        Me.C1Sizer1.Controls.Add(Me.lblQRecText)
        Me.C1Sizer1.Controls.Add(Me.lblTQ)
        Me.C1Sizer1.Controls.Add(Me.lblPAText)
        Me.C1Sizer1.Controls.Add(Me.tbCQ)
        Me.C1Sizer1.Controls.Add(Me.tbCPV)
        Me.C1Sizer1.Controls.Add(Me.tbCPA)
        Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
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
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbCPA, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbCPV, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbCQ, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblPAText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblTQ, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblQRecText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblQResText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbCQRec, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbCQRes, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblPVText, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblTStock, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.tbCQStock, 0)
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
        'lblPVText
        '
        Me.lblPVText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblPVText, "lblPVText")
        Me.lblPVText.Name = "lblPVText"
        '
        'tbCQRes
        '
        Me.tbCQRes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCQRes.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.tbCQRes, "tbCQRes")
        Me.tbCQRes.Name = "tbCQRes"
        '
        'tbCQRec
        '
        Me.tbCQRec.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCQRec.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.tbCQRec, "tbCQRec")
        Me.tbCQRec.Name = "tbCQRec"
        '
        'lblQResText
        '
        Me.lblQResText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblQResText, "lblQResText")
        Me.lblQResText.Name = "lblQResText"
        '
        'lblQRecText
        '
        Me.lblQRecText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblQRecText, "lblQRecText")
        Me.lblQRecText.Name = "lblQRecText"
        '
        'lblTQ
        '
        Me.lblTQ.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblTQ, "lblTQ")
        Me.lblTQ.Name = "lblTQ"
        '
        'lblPAText
        '
        Me.lblPAText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblPAText, "lblPAText")
        Me.lblPAText.Name = "lblPAText"
        '
        'tbCQ
        '
        Me.tbCQ.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCQ.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.tbCQ, "tbCQ")
        Me.tbCQ.Name = "tbCQ"
        '
        'tbCPV
        '
        Me.tbCPV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCPV.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.tbCPV, "tbCPV")
        Me.tbCPV.Name = "tbCPV"
        '
        'tbCPA
        '
        Me.tbCPA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCPA.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.tbCPA, "tbCPA")
        Me.tbCPA.Name = "tbCPA"
        '
        'lblTStock
        '
        Me.lblTStock.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblTStock, "lblTStock")
        Me.lblTStock.Name = "lblTStock"
        '
        'tbCQStock
        '
        Me.tbCQStock.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCQStock.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.tbCQStock, "tbCQStock")
        Me.tbCQStock.Name = "tbCQStock"
        '
        'ucDetArtBon
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "ucDetArtBon"
        Me.gbDet.ResumeLayout(False)
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        CType(Me.tbCQRes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCQRec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCQ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCPA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCQStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
