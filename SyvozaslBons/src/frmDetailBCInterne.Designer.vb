<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailBCInterne
    Inherits Syvoza.slBons.frmDetailBaseBC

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailBCInterne))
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
        Me.SuspendLayout()
        '
        'lblTObs
        '
        resources.ApplyResources(Me.lblTObs, "lblTObs")
        '
        'tbRemise
        '
        Me.tbRemise.ErrorInfo.ErrorMessage = resources.GetString("tbRemise.ErrorInfo.ErrorMessage")
        Me.tbRemise.ErrorInfo.ErrorMessageCaption = resources.GetString("tbRemise.ErrorInfo.ErrorMessageCaption")
        Me.tbRemise.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbRemise.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals1"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals2"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals3"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals4"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals5"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals6"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals7"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals8"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals9"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals10"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals11"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals12"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals13"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals14"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals15"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals16"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("tbRemise.PostValidation.Intervals17"), C1.Win.C1Input.ValueInterval)})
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
        'lblGainGlobal
        '
        resources.ApplyResources(Me.lblGainGlobal, "lblGainGlobal")
        '
        'lblTGainGlobal
        '
        resources.ApplyResources(Me.lblTGainGlobal, "lblTGainGlobal")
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
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        '
        'lblTDest
        '
        resources.ApplyResources(Me.lblTDest, "lblTDest")
        '
        'lblTSource
        '
        resources.ApplyResources(Me.lblTSource, "lblTSource")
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
        'frmDetailBCInterne
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "frmDetailBCInterne"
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
