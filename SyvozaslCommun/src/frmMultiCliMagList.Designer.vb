<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMultiCliMagList
    Inherits frmBaseMultiElemList

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DSCliMag = New C1.Data.C1DataSet()
        Me.dvFilterCliMag = New C1.Data.C1DataView()
        Me.dvCliMag = New C1.Data.C1DataView()
        CType(Me.DSCliMag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvFilterCliMag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvCliMag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(8, 325)
        '
        'lstItems
        '
        Me.lstItems.Location = New System.Drawing.Point(24, 98)
        Me.lstItems.Size = New System.Drawing.Size(171, 199)
        '
        'chkAll
        '
        Me.chkAll.Location = New System.Drawing.Point(24, 303)
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(144, 325)
        '
        'DSCliMag
        '
        Me.DSCliMag.CaseSensitive = False
        Me.DSCliMag.DataLibrary = "slDataLibrary"
        Me.DSCliMag.DataLibraryUrl = ""
        Me.DSCliMag.DataSetDef = "DSCliMag"
        Me.DSCliMag.FillOnRequest = False
        Me.DSCliMag.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSCliMag.Name = "DSCliMag"
        Me.DSCliMag.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSCliMag.SchemaDef = Nothing
        '
        'dvFilterCliMag
        '
        Me.dvFilterCliMag.DataSet = Me.DSCliMag
        Me.dvFilterCliMag.Sort = "id"
        Me.dvFilterCliMag.TableName = "FilterCliMag"
        Me.dvFilterCliMag.TableViewName = ""
        '
        'dvCliMag
        '
        Me.dvCliMag.AllowAddNew = False
        Me.dvCliMag.AllowDelete = False
        Me.dvCliMag.DataSet = Me.DSCliMag
        Me.dvCliMag.ReadOnly = True
        Me.dvCliMag.Sort = "raison_sociale"
        Me.dvCliMag.TableName = "FournMagSimple"
        Me.dvCliMag.TableViewName = ""
        '
        'frmMultiCliMagList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(214, 356)
        Me.Name = "frmMultiCliMagList"
        Me.Text = "frmMultiCliMagList"
        CType(Me.DSCliMag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvFilterCliMag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvCliMag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DSCliMag As C1.Data.C1DataSet
    Friend WithEvents dvFilterCliMag As C1.Data.C1DataView
    Friend WithEvents dvCliMag As C1.Data.C1DataView
End Class
