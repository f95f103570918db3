''' <summary>
''' Defines the choice lists of grid display modes, each pairing a resource label with a TBG column
''' value. The cash-register variants leave out purchase prices. The stock variant adds average
''' purchase price and sale price on clearance. The extended variants add remaining, ordered and
''' delivered quantities. Each array is built when the module is first used and is then shared by
''' all callers.
''' </summary>
Public Module defs
    'display modes: mode d'affichage reduit : utilise pour le grid principal style tableur
    '(qtt, pa, pv)
    Public displayModesCaisse As slTools.cListItem() = New slTools.cListItem() _
            {New slTools.cListItem(My.Resources.TxtQuantite, slTools.TBG.qtt), _
             New slTools.cListItem(My.Resources.TxtPrixVente, slTools.TBG.pv)}

    Public displayModes As slTools.cListItem() = New slTools.cListItem() _
            {New slTools.cListItem(My.Resources.TxtQuantite, slTools.TBG.qtt), _
             New slTools.cListItem(My.Resources.TxtPrixAchat, slTools.TBG.pa), _
             New slTools.cListItem(My.Resources.TxtPrixVente, slTools.TBG.pv)}

    ''' <summary>
    ''' The average purchase price label is mapped to TBG.paStock, and the clearance sale price
    ''' label to TBG.pvSoldeStock.
    ''' </summary>
    Public displayModesStock As slTools.cListItem() = New slTools.cListItem() _
            {New slTools.cListItem(My.Resources.TxtQuantite, slTools.TBG.qtt), _
             New slTools.cListItem(My.Resources.TxtPrixAchat, slTools.TBG.pa), _
             New slTools.cListItem(My.Resources.TxtPrixAchatMoy, slTools.TBG.paStock), _
             New slTools.cListItem(My.Resources.TxtPrixVente, slTools.TBG.pv), _
             New slTools.cListItem(My.Resources.TxtPrixVenteSolde, slTools.TBG.pvSoldeStock)}

    '(qtt, qttcom, qttlivree, pa, pv) 'table grille
    Public extendedDisplayModes As slTools.cListItem() = New slTools.cListItem() _
            {New slTools.cListItem(My.Resources.TxtQuantiteRestante, slTools.TBG.qttRest), _
             New slTools.cListItem(My.Resources.TxtQuantiteCommandee, slTools.TBG.qtt), _
             New slTools.cListItem(My.Resources.TxtQuantiteLivree, slTools.TBG.qttLivree), _
             New slTools.cListItem(My.Resources.TxtPrixAchat, slTools.TBG.pa), _
             New slTools.cListItem(My.Resources.TxtPrixVente, slTools.TBG.pv)}

    '(qtt, qttcom, qttlivree, pv)
    Public extendedDisplayModesCaisse As slTools.cListItem() = New slTools.cListItem() _
            {New slTools.cListItem(My.Resources.TxtQuantiteRestante, slTools.TBG.qttRest), _
             New slTools.cListItem(My.Resources.TxtQuantiteCommandee, slTools.TBG.qtt), _
             New slTools.cListItem(My.Resources.TxtQuantiteLivree, slTools.TBG.qttLivree), _
             New slTools.cListItem(My.Resources.TxtPrixVente, slTools.TBG.pv)}

End Module
