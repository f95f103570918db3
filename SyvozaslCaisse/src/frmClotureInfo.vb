' Asks for the cash float and, optionally, a bank cash deposit, and pre-fills both. The deposit
' panel is hidden unless one of the two configuration flags is set. The OK handler stops the
' dialog from closing while a visible required field holds DBNull.
Imports Syvoza.slConnect.defs
Imports Syvoza.slConnect.csDBConnConfig

Public Class frmClotureInfo

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overloads Function ShowDialog(ByVal fond As Double, Optional ByVal remiseBq As Double = 0) As System.Windows.Forms.DialogResult
        neFondCaisse.Value = fond
        neRemiseEsp.Value = remiseBq
        If Not gDBConfigMgr.IsPriviRio AndAlso Not gDBConfigMgr.IsDorleNex Then
            pnlRemises.Visible = False
        End If
        neFondCaisse.SelectAll()
        Return MyBase.ShowDialog()
    End Function

    Public ReadOnly Property FondDeCaisse() As Double
        Get
            FondDeCaisse = neFondCaisse.Value
        End Get
    End Property

    Public ReadOnly Property RemiseEspecesBanque() As Double
        Get
            RemiseEspecesBanque = neRemiseEsp.Value
        End Get
    End Property

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If neFondCaisse.Value Is DBNull.Value OrElse _
            (pnlRemises.Visible AndAlso neRemiseEsp.Value Is DBNull.Value) Then
            Beep()
            ' Setting DialogResult back to None keeps the form open, so the user has to enter the
            ' missing value.
            DialogResult = System.Windows.Forms.DialogResult.None
        End If
    End Sub

End Class
