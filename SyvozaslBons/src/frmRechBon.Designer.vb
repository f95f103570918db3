<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRechBon
    Inherits Syvoza.slBaseGrid.frmBaseRech

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Protected Friend WithEvents gbFilter As System.Windows.Forms.GroupBox
    Protected Friend WithEvents ucDateSel As Syvoza.slCommun.ucDateRange
    Protected Friend WithEvents rbAllFournMag As System.Windows.Forms.RadioButton
    Protected Friend WithEvents rbFournMag As System.Windows.Forms.RadioButton
    Protected Friend WithEvents cbFournMag As System.Windows.Forms.ComboBox
    Protected Friend WithEvents lblObs As System.Windows.Forms.Label
    Protected Friend WithEvents tbObs As System.Windows.Forms.TextBox
    Protected Friend WithEvents chkAllMag As System.Windows.Forms.CheckBox
    Protected Friend WithEvents pnlSolde As System.Windows.Forms.Panel
    Protected Friend WithEvents lblSolde As C1.Win.C1Input.C1Label
    Protected Friend WithEvents btDelete As System.Windows.Forms.Button
    Protected Friend WithEvents cmdShowObsCol As C1.Win.C1Ribbon.RibbonToggleButton

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.gbFilter = New System.Windows.Forms.GroupBox()
        Me.ucDateSel = New Syvoza.slCommun.ucDateRange()
        Me.rbAllFournMag = New System.Windows.Forms.RadioButton()
        Me.rbFournMag = New System.Windows.Forms.RadioButton()
        Me.cbFournMag = New System.Windows.Forms.ComboBox()
        Me.lblObs = New System.Windows.Forms.Label()
        Me.tbObs = New System.Windows.Forms.TextBox()
        Me.chkAllMag = New System.Windows.Forms.CheckBox()
        Me.pnlSolde = New System.Windows.Forms.Panel()
        Me.lblSolde = New C1.Win.C1Input.C1Label()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.cmdShowObsCol = New C1.Win.C1Ribbon.RibbonToggleButton()
        Me.gbFilter.SuspendLayout()
        CType(Me.lblSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSolde.SuspendLayout()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbFilter
        '
        Me.gbFilter.Controls.Add(Me.ucDateSel)
        Me.gbFilter.Controls.Add(Me.rbAllFournMag)
        Me.gbFilter.Controls.Add(Me.rbFournMag)
        Me.gbFilter.Controls.Add(Me.cbFournMag)
        Me.gbFilter.Controls.Add(Me.lblObs)
        Me.gbFilter.Controls.Add(Me.tbObs)
        Me.gbFilter.Location = New System.Drawing.Point(8, 40)
        Me.gbFilter.Name = "gbFilter"
        Me.gbFilter.Size = New System.Drawing.Size(884, 120)
        Me.gbFilter.Text = "Filtre"
        '
        'ucDateSel
        '
        Me.ucDateSel.Location = New System.Drawing.Point(8, 18)
        Me.ucDateSel.Name = "ucDateSel"
        Me.ucDateSel.Size = New System.Drawing.Size(276, 90)
        '
        'rbAllFournMag
        '
        Me.rbAllFournMag.Checked = True
        Me.rbAllFournMag.Location = New System.Drawing.Point(300, 20)
        Me.rbAllFournMag.Name = "rbAllFournMag"
        Me.rbAllFournMag.Size = New System.Drawing.Size(220, 20)
        Me.rbAllFournMag.Text = "Tous"
        '
        'rbFournMag
        '
        Me.rbFournMag.Location = New System.Drawing.Point(300, 46)
        Me.rbFournMag.Name = "rbFournMag"
        Me.rbFournMag.Size = New System.Drawing.Size(110, 20)
        Me.rbFournMag.Text = "Fournisseur"
        '
        'cbFournMag
        '
        Me.cbFournMag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFournMag.Enabled = False
        Me.cbFournMag.Location = New System.Drawing.Point(415, 45)
        Me.cbFournMag.Name = "cbFournMag"
        Me.cbFournMag.Size = New System.Drawing.Size(220, 21)
        '
        'lblObs
        '
        Me.lblObs.Location = New System.Drawing.Point(300, 80)
        Me.lblObs.Name = "lblObs"
        Me.lblObs.Size = New System.Drawing.Size(110, 17)
        Me.lblObs.Text = "Observations"
        '
        'tbObs
        '
        Me.tbObs.Location = New System.Drawing.Point(415, 78)
        Me.tbObs.Name = "tbObs"
        Me.tbObs.Size = New System.Drawing.Size(220, 20)
        '
        'chkAllMag
        '
        Me.chkAllMag.Location = New System.Drawing.Point(320, 10)
        Me.chkAllMag.Name = "chkAllMag"
        Me.chkAllMag.Size = New System.Drawing.Size(150, 20)
        Me.chkAllMag.Text = "Tous les magasins"
        '
        'pnlSolde
        '
        Me.pnlSolde.BackColor = System.Drawing.Color.Black
        Me.pnlSolde.Controls.Add(Me.lblSolde)
        Me.pnlSolde.Location = New System.Drawing.Point(560, 558)
        Me.pnlSolde.Name = "pnlSolde"
        Me.pnlSolde.Size = New System.Drawing.Size(160, 28)
        Me.pnlSolde.Visible = False
        '
        'lblSolde
        '
        Me.lblSolde.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSolde.ForeColor = System.Drawing.Color.Lime
        Me.lblSolde.Name = "lblSolde"
        Me.lblSolde.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(8, 560)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(80, 25)
        Me.btDelete.Text = "&Effacer"
        Me.tTip.SetToolTip(Me.btDelete, "Efface les bons cochés")
        '
        'cmdShowObsCol
        '
        Me.cmdShowObsCol.Name = "cmdShowObsCol"
        '
        'The controls of the base forms, placed around the filter; anchored top left so that the
        'size of the form set below moves none of them.
        '
        Me.elemSel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        Me.elemSel.Location = New System.Drawing.Point(8, 8)
        Me.elemSel.Size = New System.Drawing.Size(300, 24)
        Me.lblNoResult.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        Me.lblNoResult.Location = New System.Drawing.Point(480, 12)
        Me.lblNoResult.Size = New System.Drawing.Size(220, 17)
        Me.btSearch.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        Me.btSearch.Location = New System.Drawing.Point(812, 8)
        Me.btSearch.Size = New System.Drawing.Size(80, 25)
        Me.gbResult.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        Me.gbResult.Location = New System.Drawing.Point(8, 166)
        Me.gbResult.Size = New System.Drawing.Size(884, 386)
        Me.btPrint.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        Me.btPrint.Location = New System.Drawing.Point(726, 560)
        Me.btPrint.Size = New System.Drawing.Size(80, 25)
        Me.btClose.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        Me.btClose.Location = New System.Drawing.Point(812, 560)
        Me.btClose.Size = New System.Drawing.Size(80, 25)
        '
        'szDialog
        '
        Me.szDialog.Controls.Add(Me.gbFilter)
        Me.szDialog.Controls.Add(Me.chkAllMag)
        Me.szDialog.Controls.Add(Me.pnlSolde)
        Me.szDialog.Controls.Add(Me.btDelete)
        '
        'frmRechBon
        '
        Me.ClientSize = New System.Drawing.Size(900, 620)
        Me.Name = "frmRechBon"
        Me.gbFilter.ResumeLayout(False)
        Me.gbFilter.PerformLayout()
        CType(Me.lblSolde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSolde.ResumeLayout(False)
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
