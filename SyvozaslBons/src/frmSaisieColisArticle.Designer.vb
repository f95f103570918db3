<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaisieColisArticle
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaisieColisArticle))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCodeArticle = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblQuantite = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.fgSaisie = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblReste = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btNewColis = New System.Windows.Forms.Button()
        Me.chkResteDispatch = New System.Windows.Forms.CheckBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblErrNbr = New System.Windows.Forms.Label()
        Me.lblNbrColis = New System.Windows.Forms.Label()
        Me.tbNbrColis = New C1.Win.C1Input.C1NumericEdit()
        Me.pnlNbrColis = New System.Windows.Forms.Panel()
        CType(Me.fgSaisie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbNbrColis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNbrColis.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblCodeArticle
        '
        resources.ApplyResources(Me.lblCodeArticle, "lblCodeArticle")
        Me.lblCodeArticle.Name = "lblCodeArticle"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'lblQuantite
        '
        resources.ApplyResources(Me.lblQuantite, "lblQuantite")
        Me.lblQuantite.Name = "lblQuantite"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'fgSaisie
        '
        Me.fgSaisie.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgSaisie.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        resources.ApplyResources(Me.fgSaisie, "fgSaisie")
        Me.fgSaisie.AutoClipboard = True
        Me.fgSaisie.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgSaisie.Name = "fgSaisie"
        Me.fgSaisie.NewRowWatermark = ""
        Me.fgSaisie.Rows.Count = 5
        Me.fgSaisie.Rows.DefaultSize = 19
        Me.fgSaisie.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgSaisie.StyleInfo = resources.GetString("fgSaisie.StyleInfo")
        '
        'lblReste
        '
        resources.ApplyResources(Me.lblReste, "lblReste")
        Me.lblReste.Name = "lblReste"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'btNewColis
        '
        resources.ApplyResources(Me.btNewColis, "btNewColis")
        Me.btNewColis.Name = "btNewColis"
        Me.btNewColis.UseVisualStyleBackColor = True
        '
        'chkResteDispatch
        '
        resources.ApplyResources(Me.chkResteDispatch, "chkResteDispatch")
        Me.chkResteDispatch.Name = "chkResteDispatch"
        Me.chkResteDispatch.UseVisualStyleBackColor = True
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'btCancel
        '
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Name = "btCancel"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lblErrNbr
        '
        resources.ApplyResources(Me.lblErrNbr, "lblErrNbr")
        Me.lblErrNbr.ForeColor = System.Drawing.Color.Red
        Me.lblErrNbr.Name = "lblErrNbr"
        '
        'lblNbrColis
        '
        resources.ApplyResources(Me.lblNbrColis, "lblNbrColis")
        Me.lblNbrColis.Name = "lblNbrColis"
        '
        'tbNbrColis
        '
        Me.tbNbrColis.AutoOpen = False
        resources.ApplyResources(Me.tbNbrColis, "tbNbrColis")
        Me.tbNbrColis.Calculator.BackColor = System.Drawing.Color.FromArgb(227, 239, 255)
        Me.tbNbrColis.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.tbNbrColis.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.tbNbrColis.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.tbNbrColis.Name = "tbNbrColis"
        Me.tbNbrColis.PostValidation.Inherit = CType(resources.GetObject("tbNbrColis.PostValidation.Inherit"), C1.Win.C1Input.PostValidationInheritFlags)
        '
        'pnlNbrColis
        '
        Me.pnlNbrColis.Controls.Add(Me.lblNbrColis)
        Me.pnlNbrColis.Controls.Add(Me.tbNbrColis)
        resources.ApplyResources(Me.pnlNbrColis, "pnlNbrColis")
        Me.pnlNbrColis.Name = "pnlNbrColis"
        '
        'frmSaisieColisArticle
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.pnlNbrColis)
        Me.Controls.Add(Me.lblErrNbr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.chkResteDispatch)
        Me.Controls.Add(Me.btNewColis)
        Me.Controls.Add(Me.lblReste)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.fgSaisie)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblQuantite)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblCodeArticle)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "frmSaisieColisArticle"
        CType(Me.fgSaisie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbNbrColis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNbrColis.ResumeLayout(False)
        Me.pnlNbrColis.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents lblCodeArticle As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblQuantite As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents fgSaisie As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblReste As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents btNewColis As Button
    Friend WithEvents chkResteDispatch As CheckBox
    Friend WithEvents btOK As Button
    Friend WithEvents btCancel As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents lblErrNbr As Label
    Friend WithEvents lblNbrColis As Label
    Friend WithEvents tbNbrColis As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents pnlNbrColis As Panel
End Class
