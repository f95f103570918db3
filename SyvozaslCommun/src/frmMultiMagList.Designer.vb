Partial Class frmMultiMagList
    Inherits frmBaseMultiElemList

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents DSMag As C1.Data.C1DataSet
    Friend WithEvents dvFilterMag As C1.Data.C1DataView
    Friend WithEvents dvMag As C1.Data.C1DataView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMultiMagList))
        Me.DSMag = New C1.Data.C1DataSet()
        Me.dvFilterMag = New C1.Data.C1DataView()
        Me.dvMag = New C1.Data.C1DataView()
        Me.gbSeparator = New System.Windows.Forms.GroupBox()
        CType(Me.DSMag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvFilterMag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvMag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        '
        'lstItems
        '
        resources.ApplyResources(Me.lstItems, "lstItems")
        '
        'chkAll
        '
        resources.ApplyResources(Me.chkAll, "chkAll")
        '
        'btCancel
        '
        resources.ApplyResources(Me.btCancel, "btCancel")
        '
        'DSMag
        '
        Me.DSMag.BindingContextCtrl = Me
        Me.DSMag.CaseSensitive = False
        Me.DSMag.DataLibrary = "slDataLibrary"
        Me.DSMag.DataLibraryUrl = ""
        Me.DSMag.DataSetDef = "DSMag"
        Me.DSMag.FillOnRequest = False
        Me.DSMag.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSMag.Name = "DSMag"
        Me.DSMag.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSMag.SchemaDef = Nothing
        '
        'dvFilterMag
        '
        Me.dvFilterMag.BindingContextCtrl = Me
        Me.dvFilterMag.DataSet = Me.DSMag
        Me.dvFilterMag.Sort = "id"
        Me.dvFilterMag.TableName = "FilterMag"
        Me.dvFilterMag.TableViewName = ""
        '
        'dvMag
        '
        Me.dvMag.AllowAddNew = False
        Me.dvMag.AllowDelete = False
        Me.dvMag.BindingContextCtrl = Me
        Me.dvMag.DataSet = Me.DSMag
        Me.dvMag.ReadOnly = True
        Me.dvMag.Sort = "raison_sociale"
        Me.dvMag.TableName = "FournMagSimple"
        Me.dvMag.TableViewName = ""
        '
        'gbSeparator
        '
        Me.gbSeparator.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.gbSeparator, "gbSeparator")
        Me.gbSeparator.Name = "gbSeparator"
        Me.gbSeparator.TabStop = False
        '
        'frmMultiMagList
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.gbSeparator)
        Me.Name = "frmMultiMagList"
        Me.Controls.SetChildIndex(Me.gbSeparator, 0)
        Me.Controls.SetChildIndex(Me.btOK, 0)
        Me.Controls.SetChildIndex(Me.btCancel, 0)
        Me.Controls.SetChildIndex(Me.lstItems, 0)
        Me.Controls.SetChildIndex(Me.chkAll, 0)
        CType(Me.DSMag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvFilterMag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvMag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbSeparator As System.Windows.Forms.GroupBox
End Class
