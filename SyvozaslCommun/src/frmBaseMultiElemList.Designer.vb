<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBaseMultiElemList
    Inherits Syvoza.slTools.frmChkList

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaseMultiElemList))
        Me.gbPreselect = New System.Windows.Forms.GroupBox
        Me.btDelete = New System.Windows.Forms.Button
        Me.cbPreselect = New System.Windows.Forms.ComboBox
        Me.btSave = New System.Windows.Forms.Button
        Me.DSMagSel = New C1.Data.C1DataSet
        Me.dvMag_Sel = New C1.Data.C1DataView
        Me.dvMagSel = New C1.Data.C1DataView
        Me.gbPreselect.SuspendLayout()
        CType(Me.DSMagSel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvMag_Sel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvMagSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        '
        'lstItems
        '
        resources.ApplyResources(Me.lstItems, "lstItems")
        '
        'chkAll
        '
        resources.ApplyResources(Me.chkAll, "chkAll")
        '
        'btCancel
        '
        resources.ApplyResources(Me.btCancel, "btCancel")
        '
        'gbPreselect
        '
        Me.gbPreselect.Controls.Add(Me.btDelete)
        Me.gbPreselect.Controls.Add(Me.cbPreselect)
        Me.gbPreselect.Controls.Add(Me.btSave)
        Me.gbPreselect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbPreselect.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbPreselect, "gbPreselect")
        Me.gbPreselect.Name = "gbPreselect"
        Me.gbPreselect.TabStop = False
        '
        'btDelete
        '
        resources.ApplyResources(Me.btDelete, "btDelete")
        Me.btDelete.Name = "btDelete"
        Me.tTip.SetToolTip(Me.btDelete, resources.GetString("btDelete.ToolTip"))
        '
        'cbPreselect
        '
        Me.cbPreselect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbPreselect, "cbPreselect")
        Me.cbPreselect.Name = "cbPreselect"
        '
        'btSave
        '
        resources.ApplyResources(Me.btSave, "btSave")
        Me.btSave.Name = "btSave"
        Me.tTip.SetToolTip(Me.btSave, resources.GetString("btSave.ToolTip"))
        '
        'DSMagSel
        '
        Me.DSMagSel.CaseSensitive = False
        Me.DSMagSel.DataLibrary = "slDataLibrary"
        Me.DSMagSel.DataLibraryUrl = ""
        Me.DSMagSel.DataSetDef = "DSMagSel"
        Me.DSMagSel.EnforceConstraints = False
        Me.DSMagSel.FillOnRequest = False
        Me.DSMagSel.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSMagSel.Name = "DSMagSel"
        Me.DSMagSel.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSMagSel.SchemaDef = Nothing
        '
        'dvMag_Sel
        '
        Me.dvMag_Sel.DataSet = Me.DSMagSel
        Me.dvMag_Sel.Sort = "idMag"
        Me.dvMag_Sel.TableName = "magSel_Mag"
        Me.dvMag_Sel.TableViewName = ""
        '
        'dvMagSel
        '
        Me.dvMagSel.DataSet = Me.DSMagSel
        Me.dvMagSel.Sort = "nom"
        Me.dvMagSel.TableName = "magSel"
        Me.dvMagSel.TableViewName = ""
        '
        'frmBaseMultiElemList
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbPreselect)
        Me.Name = "frmBaseMultiElemList"
        Me.Controls.SetChildIndex(Me.chkAll, 0)
        Me.Controls.SetChildIndex(Me.btOK, 0)
        Me.Controls.SetChildIndex(Me.btCancel, 0)
        Me.Controls.SetChildIndex(Me.lstItems, 0)
        Me.Controls.SetChildIndex(Me.gbPreselect, 0)
        Me.gbPreselect.ResumeLayout(False)
        CType(Me.DSMagSel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvMag_Sel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvMagSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbPreselect As System.Windows.Forms.GroupBox
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents cbPreselect As System.Windows.Forms.ComboBox
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents DSMagSel As C1.Data.C1DataSet
    Friend WithEvents dvMag_Sel As C1.Data.C1DataView
    Friend WithEvents dvMagSel As C1.Data.C1DataView
End Class
