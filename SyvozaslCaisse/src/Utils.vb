Imports Syvoza.slCaisse.ECaisse
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slTools
Imports Syvoza.slCaisse.My.Resources

''' <summary>Classe utilitaire statique pour le module Caisse</summary>
Public NotInheritable Class Utils
    ''' <summary>
    ''' A private constructor means the class is used only through its Shared members.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>Retourne l'objectif de CA pour un magasin donnée à une date</summary>
    Public Shared Function GetObj(ByVal idMag As Integer, ByVal dateObj As String) As Double
        ' Zero is returned both when offline and on any error, so callers cannot tell a
        ' failure from a zero target.
        If Not slConnect.defs.gTxMgr.isConnected Then Return 0.0
        Try
            Using p As New cProcExec("GetCaisseObJour")
                p.AddParam("idMag", idMag)
                p.AddParam("dateObj", dateObj, 10, ParameterDirection.Input)
                p.AddParam("obj", 0D, ParameterDirection.Output)
                If slBase.defs.MyPoste.IsCaisse Then p.AddParam("tauxLocal", True) 'Taux maison issu de l'export pocket dans le cas d'une caisse
                p.Exec()
                Return p.DblParamValue("obj")
            End Using
        Catch ex As Exception
            Return 0.0
        End Try
    End Function

    ''' <summary>
    ''' Retourne l'identifiant de la caisse en cours. On profite de cet appel pour mettre à jour
    ''' le statut local de la caisse (clôturée ou ouverte).
    ''' </summary>
    Public Shared Function GetIdCaisse(Optional theDate As Date = Nothing) As Integer
        Dim theCaisse As Caisse

        ' Return codes: -1 not connected, 0 no register for the date, -2 closed, otherwise the
        ' register Id.
        If Not slConnect.defs.gTxMgr.isConnected Then Return -1

        ' Date = Nothing compares equal to Date.MinValue, which is the default when no date is
        ' passed.
        If theDate = Nothing Then theDate = Now.Date

        Using ctx As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
            theCaisse = (From c As Caisse In ctx.Caisses
                            Where (c.idMag = slBase.defs.MyPoste.IdMag) And (c.date = theDate)).FirstOrDefault

            If theCaisse Is Nothing Then Return 0 ' La caisse n'est pas ouverte
            If theCaisse.closed Then Return -2 ' La caisse est clôturée mais pas dans le Pocket (problème de sync)
            Return theCaisse.Id
        End Using
    End Function

    ''' <summary>Ouvre le tiroir caisse et gère les erreurs</summary>
    Public Shared Function DoOpenDrawer() As Boolean
        Using printer As New cTicketPrinter
            ' The error is shown here, so callers only need to check the returned Boolean.
            If Not printer.IsOpen Then
                cTicketPrinter.DisplayPrinterError()
                Return False
            End If
            Try
                printer.OpenDrawer()
                Return True
            Catch ex As Exception
                cTicketPrinter.DisplayDrawerError()
                Return False
            End Try
        End Using
    End Function

    ''' <summary>Pour l'édition des caisses vides</summary>
    Public Shared Function FakeVente(ByVal aDate As Date) As Boolean
        ' Answering No returns False before anything is written.
        If (SyvozaMessage.Show(CetteCaisseNeContientAucuneVenteVoulezVousPréparerSaClôture,
                               UneVenteAnnuléeFictiveSeraCréée,
                               EditionDeCaisse, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No) Then Return False
        Try
            Using ctx As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
                Dim theCaisse As Caisse = (From c In ctx.Caisses
                 Where (c.idMag = slBase.defs.MyPoste.IdMag) And (c.date = aDate)).FirstOrDefault
                Dim t As New Ticket()

                With t
                    ' If no register exists for aDate, theCaisse is Nothing, and the resulting
                    ' exception is rethrown below as a SyvozaException.
                    .idCaisse = theCaisse.Id
                    .optionTicket = slBase.TicketOptions.Annule
                    .heure = Now
                    .idVendeur = 0
                    .montant = 0
                    .nomClient = ""
                    .idFidel = 0

                    ' The two lines of +0.01 and -0.01 cancel out, so the ticket has lines yet
                    ' totals 0, matching montant 0 and the zero payment of type Aucun.
                    Dim tl1 = New TicketLigne
                    With tl1
                        .idArticle = 0
                        .pVente = 0.01D
                        .remise = 0
                        .pAchat = 0
                        .quantite = 1.0
                    End With

                    Dim tl2 = New TicketLigne
                    With tl2
                        .idArticle = 0
                        .pVente = -0.01D
                        .remise = 0
                        .pAchat = 0
                        .quantite = 1.0
                    End With

                    Dim tReg As New TicketReglement
                    With tReg
                        .libelle = ""
                        .idTypeRegl = slBase.TypeRegl.Aucun
                        .montant = 0
                    End With

                    .TicketLignes.Add(tl1)
                    .TicketLignes.Add(tl2)
                    .TicketReglements.Add(tReg)
                End With

                theCaisse.Tickets.Add(t)
                ctx.Tickets.InsertOnSubmit(t)
                ctx.SubmitChanges()

                ' Runs only after SubmitChanges, once the ticket row exists in the database
                ' and t.Id reflects the stored ticket.
                cFootprint.SaveTicketEmpreinte(t.Id, True)

            End Using
        Catch ex As Exception
            Throw New cTools.SyvozaException(ErreurLorsDeLaPréparationDeClôtureDUneCaisseSansVentes, ex)
        End Try
        Return True
    End Function

    ''' <summary>Tableau de correspondance entre les TVA qui proviennent du pocket et les taux locaux</summary>
    Private Shared localTVAHash As Hashtable = Nothing
    Private Shared _TVADivers As Double = 0

    ''' <summary>Initialise les taux de TVA spécifiques à la caisse en cours.</summary>
    Public Shared Sub InitLocalTVA()
        Dim csvFile As String = String.Format("{0}\tvaLocale.csv", Application.StartupPath)

        If Not IO.File.Exists(csvFile) Then
            ' Without a local file the value is scaled by 100, e.g. 0.2 becomes 20.
            ' localTVAHash stays Nothing, so GetTVALocale returns rates unchanged.
            _TVADivers = slCommun.defs.gTVAMgr.GetTVADivers * 100.0
            Exit Sub
        End If

        Try
            Dim rTvaDiv As String
            Dim rTvaDbl As Double
            Dim i As Integer = 0

            localTVAHash = New Hashtable
            Using reader As New IO.StreamReader(csvFile, Text.Encoding.Default)
            ' The first line sets TVADivers and is also paired with the first entry of
            ' TVAList.
            rTvaDiv = reader.ReadLine
            _TVADivers = CDbl(rTvaDiv)

            While rTvaDiv IsNot Nothing
                ' Line k of the file is paired with TVAList(k). A duplicate rate in TVAList
                ' makes Add throw, which ends the read and leaves the table partly filled.
                rTvaDbl = CDbl(Defs.caisseDataMgr.TVAList(i)("tva"))
                localTVAHash.Add(rTvaDbl, CDbl(rTvaDiv))
                rTvaDiv = reader.ReadLine
                i += 1
            End While
            End Using
        Catch ex As Exception
            SyvozaMessage.Show(String.Format(Fichier0ErreurDeLecture1, csvFile, ex.Message), InitialisationTVALocale)
        End Try
    End Sub

    ''' <summary>
    ''' Retourne le taux de TVA correspondant au taux passé en paramètre mais spécifique à la caisse en cours
    ''' </summary>
    Public Shared Function GetTVALocale(ByVal tva As Double) As Double
        ' Once the file has been read, even partially after an error, every rate goes through
        ' the table.
        If Not localTVAHash Is Nothing Then
            ' Keys are boxed Doubles, so only an exact match is found. A rate missing from the
            ' table gives Nothing, and CDbl(Nothing) returns 0.
            Return CDbl(localTVAHash(tva))
        End If
        Return tva ' Pas de table locale retourne le même taux
    End Function

    Public Shared ReadOnly Property TVADivers As Double
        Get
            Return _TVADivers
        End Get
    End Property

    ''' <summary>Retourne la chaine d'erreur lors de la clôture si le controle de clotûre n'a pas été fait</summary>
    Public Shared Function GetClotureErrors(ByVal idCaisse As Integer) As String
        Dim theClo As CaisseCloture

        Using ctx As New dcCaisseDataContext(slConnect.defs.gDBConfigMgr.cxString)
            theClo = (From c As CaisseCloture In ctx.CaisseClotures
                Where c.idCaisse = idCaisse).FirstOrDefault
            ' Nothing means no closing record exists for this register.
            If theClo Is Nothing Then Return Nothing
        End Using

        Using cInfo As New cCaisseInfo(idCaisse)
            cInfo.ProcessQuickData()
            Return cInfo.GetClotureErrors(theClo)
        End Using
    End Function

    ''' <summary>Validation des statistiques de la caisse</summary>
    Public Shared Function ValidStatsJour(idCaisse As Integer) As Boolean
        ' Alimentation des tables STAT*
        Using cInfo As New cCaisseInfo(idCaisse)
            ' Data is computed before the transaction starts, so a failure here leaves the
            ' STAT tables untouched.
            cInfo.ProcessFullData()
            Try
                slConnect.defs.gTxMgr.StartTransaction()

                ' Old stats are deleted first, so validating the same register again replaces
                ' its rows instead of adding duplicates.
                SqlUtils.ExecSimpleProc("DeleteStatCaisse", "idCaisse", idCaisse)
                SqlUtils.ExecSimpleProc("AddStatVenteFromCaisse", "idCaisse", idCaisse)

                Using p As New cProcExec("AddStatMagFromCaisse")
                    p.AddParam("idCaisse", idCaisse)
                    ' Le total d'achat est calculé comme le total de ventes divisé par un coeff multiplicateur
                    ' correspondant à la marge moyenne, ou à 0 si la marge est nulle
                    p.AddParam("totVente", cInfo.CATTC)
                    ' Example: CATTC 1200 with marge 1.5 gives totAchat 800.
                    p.AddParam("totAchat", If(cInfo.marge = 0, 0, cInfo.CATTC / cInfo.marge))
                    p.AddParam("totremise", cInfo.remise)
                    p.AddParam("especes", cInfo.esp)
                    p.AddParam("cheque", cInfo.chq)
                    p.AddParam("carte", cInfo.cb)
                    p.AddParam("depense", cInfo.depenses)
                    p.AddParam("nbrVente", cInfo.nbrVentes)
                    p.AddParam("nbrArticle", cInfo.nbrPieces)
                    p.AddParam("reelTotVente", cInfo.PVReel)
                    p.AddParam("reelNbrVente", cInfo.nbrVentesReel)
                    p.AddParam("reelNbrArticle", cInfo.nbrPiecesReel)
                    p.AddParam("totVenteHT", cInfo.CAHT)
                    p.AddParam("nbrPassage", cInfo.nbrPassage)
                    p.AddParam("montantTVA1", slCommun.defs.gTVAMgr.GetValue(1))
                    p.AddParam("montantTVA2", slCommun.defs.gTVAMgr.GetValue(2))
                    p.AddParam("montantTVA3", slCommun.defs.gTVAMgr.GetValue(3))
                    p.AddParam("montantTVA4", slCommun.defs.gTVAMgr.GetValue(4))
                    p.AddParam("montantTVA5", slCommun.defs.gTVAMgr.GetValue(5))
                    p.Exec()
                End Using

                SqlUtils.ExecSimpleProc("AddStatVendeurFromCaisse", "idCaisse", idCaisse)

                slConnect.defs.gTxMgr.CommitTransaction()
                Return True
            Catch ex As Exception
                ' Any failure undoes the delete and all the inserts together.
                slConnect.defs.gTxMgr.RollbackTransaction()
                Throw New cTools.SyvozaException(ErrorUneErreurSEstProduiteDurantLaValidationDesStatistiques, ex)
            End Try
        End Using
    End Function

    Public Shared Sub ExportComptable(lstCaisses As List(Of Integer), fileName As String)
        Using expCompta As New cExportComptable
            expCompta.Export(lstCaisses, fileName)
        End Using
    End Sub

    ''' <summary>Le ticket s'imprime sur une imprimante fiscale (voir slCommun.Utils)</summary>
    Public Shared Function UseFiscalPrinter() As Boolean
        Return slCommun.Utils.UseFiscalPrinter()
    End Function

    ''' <summary>
    ''' Un code de moins de 13 chiffres est l'id de l'article (ean vide); à partir de 13 chiffres c'est un
    ''' EAN, rendu dans ean, et l'id est -1: GetArtInfo le retrouve, comme dans frmVente.CheckArtCode.
    ''' </summary>
    Public Shared Function GetIdArtFromCode(ByVal code As String, ByRef ean As String) As Long
        If code.Trim.Length >= 13 Then ean = code.Trim : Return -1
        ean = ""
        Return CLng(code)
    End Function

End Class
