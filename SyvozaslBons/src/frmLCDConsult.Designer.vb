<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLCDConsult
    Inherits Syvoza.slBons.frmLigComDetail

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLCDConsult))
        Me.UcCTLBonConsult1 = New Syvoza.slBons.ucCTLBonConsult()
        Me.lblMissingArt = New System.Windows.Forms.Label()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1Sizer1
        '
        Me.C1Sizer1.Controls.Add(Me.lblMissingArt)
        Me.C1Sizer1.Controls.Add(Me.UcCTLBonConsult1)
        Me.C1Sizer1.GridDefinition = resources.GetString("C1Sizer1.GridDefinition")
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.Controls.SetChildIndex(Me.btModifier, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.btAnnuler, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.cbDisplayType, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.UcCTLBonConsult1, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.ucDetArtBon1, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.lblMissingArt, 0)
        Me.C1Sizer1.Controls.SetChildIndex(Me.Label1, 0)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        '
        'cbDisplayType
        '
        resources.ApplyResources(Me.cbDisplayType, "cbDisplayType")
        '
        'ucDetArtBon1
        '
        resources.ApplyResources(Me.ucDetArtBon1, "ucDetArtBon1")
        '
        'btModifier
        '
        resources.ApplyResources(Me.btModifier, "btModifier")
        '
        'btAnnuler
        '
        resources.ApplyResources(Me.btAnnuler, "btAnnuler")
        '
        'UcCTLBonConsult1
        '
        Me.UcCTLBonConsult1.IsPointe = False
        resources.ApplyResources(Me.UcCTLBonConsult1, "UcCTLBonConsult1")
        Me.UcCTLBonConsult1.Name = "UcCTLBonConsult1"
        Me.UcCTLBonConsult1.UpdateStockStat = -1
        '
        'lblMissingArt
        '
        resources.ApplyResources(Me.lblMissingArt, "lblMissingArt")
        Me.lblMissingArt.ForeColor = System.Drawing.Color.Red
        Me.lblMissingArt.Name = "lblMissingArt"
        Me.tTip.SetToolTip(Me.lblMissingArt, resources.GetString("lblMissingArt.ToolTip"))
        '
        'frmLCDConsult
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "frmLCDConsult"
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents lblMissingArt As System.Windows.Forms.Label
    Friend WithEvents UcCTLBonConsult1 As Syvoza.slBons.ucCTLBonConsult
End Class
