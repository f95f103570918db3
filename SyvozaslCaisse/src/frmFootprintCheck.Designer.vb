#Region "Imports"

Imports C1.Win.C1FlexGrid
Imports Syvoza.slBaseGrid
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun.CGridPrinter
Imports Syvoza.slCommun.defs
Imports Syvoza.slConnect.defs
Imports Syvoza.slTools
Imports System.ComponentModel

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFootprintCheck
    Inherits slBaseGrid.frmBaseRech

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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFootprintCheck))
        Me.ucPeriode = New slCommun.ucDateRange
        Me.lblStartDate = New System.Windows.Forms.Label
        Me.chkOnlyCaisse = New System.Windows.Forms.CheckBox
        Me.btComputeCaisse = New System.Windows.Forms.Button
        Me.btComputeTicket = New System.Windows.Forms.Button
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btComputeTicket)
        Me.szDialog.Controls.Add(Me.btComputeCaisse)
        Me.szDialog.Controls.Add(Me.chkOnlyCaisse)
        Me.szDialog.Controls.Add(Me.lblStartDate)
        Me.szDialog.Controls.Add(Me.ucPeriode)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.ucPeriode, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblStartDate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkOnlyCaisse, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btComputeCaisse, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btComputeTicket, 0)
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
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 396)
        resources.ApplyResources(Me.C1StatusBar1, "C1StatusBar1")
        Me.C1StatusBar1.Size = New System.Drawing.Size(583, 23)
        '
        'ucPeriode
        '
        Me.ucPeriode.IsReadOnly = False
        Me.ucPeriode.IsValid = True
        resources.ApplyResources(Me.ucPeriode, "ucPeriode")
        Me.ucPeriode.Name = "ucPeriode"
        Me.ucPeriode.TitleBold = False
        Me.ucPeriode.TitleText = "&Période:"
        '
        'lblStartDate
        '
        resources.ApplyResources(Me.lblStartDate, "lblStartDate")
        Me.lblStartDate.Name = "lblStartDate"
        '
        'chkOnlyCaisse
        '
        resources.ApplyResources(Me.chkOnlyCaisse, "chkOnlyCaisse")
        Me.chkOnlyCaisse.Name = "chkOnlyCaisse"
        Me.chkOnlyCaisse.UseVisualStyleBackColor = True
        '
        'btComputeCaisse
        '
        resources.ApplyResources(Me.btComputeCaisse, "btComputeCaisse")
        Me.btComputeCaisse.Name = "btComputeCaisse"
        Me.btComputeCaisse.UseVisualStyleBackColor = True
        '
        'btComputeTicket
        '
        resources.ApplyResources(Me.btComputeTicket, "btComputeTicket")
        Me.btComputeTicket.Name = "btComputeTicket"
        Me.btComputeTicket.UseVisualStyleBackColor = True
        '
        'frmFootprintCheck
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "frmFootprintCheck"
        Me.ShowIcon = False
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ucPeriode As slCommun.ucDateRange
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents btComputeTicket As System.Windows.Forms.Button
    Friend WithEvents btComputeCaisse As System.Windows.Forms.Button
    Friend WithEvents chkOnlyCaisse As System.Windows.Forms.CheckBox

End Class
