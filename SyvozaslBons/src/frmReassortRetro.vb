' Lets the user pick a retrocession mode and margin for wholesale restocking: on load the user
' control is set up for the wholesale destination, and once the dialog closes the two properties
' read back the user's choice.
Imports Syvoza.slBase
Imports Syvoza.slBase.DestType
Imports Syvoza.slCommun

Public Class frmReassortRetro
    Inherits slBase.frmBaseDlg

#Region "Code du Form"

    Private Sub frmReassortRetro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UcModeRetrocession1.InitializeControl(DestType.DEST_GROS)
    End Sub
#End Region

    Public ReadOnly Property ModeRetro() As slBase.TypeRetro

        Get
            Return UcModeRetrocession1.SelectedTypeRetro
        End Get
    End Property

    Public ReadOnly Property Marge() As Double
        Get
            Return UcModeRetrocession1.GetMarge
        End Get
    End Property
End Class
