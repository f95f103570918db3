Imports C1.Win.C1Input

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailBaseBC
    Inherits frmDetailBon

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailBaseBC))
        Me.tbObs = New C1.Win.C1Input.C1TextBox()
        Me.lblTObs = New System.Windows.Forms.Label()
        Me.tbRemise = New C1.Win.C1Input.C1NumericEdit()
        Me.lblRemise = New System.Windows.Forms.Label()
        Me.lblTDateLiv = New System.Windows.Forms.Label()
        Me.dtpLivraison = New C1.Win.C1Input.C1DateEdit()
        Me.DSDetailBC = New C1.Data.C1DataSet()
        Me.dvDetailBC = New C1.Data.C1DataView()
        Me.lblMargeGlobale = New C1.Win.C1Input.C1Label()
        Me.lblGainGlobal = New C1.Win.C1Input.C1Label()
        Me.lblTGainGlobal = New System.Windows.Forms.Label()
        Me.lblTMargeGlobale = New System.Windows.Forms.Label()
        Me.chkAffichageDesPrixDachatExpediteur = New System.Windows.Forms.CheckBox()
        Me.btChangeRemise = New System.Windows.Forms.Button()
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
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpLivraison, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSDetailBC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvDetailBC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMargeGlobale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGainGlobal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbInfo
        '
        Me.gbInfo.Controls.Add(Me.btChangeRemise)
        Me.gbInfo.Controls.Add(Me.lblMargeGlobale)
        Me.gbInfo.Controls.Add(Me.lblGainGlobal)
        Me.gbInfo.Controls.Add(Me.lblTGainGlobal)
        Me.gbInfo.Controls.Add(Me.lblTMargeGlobale)
        Me.gbInfo.Controls.Add(Me.tbObs)
        Me.gbInfo.Controls.Add(Me.tbRemise)
        Me.gbInfo.Controls.Add(Me.lblRemise)
        Me.gbInfo.Controls.Add(Me.lblTObs)
        Me.gbInfo.Controls.Add(Me.lblTDateLiv)
        Me.gbInfo.Controls.Add(Me.dtpLivraison)
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        Me.gbInfo.Controls.SetChildIndex(Me.tbNum, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblNum, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.dtpLivraison, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTDateLiv, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTObs, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblRemise, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.tbRemise, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.tbObs, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTMargeGlobale, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblTGainGlobal, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblGainGlobal, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.lblMargeGlobale, 0)
        Me.gbInfo.Controls.SetChildIndex(Me.btChangeRemise, 0)
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        '
        'dvBon
        '
        Me.dvBon.TableViewName = "Commande"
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
        'fgResult
        '
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.Controls.Add(Me.chkAffichageDesPrixDachatExpediteur)
        Me.szDialog.Controls.SetChildIndex(Me.chkAffichageDesPrixDachatExpediteur, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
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
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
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
        Me.lblTObs.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTObs, "lblTObs")
        Me.lblTObs.Name = "lblTObs"
        '
        'tbRemise
        '
        resources.ApplyResources(Me.tbRemise, "tbRemise")
        Me.tbRemise.ErrorInfo.ErrorMessage = resources.GetString("tbRemise.ErrorInfo.ErrorMessage")
        Me.tbRemise.ErrorInfo.ErrorMessageCaption = resources.GetString("tbRemise.ErrorInfo.ErrorMessageCaption")
        Me.tbRemise.Label = Me.lblRemise
        Me.tbRemise.Name = "tbRemise"
        Me.tbRemise.NumericInputKeys = C1.Win.C1Input.NumericInputKeyFlags.P
        Me.tbRemise.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("tbRemise.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval)})
        Me.tbRemise.ReadOnly = True
        Me.tTip.SetToolTip(Me.tbRemise, resources.GetString("tbRemise.ToolTip"))
        '
        'lblRemise
        '
        Me.lblRemise.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblRemise, "lblRemise")
        Me.lblRemise.Name = "lblRemise"
        '
        'lblTDateLiv
        '
        Me.lblTDateLiv.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTDateLiv, "lblTDateLiv")
        Me.lblTDateLiv.Name = "lblTDateLiv"
        '
        'dtpLivraison
        '
        Me.dtpLivraison.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dvBon, "dateLiv", True))
        resources.ApplyResources(Me.dtpLivraison, "dtpLivraison")
        Me.dtpLivraison.Label = Me.lblTDateLiv
        Me.dtpLivraison.Name = "dtpLivraison"
        '
        'DSDetailBC
        '
        Me.DSDetailBC.DataLibrary = "slDataLibrary"
        Me.DSDetailBC.DataLibraryUrl = ""
        Me.DSDetailBC.DataSetDef = "DSDetailBC"
        Me.DSDetailBC.EnforceConstraints = False
        Me.DSDetailBC.FillOnRequest = False
        Me.DSDetailBC.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSDetailBC.Name = "DSDetailBC"
        Me.DSDetailBC.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSDetailBC.SchemaDef = Nothing
        '
        'dvDetailBC
        '
        Me.dvDetailBC.AllowAddNew = False
        Me.dvDetailBC.AllowDelete = False
        Me.dvDetailBC.DataSet = Me.DSDetailBC
        Me.dvDetailBC.ReadOnly = True
        Me.dvDetailBC.TableName = ""
        Me.dvDetailBC.TableViewName = "DetailBC"
        '
        'lblMargeGlobale
        '
        Me.lblMargeGlobale.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMargeGlobale, "lblMargeGlobale")
        Me.lblMargeGlobale.Name = "lblMargeGlobale"
        '
        'lblGainGlobal
        '
        Me.lblGainGlobal.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblGainGlobal, "lblGainGlobal")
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
        'chkAffichageDesPrixDachatExpediteur
        '
        resources.ApplyResources(Me.chkAffichageDesPrixDachatExpediteur, "chkAffichageDesPrixDachatExpediteur")
        Me.chkAffichageDesPrixDachatExpediteur.Name = "chkAffichageDesPrixDachatExpediteur"
        Me.chkAffichageDesPrixDachatExpediteur.UseVisualStyleBackColor = True
        '
        'btChangeRemise
        '
        resources.ApplyResources(Me.btChangeRemise, "btChangeRemise")
        Me.btChangeRemise.Name = "btChangeRemise"
        Me.btChangeRemise.UseVisualStyleBackColor = True
        '
        'frmDetailBaseBC
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "frmDetailBaseBC"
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
        CType(Me.tbObs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbRemise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpLivraison, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSDetailBC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvDetailBC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMargeGlobale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGainGlobal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected Friend WithEvents tbObs As C1.Win.C1Input.C1TextBox
    Protected Friend WithEvents lblTObs As System.Windows.Forms.Label
    Protected Friend WithEvents tbRemise As C1.Win.C1Input.C1NumericEdit
    Protected Friend WithEvents lblRemise As System.Windows.Forms.Label
    Protected Friend WithEvents lblTDateLiv As System.Windows.Forms.Label
    Protected Friend WithEvents dtpLivraison As C1.Win.C1Input.C1DateEdit
    Protected Friend WithEvents DSDetailBC As C1.Data.C1DataSet
    Protected Friend WithEvents dvDetailBC As C1.Data.C1DataView
    Protected Friend WithEvents lblMargeGlobale As C1.Win.C1Input.C1Label
    Protected Friend WithEvents lblGainGlobal As C1.Win.C1Input.C1Label
    Protected Friend WithEvents lblTGainGlobal As System.Windows.Forms.Label
    Protected Friend WithEvents lblTMargeGlobale As System.Windows.Forms.Label
    Protected Friend WithEvents chkAffichageDesPrixDachatExpediteur As System.Windows.Forms.CheckBox
    Protected Friend WithEvents btChangeRemise As System.Windows.Forms.Button


End Class
