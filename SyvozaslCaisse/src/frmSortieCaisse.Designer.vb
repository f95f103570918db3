<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSortieCaisse 
    Inherits Syvoza.slBaseGrid.frmBaseRech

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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSortieCaisse))
        Me.ucDateSel = New Syvoza.slCommun.ucDateRange
        Me.btDeleteSel = New System.Windows.Forms.Button
        Me.DSDepenses = New C1.Data.C1DataSet
        Me.dvDepenses = New C1.Data.C1DataView
        Me.btAdd = New System.Windows.Forms.Button
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSDepenses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvDepenses, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = CType(0, C1.Win.C1FlexGrid.TreeStyleFlags)
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btAdd)
        Me.szDialog.Controls.Add(Me.btDeleteSel)
        Me.szDialog.Controls.Add(Me.ucDateSel)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.ucDateSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDeleteSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btAdd, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'ucDateSel
        '
        resources.ApplyResources(Me.ucDateSel, "ucDateSel")
        Me.ucDateSel.Name = "ucDateSel"
        Me.ucDateSel.TitleBold = False
        Me.ucDateSel.TitleText = "Période:"
        '
        'btDeleteSel
        '
        resources.ApplyResources(Me.btDeleteSel, "btDeleteSel")
        Me.btDeleteSel.Name = "btDeleteSel"
        '
        'DSDepenses
        '
        Me.DSDepenses.BindingContextCtrl = Me
        Me.DSDepenses.DataLibrary = "slDataLibrary"
        Me.DSDepenses.DataLibraryUrl = ""
        Me.DSDepenses.DataSetDef = "DSDepenses"
        Me.DSDepenses.FillOnRequest = false
        Me.DSDepenses.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSDepenses.Name = "DSDepenses"
        Me.DSDepenses.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSDepenses.SchemaDef = Nothing
        '
        'dvDepenses
        '
        Me.dvDepenses.BindingContextCtrl = Me
        Me.dvDepenses.DataSet = Me.DSDepenses
        Me.dvDepenses.TableName = ""
        Me.dvDepenses.TableViewName = "ListDepenses"
        '
        'btAdd
        '
        resources.ApplyResources(Me.btAdd, "btAdd")
        Me.btAdd.Name = "btAdd"
        '
        'frmSortieCaisse
        '
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.HelpIndex = Syvoza.slBase.HelpPage.Caisse_Depenses
        Me.Name = "frmSortieCaisse"
        Me.VisualStyleHolder = CType(2, C1.Win.C1Ribbon.VisualStyle)
        Me.gbResult.ResumeLayout(false)
        CType(Me.fgResult,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.szDialog,System.ComponentModel.ISupportInitialize).EndInit
        Me.szDialog.ResumeLayout(false)
        CType(Me.C1StatusBar1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.DSDepenses,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dvDepenses,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents ucDateSel As Syvoza.slCommun.ucDateRange
    Friend WithEvents btDeleteSel As System.Windows.Forms.Button
    Friend WithEvents DSDepenses As C1.Data.C1DataSet
    Friend WithEvents dvDepenses As C1.Data.C1DataView
    Friend WithEvents btAdd As System.Windows.Forms.Button
End Class
