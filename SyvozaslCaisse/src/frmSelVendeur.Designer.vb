Partial Class frmSelVendeur
    Inherits slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents fgVendeurs As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btOther As System.Windows.Forms.Button

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelVendeur))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btOther = New System.Windows.Forms.Button()
        Me.fgVendeurs = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.fgVendeurs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'btOther
        '
        resources.ApplyResources(Me.btOther, "btOther")
        Me.btOther.Name = "btOther"
        '
        'fgVendeurs
        '
        Me.fgVendeurs.AllowEditing = False
        Me.fgVendeurs.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgVendeurs.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        resources.ApplyResources(Me.fgVendeurs, "fgVendeurs")
        Me.fgVendeurs.ExtendLastCol = True
        Me.fgVendeurs.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgVendeurs.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgVendeurs.Name = "fgVendeurs"
        Me.fgVendeurs.Rows.Count = 3
        Me.fgVendeurs.Rows.DefaultSize = 19
        Me.fgVendeurs.Rows.Fixed = 0
        Me.fgVendeurs.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgVendeurs.StyleInfo = resources.GetString("fgVendeurs.StyleInfo")
        '
        'frmSelVendeur
        '
        Me.AcceptButton = Me.btOK
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.fgVendeurs)
        Me.Controls.Add(Me.btOther)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSelVendeur"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.fgVendeurs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
