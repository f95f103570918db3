''' <summary>
''' Shared helpers of the document screens. The project imports this class, so the screens call
''' its members bare, as Utils.X or as slBons.Utils.X. The slCommun helpers that the screens call
''' as Utils.X are passed on to slCommun.Utils unchanged.
''' </summary>
Public NotInheritable Class Utils
    Private Sub New()
        'Can never be instanciated
    End Sub

#Region "Types de bon"
    ''' <summary>
    ''' True for every kind of order: supplier, customer and internal (the Gen_Commande bits).
    ''' </summary>
    Public Shared Function IsTypeBonCommande(ByVal typeDeBon As slBase.TypeBon) As Boolean
        Return slBase.Utils.IsBonCommande(typeDeBon)
    End Function

    ''' <summary>
    ''' True for the customer documents (the Gen_BonClient bits).
    ''' </summary>
    Public Shared Function IsTypeBonClient(ByVal typeDeBon As slBase.TypeBon) As Boolean
        Return slBase.Utils.IsBonClient(typeDeBon)
    End Function

    ''' <summary>
    ''' True when the document takes the goods out of the source shop's stock: stock removals,
    ''' supplier returns, deliveries to a customer or to another shop, and the internal exits.
    ''' </summary>
    Public Shared Function IsTypeBonSortieStock(ByVal typeDeBon As slBase.TypeBon) As Boolean
        Const sorties As slBase.TypeBon = slBase.TypeBon.SortieStock Or slBase.TypeBon.Retour Or slBase.TypeBon.Retro Or slBase.TypeBon.LivraisonClient Or _
            slBase.TypeBon.LivraisonDeCommandeClient Or slBase.TypeBon.LivraisonDeCommandeRetro
        Select Case typeDeBon
            Case slBase.TypeBon.LivraisonInterne, slBase.TypeBon.BLInterne, slBase.TypeBon.SortieInternePourVente, _
                slBase.TypeBon.SortieInternePourCreation, slBase.TypeBon.SortieInterneMagasin
                Return True
        End Select
        Return (typeDeBon And sorties) <> 0
    End Function

    ''' <summary>
    ''' True when the other party of the document (idDest) is a supplier: orders, deliveries,
    ''' returns, invoices and credit notes of a supplier.
    ''' </summary>
    Public Shared Function IsTypeBonFournisseur(ByVal typeDeBon As slBase.TypeBon) As Boolean
        Const fournisseur As slBase.TypeBon = slBase.TypeBon.Commande Or slBase.TypeBon.Livraison Or slBase.TypeBon.LivraisonDeCommande Or _
            slBase.TypeBon.Retour Or slBase.TypeBon.Facture Or slBase.TypeBon.Avoir
        If typeDeBon = slBase.TypeBon.toBonFourn OrElse typeDeBon = slBase.TypeBon.toTransfertFourn Then
            Return True
        End If
        Return (typeDeBon And fournisseur) <> 0
    End Function
#End Region

#Region "Options"
    ''' <summary>
    ''' Resale prices (PR) are in use: the global option of the same name.
    ''' </summary>
    Public Shared Function CanUsePR() As Boolean
        Return slCommun.defs.gGlobalOptions.CanUsePR
    End Function

    ''' <summary>
    ''' The till prints on a fiscal printer, which cannot print documents.
    ''' </summary>
    Public Shared Function UseFiscalPrinter() As Boolean
        Return slCommun.Utils.UseFiscalPrinter()
    End Function
#End Region

#Region "Codes"
    ''' <summary>
    ''' A typed article number (fewer than 12 digits) is the article id. Any other code is an EAN,
    ''' completed with its check digit when it has 12 digits and returned in ean, and gives -1.
    ''' </summary>
    Public Shared Function GetIdArtFromCode(ByVal code As String, ByRef ean As String) As Long
        Dim idArt As Long
        ean = code.Trim
        If ean.Length < 12 AndAlso ean.All(AddressOf Char.IsDigit) AndAlso Long.TryParse(ean, idArt) Then Return idArt
        If ean.Length = 12 AndAlso ean.All(AddressOf Char.IsDigit) Then ean &= CStr(slTools.cTools.ComputeEANCheck(ean))
        Return -1
    End Function

    ''' <summary>
    ''' Completes a 12-digit code with its EAN-13 check digit, then checks it, and with
    ''' checkDuplicate also checks that no article has it yet. Returns Nothing when the code is
    ''' good, else the message to show.
    ''' </summary>
    Public Shared Function CompleteCheckEAN(ByRef ean As String, ByVal checkDuplicate As Boolean) As String
        If ean Is Nothing OrElse Not ean.All(AddressOf Char.IsDigit) Then
            Return "Le code EAN ne doit contenir que des chiffres."
        End If
        If ean.Length = 12 Then
            ean &= CStr(slTools.cTools.ComputeEANCheck(ean))
        End If
        If Not slTools.cTools.CheckEAN(ean) Then
            Return "Code EAN invalide : il faut 12 chiffres, ou 13 avec la clé."
        End If
        If checkDuplicate AndAlso slCommun.Utils.CheckDuplicateEAN(ean) <> 0 Then
            Return "Code existant dans la base !"
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Asks for an article code (scanned EAN or article id) and finds its article. False when
    ''' the entry is cancelled or the code is unknown (the message is then shown).
    ''' </summary>
    Public Shared Function GetCode(ByRef idArt As Long, ByRef code As String) As Boolean
        code = slTools.cTools.GetInput(My.Resources.EntrezLeCodeBarre, 15)
        If String.IsNullOrEmpty(code) Then
            Return False
        End If
        idArt = slStock.Utils.CheckCode(code)
        Return idArt <> -1
    End Function

    ''' <summary>
    ''' Writes the articles of a document to a CSV file that the user names: code, EAN, supplier,
    ''' model, colour, size and quantity, one line per article.
    ''' </summary>
    Public Shared Sub ExportArticlesBon(ByVal idBon As Integer, ByVal typeDeBon As slBase.TypeBon)
        Dim fileName As String = slTools.cTools.GetSaveFileName("Fichier Excel (*.csv)|*.csv", "Exporter la liste des articles")
        If fileName Is Nothing Then
            Return
        End If
        Using p As New slConnect.cProcExec(If(IsTypeBonCommande(typeDeBon), "ListBCLines", "ListBLLines")), _
            w As New IO.StreamWriter(fileName, False, Text.Encoding.Default)
            p.AddParam("id", idBon)
            w.WriteLine("Code;EAN;Fournisseur;Modèle;Couleur;Taille;Quantité")
            ' Reader ordinals: 0 article id, 1 EAN, 2 model, 5 colour, 6 size, 8 quantity,
            ' 12 supplier.
            Using dr As SqlClient.SqlDataReader = p.ExecReader()
                While dr.Read()
                    w.WriteLine(String.Join(";", dr.GetInt64(0), dr.GetString(1), dr.GetString(12), dr.GetString(2), _
                                            dr.GetString(5), dr.GetString(6), dr.GetDecimal(8)))
                End While
            End Using
        End Using
    End Sub
