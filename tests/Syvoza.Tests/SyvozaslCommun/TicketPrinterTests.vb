Imports Syvoza.Tests.SyvozaslConnect
Imports SC = Syvoza.slCommun

Namespace Commun012

    Public Class TicketPrinterTests

        ''' <summary>K1: the drawer kick that can't reach the ticket printer names the ticket printer's port.</summary>
        <Fact>
        Public Sub DrawerKickThatFails_NamesTheTicketPort()
            SC.defs.gTicketOptMgr = New SC.cTicketOptMgr
            SC.defs.gTicketOptMgr.PortName = "LPT1"
            Using driver As New DialogDriver()
                Using tp As New SC.cTicketPrinter
                    tp.OpenDrawer()
                End Using
                Assert.Contains("Erreur d'impression sur le port LPT1.", driver.Messages.Single())
            End Using
        End Sub

    End Class

End Namespace
