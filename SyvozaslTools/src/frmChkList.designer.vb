Partial Class frmChkList
    Inherits frmToolsBase

    'La méthode Dispose remplace la méthode Dispose du formulaire de base pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Protected Friend WithEvents btOK As System.Windows.Forms.Button
    Protected Friend WithEvents lstItems As cCheckedList
    Protected Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Protected Friend WithEvents btCancel As System.Windows.Forms.Button

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChkList))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.lstItems = New Syvoza.slTools.cCheckedList(Me.components)
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'lstItems
        '
        resources.ApplyResources(Me.lstItems, "lstItems")
        Me.lstItems.Name = "lstItems"
        Me.lstItems.ThreeDCheckBoxes = True
        '
        'chkAll
        '
        resources.ApplyResources(Me.chkAll, "chkAll")
        Me.chkAll.Name = "chkAll"
        '
        'frmChkList
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.chkAll)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Name = "frmChkList"
        Me.ResumeLayout(False)

    End Sub

End Class