#End Region

#Region "Helpers of slCommun.Utils"
    Public Shared ReadOnly Property ImageDirectory() As String
        Get
            Return slCommun.Utils.ImageDirectory
        End Get
    End Property

    Public Shared Function CanViewPA() As Boolean
        Return slCommun.Utils.CanViewPA()
    End Function

    Public Shared Function CanViewPAMCaisse() As Boolean
        Return slCommun.Utils.CanViewPAMCaisse()
    End Function

    Public Shared Function CanCreateArticlePrice() As Boolean
        Return slCommun.Utils.CanCreateArticlePrice()
    End Function

    Public Shared Function CanCreateCommandeInterne(ByVal idmag As Integer) As Boolean
        Return slCommun.Utils.CanCreateCommandeInterne(idmag)
    End Function

    Public Shared Function CanCreateCommandeInterne(ByVal dv As C1.Data.C1DataView) As Boolean
        Return slCommun.Utils.CanCreateCommandeInterne(dv)
    End Function

    Public Shared Sub LogOperation(ByVal idMag As Integer, ByVal operation As String, ByVal montant As Double, ByVal qtt As Integer, ByVal typeOp As slBase.TypeOperation, ByVal idInterne As Integer, ByVal modifStock As Boolean, ByVal modifStat As Boolean)
        slCommun.Utils.LogOperation(idMag, operation, montant, qtt, typeOp, idInterne, modifStock, modifStat)
    End Sub

    Public Shared Function GetModCrit(ByVal idMod As Integer) As String
        Return slCommun.Utils.GetModCrit(idMod)
    End Function

    Public Shared Function CalculateNumBon(ByVal type As slBase.TypeNumerotationBon, ByVal idSrc As Integer) As Integer
        Return slCommun.Utils.CalculateNumBon(type, idSrc)
    End Function

    Public Shared Function CalculateNumBon(ByVal type As slBase.TypeNumerotationBon, ByVal idSrc As Integer, ByVal idDest As Integer) As Integer
        Return slCommun.Utils.CalculateNumBon(type, idSrc, idDest)
    End Function

    Public Shared Function BuildEAN(ByVal id As Long) As String
        Return slCommun.Utils.BuildEAN(id)
    End Function

    Public Shared Sub SetGridVisualStyle(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        slCommun.Utils.SetGridVisualStyle(fg)
    End Sub

    Public Shared Sub AdjustGridOnCol(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer)
        slCommun.Utils.AdjustGridOnCol(fg, col)
    End Sub

    Public Shared Function PrintEtiquette(ByVal typeDeBon As slBase.TypeBon, ByVal idBon As Integer, ByVal displayMessage As Boolean) As Integer
        Return slCommun.Utils.PrintEtiquette(typeDeBon, idBon, displayMessage)
    End Function

    Public Shared Sub WriteCryptedXML(ByVal DS As C1.Data.C1DataSet, ByVal fileName As String)
        slCommun.Utils.WriteCryptedXML(DS, fileName)
    End Sub

    Public Shared Sub ReadCryptedXML(ByVal DS As C1.Data.C1DataSet, ByVal fileName As String)
        slCommun.Utils.ReadCryptedXML(DS, fileName)
    End Sub
#End Region
End Class
