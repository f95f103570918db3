Partial Class frmSelVendeurAutre
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbSearchNom As System.Windows.Forms.TextBox
    Friend WithEvents btSearch As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btTransferer As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents chkInclureLesVendeursInactifs As System.Windows.Forms.CheckBox
    Friend WithEvents fgVendeurs As C1.Win.C1FlexGrid.C1FlexGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelVendeurAutre))
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbSearchNom = New System.Windows.Forms.TextBox
        Me.btSearch = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.btTransferer = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.fgVendeurs = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.chkInclureLesVendeursInactifs = New System.Windows.Forms.CheckBox
        CType(Me.fgVendeurs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbSearchNom
        '
        resources.ApplyResources(Me.tbSearchNom, "tbSearchNom")
        Me.tbSearchNom.Name = "tbSearchNom"
        '
        'btSearch
        '
        resources.ApplyResources(Me.btSearch, "btSearch")
        Me.btSearch.Name = "btSearch"
        Me.tTip.SetToolTip(Me.btSearch, resources.GetString("btSearch.ToolTip"))
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        Me.tTip.SetToolTip(Me.btOK, resources.GetString("btOK.ToolTip"))
        '
        'btTransferer
        '
        Me.btTransferer.DialogResult = System.Windows.Forms.DialogResult.Yes
        resources.ApplyResources(Me.btTransferer, "btTransferer")
        Me.btTransferer.Name = "btTransferer"
        Me.tTip.SetToolTip(Me.btTransferer, resources.GetString("btTransferer.ToolTip"))
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'fgVendeurs
        '
        Me.fgVendeurs.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgVendeurs.AllowEditing = False
        resources.ApplyResources(Me.fgVendeurs, "fgVendeurs")
        Me.fgVendeurs.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgVendeurs.Name = "fgVendeurs"
        Me.fgVendeurs.Rows.Count = 1
        Me.fgVendeurs.Rows.DefaultSize = 17
        Me.fgVendeurs.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        '
        'chkInclureLesVendeursInactifs
        '
        resources.ApplyResources(Me.chkInclureLesVendeursInactifs, "chkInclureLesVendeursInactifs")
        Me.chkInclureLesVendeursInactifs.Name = "chkInclureLesVendeursInactifs"
        Me.chkInclureLesVendeursInactifs.UseVisualStyleBackColor = True
        Me.chkInclureLesVendeursInactifs.Visible = False
        '
        'frmSelVendeurAutre
        '
        Me.AcceptButton = Me.btSearch
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.chkInclureLesVendeursInactifs)
        Me.Controls.Add(Me.fgVendeurs)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btTransferer)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btSearch)
        Me.Controls.Add(Me.tbSearchNom)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpIndex = Syvoza.slBase.HelpPage.detailConso
        Me.Name = "frmSelVendeurAutre"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.fgVendeurs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
