<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRechBCInterne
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

    Friend WithEvents DSRechBCInterne As C1.Data.C1DataSet
    Friend WithEvents dvCom As C1.Data.C1DataView
    Friend WithEvents dvComLivrable As C1.Data.C1DataView
    Protected Friend WithEvents btUpdate As System.Windows.Forms.Button
    Protected Friend WithEvents chkIncludeDelivered As System.Windows.Forms.CheckBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRechBCInterne))
        Me.DSRechBCInterne = New C1.Data.C1DataSet()
        Me.dvCom = New C1.Data.C1DataView()
        Me.chkIncludeDelivered = New System.Windows.Forms.CheckBox()
        Me.dvComLivrable = New C1.Data.C1DataView()
        Me.btUpdate = New System.Windows.Forms.Button()
        Me.gbFilter.SuspendLayout()
        CType(Me.lblSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSolde.SuspendLayout()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSRechBCInterne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvCom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvComLivrable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ucDateSel
        '
        resources.ApplyResources(Me.ucDateSel, "ucDateSel")
        '
        'gbFilter
        '
        Me.gbFilter.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.gbFilter, "gbFilter")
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
        '
        'btDelete
        '
        resources.ApplyResources(Me.btDelete, "btDelete")
        Me.tTip.SetToolTip(Me.btDelete, resources.GetString("btDelete.ToolTip"))
        '
        'elemSel
        '
        Me.elemSel.Title = "Expéditeur: "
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
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.chkIncludeDelivered)
        Me.szDialog.Controls.Add(Me.btUpdate)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.btDelete, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btUpdate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbFilter, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkIncludeDelivered, 0)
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
        '
        'DSRechBCInterne
        '
        Me.DSRechBCInterne.BindingContextCtrl = Me
        Me.DSRechBCInterne.DataLibrary = "slDataLibrary"
        Me.DSRechBCInterne.DataLibraryUrl = ""
        Me.DSRechBCInterne.DataSetDef = "DSRechBCInterne"
        Me.DSRechBCInterne.FillOnRequest = False
        Me.DSRechBCInterne.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSRechBCInterne.Name = "DSRechBCInterne"
        Me.DSRechBCInterne.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSRechBCInterne.SchemaDef = Nothing
        '
        'dvCom
        '
        Me.dvCom.AllowAddNew = False
        Me.dvCom.AllowDelete = False
        Me.dvCom.BindingContextCtrl = Me
        Me.dvCom.DataSet = Me.DSRechBCInterne
        Me.dvCom.ReadOnly = True
        Me.dvCom.TableName = ""
        Me.dvCom.TableViewName = "RechComInterne"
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
        Me.dvComLivrable.DataSet = Me.DSRechBCInterne
        Me.dvComLivrable.ReadOnly = True
        Me.dvComLivrable.TableName = ""
        Me.dvComLivrable.TableViewName = "RechComInterneLivrable"
        '
        'btUpdate
        '
        resources.ApplyResources(Me.btUpdate, "btUpdate")
        Me.btUpdate.Name = "btUpdate"
        Me.tTip.SetToolTip(Me.btUpdate, resources.GetString("btUpdate.ToolTip"))
        '
        'frmRechBCInterne
        '
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.DarkGray
        Me.Name = "frmRechBCInterne"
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
        CType(Me.DSRechBCInterne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvCom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvComLivrable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
