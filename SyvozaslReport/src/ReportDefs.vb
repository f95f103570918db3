'Colonnes communes des grilles de répartition
Public Enum colDef As Integer
    rang = 0
    libelle = 1
    quantite = 2
    pourcQte = 3
    montant = 4
    pourcMnt = 5
    ''' <summary>
    ''' Equals the first extra index of statColDef and stockColDef, which both start at 6.
    ''' </summary>
    lastCol = 6
End Enum

'Colonnes supplémentaires des grilles de statistique
Public Enum statColDef As Integer
    taux = 6
    gain = 7
    qteComp = 8
    mntComp = 9
    pourMntComp = 10
    tauxComp = 11
    qteDiff = 12
    mntDiff = 13
    pourQttDiff = 14
    pourMntDiff = 15
    lastCol = 16
End Enum

'Colonnes retournées par les procédures de statistique
Public Enum statRetCols As Integer
    ''' <summary>
    ''' Positions in the procedure result, so the column order of the procedure must match these
    ''' values.
    ''' </summary>
    Label = 0
    Montant = 1
    Quantite = 2
    PrixAchat = 3
    PrixVente = 4
    PrixVenteHT = 5
End Enum

'Colonnes supplémentaires des grilles de stock en commande
Public Enum stockColDef As Integer
    mntComm = 6
    mntARec = 7
    mntRecu = 8
    qteComm = 9
    qteARec = 10
    qteRecu = 11
    pourcComm = 12
    pv = 13
    pa = 14
    margePrev = 15
    lastCol = 16
End Enum

'Colonnes retournées par les procédures de stock en commande
Public Enum stockCommRetCols As Integer
    ''' <summary>
    ''' AddLine and AddLineCommande read by literal ordinal, so these enums and those reads must
    ''' change together.
    ''' </summary>
    Label = 0
    Quantite = 1
    Montant = 2
    QteComm = 3
    MntComm = 4
    QteARec = 5
    MntARec = 6
    PrixVente = 7
    PrixAchat = 8
End Enum

'Colonnes retournées par les procédures de stock
Public Enum stockRetCols As Integer
    Label = 0
    Montant = 1
    PV = 2
    Quantite = 3
End Enum
