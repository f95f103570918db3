<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRechBL
    Inherits frmRechBon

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

    Friend WithEvents DSRechBL As C1.Data.C1DataSet
    Friend WithEvents dvLivr As C1.Data.C1DataView
    Protected WithEvents btMerge As System.Windows.Forms.Button
    Protected Friend WithEvents chkAvecFact As System.Windows.Forms.CheckBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRechBL))
        Me.chkAvecFact = New System.Windows.Forms.CheckBox()
        Me.DSRechBL = New C1.Data.C1DataSet()
        Me.dvLivr = New C1.Data.C1DataView()
        Me.btMerge = New System.Windows.Forms.Button()
        Me.gbFilter.SuspendLayout()
        CType(Me.lblSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSolde.SuspendLayout()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSRechBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvLivr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ucDateSel
        '
        resources.ApplyResources(Me.ucDateSel, "ucDateSel")
        '
        'gbFilter
        '
        Me.gbFilter.Controls.Add(Me.chkAvecFact)
        Me.gbFilter.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.gbFilter, "gbFilter")
        Me.gbFilter.Controls.SetChildIndex(Me.lblObs, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.tbObs, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.ucDateSel, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.cbFournMag, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.rbAllFournMag, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.rbFournMag, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.chkAvecFact, 0)
        '
        'lblSolde
        '
        resources.ApplyResources(Me.lblSolde, "lblSolde")
        '
        'rbFournMag
        '
        resources.ApplyResources(Me.rbFournMag, "rbFournMag")
        '
        'rbAllFournMag
        '
        resources.ApplyResources(Me.rbAllFournMag, "rbAllFournMag")
        '
        'cbFournMag
        '
        resources.ApplyResources(Me.cbFournMag, "cbFournMag")
        '
        'pnlSolde
        '
        Me.pnlSolde.BackColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.pnlSolde, "pnlSolde")
        '
        'chkAllMag
        '
        resources.ApplyResources(Me.chkAllMag, "chkAllMag")
        '
        'btDelete
        '
        resources.ApplyResources(Me.btDelete, "btDelete")
        Me.tTip.SetToolTip(Me.btDelete, resources.GetString("btDelete.ToolTip"))
        '
        'lblNoResult
        '
        resources.ApplyResources(Me.lblNoResult, "lblNoResult")
        '
        'btSearch
        '
        resources.ApplyResources(Me.btSearch, "btSearch")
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
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btMerge)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.chkAllMag, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbFilter, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDelete, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btMerge, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 449)
        Me.C1StatusBar1.Size = New System.Drawing.Size(632, 23)
        '
        'chkAvecFact
        '
        Me.chkAvecFact.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.chkAvecFact, "chkAvecFact")
        Me.chkAvecFact.Name = "chkAvecFact"
        '
        'DSRechBL
        '
        Me.DSRechBL.BindingContextCtrl = Me
        Me.DSRechBL.DataLibrary = "slDataLibrary"
        Me.DSRechBL.DataLibraryUrl = ""
        Me.DSRechBL.DataSetDef = "DSRechBL"
        Me.DSRechBL.FillOnRequest = False
        Me.DSRechBL.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSRechBL.Name = "DSRechBL"
        Me.DSRechBL.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSRechBL.SchemaDef = Nothing
        '
        'dvLivr
        '
        Me.dvLivr.AllowAddNew = False
        Me.dvLivr.AllowDelete = False
        Me.dvLivr.BindingContextCtrl = Me
        Me.dvLivr.DataSet = Me.DSRechBL
        Me.dvLivr.ReadOnly = True
        Me.dvLivr.TableName = ""
        Me.dvLivr.TableViewName = "RechLiv"
        '
        'btMerge
        '
        resources.ApplyResources(Me.btMerge, "btMerge")
        Me.btMerge.Name = "btMerge"
        Me.btMerge.UseVisualStyleBackColor = True
        '
        'frmRechBL
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "frmRechBL"
        Me.gbFilter.ResumeLayout(False)
        Me.gbFilter.PerformLayout()
        CType(Me.lblSolde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSolde.ResumeLayout(False)
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSRechBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvLivr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
