Partial Class frmVentesDiff
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents fgVentes As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents DSVenteDiff As C1.Data.C1DataSet
    Friend WithEvents dvVenteDiff As C1.Data.C1DataView
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVentesDiff))
        Me.fgVentes = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.DSVenteDiff = New C1.Data.C1DataSet
        Me.dvVenteDiff = New C1.Data.C1DataView
        CType(Me.fgVentes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSVenteDiff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvVenteDiff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgVentes
        '
        Me.fgVentes.AllowEditing = False
        resources.ApplyResources(Me.fgVentes, "fgVentes")
        Me.fgVentes.ExtendLastCol = True
        Me.fgVentes.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
        Me.fgVentes.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.fgVentes.Name = "fgVentes"
        Me.fgVentes.Rows.Count = 1
        Me.fgVentes.Rows.DefaultSize = 17
        Me.fgVentes.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'DSVenteDiff
        '
        Me.DSVenteDiff.BindingContextCtrl = Me
        Me.DSVenteDiff.DataLibrary = "slDataLibrary"
        Me.DSVenteDiff.DataLibraryUrl = ""
        Me.DSVenteDiff.DataSetDef = "_DSVenteDiff"
        Me.DSVenteDiff.FillOnRequest = False
        Me.DSVenteDiff.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSVenteDiff.Name = "DSVenteDiff"
        Me.DSVenteDiff.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSVenteDiff.SchemaDef = Nothing
        '
        'dvVenteDiff
        '
        Me.dvVenteDiff.BindingContextCtrl = Me
        Me.dvVenteDiff.DataSet = Me.DSVenteDiff
        Me.dvVenteDiff.Sort = "id"
        Me.dvVenteDiff.TableName = ""
        Me.dvVenteDiff.TableViewName = "_VenteDiff"
        '
        'frmVentesDiff
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.fgVentes)
        Me.HelpIndex = Syvoza.slBase.HelpPage.Gestion_des_ventes_différées
        Me.Name = "frmVentesDiff"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.fgVentes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSVenteDiff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvVenteDiff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
