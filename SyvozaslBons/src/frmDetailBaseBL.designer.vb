<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailBaseBL
    Inherits Syvoza.slBons.frmDetailBon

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailBaseBL))
        Me.lblMargeGlobale = New C1.Win.C1Input.C1Label()
        Me.lblGainGlobal = New C1.Win.C1Input.C1Label()
        Me.lblTGainGlobal = New System.Windows.Forms.Label()
        Me.lblTMargeGlobale = New System.Windows.Forms.Label()
        Me.tbObs = New C1.Win.C1Input.C1TextBox()
        Me.lblTObs = New System.Windows.Forms.Label()
        Me.DSDetailBL = New C1.Data.C1DataSet()
        Me.dvDetailBL = New C1.Data.C1DataView()
        Me.dtpDate = New C1.Win.C1Input.C1DateEdit()
        Me.chkPrint = New System.Windows.Forms.CheckBox()
        Me.chkEtiq = New System.Windows.Forms.CheckBox()
        Me.chkAffichageDesPrixDachatExpediteur = New System.Windows.Forms.CheckBox()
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
        CType(Me.lblMargeGlobale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGainGlobal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSDetailBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvDetailBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDate
        '
        resources.ApplyResources(Me.lblDate, "lblDate")
        '
        'gbInfo
        '
        Me.gbInfo.Controls.Add(Me.tbObs)
        Me.gbInfo.Controls.Add(Me.lblTObs)
        Me.gbInfo.Controls.Add(Me.lblMargeGlobale)
        Me.gbInfo.Controls.Add(Me.lblGainGlobal)
        Me.gbInfo.Controls.Add(Me.lblTGainGlobal)
        Me.gbInfo.Controls.Add(Me.lblTMargeGlobale)
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        Me.gbInfo.Controls.SetChildIndex(Me.tbNum, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblNum, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTMargeGlobale, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTGainGlobal, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblGainGlobal, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblMargeGlobale, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTObs, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.tbObs, 0)
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        '
        'dvBon
        '
        Me.dvBon.TableViewName = "LivraisonRetour"
        '
        'lblNum
        '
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
        '
        'fgResult
        '
        Me.fgResult.Rows.DefaultSize = 17
        '
        'fgResult
        '
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.Controls.Add(Me.chkAffichageDesPrixDachatExpediteur)
        Me.szDialog.Controls.Add(Me.chkPrint)
        Me.szDialog.Controls.Add(Me.dtpDate)
        Me.szDialog.Controls.Add(Me.chkEtiq)
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.chkEtiq, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.dtpDate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblTDate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblTDest, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblDest, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblDate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btOK, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbInfo, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblTSource, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblSource, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrintEtiq, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkShowCoul, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkAffichageDesPrixDachatExpediteur, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'lblMargeGlobale
        '
        resources.ApplyResources(Me.lblMargeGlobale, "lblMargeGlobale")
        Me.lblMargeGlobale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMargeGlobale.Name = "lblMargeGlobale"
        '
        'lblGainGlobal
        '
        resources.ApplyResources(Me.lblGainGlobal, "lblGainGlobal")
        Me.lblGainGlobal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGainGlobal.Name = "lblGainGlobal"
        '
        'lblTGainGlobal
        '
        resources.ApplyResources(Me.lblTGainGlobal, "lblTGainGlobal")
        Me.lblTGainGlobal.Name = "lblTGainGlobal"
        '
        'lblTMargeGlobale
        '
        resources.ApplyResources(Me.lblTMargeGlobale, "lblTMargeGlobale")
        Me.lblTMargeGlobale.Name = "lblTMargeGlobale"
        '
        'tbObs
        '
        Me.tbObs.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dvBon, "obs", True))
        Me.tbObs.Label = Me.lblTObs
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        '
        'lblTObs
        '
        Me.lblTObs.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblTObs, "lblTObs")
        Me.lblTObs.Name = "lblTObs"
        '
        'DSDetailBL
        '
        Me.DSDetailBL.DataLibrary = "slDataLibrary"
        Me.DSDetailBL.DataLibraryUrl = ""
        Me.DSDetailBL.DataSetDef = "DSDetailBL"
        Me.DSDetailBL.EnforceConstraints = False
        Me.DSDetailBL.FillOnRequest = False
        Me.DSDetailBL.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSDetailBL.Name = "DSDetailBL"
        Me.DSDetailBL.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSDetailBL.SchemaDef = Nothing
        '
        'dvDetailBL
        '
        Me.dvDetailBL.AllowAddNew = False
        Me.dvDetailBL.AllowDelete = False
        Me.dvDetailBL.DataSet = Me.DSDetailBL
        Me.dvDetailBL.ReadOnly = True
        Me.dvDetailBL.TableName = ""
        Me.dvDetailBL.TableViewName = "DetailBL"
        '
        'dtpDate
        '
        resources.ApplyResources(Me.dtpDate, "dtpDate")
        Me.dtpDate.Calendar.ShowClearButton = CType(resources.GetObject("dtpDate.Calendar.ShowClearButton"), Boolean)
        Me.dtpDate.Calendar.ShowToday = True
        Me.dtpDate.Name = "dtpDate"
        '
        'chkPrint
        '
        resources.ApplyResources(Me.chkPrint, "chkPrint")
        Me.chkPrint.Name = "chkPrint"
        '
        'chkEtiq
        '
        resources.ApplyResources(Me.chkEtiq, "chkEtiq")
        Me.chkEtiq.Name = "chkEtiq"
        '
        'chkAffichageDesPrixDachatExpediteur
        '
        resources.ApplyResources(Me.chkAffichageDesPrixDachatExpediteur, "chkAffichageDesPrixDachatExpediteur")
        Me.chkAffichageDesPrixDachatExpediteur.Name = "chkAffichageDesPrixDachatExpediteur"
        Me.chkAffichageDesPrixDachatExpediteur.UseVisualStyleBackColor = True
        '
        'frmDetailBaseBL
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "frmDetailBaseBL"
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
        CType(Me.lblMargeGlobale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGainGlobal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSDetailBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvDetailBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected Friend WithEvents lblMargeGlobale As C1.Win.C1Input.C1Label
    Protected Friend WithEvents lblGainGlobal As C1.Win.C1Input.C1Label
    Protected Friend WithEvents lblTGainGlobal As System.Windows.Forms.Label
    Protected Friend WithEvents lblTMargeGlobale As System.Windows.Forms.Label
    Protected Friend WithEvents tbObs As C1.Win.C1Input.C1TextBox
    Protected Friend WithEvents lblTObs As System.Windows.Forms.Label
    Protected Friend WithEvents DSDetailBL As C1.Data.C1DataSet
    Protected Friend WithEvents dvDetailBL As C1.Data.C1DataView
    Protected Friend WithEvents dtpDate As C1.Win.C1Input.C1DateEdit
    Protected Friend WithEvents chkPrint As System.Windows.Forms.CheckBox
    Protected Friend WithEvents chkEtiq As System.Windows.Forms.CheckBox
    Protected Friend WithEvents chkAffichageDesPrixDachatExpediteur As System.Windows.Forms.CheckBox
End Class
