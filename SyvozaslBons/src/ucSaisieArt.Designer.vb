<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSaisieArt
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucSaisieArt))
        Me.gbInfo = New System.Windows.Forms.GroupBox()
        Me.C1Sizer2 = New C1.Win.C1Sizer.C1Sizer()
        Me.tbCPA = New C1.Win.C1Input.C1Label()
        Me.tbCPV = New C1.Win.C1Input.C1Label()
        Me.lbCPA = New System.Windows.Forms.Label()
        Me.tbCQ = New C1.Win.C1Input.C1Label()
        Me.lbCPV = New System.Windows.Forms.Label()
        Me.lbCQ = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbCodeB = New C1.Win.C1Input.C1Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblPAText = New System.Windows.Forms.Label()
        Me.tbQttStock = New C1.Win.C1Input.C1Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbSPA = New C1.Win.C1Input.C1Label()
        Me.tbSPV = New C1.Win.C1Input.C1Label()
        Me.C1Sizer1 = New C1.Win.C1Sizer.C1Sizer()
        Me.gbStock = New System.Windows.Forms.GroupBox()
        Me.C1Sizer4 = New C1.Win.C1Sizer.C1Sizer()
        Me.tbSPAM = New C1.Win.C1Input.C1Label()
        Me.lblPAMText = New System.Windows.Forms.Label()
        Me.gbInfo.SuspendLayout()
        CType(Me.C1Sizer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer2.SuspendLayout()
        CType(Me.tbCPA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCQ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCodeB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbQttStock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbSPA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbSPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer1.SuspendLayout()
        Me.gbStock.SuspendLayout()
        CType(Me.C1Sizer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1Sizer4.SuspendLayout()
        CType(Me.tbSPAM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbInfo
        '
        Me.gbInfo.Controls.Add(Me.C1Sizer2)
        Me.gbInfo.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbInfo, "gbInfo")
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.TabStop = False
        '
        'C1Sizer2
        '
        Me.C1Sizer2.AllowDrop = True
        Me.C1Sizer2.Controls.Add(Me.tbCPA)
        Me.C1Sizer2.Controls.Add(Me.tbCPV)
        Me.C1Sizer2.Controls.Add(Me.lbCPA)
        Me.C1Sizer2.Controls.Add(Me.tbCQ)
        Me.C1Sizer2.Controls.Add(Me.lbCPV)
        Me.C1Sizer2.Controls.Add(Me.lbCQ)
        Me.C1Sizer2.Controls.Add(Me.Label9)
        Me.C1Sizer2.Controls.Add(Me.tbCodeB)
        resources.ApplyResources(Me.C1Sizer2, "C1Sizer2")
        Me.C1Sizer2.GridDefinition = resources.GetString("C1Sizer2.GridDefinition")
        Me.C1Sizer2.Name = "C1Sizer2"
        Me.C1Sizer2.SplitterWidth = 1
        Me.C1Sizer2.TabStop = False
        '
        'tbCPA
        '
        Me.tbCPA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCPA.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.tbCPA, "tbCPA")
        Me.tbCPA.Name = "tbCPA"
        '
        'tbCPV
        '
        Me.tbCPV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCPV.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.tbCPV, "tbCPV")
        Me.tbCPV.Name = "tbCPV"
        '
        'lbCPA
        '
        Me.lbCPA.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lbCPA, "lbCPA")
        Me.lbCPA.Name = "lbCPA"
        '
        'tbCQ
        '
        Me.tbCQ.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCQ.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.tbCQ, "tbCQ")
        Me.tbCQ.Name = "tbCQ"
        '
        'lbCPV
        '
        Me.lbCPV.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lbCPV, "lbCPV")
        Me.lbCPV.Name = "lbCPV"
        '
        'lbCQ
        '
        Me.lbCQ.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lbCQ, "lbCQ")
        Me.lbCQ.Name = "lbCQ"
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'tbCodeB
        '
        Me.tbCodeB.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbCodeB, "tbCodeB")
        Me.tbCodeB.ForeColor = System.Drawing.Color.Brown
        Me.tbCodeB.Name = "tbCodeB"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lblPAText
        '
        Me.lblPAText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblPAText, "lblPAText")
        Me.lblPAText.Name = "lblPAText"
        '
        'tbQttStock
        '
        Me.tbQttStock.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbQttStock.ForeColor = System.Drawing.Color.Brown
        resources.ApplyResources(Me.tbQttStock, "tbQttStock")
        Me.tbQttStock.Name = "tbQttStock"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'tbSPA
        '
        Me.tbSPA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbSPA.ForeColor = System.Drawing.Color.Brown
        resources.ApplyResources(Me.tbSPA, "tbSPA")
        Me.tbSPA.Name = "tbSPA"
        '
        'tbSPV
        '
        Me.tbSPV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbSPV.ForeColor = System.Drawing.Color.Brown
        resources.ApplyResources(Me.tbSPV, "tbSPV")
        Me.tbSPV.Name = "tbSPV"
        '
        'C1Sizer1
        '
        Me.C1Sizer1.AllowDrop = True
        Me.C1Sizer1.Controls.Add(Me.gbInfo)
        Me.C1Sizer1.Controls.Add(Me.gbStock)
        resources.ApplyResources(Me.C1Sizer1, "C1Sizer1")
        Me.C1Sizer1.GridDefinition = "100:False:False;" & Global.Microsoft.VisualBasic.ChrW(9) & "45.1612903225806:False:False;0.537634408602151:False:False;52.6881720430108:False:False;0.806451612903226:False:True;"
        Me.C1Sizer1.Name = "C1Sizer1"
        Me.C1Sizer1.SplitterWidth = 1
        Me.C1Sizer1.TabStop = False
        '
        'gbStock
        '
        Me.gbStock.Controls.Add(Me.C1Sizer4)
        Me.gbStock.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.gbStock, "gbStock")
        Me.gbStock.Name = "gbStock"
        Me.gbStock.TabStop = False
        '
        'C1Sizer4
        '
        Me.C1Sizer4.AllowDrop = True
        Me.C1Sizer4.Controls.Add(Me.tbSPAM)
        Me.C1Sizer4.Controls.Add(Me.lblPAMText)
        Me.C1Sizer4.Controls.Add(Me.Label4)
        Me.C1Sizer4.Controls.Add(Me.lblPAText)
        Me.C1Sizer4.Controls.Add(Me.tbSPA)
        Me.C1Sizer4.Controls.Add(Me.tbSPV)
        Me.C1Sizer4.Controls.Add(Me.tbQttStock)
        Me.C1Sizer4.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.C1Sizer4, "C1Sizer4")
        Me.C1Sizer4.GridDefinition = resources.GetString("C1Sizer4.GridDefinition")
        Me.C1Sizer4.Name = "C1Sizer4"
        Me.C1Sizer4.SplitterWidth = 1
        Me.C1Sizer4.TabStop = False
        '
        'tbSPAM
        '
        Me.tbSPAM.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbSPAM.ForeColor = System.Drawing.Color.Brown
        resources.ApplyResources(Me.tbSPAM, "tbSPAM")
        Me.tbSPAM.Name = "tbSPAM"
        '
        'lblPAMText
        '
        Me.lblPAMText.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.lblPAMText, "lblPAMText")
        Me.lblPAMText.Name = "lblPAMText"
        '
        'ucSaisieArt
        '
        Me.Controls.Add(Me.C1Sizer1)
        Me.Name = "ucSaisieArt"
        resources.ApplyResources(Me, "$this")
        Me.gbInfo.ResumeLayout(False)
        CType(Me.C1Sizer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer2.ResumeLayout(False)
        CType(Me.tbCPA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCQ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCodeB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbQttStock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbSPA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbSPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1Sizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer1.ResumeLayout(False)
        Me.gbStock.ResumeLayout(False)
        CType(Me.C1Sizer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1Sizer4.ResumeLayout(False)
        CType(Me.tbSPAM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents lbCQ As System.Windows.Forms.Label
    Protected Friend WithEvents lbCPA As System.Windows.Forms.Label
    Protected Friend WithEvents lbCPV As System.Windows.Forms.Label
    Friend WithEvents tbCPA As C1.Win.C1Input.C1Label
    Friend WithEvents tbCPV As C1.Win.C1Input.C1Label
    Friend WithEvents tbCQ As C1.Win.C1Input.C1Label
    Protected Friend WithEvents Label9 As System.Windows.Forms.Label
    Protected Friend WithEvents Label2 As System.Windows.Forms.Label
    Protected Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gbInfo As System.Windows.Forms.GroupBox
    Friend WithEvents tbQttStock As C1.Win.C1Input.C1Label
    Friend WithEvents tbCodeB As C1.Win.C1Input.C1Label
    Friend WithEvents C1Sizer1 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents C1Sizer2 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents gbStock As System.Windows.Forms.GroupBox
    Friend WithEvents C1Sizer4 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents tbSPA As C1.Win.C1Input.C1Label
    Friend WithEvents tbSPV As C1.Win.C1Input.C1Label
    Friend WithEvents tbSPAM As C1.Win.C1Input.C1Label
    Protected Friend WithEvents lblPAText As System.Windows.Forms.Label
    Protected Friend WithEvents lblPAMText As System.Windows.Forms.Label
End Class
