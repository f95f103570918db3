<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModeles
    Inherits slBase.frmBaseDlg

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

    'REMARQUE : la méthode suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModeles))
        Me.btextDataExtension = New System.Windows.Forms.Button
        Me.btPrint = New System.Windows.Forms.Button
        Me.btDelete = New System.Windows.Forms.Button
        Me.lstModel = New System.Windows.Forms.ListBox
        Me.btAddModel = New System.Windows.Forms.Button
        Me.tbModelFilter = New System.Windows.Forms.TextBox
        Me.btOK = New System.Windows.Forms.Button
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer
        Me.pnlModelList = New System.Windows.Forms.Panel
        Me.pnlSeparator = New System.Windows.Forms.Panel
        Me.UcModelDetail1 = New Syvoza.slBons.UcModelDetail
        Me.btChange = New System.Windows.Forms.Button
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        Me.pnlModelList.SuspendLayout()
        Me.SuspendLayout()
        '
        'btextDataExtension
        '
        resources.ApplyResources(Me.btextDataExtension, "btextDataExtension")
        Me.btextDataExtension.Name = "btextDataExtension"
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        Me.btPrint.Name = "btPrint"
        Me.btPrint.UseVisualStyleBackColor = True
        '
        'btDelete
        '
        resources.ApplyResources(Me.btDelete, "btDelete")
        Me.btDelete.Name = "btDelete"
        '
        'lstModel
        '
        resources.ApplyResources(Me.lstModel, "lstModel")
        Me.lstModel.Name = "lstModel"
        '
        'btAddModel
        '
        resources.ApplyResources(Me.btAddModel, "btAddModel")
        Me.btAddModel.Name = "btAddModel"
        '
        'tbModelFilter
        '
        resources.ApplyResources(Me.tbModelFilter, "tbModelFilter")
        Me.tbModelFilter.Name = "tbModelFilter"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'C1Sizer1
        '
        Me.C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.C1Sizer1.Controls.Add(Me.pnlModelList)
        Me.C1Sizer1.Controls.Add(Me.UcModelDetail1)
        Me.C1Sizer1.Controls.Add(Me.btChange)
        Me.C1Sizer1.Controls.Add(Me.btOK)
        Me.C1Sizer1.Controls.Add(Me.btextDataExtension)
        Me.C1Sizer1.Controls.Add(Me.btPrint)
        Me.C1Sizer1.Controls.Add(Me.btAddModel)
        Me.C1Sizer1.Controls.Add(Me.btDelete)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
        Me.C1Sizer1.Name = "C1Sizer1"
        '
        'pnlModelList
        '
        Me.pnlModelList.Controls.Add(Me.lstModel)
        Me.pnlModelList.Controls.Add(Me.pnlSeparator)
        Me.pnlModelList.Controls.Add(Me.tbModelFilter)
        resources.ApplyResources(Me.pnlModelList, "pnlModelList")
        Me.pnlModelList.Name = "pnlModelList"
        '
        'pnlSeparator
        '
        resources.ApplyResources(Me.pnlSeparator, "pnlSeparator")
        Me.pnlSeparator.Name = "pnlSeparator"
        '
        'UcModelDetail1
        '
        Me.UcModelDetail1.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.UcModelDetail1, "UcModelDetail1")
        Me.UcModelDetail1.Name = "UcModelDetail1"
        '
        'btChange
        '
        resources.ApplyResources(Me.btChange, "btChange")
        Me.btChange.Name = "btChange"
        '
        'frmModeles
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btOK
        Me.Controls.Add(Me.C1Sizer1)
        Me.Name = "frmModeles"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2010Blue
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        Me.pnlModelList.ResumeLayout(False)
        Me.pnlModelList.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents btextDataExtension As System.Windows.Forms.Button
    Friend WithEvents btPrint As System.Windows.Forms.Button
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents lstModel As System.Windows.Forms.ListBox
    Friend WithEvents btAddModel As System.Windows.Forms.Button
    Friend WithEvents tbModelFilter As System.Windows.Forms.TextBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents btChange As System.Windows.Forms.Button
    Friend WithEvents UcModelDetail1 As Syvoza.slBons.UcModelDetail
    Friend WithEvents pnlModelList As System.Windows.Forms.Panel
    Friend WithEvents pnlSeparator As System.Windows.Forms.Panel
End Class
