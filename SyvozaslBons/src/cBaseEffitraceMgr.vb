''' <summary>
''' Base of the traceability (Effitrace) module. The module, when present, derives from this
''' class, sets IsInUse and puts itself in defs.gEffitraceMgr; each saved order or return is then
''' exported to it.
''' </summary>
Public MustInherit Class cBaseEffitraceMgr

    ''' <summary>
    ''' False until a traceability module installs itself.
    ''' </summary>
    Public Shared IsInUse As Boolean

    Public MustOverride Sub GenCommandeFournisseur(ByVal idBon As Integer)

    Public MustOverride Sub GenCommandeInterne(ByVal idBon As Integer)

    Public MustOverride Sub GenRetourMag(ByVal idBon As Integer)

End Class
