<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRechBCIG
	Inherits slBaseGrid.frmBaseRech

	'Form remplace la méthode Dispose pour nettoyer la liste des composants.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRechBCIG))
		Me.UcDateSel = New Syvoza.slCommun.ucDateRange()
		Me.DSRechBCG = New C1.Data.C1DataSet()
		Me.dvCom = New C1.Data.C1DataView()
		Me.gbResult.SuspendLayout()
		CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.szDialog.SuspendLayout()
		CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DSRechBCG, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dvCom, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'elemSel
		'
		resources.ApplyResources(Me.elemSel, "elemSel")
		Me.elemSel.SingleSelection = True
		Me.elemSel.Title = "Expéditeur:"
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
		Me.fgResult.Tree.Column = 0
		Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
		'
		'szDialog
		'
		Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
		Me.szDialog.Controls.Add(Me.UcDateSel)
		Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
		resources.ApplyResources(Me.szDialog, "szDialog")
		Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
		Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
		Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
		Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
		Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
		Me.szDialog.Controls.SetChildIndex(Me.UcDateSel, 0)
		Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
		'
		'btClose
		'
		resources.ApplyResources(Me.btClose, "btClose")
		'
		'btPrint
		'
		resources.ApplyResources(Me.btPrint, "btPrint")
		'
		'UcDateSel
		'
		resources.ApplyResources(Me.UcDateSel, "UcDateSel")
		Me.UcDateSel.Name = "UcDateSel"
		Me.UcDateSel.TitleBold = False
		Me.UcDateSel.TitleText = "&Période:"
		'
		'DSRechBCG
		'
		Me.DSRechBCG.DataLibrary = "slDataLibrary"
		Me.DSRechBCG.DataLibraryUrl = ""
		Me.DSRechBCG.DataSetDef = "DSRechBCG"
		Me.DSRechBCG.FillOnRequest = False
		Me.DSRechBCG.Locale = New System.Globalization.CultureInfo("fr-FR")
		Me.DSRechBCG.Name = "DSRechBCG"
		Me.DSRechBCG.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
		Me.DSRechBCG.SchemaDef = Nothing
		'
		'dvCom
		'
		Me.dvCom.AllowAddNew = False
		Me.dvCom.AllowDelete = False
		Me.dvCom.DataSet = Me.DSRechBCG
		Me.dvCom.ReadOnly = True
		Me.dvCom.TableName = ""
		Me.dvCom.TableViewName = "RechComInterneGroupe"
		'
		'frmRechBCIG
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Name = "frmRechBCIG"
		Me.gbResult.ResumeLayout(False)
		CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
		Me.szDialog.ResumeLayout(False)
		CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DSRechBCG, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dvCom, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents UcDateSel As Syvoza.slCommun.ucDateRange
	Friend WithEvents DSRechBCG As C1.Data.C1DataSet
	Friend WithEvents dvCom As C1.Data.C1DataView

End Class
