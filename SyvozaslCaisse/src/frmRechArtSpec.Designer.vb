<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRechArtSpec
    Inherits Syvoza.slBaseGrid.frmBaseRech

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRechArtSpec))
        Me.btNew = New System.Windows.Forms.Button()
        Me.DSArtSpecial = New C1.Data.C1DataSet()
        Me.dvArtSpecial = New C1.Data.C1DataView()
        Me.btPrintEtiq = New System.Windows.Forms.Button()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSArtSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvArtSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btPrintEtiq)
        Me.szDialog.Controls.Add(Me.btNew)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        resources.ApplyResources(Me.szDialog, "szDialog")
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btNew, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrintEtiq, 0)
        '
        'btClose
        '
        resources.ApplyResources(Me.btClose, "btClose")
        '
        'btPrint
        '
        resources.ApplyResources(Me.btPrint, "btPrint")
        '
        'btNew
        '
        resources.ApplyResources(Me.btNew, "btNew")
        Me.btNew.Name = "btNew"
        '
        'DSArtSpecial
        '
        Me.DSArtSpecial.DataLibrary = "slDataLibrary"
        Me.DSArtSpecial.DataLibraryUrl = ""
        Me.DSArtSpecial.DataSetDef = "DSArtSpecial"
        Me.DSArtSpecial.FillOnRequest = False
        Me.DSArtSpecial.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSArtSpecial.Name = "DSArtSpecial"
        Me.DSArtSpecial.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSArtSpecial.SchemaDef = Nothing
        '
        'dvArtSpecial
        '
        Me.dvArtSpecial.AllowAddNew = False
        Me.dvArtSpecial.DataSet = Me.DSArtSpecial
        Me.dvArtSpecial.Sort = "type,id"
        Me.dvArtSpecial.TableName = ""
        Me.dvArtSpecial.TableViewName = "ArticleSpecial"
        '
        'btPrintEtiq
        '
        resources.ApplyResources(Me.btPrintEtiq, "btPrintEtiq")
        Me.btPrintEtiq.Name = "btPrintEtiq"
        '
        'frmRechArtSpec
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSearch = True
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.CancelButton = Me.btClose
        Me.Name = "frmRechArtSpec"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSArtSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvArtSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btNew As System.Windows.Forms.Button
    Private WithEvents DSArtSpecial As C1.Data.C1DataSet
    Private WithEvents dvArtSpecial As C1.Data.C1DataView
    Friend WithEvents btPrintEtiq As System.Windows.Forms.Button
End Class
