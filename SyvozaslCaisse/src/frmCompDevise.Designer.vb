<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompDevise
    Inherits Syvoza.slBase.frmBaseDlg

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

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents neTotD As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents neTotE As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDevise As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents neVerseE As Syvoza.slCommun.cTextBoxMoneyPositif
    Friend WithEvents neVerseD As Syvoza.slCommun.cTextBoxMoneyPositif
    Friend WithEvents fgDevise As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblTaux As C1.Win.C1Input.C1Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompDevise))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.neTotD = New C1.Win.C1Input.C1NumericEdit()
        Me.neTotE = New C1.Win.C1Input.C1NumericEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDevise = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.neVerseE = New Syvoza.slCommun.cTextBoxMoneyPositif(Me.components)
        Me.neVerseD = New Syvoza.slCommun.cTextBoxMoneyPositif(Me.components)
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.lblTaux = New C1.Win.C1Input.C1Label()
        Me.fgDevise = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.neTotD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neTotE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.neVerseE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.neVerseD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTaux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgDevise, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'neTotD
        '
        resources.ApplyResources(Me.neTotD, "neTotD")
        Me.neTotD.Name = "neTotD"
        Me.neTotD.ReadOnly = True
        Me.neTotD.Tag = Nothing
        '
        'neTotE
        '
        resources.ApplyResources(Me.neTotE, "neTotE")
        Me.neTotE.Name = "neTotE"
        Me.neTotE.ReadOnly = True
        Me.neTotE.Tag = Nothing
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'lblDevise
        '
        resources.ApplyResources(Me.lblDevise, "lblDevise")
        Me.lblDevise.Name = "lblDevise"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.neVerseE)
        Me.GroupBox1.Controls.Add(Me.neVerseD)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblDevise)
        Me.GroupBox1.Controls.Add(Me.neTotD)
        Me.GroupBox1.Controls.Add(Me.neTotE)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'neVerseE
        '
        Me.neVerseE.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.ResetValue
        Me.neVerseE.ErrorInfo.ErrorMessage = resources.GetString("neVerseE.ErrorInfo.ErrorMessage")
        Me.neVerseE.ErrorInfo.ErrorMessageCaption = resources.GetString("neVerseE.ErrorInfo.ErrorMessageCaption")
        Me.neVerseE.ErrorInfo.ValueOnError = resources.GetObject("neVerseE.ErrorInfo.ValueOnError")
        resources.ApplyResources(Me.neVerseE, "neVerseE")
        Me.neVerseE.Name = "neVerseE"
        Me.neVerseE.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("neVerseE.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals1"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals2"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals3"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals4"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals5"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals6"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals7"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals8"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals9"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals10"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals11"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals12"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals13"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals14"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals15"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals16"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals17"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseE.PostValidation.Intervals18"), C1.Win.C1Input.ValueInterval)})
        Me.neVerseE.Tag = Nothing
        Me.neVerseE.Value = 0.0R
        '
        'neVerseD
        '
        resources.ApplyResources(Me.neVerseD, "neVerseD")
        Me.neVerseD.ErrorInfo.ErrorAction = C1.Win.C1Input.ErrorActionEnum.ResetValue
        Me.neVerseD.ErrorInfo.ErrorMessage = resources.GetString("neVerseD.ErrorInfo.ErrorMessage")
        Me.neVerseD.ErrorInfo.ErrorMessageCaption = resources.GetString("neVerseD.ErrorInfo.ErrorMessageCaption")
        Me.neVerseD.ErrorInfo.ValueOnError = resources.GetObject("neVerseD.ErrorInfo.ValueOnError")
        Me.neVerseD.Name = "neVerseD"
        Me.neVerseD.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {CType(resources.GetObject("neVerseD.PostValidation.Intervals"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals1"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals2"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals3"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals4"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals5"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals6"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals7"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals8"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals9"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals10"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals11"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals12"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals13"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals14"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals15"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals16"), C1.Win.C1Input.ValueInterval), CType(resources.GetObject("neVerseD.PostValidation.Intervals17"), C1.Win.C1Input.ValueInterval)})
        Me.neVerseD.Tag = Nothing
        Me.neVerseD.Value = 0.0R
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
        'lblTaux
        '
        Me.lblTaux.DataType = GetType(Decimal)
        resources.ApplyResources(Me.lblTaux, "lblTaux")
        Me.lblTaux.Name = "lblTaux"
        Me.lblTaux.Tag = Nothing
        '
        'fgDevise
        '
        Me.fgDevise.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgDevise.AllowEditing = False
        Me.fgDevise.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgDevise.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        resources.ApplyResources(Me.fgDevise, "fgDevise")
        Me.fgDevise.ExtendLastCol = True
        Me.fgDevise.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgDevise.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgDevise.Name = "fgDevise"
        Me.fgDevise.Rows.Count = 3
        Me.fgDevise.Rows.DefaultSize = 19
        Me.fgDevise.Rows.Fixed = 0
        Me.fgDevise.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgDevise.StyleInfo = resources.GetString("fgDevise.StyleInfo")
        '
        'frmCompDevise
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.fgDevise)
        Me.Controls.Add(Me.lblTaux)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Name = "frmCompDevise"
        CType(Me.neTotD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neTotE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.neVerseE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.neVerseD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTaux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgDevise, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
