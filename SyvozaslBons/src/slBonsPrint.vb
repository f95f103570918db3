' Two printing option sets extending cPrinterOpt, exposed as public fields. Only PrintBLOpt has
' initializers, so every PrintBCOpt flag starts False.
Imports System

Imports Syvoza.slCommun
Imports Syvoza.slStVt
Imports Syvoza.slStock

Public Class PrintBCOpt
    Inherits cPrinterOpt

    Public printDetail As Boolean
    Public printListArt As Boolean
    Public printMode As CTLDisplayMode
    Public printPAM As Boolean
    Public printPVM As Boolean
    Public proFormat As Boolean
    Public printEntrepot As Boolean
    Public printDescriptionCols As Boolean

End Class

Public Class PrintBLOpt
    Inherits cPrinterOpt
    Public printDetail As Boolean
    Public printListArt As Boolean

    ''' <summary>
    ''' PAM and PVM print unless a caller turns them off, while gross purchase price stays hidden
    ''' and unprinted.
    ''' </summary>
    Public printPAM As Boolean = True
    Public printPVM As Boolean = True
    Public printPABrut As Boolean = False
    Public showPABrut As Boolean = False
End Class
