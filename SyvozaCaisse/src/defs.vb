''' <summary>
''' Globals of the till program.
''' </summary>
Public Module defs
    ''' <summary>
    ''' Till options (CaisseConfig.xml): created and loaded by frmCaisse2 at start-up, then read
    ''' and saved by frmOptions and cCaisseBackup.
    ''' </summary>
    Public caisseOptMgr As cCaisseOptMgr
End Module
