<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLigComDetail
    Inherits Syvoza.slBase.frmBaseDlg

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento.
    'Se puede modificar utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLigComDetail))
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbDisplayType = New System.Windows.Forms.ComboBox()
        Me.ucDetArtBon1 = New Syvoza.slBons.ucDetArtBon()
        Me.btModifier = New System.Windows.Forms.Button()
        Me.btAnnuler = New System.Windows.Forms.Button()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1Sizer1
        '
        Me.C1Sizer1.AllowDrop = True
        Me.C1Sizer1.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.C1Sizer1.Controls.Add(Me.Label1)
        Me.C1Sizer1.Controls.Add(Me.cbDisplayType)
        Me.C1Sizer1.Controls.Add(Me.ucDetArtBon1)
        Me.C1Sizer1.Controls.Add(Me.btModifier)
        Me.C1Sizer1.Controls.Add(Me.btAnnuler)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = "0.444444444444444:False:True;" & vbTab & "0.148809523809524:False:True;"
        Me.C1Sizer1.Name = "C1Sizer1"
        Me.C1Sizer1.SplitterWidth = 1
        Me.C1Sizer1.TabStop = False
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cbDisplayType
        '
        Me.cbDisplayType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbDisplayType, "cbDisplayType")
        Me.cbDisplayType.Name = "cbDisplayType"
        '
        'ucDetArtBon1
        '
        resources.ApplyResources(Me.ucDetArtBon1, "ucDetArtBon1")
        Me.ucDetArtBon1.Name = "ucDetArtBon1"
        '
        'btModifier
        '
        Me.btModifier.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btModifier, "btModifier")
        Me.btModifier.Name = "btModifier"
        '
        'btAnnuler
        '
        Me.btAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btAnnuler, "btAnnuler")
        Me.btAnnuler.Name = "btAnnuler"
        '
        'frmLigComDetail
        '
        resources.ApplyResources(Me, "$this")
        Me.BackgroundColor = System.Drawing.Color.DarkGray
        Me.Controls.Add(Me.C1Sizer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = True
        Me.Name = "frmLigComDetail"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Protected Friend WithEvents Label1 As System.Windows.Forms.Label
    Protected Friend WithEvents cbDisplayType As System.Windows.Forms.ComboBox
    Protected Friend WithEvents ucDetArtBon1 As ucDetArtBon
    Protected Friend WithEvents btModifier As System.Windows.Forms.Button
    Protected Friend WithEvents btAnnuler As System.Windows.Forms.Button
End Class
