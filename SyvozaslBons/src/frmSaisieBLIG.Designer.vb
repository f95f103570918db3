<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaisieBLIG
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblExpT = New System.Windows.Forms.Label()
        Me.lblExp = New System.Windows.Forms.Label()
        Me.lblMagsT = New System.Windows.Forms.Label()
        Me.lblMags = New System.Windows.Forms.Label()
        Me.lblObsT = New System.Windows.Forms.Label()
        Me.tbObs = New System.Windows.Forms.TextBox()
        Me.modelFilter = New Syvoza.slBons.ucModelFilter2()
        Me.lblRecapT = New System.Windows.Forms.Label()
        Me.lstRecap = New System.Windows.Forms.ListBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.DSSaisieBL = New C1.Data.C1DataSet()
        Me.dvBL = New C1.Data.C1DataView()
        Me.dvLigneBon = New C1.Data.C1DataView()
        Me.DSSaisieBon = New C1.Data.C1DataSet()
        Me.dvArtMod2 = New C1.Data.C1DataView()
        Me.dvArtModRetro = New C1.Data.C1DataView()
        CType(Me.DSSaisieBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvLigneBon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSSaisieBon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvArtMod2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvArtModRetro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblExpT
        '
        Me.lblExpT.Location = New System.Drawing.Point(12, 12)
        Me.lblExpT.Name = "lblExpT"
        Me.lblExpT.Size = New System.Drawing.Size(100, 17)
        Me.lblExpT.Text = "Expéditeur"
        '
        'lblExp
        '
        Me.lblExp.Location = New System.Drawing.Point(115, 12)
        Me.lblExp.Name = "lblExp"
        Me.lblExp.Size = New System.Drawing.Size(300, 17)
        Me.lblExp.Text = ""
        Me.lblExp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'lblMagsT
        '
        Me.lblMagsT.Location = New System.Drawing.Point(12, 36)
        Me.lblMagsT.Name = "lblMagsT"
        Me.lblMagsT.Size = New System.Drawing.Size(100, 17)
        Me.lblMagsT.Text = "Destinataires"
        '
        'lblMags
        '
        Me.lblMags.Location = New System.Drawing.Point(115, 36)
        Me.lblMags.Name = "lblMags"
        Me.lblMags.Size = New System.Drawing.Size(560, 34)
        Me.lblMags.Text = ""
        '
        'lblObsT
        '
        Me.lblObsT.Location = New System.Drawing.Point(12, 76)
        Me.lblObsT.Name = "lblObsT"
        Me.lblObsT.Size = New System.Drawing.Size(100, 17)
        Me.lblObsT.Text = "Observations"
        '
        'tbObs
        '
        Me.tbObs.Location = New System.Drawing.Point(115, 74)
        Me.tbObs.Name = "tbObs"
        Me.tbObs.Size = New System.Drawing.Size(560, 20)
        '
        'modelFilter
        '
        Me.modelFilter.Location = New System.Drawing.Point(12, 104)
        Me.modelFilter.Name = "modelFilter"
        Me.modelFilter.Size = New System.Drawing.Size(420, 360)
        Me.modelFilter.AllowNewModel = False
        Me.modelFilter.Title = "Sélection du produit"
        Me.modelFilter.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        '
        'lblRecapT
        '
        Me.lblRecapT.Location = New System.Drawing.Point(445, 104)
        Me.lblRecapT.Name = "lblRecapT"
        Me.lblRecapT.Size = New System.Drawing.Size(230, 17)
        Me.lblRecapT.Text = "Quantités par magasin"
        '
        'lstRecap
        '
        Me.lstRecap.Location = New System.Drawing.Point(445, 124)
        Me.lstRecap.Name = "lstRecap"
        Me.lstRecap.Size = New System.Drawing.Size(230, 340)
        Me.lstRecap.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lstRecap.IntegralHeight = False
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(500, 474)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(85, 25)
        Me.btOK.Text = "&Valider (F8)"
        Me.btOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(590, 474)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(85, 25)
        Me.btCancel.Text = "&Annuler"
        Me.btCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        '
        'DSSaisieBL
        '
        Me.DSSaisieBL.BindingContextCtrl = Me
        Me.DSSaisieBL.DataLibrary = "slDataLibrary"
        Me.DSSaisieBL.DataSetDef = "DSSaisieBL"
        Me.DSSaisieBL.EnforceConstraints = False
        Me.DSSaisieBL.FillOnRequest = False
        Me.DSSaisieBL.Name = "DSSaisieBL"
        Me.DSSaisieBL.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        '
        'dvBL
        '
        Me.dvBL.BindingContextCtrl = Me
        Me.dvBL.DataSet = Me.DSSaisieBL
        Me.dvBL.TableViewName = "LivraisonRetour"
        '
        'dvLigneBon
        '
        Me.dvLigneBon.BindingContextCtrl = Me
        Me.dvLigneBon.DataSet = Me.DSSaisieBL
        Me.dvLigneBon.Sort = "idArt, idLivr"
        Me.dvLigneBon.TableViewName = "LigneLivr"
        '
        'DSSaisieBon
        '
        Me.DSSaisieBon.BindingContextCtrl = Me
        Me.DSSaisieBon.DataLibrary = "slDataLibrary"
        Me.DSSaisieBon.DataSetDef = "DSSaisieBon"
        Me.DSSaisieBon.FillOnRequest = False
        Me.DSSaisieBon.Name = "DSSaisieBon"
        Me.DSSaisieBon.SchemaClassName = "Syvoza.slDataLibrary.DataClass"
        '
        'dvArtMod2
        '
        Me.dvArtMod2.BindingContextCtrl = Me
        Me.dvArtMod2.DataSet = Me.DSSaisieBon
        Me.dvArtMod2.Sort = "idArt,idMag"
        Me.dvArtMod2.TableViewName = "CTArtMod"
        '
        'dvArtModRetro
        '
        Me.dvArtModRetro.BindingContextCtrl = Me
        Me.dvArtModRetro.DataSet = Me.DSSaisieBon
        Me.dvArtModRetro.Sort = "idArt,idMag"
        Me.dvArtModRetro.TableViewName = "CTArtModRetro"
        '
        'frmSaisieBLIG
        '
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(687, 511)
        Me.Controls.Add(Me.lblExpT)
        Me.Controls.Add(Me.lblExp)
        Me.Controls.Add(Me.lblMagsT)
        Me.Controls.Add(Me.lblMags)
        Me.Controls.Add(Me.lblObsT)
        Me.Controls.Add(Me.tbObs)
        Me.Controls.Add(Me.modelFilter)
        Me.Controls.Add(Me.lblRecapT)
        Me.Controls.Add(Me.lstRecap)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.KeyPreview = True
        Me.Name = "frmSaisieBLIG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Saisie des bons de livraison interne groupés"
        CType(Me.DSSaisieBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvLigneBon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSSaisieBon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvArtMod2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvArtModRetro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExpT As System.Windows.Forms.Label
    Friend WithEvents lblExp As System.Windows.Forms.Label
    Friend WithEvents lblMagsT As System.Windows.Forms.Label
    Friend WithEvents lblMags As System.Windows.Forms.Label
    Friend WithEvents lblObsT As System.Windows.Forms.Label
    Friend WithEvents tbObs As System.Windows.Forms.TextBox
    Friend WithEvents modelFilter As Syvoza.slBons.ucModelFilter2
    Friend WithEvents lblRecapT As System.Windows.Forms.Label
    Friend WithEvents lstRecap As System.Windows.Forms.ListBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents DSSaisieBL As C1.Data.C1DataSet
    Friend WithEvents dvBL As C1.Data.C1DataView
    Friend WithEvents dvLigneBon As C1.Data.C1DataView
    Friend WithEvents DSSaisieBon As C1.Data.C1DataSet
    Friend WithEvents dvArtMod2 As C1.Data.C1DataView
    Friend WithEvents dvArtModRetro As C1.Data.C1DataView
End Class
