Imports Syvoza.slCommun

Public Module defs
    ''' <summary>
    ''' One viewer shared by everything using this module.
    ''' </summary>
    Public gImageViewer As cModelImageViewer
    Public Enum AutoPrintMode
        Disabled
        Printer
        Pdf
        EXCEL
        ' The other names the callers give these modes.
        None = Disabled
        amNone = Disabled
        Impression = Printer
        Laser = Printer
        PRINT = Printer
        OneDocument = Printer

    End Enum


End Module
