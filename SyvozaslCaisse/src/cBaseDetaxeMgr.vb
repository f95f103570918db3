Imports Syvoza.slConnect

''' <summary>
''' Parent class for the detaxe operation
''' </summary>
Public MustInherit Class cBaseDetaxeMgr

    Public MustOverride Function CheckConfig() As Boolean
    ''' <summary>
    ''' shouldComputeEmpreinte defaults to True when omitted.
    ''' </summary>
    Public MustOverride Function ProcessDetaxe(ByVal idTicket As Integer, Optional ByVal shouldComputeEmpreinte As Boolean = True) As Boolean
    Public MustOverride Function CancelDetaxe(ByVal idTicket As Integer, Optional ByVal shouldComputeEmpreinte As Boolean = True) As Boolean
    Public MustOverride Sub RemoveResolveHandler()

    ''' <summary>
    ''' Shared helper for derived classes; it always passes False to SaveTicketEmpreinte.
    ''' </summary>
    Protected Sub SaveEmpreinte(ByVal idTicket As Integer)

        ' Sauvegarde de l'empreinte du ticket
        cFootprint.SaveTicketEmpreinte(idTicket, False)

    End Sub
End Class
