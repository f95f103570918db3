<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvoirs
    Inherits slBase.frmBaseDlg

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAvoirs))
        Me.fgResult = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.chkAvoirsDeTousLesMagasins = New System.Windows.Forms.CheckBox()
        Me.tbClient = New System.Windows.Forms.TextBox()
        Me.lblNomDuClient = New System.Windows.Forms.Label()
        Me.tbObs = New System.Windows.Forms.TextBox()
        Me.lblObservations = New System.Windows.Forms.Label()
        Me.btRafraichirLaListe = New System.Windows.Forms.Button()
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer()
        Me.chkIncludeExpired = New System.Windows.Forms.CheckBox()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fgResult
        '
        Me.fgResult.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgResult.AllowEditing = False
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.ExtendLastCol = True
        Me.fgResult.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgResult.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
        Me.fgResult.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgResult.Name = "fgResult"
        Me.fgResult.Rows.Count = 1
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'chkAvoirsDeTousLesMagasins
        '
        resources.ApplyResources(Me.chkAvoirsDeTousLesMagasins, "chkAvoirsDeTousLesMagasins")
        Me.chkAvoirsDeTousLesMagasins.Name = "chkAvoirsDeTousLesMagasins"
        '
        'tbClient
        '
        resources.ApplyResources(Me.tbClient, "tbClient")
        Me.tbClient.Name = "tbClient"
        Me.tTip.SetToolTip(Me.tbClient, resources.GetString("tbClient.ToolTip"))
        '
        'lblNomDuClient
        '
        resources.ApplyResources(Me.lblNomDuClient, "lblNomDuClient")
        Me.lblNomDuClient.Name = "lblNomDuClient"
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        Me.tbObs.ReadOnly = True
        '
        'lblObservations
        '
        resources.ApplyResources(Me.lblObservations, "lblObservations")
        Me.lblObservations.Name = "lblObservations"
        '
        'btRafraichirLaListe
        '
        resources.ApplyResources(Me.btRafraichirLaListe, "btRafraichirLaListe")
        Me.btRafraichirLaListe.Name = "btRafraichirLaListe"
        Me.tTip.SetToolTip(Me.btRafraichirLaListe, resources.GetString("btRafraichirLaListe.ToolTip"))
        Me.btRafraichirLaListe.UseVisualStyleBackColor = True
        '
        'C1Sizer1
        '
        Me.C1Sizer1.Controls.Add(Me.chkIncludeExpired)
        Me.C1Sizer1.Controls.Add(Me.lblNomDuClient)
        Me.C1Sizer1.Controls.Add(Me.fgResult)
        Me.C1Sizer1.Controls.Add(Me.btRafraichirLaListe)
        Me.C1Sizer1.Controls.Add(Me.btOK)
        Me.C1Sizer1.Controls.Add(Me.lblObservations)
        Me.C1Sizer1.Controls.Add(Me.btCancel)
        Me.C1Sizer1.Controls.Add(Me.tbObs)
        Me.C1Sizer1.Controls.Add(Me.chkAvoirsDeTousLesMagasins)
        Me.C1Sizer1.Controls.Add(Me.tbClient)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
        Me.C1Sizer1.Name = "C1Sizer1"
        Me.C1Sizer1.SplitterWidth = 2
        '
        'chkIncludeExpired
        '
        resources.ApplyResources(Me.chkIncludeExpired, "chkIncludeExpired")
        Me.chkIncludeExpired.Name = "chkIncludeExpired"
        '
        'frmAvoirs
        '
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.C1Sizer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "frmAvoirs"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        Me.C1Sizer1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents fgResult As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents chkAvoirsDeTousLesMagasins As System.Windows.Forms.CheckBox
    Friend WithEvents tbClient As System.Windows.Forms.TextBox
    Friend WithEvents tbObs As System.Windows.Forms.TextBox
    Friend WithEvents lblObservations As System.Windows.Forms.Label
    Friend WithEvents btRafraichirLaListe As System.Windows.Forms.Button
    Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents chkIncludeExpired As System.Windows.Forms.CheckBox
    Friend WithEvents lblNomDuClient As System.Windows.Forms.Label
End Class
