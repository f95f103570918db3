<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailBLInterne
    Inherits Syvoza.slBons.frmDetailBaseBL

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailBLInterne))
        Me.lblMarge = New System.Windows.Forms.Label()
        Me.tbMarge = New C1.Win.C1Input.C1NumericEdit()
        Me.btChangeDest = New System.Windows.Forms.Button()
        Me.btChanges = New System.Windows.Forms.Button()
        Me.chkPointe = New System.Windows.Forms.CheckBox()
        Me.btChangeMarge = New System.Windows.Forms.Button()
        CType(Me.lblMargeGlobale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGainGlobal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSDetailBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvDetailBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        '
        'lblTObs
        '
        Me.lblTObs.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTObs, "lblTObs")
        '
        'dtpDate
        '
        Me.dtpDate.Calendar.ShowClearButton = CType(resources.GetObject("dtpDate.Calendar.ShowClearButton"), Boolean)
        Me.dtpDate.Calendar.ShowToday = True
        resources.ApplyResources(Me.dtpDate, "dtpDate")
        '
        'chkPrint
        '
        resources.ApplyResources(Me.chkPrint, "chkPrint")
        '
        'chkEtiq
        '
        resources.ApplyResources(Me.chkEtiq, "chkEtiq")
        '
        'chkAffichageDesPrixDachatExpediteur
        '
        resources.ApplyResources(Me.chkAffichageDesPrixDachatExpediteur, "chkAffichageDesPrixDachatExpediteur")
        '
        'lblDate
        '
        resources.ApplyResources(Me.lblDate, "lblDate")
        '
        'lblTDate
        '
        resources.ApplyResources(Me.lblTDate, "lblTDate")
        '
        'gbInfo
        '
        Me.gbInfo.Controls.Add(Me.btChangeMarge)
        Me.gbInfo.Controls.Add(Me.btChanges)
        Me.gbInfo.Controls.Add(Me.lblMarge)
        Me.gbInfo.Controls.Add(Me.tbMarge)
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        Me.gbInfo.Controls.SetChildIndex(Me.lblTObs, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.tbObs, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.tbNum, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblNum, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTMargeGlobale, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTGainGlobal, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblGainGlobal, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblMargeGlobale, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.tbMarge, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblMarge, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.btChanges, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.btChangeMarge, 0)
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        '
        'lblDest
        '
        resources.ApplyResources(Me.lblDest, "lblDest")
        '
        'lblTDest
        '
        resources.ApplyResources(Me.lblTDest, "lblTDest")
        '
        'lblSource
        '
        resources.ApplyResources(Me.lblSource, "lblSource")
        '
        'lblTSource
        '
        resources.ApplyResources(Me.lblTSource, "lblTSource")
        '
        'lblNum
        '
        Me.lblNum.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblNum, "lblNum")
        '
        'tbNum
        '
        resources.ApplyResources(Me.tbNum, "tbNum")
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
        'gbResult
        '
        resources.ApplyResources(Me.gbResult, "gbResult")
        '
        'fgResult
        '
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.chkPointe)
        Me.szDialog.Controls.Add(Me.btChangeDest)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.chkAffichageDesPrixDachatExpediteur, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkEtiq, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkShowCoul, 0)
        Me.szDialog.Controls.SetChildIndex(Me.dtpDate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btOK, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblTDate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblDest, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblDate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblTDest, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblSource, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btChangeDest, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkPointe, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblTSource, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbInfo, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrintEtiq, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'lblMarge
        '
        Me.lblMarge.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblMarge, "lblMarge")
        Me.lblMarge.Name = "lblMarge"
        '
        'tbMarge
        '
        resources.ApplyResources(Me.tbMarge, "tbMarge")
        Me.tbMarge.ErrorInfo.ErrorMessage = resources.GetString("tbMarge.ErrorInfo.ErrorMessage")
        Me.tbMarge.ErrorInfo.ErrorMessageCaption = resources.GetString("tbMarge.ErrorInfo.ErrorMessageCaption")
        Me.tbMarge.Name = "tbMarge"
        Me.tbMarge.NumericInputKeys = CType(64, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbMarge.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbMarge.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        Me.tTip.SetToolTip(Me.tbMarge, resources.GetString("tbMarge.ToolTip"))
        '
        'btChangeDest
        '
        resources.ApplyResources(Me.btChangeDest, "btChangeDest")
        Me.btChangeDest.Name = "btChangeDest"
        '
        'btChanges
        '
        resources.ApplyResources(Me.btChanges, "btChanges")
        Me.btChanges.Image = Global.Syvoza.slBons.My.Resources.Resources.ChangeAsk_16
        Me.btChanges.Name = "btChanges"
        Me.btChanges.UseVisualStyleBackColor = True
        '
        'chkPointe
        '
        Me.chkPointe.Checked = True
        Me.chkPointe.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkPointe, "chkPointe")
        Me.chkPointe.Name = "chkPointe"
        Me.tTip.SetToolTip(Me.chkPointe, resources.GetString("chkPointe.ToolTip"))
        '
        'btChangeMarge
        '
        resources.ApplyResources(Me.btChangeMarge, "btChangeMarge")
        Me.btChangeMarge.Name = "btChangeMarge"
        Me.btChangeMarge.UseVisualStyleBackColor = True
        '
        'frmDetailBLInterne
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "frmDetailBLInterne"
        CType(Me.lblMargeGlobale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGainGlobal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSDetailBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvDetailBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.gbInfo.PerformLayout()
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
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMarge As System.Windows.Forms.Label
    Friend WithEvents tbMarge As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents btChangeDest As System.Windows.Forms.Button
    Friend WithEvents btChanges As System.Windows.Forms.Button
    Friend WithEvents chkPointe As System.Windows.Forms.CheckBox
    Friend WithEvents btChangeMarge As System.Windows.Forms.Button

End Class
