<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewMod
#Region "Fixed code"
    Inherits Syvoza.slBase.frmBaseDlg

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
                fournList.Clear()
                catList.Clear()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewMod))
        Me.pnlLong = New System.Windows.Forms.Panel
        Me.cbGrilleL = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkDouble = New System.Windows.Forms.CheckBox
        Me.cbSCat = New System.Windows.Forms.ComboBox
        Me.btOK = New System.Windows.Forms.Button
        Me.cbCat = New System.Windows.Forms.ComboBox
        Me.btCancel = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbGrille = New System.Windows.Forms.ComboBox
        Me.cbFourn = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbMod = New System.Windows.Forms.TextBox
        Me.tbObs = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btChangeModCrit = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblCrit = New System.Windows.Forms.Label
        Me.pnlBas = New System.Windows.Forms.Panel
        Me.tbMarge = New C1.Win.C1Input.C1TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.tbPV = New C1.Win.C1Input.C1TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.tbPA = New C1.Win.C1Input.C1TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.tbVolume = New C1.Win.C1Input.C1TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.tbPoids = New C1.Win.C1Input.C1TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.pnlLong.SuspendLayout()
        Me.pnlBas.SuspendLayout()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPoids, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlLong
        '
        Me.pnlLong.Controls.Add(Me.cbGrilleL)
        Me.pnlLong.Controls.Add(Me.Label7)
        Me.pnlLong.Controls.Add(Me.chkDouble)
        resources.ApplyResources(Me.pnlLong, "pnlLong")
        Me.pnlLong.Name = "pnlLong"
        '
        'cbGrilleL
        '
        resources.ApplyResources(Me.cbGrilleL, "cbGrilleL")
        Me.cbGrilleL.DisplayMember = "nomGri"
        Me.cbGrilleL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrilleL.Name = "cbGrilleL"
        Me.cbGrilleL.ValueMember = "idGri"
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'chkDouble
        '
        resources.ApplyResources(Me.chkDouble, "chkDouble")
        Me.chkDouble.Name = "chkDouble"
        '
        'cbSCat
        '
        Me.cbSCat.DisplayMember = "nom"
        Me.cbSCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbSCat, "cbSCat")
        Me.cbSCat.Name = "cbSCat"
        Me.cbSCat.ValueMember = "id"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        '
        'cbCat
        '
        Me.cbCat.DisplayMember = "nom"
        Me.cbCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbCat, "cbCat")
        Me.cbCat.Name = "cbCat"
        Me.cbCat.ValueMember = "id"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'cbGrille
        '
        Me.cbGrille.DisplayMember = "nomGri"
        Me.cbGrille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbGrille, "cbGrille")
        Me.cbGrille.Name = "cbGrille"
        Me.cbGrille.ValueMember = "idGri"
        '
        'cbFourn
        '
        Me.cbFourn.DisplayMember = "raison_sociale"
        Me.cbFourn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbFourn, "cbFourn")
        Me.cbFourn.Name = "cbFourn"
        Me.cbFourn.ValueMember = "id"
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'tbMod
        '
        resources.ApplyResources(Me.tbMod, "tbMod")
        Me.tbMod.Name = "tbMod"
        '
        'tbObs
        '
        resources.ApplyResources(Me.tbObs, "tbObs")
        Me.tbObs.Name = "tbObs"
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'btChangeModCrit
        '
        resources.ApplyResources(Me.btChangeModCrit, "btChangeModCrit")
        Me.btChangeModCrit.Name = "btChangeModCrit"
        Me.btChangeModCrit.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'lblCrit
        '
        Me.lblCrit.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblCrit, "lblCrit")
        Me.lblCrit.Name = "lblCrit"
        '
        'pnlBas
        '
        Me.pnlBas.Controls.Add(Me.tbMarge)
        Me.pnlBas.Controls.Add(Me.Label11)
        Me.pnlBas.Controls.Add(Me.tbPV)
        Me.pnlBas.Controls.Add(Me.Label12)
        Me.pnlBas.Controls.Add(Me.tbPA)
        Me.pnlBas.Controls.Add(Me.Label13)
        Me.pnlBas.Controls.Add(Me.tbVolume)
        Me.pnlBas.Controls.Add(Me.Label10)
        Me.pnlBas.Controls.Add(Me.tbPoids)
        Me.pnlBas.Controls.Add(Me.Label9)
        Me.pnlBas.Controls.Add(Me.btChangeModCrit)
        Me.pnlBas.Controls.Add(Me.Label6)
        Me.pnlBas.Controls.Add(Me.lblCrit)
        Me.pnlBas.Controls.Add(Me.tbObs)
        Me.pnlBas.Controls.Add(Me.Label8)
        Me.pnlBas.Controls.Add(Me.btOK)
        Me.pnlBas.Controls.Add(Me.btCancel)
        resources.ApplyResources(Me.pnlBas, "pnlBas")
        Me.pnlBas.Name = "pnlBas"
        '
        'tbMarge
        '
        resources.ApplyResources(Me.tbMarge, "tbMarge")
        Me.tbMarge.DataType = GetType(Decimal)
        Me.tbMarge.Name = "tbMarge"
        Me.tbMarge.ReadOnly = True
        Me.tTip.SetToolTip(Me.tbMarge, resources.GetString("tbMarge.ToolTip"))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'tbPV
        '
        resources.ApplyResources(Me.tbPV, "tbPV")
        Me.tbPV.DataType = GetType(Decimal)
        Me.tbPV.Name = "tbPV"
        Me.tTip.SetToolTip(Me.tbPV, resources.GetString("tbPV.ToolTip"))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'tbPA
        '
        resources.ApplyResources(Me.tbPA, "tbPA")
        Me.tbPA.DataType = GetType(Decimal)
        Me.tbPA.Name = "tbPA"
        Me.tTip.SetToolTip(Me.tbPA, resources.GetString("tbPA.ToolTip"))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'tbVolume
        '
        resources.ApplyResources(Me.tbVolume, "tbVolume")
        Me.tbVolume.DataType = GetType(Double)
        Me.tbVolume.ErrorInfo.ErrorMessage = resources.GetString("tbVolume.ErrorInfo.ErrorMessage")
        Me.tbVolume.ErrorInfo.ErrorMessageCaption = resources.GetString("tbVolume.ErrorInfo.ErrorMessageCaption")
        Me.tbVolume.Name = "tbVolume"
        Me.tTip.SetToolTip(Me.tbVolume, resources.GetString("tbVolume.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'tbPoids
        '
        resources.ApplyResources(Me.tbPoids, "tbPoids")
        Me.tbPoids.DataType = GetType(Double)
        Me.tbPoids.ErrorInfo.ErrorMessage = resources.GetString("tbPoids.ErrorInfo.ErrorMessage")
        Me.tbPoids.ErrorInfo.ErrorMessageCaption = resources.GetString("tbPoids.ErrorInfo.ErrorMessageCaption")
        Me.tbPoids.Name = "tbPoids"
        Me.tTip.SetToolTip(Me.tbPoids, resources.GetString("tbPoids.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'frmNewMod
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CancelButton = Me.btCancel
        Me.Controls.Add(Me.pnlBas)
        Me.Controls.Add(Me.tbMod)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.pnlLong)
        Me.Controls.Add(Me.cbSCat)
        Me.Controls.Add(Me.cbCat)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbGrille)
        Me.Controls.Add(Me.cbFourn)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmNewMod"
        Me.pnlLong.ResumeLayout(False)
        Me.pnlBas.ResumeLayout(False)
        Me.pnlBas.PerformLayout()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPoids, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlLong As System.Windows.Forms.Panel
    Friend WithEvents cbGrilleL As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkDouble As System.Windows.Forms.CheckBox
    Friend WithEvents cbSCat As System.Windows.Forms.ComboBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents cbCat As System.Windows.Forms.ComboBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbGrille As System.Windows.Forms.ComboBox
    Friend WithEvents cbFourn As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbMod As System.Windows.Forms.TextBox
    Friend WithEvents tbObs As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btChangeModCrit As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblCrit As System.Windows.Forms.Label
    Friend WithEvents pnlBas As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbPoids As C1.Win.C1Input.C1TextBox
    Friend WithEvents tbVolume As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbMarge As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbPV As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbPA As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
#End Region

End Class
