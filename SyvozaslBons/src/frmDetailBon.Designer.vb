Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1List

Partial Class frmDetailBon
    Inherits slBaseGrid.frmBaseGrid

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Protected Friend WithEvents lblDate As C1.Win.C1Input.C1Label
    Protected WithEvents lblTDate As System.Windows.Forms.Label
    Protected Friend WithEvents gbInfo As System.Windows.Forms.GroupBox
    Protected Friend WithEvents btOK As System.Windows.Forms.Button
    Protected Friend WithEvents lblDest As C1.Win.C1Input.C1Label
    Protected WithEvents lblTDest As System.Windows.Forms.Label
    Protected Friend WithEvents lblSource As C1.Win.C1Input.C1Label
    Protected WithEvents lblTSource As System.Windows.Forms.Label
    Protected Friend WithEvents DSBon As C1.Data.C1DataSet
    Protected Friend WithEvents dvBon As C1.Data.C1DataView
    Protected Friend WithEvents lblNum As System.Windows.Forms.Label
    Protected Friend WithEvents tbNum As C1.Win.C1Input.C1TextBox
    Protected Friend WithEvents btPrintEtiq As System.Windows.Forms.Button
    Protected Friend WithEvents pbColis As System.Windows.Forms.PictureBox
    Friend WithEvents RibbonSeparator2 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents cmd_CreateColis As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents cmd_AddCode As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents cmd_DorsatecLots As C1.Win.C1Ribbon.RibbonButton
    Protected Friend WithEvents chkShowCoul As System.Windows.Forms.CheckBox

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée avec le Concepteur Windows Form.  
    'Ne la modifiez pas avec l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailBon))
        Me.lblDate = New C1.Win.C1Input.C1Label()
        Me.lblDest = New C1.Win.C1Input.C1Label()
        Me.lblTDest = New System.Windows.Forms.Label()
        Me.lblTDate = New System.Windows.Forms.Label()
        Me.btOK = New System.Windows.Forms.Button()
        Me.gbInfo = New System.Windows.Forms.GroupBox()
        Me.lblNum = New System.Windows.Forms.Label()
        Me.tbNum = New C1.Win.C1Input.C1TextBox()
        Me.dvBon = New C1.Data.C1DataView()
        Me.DSBon = New C1.Data.C1DataSet()
        Me.lblSource = New C1.Win.C1Input.C1Label()
        Me.lblTSource = New System.Windows.Forms.Label()
        Me.btPrintEtiq = New System.Windows.Forms.Button()
        Me.chkShowCoul = New System.Windows.Forms.CheckBox()
        Me.pbColis = New System.Windows.Forms.PictureBox()
        Me.cmd_CreateColis = New C1.Win.C1Ribbon.RibbonButton()
        Me.RibbonSeparator2 = New C1.Win.C1Ribbon.RibbonSeparator()
        Me.cmd_AddCode = New C1.Win.C1Ribbon.RibbonButton()
        Me.cmd_DorsatecLots = New C1.Win.C1Ribbon.RibbonButton()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        CType(Me.tbNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvBon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSBon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbResult
        '
        Me.gbResult.Controls.Add(Me.pbColis)
        resources.ApplyResources(Me.gbResult, "gbResult")
        Me.gbResult.Controls.SetChildIndex(Me.fgResult, 0)
        Me.gbResult.Controls.SetChildIndex(Me.pbColis, 0)
        '
        'fgResult
        '
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = 0
        '
        'szDialog
        '
        Me.szDialog.Controls.Add(Me.chkShowCoul)
        Me.szDialog.Controls.Add(Me.btPrintEtiq)
        Me.szDialog.Controls.Add(Me.lblSource)
        Me.szDialog.Controls.Add(Me.lblTSource)
        Me.szDialog.Controls.Add(Me.gbInfo)
        Me.szDialog.Controls.Add(Me.btOK)
        Me.szDialog.Controls.Add(Me.lblDate)
        Me.szDialog.Controls.Add(Me.lblDest)
        Me.szDialog.Controls.Add(Me.lblTDest)
        Me.szDialog.Controls.Add(Me.lblTDate)
        resources.ApplyResources(Me.szDialog, "szDialog")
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
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 444)
        Me.C1StatusBar1.Size = New System.Drawing.Size(662, 23)
        '
        'stBarMenu
        '
        Me.stBarMenu.Items.Add(Me.RibbonSeparator2)
        Me.stBarMenu.Items.Add(Me.cmd_CreateColis)
        Me.stBarMenu.Items.Add(Me.cmd_AddCode)
        Me.stBarMenu.Items.Add(Me.cmd_DorsatecLots)
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDate.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblDate, "lblDate")
        Me.lblDate.Name = "lblDate"
        '
        'lblDest
        '
        Me.lblDest.BackColor = System.Drawing.Color.Transparent
        Me.lblDest.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDest.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblDest, "lblDest")
        Me.lblDest.Name = "lblDest"
        '
        'lblTDest
        '
        Me.lblTDest.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTDest, "lblTDest")
        Me.lblTDest.Name = "lblTDest"
        '
        'lblTDate
        '
        Me.lblTDate.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTDate, "lblTDate")
        Me.lblTDate.Name = "lblTDate"
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'gbInfo
        '
        Me.gbInfo.Controls.Add(Me.lblNum)
        Me.gbInfo.Controls.Add(Me.tbNum)
        Me.gbInfo.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.TabStop = False
        '
        'lblNum
        '
        Me.lblNum.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblNum, "lblNum")
        Me.lblNum.Name = "lblNum"
        '
        'tbNum
        '
        resources.ApplyResources(Me.tbNum, "tbNum")
        Me.tbNum.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dvBon, "numero", True))
        Me.tbNum.Label = Me.lblNum
        Me.tbNum.Name = "tbNum"
        '
        'dvBon
        '
        Me.dvBon.BindingContextCtrl = Me
        Me.dvBon.DataSet = Me.DSBon
        Me.dvBon.TableName = ""
        Me.dvBon.TableViewName = ""
        '
        'DSBon
        '
        Me.DSBon.BindingContextCtrl = Me
        Me.DSBon.DataLibrary = "slDataLibrary"
        Me.DSBon.DataLibraryUrl = ""
        Me.DSBon.DataSetDef = "DSBon"
        Me.DSBon.EnforceConstraints = False
        Me.DSBon.FillOnRequest = False
        Me.DSBon.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSBon.Name = "DSBon"
        Me.DSBon.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSBon.SchemaDef = Nothing
        '
        'lblSource
        '
        Me.lblSource.BackColor = System.Drawing.Color.Transparent
        Me.lblSource.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblSource.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblSource, "lblSource")
        Me.lblSource.Name = "lblSource"
        '
        'lblTSource
        '
        Me.lblTSource.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblTSource, "lblTSource")
        Me.lblTSource.Name = "lblTSource"
        '
        'btPrintEtiq
        '
        resources.ApplyResources(Me.btPrintEtiq, "btPrintEtiq")
        Me.btPrintEtiq.Name = "btPrintEtiq"
        '
        'chkShowCoul
        '
        Me.chkShowCoul.Checked = True
        Me.chkShowCoul.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkShowCoul, "chkShowCoul")
        Me.chkShowCoul.Name = "chkShowCoul"
        '
        'pbColis
        '
        resources.ApplyResources(Me.pbColis, "pbColis")
        Me.pbColis.Image = My.Resources.colis_16
        Me.pbColis.Name = "pbColis"
        Me.pbColis.TabStop = False
        Me.tTip.SetToolTip(Me.pbColis, resources.GetString("pbColis.ToolTip"))
        '
        'cmd_CreateColis
        '
        Me.cmd_CreateColis.Name = "cmd_CreateColis"
        Me.cmd_CreateColis.SmallImage = My.Resources.colis_16
        resources.ApplyResources(Me.cmd_CreateColis, "cmd_CreateColis")
        '
        'RibbonSeparator2
        '
        Me.RibbonSeparator2.Name = "RibbonSeparator2"
        '
        'cmd_AddCode
        '
        Me.cmd_AddCode.Name = "cmd_AddCode"
        Me.cmd_AddCode.SmallImage = My.Resources.plus_16
        resources.ApplyResources(Me.cmd_AddCode, "cmd_AddCode")
        '
        'cmd_DorsatecLots
        '
        Me.cmd_DorsatecLots.Name = "cmd_DorsatecLots"
        Me.cmd_DorsatecLots.SmallImage = CType(resources.GetObject("cmd_DorsatecLots.SmallImage"), System.Drawing.Image)
        resources.ApplyResources(Me.cmd_DorsatecLots, "cmd_DorsatecLots")
        '
        'frmDetailBon
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoSearch = True
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Name = "frmDetailBon"
        Me.VisualStyleHolder = CType(4, C1.Win.C1Ribbon.VisualStyle)
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        CType(Me.tbNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvBon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSBon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
