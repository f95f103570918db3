<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEchChqDiff
    Inherits Syvoza.slBaseGrid.frmBaseEch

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEchChqDiff))
        Me.DSConsultChequeDiff = New C1.Data.C1DataSet
        Me.dvChequeDiff = New C1.Data.C1DataView
        CType(Me.dtpRef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSConsultChequeDiff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvChequeDiff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        '
        'dtpRef
        '
        Me.dtpRef.Calendar.ImeMode = CType(resources.GetObject("dtpRef.Calendar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.dtpRef.Calendar.ShowClearButton = CType(resources.GetObject("dtpRef.Calendar.ShowClearButton"), Boolean)
        Me.dtpRef.Calendar.ShowToday = True
        resources.ApplyResources(Me.dtpRef, "dtpRef")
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
        Me.fgResult.Rows.Count = 0
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Rows.Fixed = 0
        resources.ApplyResources(Me.fgResult, "fgResult")
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = CType(0, C1.Win.C1FlexGrid.TreeStyleFlags)
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'DSConsultChequeDiff
        '
        Me.DSConsultChequeDiff.DataLibrary = "slDataLibrary"
        Me.DSConsultChequeDiff.DataLibraryUrl = ""
        Me.DSConsultChequeDiff.DataSetDef = "DSConsultChequeDiff"
        Me.DSConsultChequeDiff.FillOnRequest = False
        Me.DSConsultChequeDiff.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSConsultChequeDiff.Name = "DSConsultChequeDiff"
        Me.DSConsultChequeDiff.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSConsultChequeDiff.SchemaDef = Nothing
        '
        'dvChequeDiff
        '
        Me.dvChequeDiff.DataSet = Me.DSConsultChequeDiff
        Me.dvChequeDiff.Sort = "date"
        Me.dvChequeDiff.TableName = ""
        Me.dvChequeDiff.TableViewName = "ConsultChequeDiff"
        '
        'frmEchChqDiff
        '
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.HelpIndex = Syvoza.slBase.HelpPage.CaisseEchDiffere
        Me.Name = "frmEchChqDiff"
        Me.VisualStyleHolder = CType(2, C1.Win.C1Ribbon.VisualStyle)
        CType(Me.dtpRef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSConsultChequeDiff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvChequeDiff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DSConsultChequeDiff As C1.Data.C1DataSet
    Friend WithEvents dvChequeDiff As C1.Data.C1DataView

End Class
