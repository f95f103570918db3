<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailChanges
    Inherits Syvoza.slBaseGrid.frmBaseGrid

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

    'Requise par le concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailChanges))
        Me.DSLivrChanges = New C1.Data.C1DataSet()
        Me.dvLivrChanges = New C1.Data.C1DataView()
        Me.dvBon = New C1.Data.C1DataView()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.lblEtat = New System.Windows.Forms.Label()
        Me.dvLigneLivr = New C1.Data.C1DataView()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btAccept = New System.Windows.Forms.Button()
        Me.btReject = New System.Windows.Forms.Button()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSLivrChanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvLivrChanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvBon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvLigneLivr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btReject)
        Me.szDialog.Controls.Add(Me.btAccept)
        Me.szDialog.Controls.Add(Me.lblEtat)
        Me.szDialog.Controls.Add(Me.btDelete)
        Me.szDialog.Controls.Add(Me.btAdd)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.btAdd, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDelete, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblEtat, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btAccept, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btReject, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'DSLivrChanges
        '
        Me.DSLivrChanges.BindingContextCtrl = Me
        Me.DSLivrChanges.DataLibrary = "slDataLibrary"
        Me.DSLivrChanges.DataLibraryUrl = ""
        Me.DSLivrChanges.DataSetDef = "DSLivrChanges"
        Me.DSLivrChanges.FillOnRequest = False
        Me.DSLivrChanges.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSLivrChanges.Name = "DSLivrChanges"
        Me.DSLivrChanges.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSLivrChanges.SchemaDef = Nothing
        '
        'dvLivrChanges
        '
        Me.dvLivrChanges.BindingContextCtrl = Me
        Me.dvLivrChanges.DataSet = Me.DSLivrChanges
        Me.dvLivrChanges.Sort = "idArt"
        Me.dvLivrChanges.TableName = "LivrChange"
        Me.dvLivrChanges.TableViewName = ""
        '
        'dvBon
        '
        Me.dvBon.AllowAddNew = False
        Me.dvBon.AllowDelete = False
        Me.dvBon.BindingContextCtrl = Me
        Me.dvBon.DataSet = Me.DSLivrChanges
        Me.dvBon.TableName = "LivraisonRetour"
        Me.dvBon.TableViewName = ""
        '
        'btAdd
        '
        resources.ApplyResources(Me.btAdd, "btAdd")
        Me.btAdd.Name = "btAdd"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'lblEtat
        '
        Me.lblEtat.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblEtat, "lblEtat")
        Me.lblEtat.Name = "lblEtat"
        '
        'dvLigneLivr
        '
        Me.dvLigneLivr.AllowAddNew = False
        Me.dvLigneLivr.AllowDelete = False
        Me.dvLigneLivr.BindingContextCtrl = Me
        Me.dvLigneLivr.DataSet = Me.DSLivrChanges
        Me.dvLigneLivr.Sort = "idArt"
        Me.dvLigneLivr.TableName = "LigneLivr"
        Me.dvLigneLivr.TableViewName = ""
        '
        'btDelete
        '
        resources.ApplyResources(Me.btDelete, "btDelete")
        Me.btDelete.Name = "btDelete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'btAccept
        '
        resources.ApplyResources(Me.btAccept, "btAccept")
        Me.btAccept.Name = "btAccept"
        Me.btAccept.UseVisualStyleBackColor = True
        '
        'btReject
        '
        resources.ApplyResources(Me.btReject, "btReject")
        Me.btReject.Name = "btReject"
        Me.btReject.UseVisualStyleBackColor = True
        '
        'frmDetailChanges
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSearch = True
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.Name = "frmDetailChanges"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSLivrChanges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvLivrChanges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvBon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvLigneLivr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DSLivrChanges As C1.Data.C1DataSet
    Friend WithEvents dvLivrChanges As C1.Data.C1DataView
    Friend WithEvents dvBon As C1.Data.C1DataView
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents lblEtat As System.Windows.Forms.Label
    Friend WithEvents dvLigneLivr As C1.Data.C1DataView
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btAccept As System.Windows.Forms.Button
    Friend WithEvents btReject As System.Windows.Forms.Button
End Class
