<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRepartStat
    Inherits frmRepartBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btVendeur As System.Windows.Forms.Button
    Friend WithEvents lblVendeur As System.Windows.Forms.Label
    Friend WithEvents gbCompare As System.Windows.Forms.GroupBox
    Friend WithEvents lblComparePeriod As System.Windows.Forms.Label
    Friend WithEvents ucDRCompare As Syvoza.slCommun.ucDateRange
    Friend WithEvents btComparePeriod As System.Windows.Forms.Button
    Friend WithEvents btCompareAV As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRepartStat))
        Me.btVendeur = New System.Windows.Forms.Button
        Me.lblVendeur = New System.Windows.Forms.Label
        Me.gbCompare = New System.Windows.Forms.GroupBox
        Me.lblComparePeriod = New System.Windows.Forms.Label
        Me.ucDRCompare = New Syvoza.slCommun.ucDateRange
        Me.btComparePeriod = New System.Windows.Forms.Button
        Me.btCompareAV = New System.Windows.Forms.Button
        Me.gbFilter.SuspendLayout()
        CType(Me.C1Sizer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer2.SuspendLayout()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCompare.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbFilter
        '
        resources.ApplyResources(Me.gbFilter, "gbFilter")
        '
        'C1Sizer2
        '
        Me.C1Sizer2.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.C1Sizer2.Controls.Add(Me.btVendeur)
        Me.C1Sizer2.Controls.Add(Me.lblVendeur)
        Me.C1Sizer2.GridDefinition = resources.GetString("C1Sizer2.GridDefinition")
        resources.ApplyResources(Me.C1Sizer2, "C1Sizer2")
        Me.C1Sizer2.Controls.SetChildIndex(Me.lblSCat, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.cbScat, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.btChangeCrit, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.lblCrit, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.btBornes, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.cbCategorie, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.cbFourn, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.lblFiltrage, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.ucDRPeriode, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.lblEtat, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.cbEtat, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.lblVendeur, 0)
        Me.C1Sizer2.Controls.SetChildIndex(Me.btVendeur, 0)
        '
        'ucDRPeriode
        '
        resources.ApplyResources(Me.ucDRPeriode, "ucDRPeriode")
        '
        'lblFiltrage
        '
        resources.ApplyResources(Me.lblFiltrage, "lblFiltrage")
        '
        'cbFourn
        '
        resources.ApplyResources(Me.cbFourn, "cbFourn")
        '
        'cbCategorie
        '
        resources.ApplyResources(Me.cbCategorie, "cbCategorie")
        '
        'cbEtat
        '
        resources.ApplyResources(Me.cbEtat, "cbEtat")
        '
        'lblEtat
        '
        resources.ApplyResources(Me.lblEtat, "lblEtat")
        '
        'btGraph
        '
        resources.ApplyResources(Me.btGraph, "btGraph")
        '
        'lblCrit
        '
        resources.ApplyResources(Me.lblCrit, "lblCrit")
        '
        'btChangeCrit
        '
        resources.ApplyResources(Me.btChangeCrit, "btChangeCrit")
        '
        'cbScat
        '
        resources.ApplyResources(Me.cbScat, "cbScat")
        '
        'lblSCat
        '
        resources.ApplyResources(Me.lblSCat, "lblSCat")
        '
        'btBornes
        '
        resources.ApplyResources(Me.btBornes, "btBornes")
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
        Me.szDialog.Controls.Add(Me.gbCompare)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.btGraph, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbFilter, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbCompare, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'btVendeur
        '
        resources.ApplyResources(Me.btVendeur, "btVendeur")
        Me.btVendeur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btVendeur.Name = "btVendeur"
        '
        'lblVendeur
        '
        Me.lblVendeur.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblVendeur, "lblVendeur")
        Me.lblVendeur.Name = "lblVendeur"
        '
        'gbCompare
        '
        Me.gbCompare.Controls.Add(Me.lblComparePeriod)
        Me.gbCompare.Controls.Add(Me.ucDRCompare)
        Me.gbCompare.Controls.Add(Me.btComparePeriod)
        Me.gbCompare.Controls.Add(Me.btCompareAV)
        Me.gbCompare.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbCompare.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbCompare, "gbCompare")
        Me.gbCompare.Name = "gbCompare"
        Me.gbCompare.TabStop = False
        '
        'lblComparePeriod
        '
        Me.lblComparePeriod.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblComparePeriod, "lblComparePeriod")
        Me.lblComparePeriod.Name = "lblComparePeriod"
        '
        'ucDRCompare
        '
        Me.ucDRCompare.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ucDRCompare, "ucDRCompare")
        Me.ucDRCompare.Name = "ucDRCompare"
        Me.ucDRCompare.TitleBold = False
        Me.ucDRCompare.TitleText = "&Période:"
        '
        'btComparePeriod
        '
        resources.ApplyResources(Me.btComparePeriod, "btComparePeriod")
        Me.btComparePeriod.Name = "btComparePeriod"
        '
        'btCompareAV
        '
        resources.ApplyResources(Me.btCompareAV, "btCompareAV")
        Me.btCompareAV.Name = "btCompareAV"
        '
        'frmRepartStat
        '
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.Name = "frmRepartStat"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        Me.gbFilter.ResumeLayout(False)
        CType(Me.C1Sizer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer2.ResumeLayout(False)
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCompare.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
