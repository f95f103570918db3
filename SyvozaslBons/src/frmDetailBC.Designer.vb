<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailBC
    Inherits Syvoza.slBons.frmDetailBaseBC

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailBC))
        Me.cbEtat = New System.Windows.Forms.ComboBox
        Me.lblTEtat = New System.Windows.Forms.Label
        Me.lblEtat = New C1.Win.C1Input.C1Label
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpLivraison, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSDetailBC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvDetailBC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMargeGlobale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGainGlobal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        CType(Me.lblDest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSBon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvBon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEtat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        '
        'lblTObs
        '
        resources.ApplyResources(Me.lblTObs, "lblTObs")
        '
        'tbRemise
        '
        Me.tbRemise.ErrorInfo.ErrorMessage = resources.GetString("tbRemise.ErrorInfo.ErrorMessage")
        Me.tbRemise.ErrorInfo.ErrorMessageCaption = resources.GetString("tbRemise.ErrorInfo.ErrorMessageCaption")
        Me.tbRemise.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbRemise.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals1"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals2"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals3"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals4"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals5"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals6"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals7"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals8"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals9"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals10"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals11"), C1.Win.C1Input.ValueInterval)})
        resources.ApplyResources(Me.tbRemise, "tbRemise")
        Me.tTip.SetToolTip(Me.tbRemise, resources.GetString("tbRemise.ToolTip"))
        '
        'lblRemise
        '
        resources.ApplyResources(Me.lblRemise, "lblRemise")
        '
        'lblTDateLiv
        '
        resources.ApplyResources(Me.lblTDateLiv, "lblTDateLiv")
        '
        'dtpLivraison
        '
        resources.ApplyResources(Me.dtpLivraison, "dtpLivraison")
        '
        'lblMargeGlobale
        '
        resources.ApplyResources(Me.lblMargeGlobale, "lblMargeGlobale")
        '
        'lblGainGlobal
        '
        resources.ApplyResources(Me.lblGainGlobal, "lblGainGlobal")
        '
        'lblTGainGlobal
        '
        resources.ApplyResources(Me.lblTGainGlobal, "lblTGainGlobal")
        '
        'lblTMargeGlobale
        '
        resources.ApplyResources(Me.lblTMargeGlobale, "lblTMargeGlobale")
        '
        'chkAffichageDesPrixDachatExpediteur
        '
        resources.ApplyResources(Me.chkAffichageDesPrixDachatExpediteur, "chkAffichageDesPrixDachatExpediteur")
        '
        'btChangeRemise
        '
        resources.ApplyResources(Me.btChangeRemise, "btChangeRemise")
        '
        'gbInfo
        '
        Me.gbInfo.Controls.Add(Me.cbEtat)
        Me.gbInfo.Controls.Add(Me.lblTEtat)
        Me.gbInfo.Controls.Add(Me.lblEtat)
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        Me.gbInfo.Controls.SetChildIndex(Me.btChangeRemise, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTMargeGlobale, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTGainGlobal, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblGainGlobal, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblMargeGlobale, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.tbNum, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblNum, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.dtpLivraison, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTDateLiv, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTObs, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblRemise, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.tbRemise, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblEtat, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTEtat, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.cbEtat, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.tbObs, 0)
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        '
        'lblTDest
        '
        resources.ApplyResources(Me.lblTDest, "lblTDest")
        '
        'btPrintEtiq
        '
        resources.ApplyResources(Me.btPrintEtiq, "btPrintEtiq")
        '
        'pbColis
        '
        Me.tTip.SetToolTip(Me.pbColis, resources.GetString("pbColis.ToolTip"))
        '
        'chkShowCoul
        '
        resources.ApplyResources(Me.chkShowCoul, "chkShowCoul")
        '
        'fgResult
        '
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'cbEtat
        '
        Me.cbEtat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbEtat, "cbEtat")
        Me.cbEtat.Name = "cbEtat"
        '
        'lblTEtat
        '
        Me.lblTEtat.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTEtat, "lblTEtat")
        Me.lblTEtat.Name = "lblTEtat"
        '
        'lblEtat
        '
        Me.lblEtat.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dvBon, "etat", True))
        Me.lblEtat.DataType = GetType(Byte)
        resources.ApplyResources(Me.lblEtat, "lblEtat")
        Me.lblEtat.Name = "lblEtat"
        '
        'frmDetailBC
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "frmDetailBC"
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpLivraison, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSDetailBC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvDetailBC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMargeGlobale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGainGlobal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        CType(Me.lblDest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSBon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvBon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEtat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Protected Friend WithEvents cbEtat As System.Windows.Forms.ComboBox
	Protected Friend WithEvents lblTEtat As System.Windows.Forms.Label
	Protected Friend WithEvents lblEtat As C1.Win.C1Input.C1Label
End Class
