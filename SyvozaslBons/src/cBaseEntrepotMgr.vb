''' <summary>
''' Base of the warehouse locations module. The module, when present, derives from this class,
''' sets IsInUse and puts itself in defs.gEntrepotMgr. The documents then tell it each stock
''' movement (Prepare...) and have it apply them once the document is saved
''' (ProcessEntrepotUpdate).
''' </summary>
Public MustInherit Class cBaseEntrepotMgr

    ''' <summary>
    ''' False until a warehouse module installs itself.
    ''' </summary>
    Public Shared IsInUse As Boolean

    ''' <summary>
    ''' Records the change of one article's quantity in a shop, from oldQtt to qtt, for document
    ''' idBon.
    ''' </summary>
    Public MustOverride Sub PrepareEntrepotUpdate(ByVal idBon As Integer, ByVal idArt As Long, ByVal idMag As Integer, ByVal oldQtt As Decimal, ByVal qtt As Decimal)

    ''' <summary>
    ''' Records the movements of all the lines of delivery note idBL.
    ''' </summary>
    Public MustOverride Sub PrepareEntrepotUpdateFromBL(ByVal idBL As Integer)

    ''' <summary>
    ''' Applies the recorded movements to the warehouse locations.
    ''' </summary>
    Public MustOverride Sub ProcessEntrepotUpdate()

End Class
