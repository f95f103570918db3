Partial Class frmMultiCliList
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DSClient As C1.Data.C1DataSet
    Friend WithEvents dvFilterClient As C1.Data.C1DataView
    Friend WithEvents dvClient As C1.Data.C1DataView
    Friend WithEvents gbSeparator As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMultiCliList))
        Me.DSClient = New C1.Data.C1DataSet()
        Me.dvFilterClient = New C1.Data.C1DataView()
        Me.dvClient = New C1.Data.C1DataView()
        Me.gbSeparator = New System.Windows.Forms.GroupBox()
        CType(Me.DSClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvFilterClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvClient, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'DSClient
        '
        Me.DSClient.BindingContextCtrl = Me
        Me.DSClient.CaseSensitive = False
        Me.DSClient.DataLibrary = "slDataLibrary"
        Me.DSClient.DataLibraryUrl = ""
        Me.DSClient.DataSetDef = "DSClient"
        Me.DSClient.FillOnRequest = False
        Me.DSClient.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSClient.Name = "DSClient"
        Me.DSClient.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        Me.DSClient.SchemaDef = Nothing
        '
        'dvFilterClient
        '
        Me.dvFilterClient.BindingContextCtrl = Me
        Me.dvFilterClient.DataSet = Me.DSClient
        Me.dvFilterClient.Sort = "id"
        Me.dvFilterClient.TableName = "FilterCli"
        Me.dvFilterClient.TableViewName = ""
        '
        'dvClient
        '
        Me.dvClient.AllowAddNew = False
        Me.dvClient.AllowDelete = False
        Me.dvClient.BindingContextCtrl = Me
        Me.dvClient.DataSet = Me.DSClient
        Me.dvClient.ReadOnly = True
        Me.dvClient.Sort = "raison_sociale"
        Me.dvClient.TableName = "FournMagSimple"
        Me.dvClient.TableViewName = ""
        '
        'gbSeparator
        '
        Me.gbSeparator.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.gbSeparator, "gbSeparator")
        Me.gbSeparator.Name = "gbSeparator"
        Me.gbSeparator.TabStop = False
        '
        'frmMultiCliList
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.gbSeparator)
        Me.Name = "frmMultiCliList"
        Me.Controls.SetChildIndex(Me.gbSeparator, 0)
        Me.Controls.SetChildIndex(Me.btOK, 0)
        Me.Controls.SetChildIndex(Me.btCancel, 0)
        Me.Controls.SetChildIndex(Me.lstItems, 0)
        Me.Controls.SetChildIndex(Me.chkAll, 0)
        CType(Me.DSClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvFilterClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
