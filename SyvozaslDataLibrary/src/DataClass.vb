''' <summary>
''' The slDataLibrary schema of the C1.Data datasets (SchemaClassName "Syvoza.slDataLibrary.DataClass"):
''' for each DataSetDef its table views, for each table view the server table or view it reads and
''' writes, its key and the fields the code reads and writes, and the relations the code walks.
''' The C1.Data stand-in (stubs/C1/C1.Data.vb) loads it by name and calls GetDataSetDef and
''' ConnectionString.
''' </summary>
Public Class DataClass

    ''' <summary>The database "Detail" of the current settings.</summary>
    Public Shared ReadOnly Property ConnectionString() As String
        Get
            ' Evaluated on every read of the property, so a change to gDBConfigMgr's connection
            ' string is seen by the next caller without rebuilding any DataSetDef.
            Return Syvoza.slConnect.defs.gDBConfigMgr.cxString
        End Get
    End Property

    ' Table view: "source|key|fields".
    ' source: the server table or view (FROM clause), the table view's own name when empty.
    ' key: the fields that find a row on the server, "+" before a key the server numbers (identity).
    ' fields: name:type, type I Integer, L Long, D Decimal, T Date, B Boolean, S String;
    ' "~" before a field of the client only, neither read from nor written to the server.
    ' The label lists (ArtSpePrintList, EtiqPrintList, FidelPrintList) keep the field order that
    ' the label enums of slEtiq give, since labels read them by position.
    Private Const RechMod As String = "idMod:I fourn:S nomMod:S cat:S SCat:S qtt:D PA:D PAM:D dernierPA:D PV:D PVM:D PVS:D PVSM:D"
    ''' <summary>
    ''' RechCoul is RechMod's field list followed by idCoul and couleur. These three constants hold
    ''' fields only, with no "|", so the TableViews entries that use them put "||" in front, which
    ''' gives an empty source and an empty key.
    ''' </summary>
    Private Const RechCoul As String = RechMod & " idCoul:I couleur:S"
    ''' <summary>
    ''' Article fields come first, then every color and model field, so RechArt, RechArtEffacables
    ''' and RechArtEffaces all get the same columns in the same order.
    ''' </summary>
    Private Const RechArt As String = "id:L codeB_EAN:S taille:S longueur:S " & RechCoul
    ''' <summary>
    ''' The leading "|" leaves the source empty. RechCom, RechComL, RechComLivrable and
    ''' RechComLLivrable share this string, and NewTable still gives each one its own name as
    ''' source.
    ''' </summary>
    Private Const RechCom As String = "|id|id:I idFourn:I idMag:I numero:S dateCom:T dateLiv:T client:S etat:I nomMag:S raison_sociale:S obs:S remise:D qteCom:D qteRest:D PVTCom:D Tot_com:D Tot_rest:D"
    ''' <summary>
    ''' The same sharing applies here: RechComInterne and RechComInterneLivrable get identical
    ''' columns, and each uses its own name as source.
    ''' </summary>
    Private Const RechComInterne As String = "|id|id:I idDest:I numero:S dateCom:T dateLiv:T nomDest:S nomMag:S obs:S comRetro:D qteCom:D qteRest:D PVTCom:D Tot_com:D Tot_rest:D rang:I"
    ''' <summary>
    ''' The three ZoomLigne table views share these columns and the plain key "id". That key has no
    ''' "+", so their ids are never numbered on the client.
    ''' </summary>
    Private Const ZoomLigne As String = "|id|id:I idArt:L idMod:I idCoul:I quantite:D quantiteRest:D qteCom:D qteRest:D qteStock:D qteStockFourn:D prixAchat:D prixVente:D PAT:D PVT:D"
    ''' <summary>
    ''' Unlike the other shared strings, this one has an explicit join as source. Both CTArtMod and
    ''' CTArtModRetro therefore read from StockMag joined to Article, keyed on the pair idArt,
    ''' idMag.
    ''' </summary>
    Private Const ArtMod As String = "StockMag INNER JOIN Article article ON article.id = StockMag.idArt|idArt,idMag|idArt:L idMag:I idMod:I idCoul:I idTail:I idLong:I codeB_EAN:S dernierPA:D quantite:D prixVente:D prixAchatMoy:D PVSolde:D"
    ''' <summary>
    ''' A two-field key stays a comma-separated text, "id,uId", in the table's Key property. A "+"
    ''' here would not make either column number itself.
    ''' </summary>
    Private Const CTFilter As String = "|id,uId|id:I uId:I raison_sociale:S"
    Private Const Filter As String = "|id,uId|id:I uId:I"

    ''' <summary>
    ''' The From initializer calls Add for each pair, so a repeated name fails when the class is
    ''' first used. Lookups use the default comparer and are case-sensitive, as in "magSel".
    ''' </summary>
    Private Shared ReadOnly TableViews As New Dictionary(Of String, String) From {
        {"Article", "|id|id:L idMod:I idCoul:I idTail:I idLong:I codeB_EAN:S"},
        {"ArticleSpecial", "|+id|id:L type:I libelle:S PA:D PV:D options:I idTVA:I calculMarge:B"},
        {"ArtSpePrintList", "|id|id:L idMag:I mag:S libelle:S PV:D"},
        {"AvAc", "|+id|id:I idArt:L idMag:I idTicket:I idTicketUtil:I client:S dateAvAc:T dateValidite:T isCadeau:I montant:D obs:S"},
        {"CaisseBackup", "||idArt:L codeEAN:S designation:S nomCat:S nomFourn:S nomMod:S tva:D"},
        {"CaisseBackupStocks", "||idArt:L pa:D pv:D pvs:D qteStock:D"},
        {"CaisseListeArt", "|idTicketLigne|idTicketLigne:L idTicket:I idCaisse:I idArt:L idVendeur:I idFidel:I idPreviousTicket:I heure:T fourn:S model:S modCrit:S cat:S scat:S coul:S taille:S long:S quantite:D PV:D pAchat:D remise:D motifRemise:S tva:D qteStock:D obs:S optionTicket:I detaxeInfo:S empreinte:S Nom:S Prenom:S"},
        {"CarteFidel", "|id|id:I idMag:I numInterne:S intitule:I nom:S prenom:S tel:S mobile:S adr:S adr2:S cp:S ville:S pays:S moisNaiss:I anneeNaiss:I email:S dateCreation:T nbrArticles:I nbrPassages:I totMontant:D txFixe:D observations:S"},
        {"CarteFidelDetail", "|+id|id:I idCarteFidel:I idArt:L dateAchat:T description:S quantite:D pVente:D pVendu:D depasse:B utilise:B"},
        {"Categorie", "|id|id:I nom:S idTva:I"},
        {"Commande", "|+id|id:I idMag:I idFourn:I numero:S dateCom:T dateLiv:T dateRegl:T remise:D comRetro:D obs:S"},
        {"ConsultChequeDiff", "||idMag:I date:T montant:D"},
        {"Critere", "|id|id:I nom:S"},
        {"CTArtMod", ArtMod},
        {"CTArtModRetro", ArtMod},
        {"CTFilterClient", CTFilter},
        {"CTFilterCliMag", CTFilter},
        {"CTFilterMag", CTFilter},
        {"CTModCoul", "||idMod:I idGam:I idCoul:I nomCoul:S"},
        {"CTModLong", "||idMod:I idLong:I nomLong:S rang:I"},
        {"CTModTail", "||idMod:I idTail:I nomTail:S rang:I idGri1:I"},
        {"DetailBC", "||idMod:I idCoul:I nomFourn:S cat:S scat:S mod:S nomCoul:S observations:S qttcom:D qttrest:D pvtcom:D TotCom:D TotRest:D totalPrixAchat:D totalPrixAchatExpediteur:D"},
        {"DetailBL", "||idMod:I idCoul:I nomFourn:S cat:S scat:S mod:S nomCoul:S observations:S quantite:D totalPrixAchat:D totalPrixAchatExpediteur:D totalPrixAchatRemise:D totalVente:D"},
        {"Devises", "|id|id:I nom:S taux:D"},
        {"Etiq", "|+id|id:I nom:S idFormat:I codeType:I code:S type:I"},
        {"EtiqControl", "|+id|id:I idEtiq:I type:I _Left:I _Top:I _Width:I _Height:I Texte:S FontName:S FontSize:D FontStyle:I Border:B Color:I Align:I CodeType:I BarHeight:S XDim:S DisplayCode:B Angle:I idDBField:I maxSize:I"},
        {"EtiqFormat", "|+id|id:I nom:S isDefault:B width:D height:D topSpace:D leftSpace:D spaceWidth:D spaceHeight:D nbCol:I nbRow:I usePrinter:B printerName:S printSeparatePages:B"},
        {"EtiqPrintList", "|id|id:I idMag:I nomMag:S initiales:S idArt:L codeB_EAN:S idMod:I nomMod:S idFourn:I nomFourn:S nomCoul:S nomTail:S nomLong:S nomSCat:S nomCat:S PA:D PV:D PVS:D quantite:D observation:S idTail:I idLong:I"},
        {"FidelPrintList", "|id|id:I idMag:I mag:S idIntitule:I nom:S prenom:S adr:S cp:S ville:S pays:S dateCreation:T adr2:S intitule:S nomComplet:S numInterne:I txFixe:D"},
        {"FilterCli", Filter},
        {"FilterCliMag", Filter},
        {"FilterMag", Filter},
        {"FournCat", "||idFourn:I idCat:I nomCat:S visible:I"},
        {"FournCrit", "||idFourn:I idCrit:I nomCrit:S visible:I"},
        {"FournMagCom", "|id|id:I raison_sociale:S remise:D marge:D type_arrondi:I unite_arrondi:D formule_arrondi:S"},
        {"FournMagSimple", "|id|id:I raison_sociale:S type:I remise:D"},
        {"FournSCat", "||idFourn:I idCat:I idSCat:I nomSCat:S visible:I"},
        {"Grille", "|id|id:I nom:S"},
        {"InventRechArt", "|idArt,idMag|idArt:L idMag:I idMod:I fourn:S nomMod:S cat:S SCat:S couleur:S taille:S longueur:S stoTheo:D stoInv:D prixAchatMoy:D dernierPA:D prixVente:D"},
        {"InventRechStock", "||idMod:I fourn:S nomMod:S cat:S SCat:S qtt:D PAM:D PAT:D PVM:D"},
        {"LigneCom", "|+id|id:I idCom:I idArt:L quantiteCom:D quantiteRest:D prixAchat:D prixAchatExpediteur:D prixVente:D ~_idMod:I ~_txTVA:D"},
        {"LigneLivr", "|+id|id:I idLivr:I idArt:L quantite:D prixAchat:D prixAchatExpediteur:D prixVente:D ~_idMod:I ~_txTVA:D"},
        {"ListDepenses", "|id|id:I nomMag:S dateSortie:T motif:S montant:D"},
        {"LivraisonRetour", "|+id|id:I type:I idMag:I idFourn:I numero:S dateLivr:T remise:D pointe:I comRetro:D idFact:I idCom:I obs:S totAtypique:D etatChange:I"},
        {"LivrChange", "|+id|id:I idLivr:I idArt:L qttInitiale:D qttChange:D"},
        {"Mail", "|+id|id:I adresse:S description:S type:I"},
        {"magSel", "|+id|id:I nom:S uId:I"},
        {"magSel_Mag", "|idSel,idMag|idSel:I idMag:I"},
        {"Message", "|+id|id:I idPosteSend:I idPrevMessage:I dateMsg:T title:S message:S lu:B"},
        {"ModelCrit", "|id|id:I nom:S idFourn:I idCat:I idSCat:I crit:S nomFourn:S nomCat:S nomSCat:S observations:S"},
        {"ModelCritSimple", "|id|id:I nom:S idFourn:I idCat:I idSCat:I Crit:S visible:I"},
        {"Model", "|+id|id:I nom:S idFourn:I idSCat:I idGri1:I idGri2:I observations:S visible:B PA:D PV:D poids:D volume:D unite:I imageFile:S"},
        {"ModGam", "||idFourn:I idMod:I idGam:I nomGam:S"},
        {"OptCompta", "|idMag,nomCompte|idMag:I nomCompte:S numCompte:S"},
        {"Poste", "|id|id:I idMag:I description:S assigned:I ~sel:B"},
        {"RechArt", "||" & RechArt},
        {"RechArtCoul", "||" & RechCoul},
        {"RechArtCoulEffacables", "||" & RechCoul},
        {"RechArtCoulEffaces", "||" & RechCoul},
        {"RechArtEffacables", "||" & RechArt},
        {"RechArtEffaces", "||" & RechArt},
        {"RechCom", RechCom},
        {"RechComInterne", RechComInterne},
        {"RechComInterneGroupe", "|id|id:I numero:S dateBon:T qteCom:D qteRest:D Tot_com:D Tot_rest:D"},
        {"RechComInterneLivrable", RechComInterne},
        {"RechComL", RechCom},
        {"RechComLivrable", RechCom},
        {"RechComLLivrable", RechCom},
        {"RechFidel", "|id|id:I nom:S description:S"},
        {"RechLiv", "|id|id:I type:I idMag:I idFourn:I idCom:I idFact:I numero:S dateLivr:T nomMag:S raison_sociale:S obs:S qte:D remise:D totAchat:D totAtypique:D"},
        {"RechModEffacables", "||" & RechMod},
        {"RechModEffaces", "||" & RechMod},
        {"RechStock", "||" & RechMod},
        {"SousCategorie", "|id|id:I nom:S idCat:I"},
        {"TVA", "|id|id:I tva:D"},
        {"TypeRemise", "|id|id:I nom:S"},
        {"Vendeur", "|+id|id:I uniqueId:S nom:S prenom:S adresse:S adresse2:S cp:S ville:S tel1:S tel2:S password:S actif:I idMag:I"},
        {"VendeursCaisse", "|idVendeur,idMag|idVendeur:I idMag:I nomcourt:S nomcomplet:S password:S evtType:I lastEvtDate:T lastEvtMag:I"},
        {"ZoomLigneBC", ZoomLigne},
        {"ZoomLigneBL", ZoomLigne},
        {"ZoomLigneBLCom", ZoomLigne},
        {"ZoomStock", "|idArt,idMag|idArt:L idMag:I idMod:I idCoul:I idTail:I idLong:I codeB_EAN:S couleur:S taille:S longueur:S qtt:D PAM:D dernierPA:D PV:D PVSolde:D"},
        {"_FournMagSimple", "FournMagSimple|id|id:I raison_sociale:S"},
        {"_VenteDiff", "|id|id:I codeB:S dateVente:T nomClient:S qte:D pVendu:D vendeurId:I vendeurStr:S"}
    }

    ' DataSetDef: its table views, parents before children; then its relations "parent.field child.field",
    ' each named "parent - child" ("_1" added to a second one between the same table views).
    Private Shared ReadOnly DataSetDefs As New Dictionary(Of String, String) From {
        {"DSArtSpePrint", "ArtSpePrintList EtiqPrintList FidelPrintList"},
        {"DSArtSpecial", "ArticleSpecial"},
        {"DSBon", "Commande LivraisonRetour"},
        {"DSCaisseBackup", "CaisseBackup CaisseBackupStocks"},
        {"DSCaisseJour", "CaisseListeArt"},
        {"DSCaisseOptions", "Devises TypeRemise AvAc TVA"},
        {"DSCliMag", "FilterCliMag FournMagSimple"},
        {"DSCliMagFilter", "CTFilterCliMag"},
        {"DSClient", "FilterCli FournMagSimple"},
        {"DSClientFilter", "CTFilterClient"},
        {"DSConsultChequeDiff", "ConsultChequeDiff"},
        {"DSDepenses", "ListDepenses"},
        {"DSDetailBC", "DetailBC"},
        {"DSDetailBL", "DetailBL"},
        {"DSDetailLigneBon", "ZoomLigneBC ZoomLigneBL ZoomLigneBLCom"},
        {"DSEtiq", "Etiq"},
        {"DSEtiqControl", "EtiqControl"},
        {"DSEtiqFormat", "EtiqFormat"},
        {"DSEtiqPrint", "EtiqPrintList"},
        {"DSFidel", "CarteFidel CarteFidelDetail"},
        {"DSFournCom", "FournMagCom"},
        {"DSFournSimple", "FournMagSimple"},
        {"DSInventComp", "InventRechArt"},
        {"DSInventStock", "InventRechStock"},
        {"DSLivrChanges", "LivraisonRetour LigneLivr LivrChange"},
        {"DSMag", "FilterMag FournMagSimple"},
        {"DSMagFilter", "CTFilterMag"},
        {"DSMagSel", "magSel magSel_Mag|magSel.id magSel_Mag.idSel"},
        {"DSMail", "Mail"},
        {"DSMessage", "Poste Message"},
        {"DSMod", "Model SousCategorie Categorie Grille _FournMagSimple|SousCategorie.id Model.idSCat|Categorie.id SousCategorie.idCat|Grille.id Model.idGri1|Grille.id Model.idGri2|_FournMagSimple.id Model.idFourn"},
        {"DSModBonFilter", "FournCat FournSCat FournCrit ModelCrit ModGam"},
        {"DSModCTL", "CTModCoul CTModTail CTModLong"},
        {"DSModFilter", "FournMagSimple Categorie SousCategorie Critere ModelCritSimple"},
        {"DSOptCompta", "OptCompta"},
        {"DSPoste", "Poste"},
        {"DSRechBC", "RechCom RechComL RechComLivrable RechComLLivrable"},
        {"DSRechBCG", "RechComInterneGroupe"},
        {"DSRechBCInterne", "RechComInterne RechComInterneLivrable"},
        {"DSRechBL", "RechLiv"},
        {"DSRechFidel", "RechFidel"},
        {"DSRepart", "FournMagSimple Categorie"},
        {"DSSaisieBC", "Commande LigneCom|Commande.id LigneCom.idCom"},
        {"DSSaisieBL", "LivraisonRetour LigneLivr|LivraisonRetour.id LigneLivr.idLivr"},
        {"DSSaisieBon", "Article CTArtMod CTArtModRetro"},
        {"DSStockArt", "RechArt RechArtCoul RechStock RechArtEffacables RechArtCoulEffacables RechModEffacables RechArtEffaces RechArtCoulEffaces RechModEffaces"},
        {"DSVendeurs", "Vendeur"},
        {"DSVendeursCaisse", "VendeursCaisse"},
        {"DSZoomStock", "ZoomStock"},
        {"_DSVenteDiff", "_VenteDiff"}
    }

    ''' <summary>An empty dataset of the DataSetDef: a typed table per table view, its source and
    ''' key in ExtendedProperties "Source" and "Key", and its relations. Nothing for an unknown name.</summary>
    Public Shared Function GetDataSetDef(ByVal name As String) As DataSet
        ' Names are matched exactly, with case. For example, "dssaisiebc" returns Nothing rather
        ' than the DSSaisieBC dataset.
        If Not DataSetDefs.ContainsKey(name) Then Return Nothing
        ' For example, DSSaisieBC splits into "Commande LigneCom" and "Commande.id
        ' LigneCom.idCom". The first part lists the tables, and each later part is one relation.
        Dim def As String() = DataSetDefs(name).Split("|"c)
        Dim ds As New DataSet(name)
        ' Names must be separated by single spaces, because an empty piece would be looked up in
        ' TableViews and throw. Listing one table view twice makes Tables.Add reject the duplicate
        ' name.
        For Each tv As String In def(0).Split(" "c)
            ' Tables are added in the order listed, so relations added afterwards can find both
            ' ends by name.
            ds.Tables.Add(NewTable(tv))
        Next
        ' A definition with no "|" has a single part, so the loop body never runs and the dataset
        ' has no relations.
        For r As Integer = 1 To def.Length - 1
            ' "SousCategorie.id" becomes ("SousCategorie", "id"). The table part must be a table
            ' view already added above, and the field part must be declared in its TableViews
            ' entry.
            Dim parent As String() = def(r).Split(" "c)(0).Split("."c)
            Dim child As String() = def(r).Split(" "c)(1).Split("."c)
            ' For example, Categorie.id to SousCategorie.idCat gives the name "Categorie -
            ' SousCategorie".
            Dim relName As String = parent(0) & " - " & child(0)
            ' In DSMod, Grille.id to Model.idGri1 takes "Grille - Model" and Grille.id to
            ' Model.idGri2 takes "Grille - Model_1". Only one suffix is tried, so a third relation
            ' between the same pair would repeat "_1" and be refused by Relations.Add.
            If ds.Relations.Contains(relName) Then relName &= "_1"
            ' With createConstraints False, no unique or foreign-key constraint is created. Child
            ' rows whose parent is not loaded are accepted, and parent columns may hold
            ' duplicates.
            ds.Relations.Add(relName, ds.Tables(parent(0)).Columns(parent(1)), ds.Tables(child(0)).Columns(child(1)), False)
        Next
        ' The dataset holds schema only. Rows are filled by whoever uses the returned definition.
        Return ds
    End Function

    Private Shared Function NewTable(ByVal tv As String) As DataTable
        Dim def As String() = TableViews(tv).Split("|"c)
        Dim t As New DataTable(tv)
        ' An empty source falls back to the table view name, so "Article" reads table Article.
        ' "_FournMagSimple" instead names "FournMagSimple", which lets DSMod hold a second view of
        ' that table under another name.
        t.ExtendedProperties("Source") = If(def(0) = "", tv, def(0))
        ' The stored key drops the "+", so readers of Key see plain field names such as "id" or
        ' "idArt,idMag". An empty key stays an empty string.
        t.ExtendedProperties("Key") = def(1).Replace("+", "")
        ' Fields are split on single spaces, and each one needs a ":" followed by a type code.
        For Each f As String In def(2).Split(" "c)
            Dim nameType As String() = f.Split(":"c)
            ' For example, "~_idMod:I" becomes an Integer column named "_idMod". TrimStart removes
            ' every leading "~", not just one.
            Dim col As DataColumn = t.Columns.Add(nameType(0).TrimStart("~"c), FieldType(nameType(1)))
            ' Only client-only columns get a Local property. Other columns have no Local entry at
            ' all, rather than one set to False.
            If nameType(0).StartsWith("~") Then col.ExtendedProperties("Local") = True
        Next
        ' Only a key that starts with "+" counts. Substring(1) takes the rest of the key as a
        ' single column name, so this works only for a one-field key like "+id".
        If def(1).StartsWith("+") Then
            ' New rows get -1, -2... until Update reads the number the server gives.
            Dim id As DataColumn = t.Columns(def(1).Substring(1))
            ' This relies on the key column being Integer or Long, which every "+" key in
            ' TableViews is. Rows loaded with an explicit id keep that value, and only rows added
            ' without one take the next negative number.
            id.AutoIncrement = True
            id.AutoIncrementSeed = -1
            id.AutoIncrementStep = -1
        End If
        Return t
    End Function

    ''' <summary>
    ''' Maps the one-letter code after ":" to a column type.
    ''' </summary>
    Private Shared Function FieldType(ByVal code As String) As Type
        Select Case code
            Case "I" : Return GetType(Integer)
            Case "L" : Return GetType(Long)
            Case "D" : Return GetType(Decimal)
            Case "T" : Return GetType(Date)
            Case "B" : Return GetType(Boolean)
            ' "S" and any unrecognised code both land here. A mistyped code such as "X" therefore
            ' silently gives a String column instead of failing.
            Case Else : Return GetType(String)
        End Select
    End Function

End Class
