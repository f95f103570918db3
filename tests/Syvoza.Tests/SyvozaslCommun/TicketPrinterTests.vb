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

        ''' <summary>A COM port that cannot be opened leaves the printer closed, so callers show the error.</summary>
        <Fact>
        Public Sub SerialPortThatCannotOpen_LeavesThePrinterClosed()
            SC.defs.gTicketOptMgr = New SC.cTicketOptMgr
            SC.defs.gTicketOptMgr.PortName = "COM99"
            Using tp As New SC.cTicketPrinter
                Assert.False(tp.IsOpen)
            End Using
        End Sub

        ''' <summary>The drawer kick after a ticket, in file mode, sends the kick alone, not the ticket again.</summary>
        <Fact>
        Public Sub DrawerKickAfterATicket_DoesNotSendTheTicketAgain()
            SC.defs.gTicketOptMgr = New SC.cTicketOptMgr
            SC.defs.gTicketOptMgr.PortName = "LPT1"
            Using driver As New DialogDriver()
                Using tp As New SC.cTicketPrinter
                    tp.PrintLn("TICKET-A")
                    tp.EndTicket()
                    tp.OpenDrawer()
                End Using
            End Using
            Assert.DoesNotContain("TICKET-A", File.ReadAllText(Path.Combine(Windows.Forms.Application.StartupPath, "ticket0.tmp"), Text.Encoding.Default))
        End Sub

    End Class

End Namespace
