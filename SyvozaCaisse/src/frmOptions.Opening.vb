' Exposes the dialog's update checkboxes as read-only properties, so callers can read which data
' and image updates the user selected.
Imports C1.Win.C1Ribbon
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports System.IO.Ports
Imports Syvoza.slBase
Imports System.Drawing.Printing

Partial Public Class frmOptions
    Inherits Syvoza.slBase.frmBaseDlg

#Region "Ouverture du form"

    Public ReadOnly Property MustUpdateData As Boolean
        Get
            Return chkUpdateData.Checked
        End Get
    End Property

    Public ReadOnly Property CompleteDataUpdate As Boolean
        Get
            ' A complete update counts only if its box is both checked and enabled, so a disabled
            ' box that is still ticked yields False.
            Return chkCompleteUpdate.Checked And chkCompleteUpdate.Enabled
        End Get
    End Property

    Public ReadOnly Property MustUpdateImages As Boolean
        Get
            Return ChkUpdateImages.Checked
        End Get
    End Property

#End Region

End Class
