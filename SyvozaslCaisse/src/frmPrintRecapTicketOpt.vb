' Shows four checkboxes that choose which payment types (card, cheque, AvAc, cash) appear on the
' recap ticket, and exposes each one as a read-only property. The two overrides store and reload
' the checkbox states through gDialogOptMgr.
Imports Syvoza.slBase.defs

Public Class frmPrintRecapTicketOpt
    Inherits slBase.frmBaseDlg

#Region "printOpts"
    Public ReadOnly Property printCC() As Boolean
        Get
            Return chkCC.Checked
        End Get
    End Property
    Public ReadOnly Property printChq() As Boolean
        Get
            Return chkChq.Checked
        End Get
    End Property
    Public ReadOnly Property printAvAc() As Boolean
        Get
            Return chkAvAc.Checked
        End Get
    End Property

    Public ReadOnly Property printEsp() As Boolean
        Get
            Return chkEsp.Checked
        End Get
    End Property
#End Region


#Region "Options de dialogue"
    Protected Overrides Sub SaveDialogOptions()
        gDialogOptMgr.SetOption(Me, chkAvAc)
        gDialogOptMgr.SetOption(Me, chkCC)
        gDialogOptMgr.SetOption(Me, chkChq)
        gDialogOptMgr.SetOption(Me, chkEsp)
    End Sub

    ''' <summary>
    ''' The third argument differs by checkbox: it is True for chkCC and chkChq and False for
    ''' chkAvAc and chkEsp.
    ''' </summary>
    Protected Overrides Sub LoadDialogOptions()
        gDialogOptMgr.GetOption(Me, chkAvAc, False)
        gDialogOptMgr.GetOption(Me, chkCC, True)
        gDialogOptMgr.GetOption(Me, chkChq, True)
        gDialogOptMgr.GetOption(Me, chkEsp, False)
    End Sub
#End Region

End Class
