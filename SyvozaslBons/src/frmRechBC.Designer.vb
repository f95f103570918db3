<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRechBC
    Inherits Syvoza.slBons.frmRechBon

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

    Friend WithEvents btCheckDelivered As System.Windows.Forms.Button
    Friend WithEvents chkLivr As System.Windows.Forms.CheckBox
    Friend WithEvents DSRechBC As C1.Data.C1DataSet
    Friend WithEvents dvCom As C1.Data.C1DataView
    Friend WithEvents dvComL As C1.Data.C1DataView
    Friend WithEvents dvComLivrable As C1.Data.C1DataView
    Friend WithEvents dvComLLivrable As C1.Data.C1DataView
    Friend WithEvents btMenuSelection As C1.Win.C1Input.C1SplitButton
    Friend WithEvents btMnuChangeDateLivr As C1.Win.C1Input.DropDownItem
    Friend WithEvents btMnuMerge As C1.Win.C1Input.DropDownItem
    Friend WithEvents btMnuSolderQttRest As C1.Win.C1Input.DropDownItem
    Friend WithEvents chkIncludeDelivered As System.Windows.Forms.CheckBox

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRechBC))
        Me.btCheckDelivered = New System.Windows.Forms.Button
        Me.chkLivr = New System.Windows.Forms.CheckBox
        Me.DSRechBC = New C1.Data.C1DataSet
        Me.dvCom = New C1.Data.C1DataView
        Me.dvComL = New C1.Data.C1DataView
        Me.chkIncludeDelivered = New System.Windows.Forms.CheckBox
        Me.dvComLivrable = New C1.Data.C1DataView
        Me.dvComLLivrable = New C1.Data.C1DataView
        Me.btMenuSelection = New C1.Win.C1Input.C1SplitButton
        Me.btMnuChangeDateLivr = New C1.Win.C1Input.DropDownItem
        Me.btMnuMerge = New C1.Win.C1Input.DropDownItem
        Me.btMnuSolderQttRest = New C1.Win.C1Input.DropDownItem
        Me.gbFilter.SuspendLayout()
        CType(Me.lblSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSolde.SuspendLayout()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSRechBC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvCom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvComL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvComLivrable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvComLLivrable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ucDateSel
        '
        resources.ApplyResources(Me.ucDateSel, "ucDateSel")
        '
        'gbFilter
        '
        Me.gbFilter.Controls.Add(Me.chkLivr)
        Me.gbFilter.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.gbFilter, "gbFilter")
        Me.gbFilter.Controls.SetChildIndex(Me.lblObs, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.tbObs, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.chkLivr, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.ucDateSel, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.cbFournMag, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.rbAllFournMag, 0)
        Me.gbFilter.Controls.SetChildIndex(Me.rbFournMag, 0)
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
        Me.pnlSolde.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.pnlSolde, "pnlSolde")
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        '
        'lblObs
        '
        resources.ApplyResources(Me.lblObs, "lblObs")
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
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btMenuSelection)
        Me.szDialog.Controls.Add(Me.chkIncludeDelivered)
        Me.szDialog.Controls.Add(Me.btCheckDelivered)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.chkAllMag, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDelete, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btCheckDelivered, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbFilter, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkIncludeDelivered, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btMenuSelection, 0)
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
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 428)
        Me.C1StatusBar1.Size = New System.Drawing.Size(696, 23)
        '
        'btCheckDelivered
        '
        resources.ApplyResources(Me.btCheckDelivered, "btCheckDelivered")
        Me.btCheckDelivered.Name = "btCheckDelivered"
        Me.tTip.SetToolTip(Me.btCheckDelivered, resources.GetString("btCheckDelivered.ToolTip"))
        '
        'chkLivr
        '
        Me.chkLivr.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.chkLivr, "chkLivr")
        Me.chkLivr.Name = "chkLivr"
        Me.tTip.SetToolTip(Me.chkLivr, resources.GetString("chkLivr.ToolTip"))
        '
        'DSRechBC
        '
        Me.DSRechBC.BindingContextCtrl = Me
        Me.DSRechBC.DataLibrary = "slDataLibrary"
        Me.DSRechBC.DataLibraryUrl = ""
        Me.DSRechBC.DataSetDef = "DSRechBC"
        Me.DSRechBC.FillOnRequest = False
        Me.DSRechBC.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSRechBC.Name = "DSRechBC"
        Me.DSRechBC.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSRechBC.SchemaDef = Nothing
        '
        'dvCom
        '
        Me.dvCom.AllowAddNew = False
        Me.dvCom.AllowDelete = False
        Me.dvCom.BindingContextCtrl = Me
        Me.dvCom.DataSet = Me.DSRechBC
        Me.dvCom.ReadOnly = True
        Me.dvCom.TableName = ""
        Me.dvCom.TableViewName = "RechCom"
        '
        'dvComL
        '
        Me.dvComL.AllowAddNew = False
        Me.dvComL.AllowDelete = False
        Me.dvComL.BindingContextCtrl = Me
        Me.dvComL.DataSet = Me.DSRechBC
        Me.dvComL.ReadOnly = True
        Me.dvComL.TableName = ""
        Me.dvComL.TableViewName = "RechComL"
        '
        'chkIncludeDelivered
        '
        resources.ApplyResources(Me.chkIncludeDelivered, "chkIncludeDelivered")
        Me.chkIncludeDelivered.Name = "chkIncludeDelivered"
        Me.tTip.SetToolTip(Me.chkIncludeDelivered, resources.GetString("chkIncludeDelivered.ToolTip"))
        '
        'dvComLivrable
        '
        Me.dvComLivrable.AllowAddNew = False
        Me.dvComLivrable.AllowDelete = False
        Me.dvComLivrable.BindingContextCtrl = Me
        Me.dvComLivrable.DataSet = Me.DSRechBC
        Me.dvComLivrable.ReadOnly = True
        Me.dvComLivrable.TableName = ""
        Me.dvComLivrable.TableViewName = "RechComLivrable"
        '
        'dvComLLivrable
        '
        Me.dvComLLivrable.AllowAddNew = False
        Me.dvComLLivrable.AllowDelete = False
        Me.dvComLLivrable.BindingContextCtrl = Me
        Me.dvComLLivrable.DataSet = Me.DSRechBC
        Me.dvComLLivrable.ReadOnly = True
        Me.dvComLLivrable.TableName = ""
        Me.dvComLLivrable.TableViewName = "RechComLLivrable"
        '
        'btMenuSelection
        '
        Me.btMenuSelection.Items.Add(Me.btMnuChangeDateLivr)
        Me.btMenuSelection.Items.Add(Me.btMnuMerge)
        Me.btMenuSelection.Items.Add(Me.btMnuSolderQttRest)
        resources.ApplyResources(Me.btMenuSelection, "btMenuSelection")
        Me.btMenuSelection.Name = "btMenuSelection"
        Me.tTip.SetToolTip(Me.btMenuSelection, resources.GetString("btMenuSelection.ToolTip"))
        Me.btMenuSelection.UseVisualStyleBackColor = True
        '
        'btMnuChangeDateLivr
        '
        resources.ApplyResources(Me.btMnuChangeDateLivr, "btMnuChangeDateLivr")
        '
        'btMnuMerge
        '
        resources.ApplyResources(Me.btMnuMerge, "btMnuMerge")
        '
        'btMnuSolderQttRest
        '
        resources.ApplyResources(Me.btMnuSolderQttRest, "btMnuSolderQttRest")
        '
        'frmRechBC
        '
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.DarkGray
        Me.Name = "frmRechBC"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        Me.gbFilter.ResumeLayout(False)
        Me.gbFilter.PerformLayout()
        CType(Me.lblSolde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSolde.ResumeLayout(False)
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSRechBC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvCom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvComL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvComLivrable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvComLLivrable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
