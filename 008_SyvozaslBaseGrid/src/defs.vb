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

    End Enum


End Module
