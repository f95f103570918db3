Imports Syvoza.slConnect

Namespace SyvozaslConnect

    Public Class TransferTypeTests

        ''' <summary>
        ''' K4: the start-up check of SyvozaCaisse (frmCaisse2.3, CheckFileTransfer(fullTransfer))
        ''' counts for this poste the type that AddFile queues, StartImageTransfer downloads and
        ''' the hourly poll counts. The count itself needs the database.
        ''' </summary>
        <Fact>
        Public Sub StartupCheck_CountsTheTypeThatAddFileQueues()
            Assert.Equal(CInt(cTransferMgr.transferType.image), CInt(cTransferMgr.transferType.fullTransfer))
        End Sub

    End Class

End Namespace
