<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDetailBCIG
    Inherits Syvoza.slBaseGrid.frmBaseRech

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailBCIG))
        Me.lblTExp = New System.Windows.Forms.Label()
        Me.gbInfo = New System.Windows.Forms.GroupBox()
        Me.tbObs = New System.Windows.Forms.TextBox()
        Me.lblRef = New System.Windows.Forms.Label()
        Me.lblTRef = New System.Windows.Forms.Label()
        Me.lblNum = New System.Windows.Forms.Label()
        Me.lblTNum = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblTObs = New System.Windows.Forms.Label()
        Me.lblTDate = New System.Windows.Forms.Label()
        Me.lblExp = New System.Windows.Forms.Label()
        Me.btCreationDesBonsDeLivraisonInternes = New System.Windows.Forms.Button()
        Me.DSRechBCInterne = New C1.Data.C1DataSet()
        Me.dvCom = New C1.Data.C1DataView()
        Me.btDown = New System.Windows.Forms.Button()
        Me.btUp = New System.Windows.Forms.Button()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        CType(Me.DSRechBCInterne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvCom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'elemSel
        '
        resources.ApplyResources(Me.elemSel, "elemSel")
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
        Me.fgResult.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows
        Me.fgResult.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btCreationDesBonsDeLivraisonInternes)
        Me.szDialog.Controls.Add(Me.btDown)
        Me.szDialog.Controls.Add(Me.btUp)
        Me.szDialog.Controls.Add(Me.gbInfo)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbInfo, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btUp, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDown, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btCreationDesBonsDeLivraisonInternes, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'lblTExp
        '
        Me.lblTExp.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTExp, "lblTExp")
        Me.lblTExp.Name = "lblTExp"
        '
        'gbInfo
        '
        Me.gbInfo.Controls.Add(Me.tbObs)
        Me.gbInfo.Controls.Add(Me.lblRef)
        Me.gbInfo.Controls.Add(Me.lblTRef)
        Me.gbInfo.Controls.Add(Me.lblNum)
        Me.gbInfo.Controls.Add(Me.lblTNum)
        Me.gbInfo.Controls.Add(Me.lblDate)
        Me.gbInfo.Controls.Add(Me.lblTObs)
        Me.gbInfo.Controls.Add(Me.lblTDate)
        Me.gbInfo.Controls.Add(Me.lblExp)
        Me.gbInfo.Controls.Add(Me.lblTExp)
        Me.gbInfo.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.TabStop = False
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        Me.tbObs.ReadOnly = True
        '
        'lblRef
        '
        Me.lblRef.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRef, "lblRef")
        Me.lblRef.Name = "lblRef"
        '
        'lblTRef
        '
        Me.lblTRef.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTRef, "lblTRef")
        Me.lblTRef.Name = "lblTRef"
        '
        'lblNum
        '
        Me.lblNum.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblNum, "lblNum")
        Me.lblNum.Name = "lblNum"
        '
        'lblTNum
        '
        Me.lblTNum.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTNum, "lblTNum")
        Me.lblTNum.Name = "lblTNum"
        '
        'lblDate
        '
        Me.lblDate.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDate, "lblDate")
        Me.lblDate.Name = "lblDate"
        '
        'lblTObs
        '
        Me.lblTObs.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTObs, "lblTObs")
        Me.lblTObs.Name = "lblTObs"
        '
        'lblTDate
        '
        Me.lblTDate.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTDate, "lblTDate")
        Me.lblTDate.Name = "lblTDate"
        '
        'lblExp
        '
        Me.lblExp.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblExp, "lblExp")
        Me.lblExp.Name = "lblExp"
        '
        'btCreationDesBonsDeLivraisonInternes
        '
        resources.ApplyResources(Me.btCreationDesBonsDeLivraisonInternes, "btCreationDesBonsDeLivraisonInternes")
        Me.btCreationDesBonsDeLivraisonInternes.Name = "btCreationDesBonsDeLivraisonInternes"
        Me.btCreationDesBonsDeLivraisonInternes.UseVisualStyleBackColor = True
        '
        'DSRechBCInterne
        '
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
        Me.dvCom.DataSet = Me.DSRechBCInterne
        Me.dvCom.ReadOnly = True
        Me.dvCom.TableName = ""
        Me.dvCom.TableViewName = "RechComInterne"
        '
        'btDown
        '
        resources.ApplyResources(Me.btDown, "btDown")
        Me.btDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btDown.Name = "btDown"
        Me.tTip.SetToolTip(Me.btDown, resources.GetString("btDown.ToolTip"))
        '
        'btUp
        '
        resources.ApplyResources(Me.btUp, "btUp")
        Me.btUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btUp.Name = "btUp"
        Me.tTip.SetToolTip(Me.btUp, resources.GetString("btUp.ToolTip"))
        '
        'frmDetailBCIG
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSearch = True
        Me.Name = "frmDetailBCIG"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.gbInfo.PerformLayout()
        CType(Me.DSRechBCInterne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvCom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents lblTExp As System.Windows.Forms.Label
    Protected Friend WithEvents gbInfo As System.Windows.Forms.GroupBox
    Protected WithEvents lblTDate As System.Windows.Forms.Label
    Protected Friend WithEvents lblTObs As System.Windows.Forms.Label
    Friend WithEvents btCreationDesBonsDeLivraisonInternes As System.Windows.Forms.Button
    Friend WithEvents DSRechBCInterne As C1.Data.C1DataSet
    Friend WithEvents dvCom As C1.Data.C1DataView
    Protected Friend WithEvents lblExp As System.Windows.Forms.Label
    Protected Friend WithEvents lblNum As System.Windows.Forms.Label
    Protected WithEvents lblTNum As System.Windows.Forms.Label
    Protected Friend WithEvents lblDate As System.Windows.Forms.Label
    Protected Friend WithEvents lblRef As System.Windows.Forms.Label
    Protected WithEvents lblTRef As System.Windows.Forms.Label
    Friend WithEvents btDown As Button
    Friend WithEvents btUp As Button
    Friend WithEvents tbObs As TextBox
End Class
