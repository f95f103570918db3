<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExpressOrder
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmExpressOrder))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpDate = New C1.Win.C1Input.C1DateEdit()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.tbMotif = New System.Windows.Forms.TextBox()
        Me.tbQuantité = New C1.Win.C1Input.C1TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UcBaseElemSel1 = New Syvoza.slCommun.ucBaseElemSel()
        Me.tbIdArt = New C1.Win.C1Input.C1TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbQuantité, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbIdArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'dtpDate
        '
        Me.dtpDate.AutoOpen = False
        resources.ApplyResources(Me.dtpDate, "dtpDate")
        Me.dtpDate.Calendar.Font = CType(resources.GetObject("dtpDate.Calendar.Font"), System.Drawing.Font)
        Me.dtpDate.Calendar.ImeMode = CType(resources.GetObject("dtpDate.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtpDate.Calendar.ShowClearButton = False
        Me.dtpDate.Calendar.ShowToday = True
        Me.dtpDate.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.dtpDate.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.dtpDate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.dtpDate.Name = "dtpDate"
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'tbMotif
        '
        resources.ApplyResources(Me.tbMotif, "tbMotif")
        Me.tbMotif.Name = "tbMotif"
        '
        'tbQuantité
        '
        resources.ApplyResources(Me.tbQuantité, "tbQuantité")
        Me.tbQuantité.DataType = GetType(Short)
        Me.tbQuantité.Name = "tbQuantité"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'UcBaseElemSel1
        '
        Me.UcBaseElemSel1.LabelVisibility = True
        resources.ApplyResources(Me.UcBaseElemSel1, "UcBaseElemSel1")
        Me.UcBaseElemSel1.MonoSelectionId = 0
        Me.UcBaseElemSel1.Name = "UcBaseElemSel1"
        Me.UcBaseElemSel1.SingleSelection = True
        Me.UcBaseElemSel1.Title = "&Expéditeur:"
        '
        'tbIdArt
        '
        resources.ApplyResources(Me.tbIdArt, "tbIdArt")
        Me.tbIdArt.DataType = GetType(Long)
        Me.tbIdArt.Name = "tbIdArt"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'FrmExpressOrder
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.tbIdArt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.UcBaseElemSel1)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.tbMotif)
        Me.Controls.Add(Me.tbQuantité)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FrmExpressOrder"
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbQuantité, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbIdArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents tbMotif As System.Windows.Forms.TextBox
    Friend WithEvents tbQuantité As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UcBaseElemSel1 As slCommun.ucBaseElemSel
    Friend WithEvents tbIdArt As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
