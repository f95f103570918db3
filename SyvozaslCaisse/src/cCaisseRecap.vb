' Keeps a cash register's running daily totals (turnover, sale and item counts, amounts per
' payment method) and persists them in a file under the Data folder, which is passed through
' slBase.Utils.EncryptFile after writing and DecryptFile before reading. On construction a file
' last written on another day is moved to the .old file. Current figures then come from the
' database, when the station has one register and is connected, and are mirrored to file;
' otherwise they are read from the file. Sale, cancellation, article and payment calls change the
' fields only in memory until SaveDataToFile runs, and RollbackData reloads the last saved state.
' GetRecap formats the summary and PrintRecap sends it to the ticket printer.
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slBase

Public Class cCaisseRecap
    Inherits cBaseCaisseRecap

    Private CA As Double
    Private nbrVentes As Integer
    Private nbrArticlesVendus As Double
    Private nbrArticlesRetour As Double
    Private reglEuro As Double
    Private reglEspeces As Double
    Private reglCC As Double
    Private reglChq As Double
    Private reglChqDiff As Double
    Private reglAvoir As Double
    Private reglAcompte As Double
    Private reglCarteCadeau As Double
    Private acompteVerse As Double
    Private carteCadeauAchetee As Double
    ''' <summary>
    ''' Card key to accumulated amount. Values are Double after AddRegl but String after
    ''' LoadDataFromFile, so every reader goes through CDbl.
    ''' </summary>
    Private hashCards As New Hashtable
    ''' <summary>
    ''' Currency key to accumulated amount, with the same mixed Double or String values as
    ''' hashCards.
    ''' </summary>
    Private hashDevises As New Hashtable
    Private fondDeCaisseDebutJour As Double
    Private recapFile As String = Application.StartupPath + "\Data\recap.dat"
    ''' <summary>
    ''' Holds the previous day's totals; GetRecap(True) reads it.
    ''' </summary>
    Private recapLastFile As String = Application.StartupPath + "\Data\recap.old"

    Private idCaisse As Integer

    Sub New(ByVal idCaisse As Integer)
        Me.idCaisse = idCaisse
        If IO.File.Exists(recapFile) Then
            ' Compares dates only, so a file written at any time on an earlier day is rotated.
            ' Copy overwrites, so just one previous day is kept, and the delete makes
            ' LoadCurrentData start without a file.
            If IO.File.GetLastWriteTime(recapFile).ToShortDateString() <> Now.ToShortDateString() Then
                IO.File.Copy(recapFile, recapLastFile, True)
                IO.File.Delete(recapFile)
            End If
        End If

        LoadCurrentData()
    End Sub

    ''' <summary>
    ''' Zeroes every total and empties both tables; used before a database load and when no saved
    ''' file exists.
    ''' </summary>
    Private Sub InitData()
        CA = 0
        nbrVentes = 0
        nbrArticlesVendus = 0
        nbrArticlesRetour = 0
        reglEuro = 0
        reglEspeces = 0
        reglCC = 0
        reglChq = 0
        reglChqDiff = 0
        reglAvoir = 0
        reglAcompte = 0
        reglCarteCadeau = 0
        acompteVerse = 0
        carteCadeauAchetee = 0
        fondDeCaisseDebutJour = 0
        hashCards.Clear()
        hashDevises.Clear()
    End Sub

    Private Sub LoadDataFromDB()
        InitData()
        ' Fields are read only after ProcessQuickData has run on the same cCaisseInfo.
        Using myData As New cCaisseInfo(idCaisse)
            myData.ProcessQuickData()
            reglEspeces = myData.esp
            reglEuro = myData.espEuro
            reglChq = myData.chq
            reglChqDiff = myData.chqDiff
            reglCC = myData.cb
            ' Entries are copied into the existing tables instead of replacing them, after
            ' InitData has cleared them.
            For Each key As String In myData.hashCB.Keys
                hashCards(key) = myData.hashCB(key)
            Next
            For Each key As String In myData.hashDevises.Keys
                hashDevises(key) = myData.hashDevises(key)
            Next

            CA = myData.CATTC
            acompteVerse = myData.acVerse
            carteCadeauAchetee = myData.carteCadeauAchat
            reglAcompte = myData.acRegl
            reglCarteCadeau = myData.carteCadeauRegl
            reglAvoir = myData.av
            nbrVentes = myData.nbrVentes
            nbrArticlesVendus = myData.nbrPiecesReel
            ' Returns are the difference of the two counts, e.g. nbrPiecesReel 12 and nbrPieces 10
            ' give 2 returned items.
            nbrArticlesRetour = myData.nbrPiecesReel - myData.nbrPieces
            fondDeCaisseDebutJour = myData.fondCaisseVeille
        End Using
    End Sub

    ''' <summary>
    ''' Reads the fixed one-value-per-line layout written by SaveDataToFile. Indices 7, 11, 13, 15
    ''' and 16 are ignored. Any exception is swallowed, so fields assigned before the failing line
    ''' keep their new values and the rest keep their old ones.
    ''' </summary>
    Private Sub LoadDataFromFile(ByVal fileName As String)
        Dim lines(30) As String
        Try
            ' The file is decrypted in place, read, then encrypted again before any value is
            ' parsed.
            slBase.Utils.DecryptFile(fileName)
            lines = System.IO.File.ReadAllLines(fileName)
            slBase.Utils.EncryptFile(fileName)

            ' Each line is converted to a number implicitly, using the current culture.
            Me.CA = lines(0)
            Me.nbrVentes = lines(1)
            Me.nbrArticlesVendus = lines(2)
            Me.nbrArticlesRetour = lines(3)
            Me.reglEuro = lines(4)
            Me.reglEspeces = lines(5)
            Me.reglCC = lines(6)
            Me.reglChq = lines(8)
            Me.reglChqDiff = lines(9)
            Me.reglAvoir = lines(10)
            Me.reglAcompte = lines(12)
            Me.acompteVerse = lines(14)
            hashCards.Clear()
            If (lines(17).Length <> 0) Then
                Dim langsCards As String() = lines(17).Split("|"c)
                hashCards.Clear()
                For Each cardLang As String In langsCards
                    hashCards(cTools.SubstringBefore(cardLang, ":")) = _
                            cTools.SubstringAfter(cardLang, ":")
                Next
            End If
            hashDevises.Clear()
            If (lines(18).Length <> 0) Then
                Dim langsDevises As String() = lines(18).Split("|"c)
                hashDevises.Clear()
                For Each devLang As String In langsDevises
                    hashDevises(cTools.SubstringBefore(devLang, ":")) = _
                            cTools.SubstringAfter(devLang, ":")
                Next
            End If
            ' Gift card figures sit at the end (19 to 21), after both tables.
            Me.fondDeCaisseDebutJour = lines(19)
            Me.carteCadeauAchetee = lines(20)
            Me.reglCarteCadeau = lines(21)

        Catch ex As Exception
            'Nothing to do
        End Try
    End Sub

    Private Sub LoadCurrentData()
        ' The database is used only when a register id is set, the connection is up and the
        ' station has exactly one register. The result is then saved so the file matches the
        ' database.
        If idCaisse > 0 AndAlso gTxMgr.isConnected AndAlso MyPoste.NbrCaisses = 1 Then
            LoadDataFromDB()
            SaveDataToFile()
        Else
            If IO.File.Exists(recapFile) Then
                LoadDataFromFile(recapFile)
            Else
                InitData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes 31 lines; indices 22 to 30 are never set and come out as empty lines. The placeholder
    ''' "0" lines keep the indices that LoadDataFromFile reads.
    ''' </summary>
    Public Overrides Sub SaveDataToFile()
        Dim lines(30) As String

        lines(0) = CA
        lines(1) = nbrVentes
        lines(2) = nbrArticlesVendus
        lines(3) = nbrArticlesRetour
        lines(4) = reglEuro
        lines(5) = reglEspeces
        lines(6) = reglCC
        lines(7) = "0"
        lines(8) = reglChq
        lines(9) = reglChqDiff
        lines(10) = reglAvoir
        lines(11) = "0"
        lines(12) = reglAcompte
        lines(13) = "0"
        lines(14) = acompteVerse
        lines(15) = "0"
        lines(16) = "0"
        If (hashCards.Count <> 0) Then
            Dim cardLang As String = ""
            Dim idLang As String
            For Each idLang In hashCards.Keys
                cardLang += String.Format("{0}:{1}|", idLang, hashCards(idLang))
            Next
            ' Drops the trailing separator, e.g. "A:1|B:2|" becomes "A:1|B:2". The Count check
            ' guarantees the string is not empty here.
            lines(17) = cardLang.Remove(cardLang.Length - 1, 1)
        Else
            lines(17) = ""
        End If
        If (hashDevises.Count <> 0) Then
            Dim devLang As String = ""
            Dim idLang As String
            For Each idLang In hashDevises.Keys
                devLang += String.Format("{0}:{1}|", idLang, hashDevises(idLang))
            Next
            lines(18) = devLang.Remove(devLang.Length - 1, 1)
        Else
            lines(18) = ""
        End If
        lines(19) = fondDeCaisseDebutJour
        lines(20) = carteCadeauAchetee
        lines(21) = reglCarteCadeau

        ' Overwrites the whole file and then encrypts it, the format LoadDataFromFile expects.
        System.IO.File.WriteAllLines(recapFile, lines)
        slBase.Utils.EncryptFile(recapFile)
    End Sub

    ''' <summary>
    ''' Discards every in-memory change made since the last save, or zeroes everything when no file
    ''' exists.
    ''' </summary>
    Public Overrides Sub RollbackData()
        If IO.File.Exists(recapFile) Then
            LoadDataFromFile(recapFile)
        Else
            InitData()
        End If
    End Sub

    ''' <summary>
    ''' Counts the sale and adds its full amount to CA; payments arrive separately through AddRegl.
    ''' </summary>
    Public Overrides Sub AddVente(ByVal montant As Double)
        nbrVentes += 1
        CA += montant
    End Sub

    Public Overrides Sub AnnulationVente(ByVal montant As Double, ByVal nbrArtVendus As Double, ByVal nbrArtRetour As Double, ByVal reglEsp As Double,
                         ByVal reglChq As Double, ByVal reglCC As Double, ByVal reglAvoir As Double,
                         ByVal reglAcompte As Double, ByVal montantAcompteVerse As Double,
                         ByVal reglCarteCadeau As Double, ByVal montantCarteCadeauAchetee As Double)
        nbrVentes -= 1
        ' AddRegl already took credit note, deposit and gift card payments out of CA, so only the
        ' remainder is removed. E.g. a 100 sale paid with a 30 credit note: AddVente +100 and
        ' AddRegl -30 leave 70, and this line takes 70 off, back to 0.
        CA -= (montant - reglAvoir - reglAcompte - reglCarteCadeau)
        nbrArticlesVendus -= nbrArtVendus
        nbrArticlesRetour -= nbrArtRetour
        ' Cash lowers both reglEuro and reglEspeces, matching how the Espece case of AddRegl
        ' raised them.
        reglEuro -= reglEsp
        Me.reglEspeces -= reglEsp
        Me.reglChq -= reglChq
        Me.reglCC -= reglCC
        Me.reglAvoir -= reglAvoir
        Me.reglAcompte -= reglAcompte
        Me.reglCarteCadeau -= reglCarteCadeau
        ' Added back because AddAcompteVerse and AddCarteCadeauAchetee subtract.
        acompteVerse += montantAcompteVerse
        carteCadeauAchetee += montantCarteCadeauAchetee
    End Sub

    ''' <summary>
    ''' Exact mirror of AnnulationVente, with the same CA remainder rule and the same inverted
    ''' deposit and gift card signs.
    ''' </summary>
    Public Overrides Sub RepriseVente(ByVal montant As Double, ByVal nbrArtVendus As Double, ByVal nbrArtRetour As Double, ByVal reglEsp As Double,
                         ByVal reglChq As Double, ByVal reglCC As Double, ByVal reglAvoir As Double,
                         ByVal reglAcompte As Double, ByVal montantAcompteVerse As Double,
                         ByVal reglCarteCadeau As Double, ByVal montantCarteCadeauAchetee As Double)
        nbrVentes += 1
        CA += (montant - reglAvoir - reglAcompte - reglCarteCadeau)
        nbrArticlesVendus += nbrArtVendus
        nbrArticlesRetour += nbrArtRetour
        reglEuro += reglEsp
        Me.reglEspeces += reglEsp
        Me.reglChq += reglChq
        Me.reglCC += reglCC
        Me.reglAvoir += reglAvoir
        Me.reglAcompte += reglAcompte
        Me.reglCarteCadeau += reglCarteCadeau
        acompteVerse -= montantAcompteVerse
        carteCadeauAchetee -= montantCarteCadeauAchetee
    End Sub

    Public Overrides Sub AddArticle(ByVal qtt As Double)
        ' A positive quantity counts as sold. Zero or negative goes to returns as its absolute
        ' value, e.g. -2 adds 2 and 0 adds nothing.
        If (qtt > 0) Then
            nbrArticlesVendus += qtt
        Else
            nbrArticlesRetour -= qtt
        End If
    End Sub

    Public Overrides Sub AddAcompteVerse(ByVal montant As Double)
        ' Stored as a negative running total, e.g. two calls of 50 leave -100.
        acompteVerse -= montant
    End Sub

    ''' <summary>
    ''' Same negative accumulation as acompteVerse.
    ''' </summary>
    Public Overrides Sub AddCarteCadeauAchetee(ByVal montant As Double)
        carteCadeauAchetee -= montant
    End Sub

    Public Overrides Sub AddRegl(ByVal typeRegl As TypeRegl, ByVal montant As Double, ByVal info As String)
        Select Case typeRegl
            Case TypeRegl.Acompte
                reglAcompte += montant
                ' Credit note, deposit and gift card payments also lower CA; the remainder rule in
                ' AnnulationVente and RepriseVente depends on this.
                CA -= montant
            Case TypeRegl.CarteCadeau
                reglCarteCadeau += montant
                CA -= montant
            Case TypeRegl.Avoir
                reglAvoir += montant
                CA -= montant
            Case TypeRegl.CB
                reglCC += montant
                ' A missing key gives CDbl(Nothing) = 0, so the first payment of a card creates
                ' its entry.
                hashCards(info) = CDbl(hashCards(info)) + montant
            Case TypeRegl.Cheque
                reglChq += montant
            Case TypeRegl.ChequeDiff
                ' Deferred cheques are also counted in reglChq, so reglChqDiff is a part of that
                ' total.
                reglChq += montant
                reglChqDiff += montant
            Case TypeRegl.Devise
                ' Without a currency key the amount goes to reglEspeces only, not reglEuro. With a
                ' key it goes only to the currency table.
                If info.Length = 0 Then
                    reglEspeces += montant
                Else
                    hashDevises(info) = CDbl(hashDevises(info)) + montant
                End If
            Case TypeRegl.Espece
                reglEuro += montant
                reglEspeces += montant
            ' Indefini is ignored; any other unhandled type throws, with its value appended to the
            ' message.
            Case TypeRegl.Indefini
            Case Else
                Throw New cTools.SyvozaException(My.Resources.ErrorReglementNonTraite & typeRegl)
        End Select
    End Sub

    ''' <summary>
    ''' Only when ForceASCIIPrinter is on, replaces the listed accented letters, the euro sign and
    ''' "N°"; other characters pass through.
    ''' </summary>
    Private Function GetPrinterString(ByVal input As String) As String
        If (gTicketOptMgr.ForceASCIIPrinter) Then
            input = input.Replace("é", "e")
            input = input.Replace("è", "e")
            input = input.Replace("ê", "e")
            input = input.Replace("à", "a")
            input = input.Replace("€", "Eur")
            input = input.Replace("N°", " ")
        End If
        Return input
    End Function

    ''' <summary>
    ''' With previous set, the .old file is loaded into the fields, formatted, and the current data
    ''' reloaded afterwards, so the fields are overwritten twice.
    ''' </summary>
    Public Overrides Function GetRecap(ByVal previous As Boolean) As String

        Dim recap As String = ""

        Dim dateString As String
        If previous Then
            If Not (IO.File.Exists(recapLastFile)) Then
                ' Returns before any field is touched.
                Return My.Resources.TxtRecapitulatifPrecedentNonDisponible
            End If
            LoadDataFromFile(recapLastFile)
            dateString = (System.IO.File.GetLastWriteTime(recapLastFile).ToShortDateString)
        Else
            dateString = Now.ToShortDateString()
        End If
        recap = My.Resources.TxtRecapitulatifDu & dateString & vbNewLine & vbNewLine
        recap &= (String.Format(My.Resources.TxtRecapChiffreDAffaireC, CA)) & vbNewLine
        ' The objective is looked up by shop id and date string. Zero hides the line; otherwise
        ' the gap is shown, e.g. CA 800 and objective 1000 give -200.
        Dim objectif As Double = Utils.GetObj(MyPoste.IdMag, dateString)
        If objectif <> 0 Then
            recap &= (String.Format(My.Resources.TxtRecapObjectif, objectif, CA - objectif)) & vbNewLine
        End If
        recap &= (String.Format(My.Resources.TxtRecapNombreDeVentes, nbrVentes)) & vbNewLine
        recap &= (String.Format(My.Resources.TxtRecapNombreDArticlesVendus, nbrArticlesVendus)) & vbNewLine
        recap &= (String.Format(My.Resources.TxtRecapNombreDArticlesRetournes, nbrArticlesRetour)) & vbNewLine & vbNewLine
        recap &= (String.Format(My.Resources.TxtRecapReglementsEspeces, reglEspeces)) & vbNewLine
        ' The euro cash line and per-currency lines appear only when the currency table has
        ' entries.
        If hashDevises.Count <> 0 Then
            recap &= (String.Format(My.Resources.TxtRecapReglementsEuro, reglEuro)) & vbNewLine
            For Each key As String In hashDevises.Keys
                recap &= (String.Format("   - {0}: {1}", key, CDbl(hashDevises(key)))) & vbNewLine
            Next
        End If
        recap &= (String.Format(My.Resources.TxtRecapReglementsCarte, reglCC)) & vbNewLine
        If (hashCards.Count <> 0) Then
            For Each key As String In hashCards.Keys
                recap &= (String.Format("   - {0}: {1:c}", key, CDbl(hashCards(key)))) & vbNewLine
            Next
        End If
        recap &= (String.Format(My.Resources.TxtRecapReglementsCheque, reglChq)) & vbNewLine
        If reglChqDiff <> 0 Then
            recap &= (String.Format(My.Resources.TxtRecapReglementsChequeDiff, reglChqDiff)) & vbNewLine
        End If
        recap &= vbNewLine
        recap &= (String.Format(My.Resources.TxtRecapReglementsAvoirsInclus, reglAvoir)) & vbNewLine
        recap &= (String.Format(My.Resources.TxtRecapReglementsAcomptesInclus, reglAcompte)) & vbNewLine
        recap &= (String.Format(My.Resources.TxtRecapReglementsCarteCadeauInclus, reglCarteCadeau)) & vbNewLine
        recap &= (String.Format(My.Resources.TxtRecapAcomptesVersesInclus, acompteVerse)) & vbNewLine & vbNewLine
        recap &= (String.Format(My.Resources.TxtRecapCartesCadeauAcheteesInclus, carteCadeauAchetee)) & vbNewLine & vbNewLine
        recap &= (String.Format(My.Resources.FondCaisseDébutJournée0C, fondDeCaisseDebutJour)) & vbNewLine & vbNewLine

        If (previous) Then
            ' LoadCurrentData may query the database and rewrite recap.dat; any unsaved in-memory
            ' change is replaced.
            LoadCurrentData()
        End If

        Return GetPrinterString(recap)

    End Function

    ''' <summary>
    ''' Stops with an error message if the printer is not open; in fiscal mode it first switches to
    ''' sale mode.
    ''' </summary>
    Public Overrides Sub PrintRecap(ByVal previous As Boolean)

        Using ticketPrinter As New cTicketPrinter
            If (Not ticketPrinter.IsOpen) Then
                cTicketPrinter.DisplayPrinterError()
                Return
            End If

            If (Syvoza.slCommun.Utils.UseFiscalPrinter()) Then
                ticketPrinter.SetFiscalTicketMode(EpsonFiscalTicketMode.MODE_VENTE, False)
            End If

            Try
                ticketPrinter.PrintHeader(Now.ToShortDateString(), Now.ToShortTimeString(), False)
                ' The title with shop and register number is printed only on stations with several
                ' registers.
                If MyPoste.NbrCaisses > 1 Then
                    ticketPrinter.PrintLn(String.Format(My.Resources.TxtRecapTitreCaisse, MyPoste.MagName, MyPoste.CaisseNumber), _
                                          TicketLineMode.LINEMODE_DOUBLEWIDTH)
                End If
                Dim lines As String = GetRecap(previous)
                ' vbNewLine is CrLf here, so each recap line becomes one element. The first one
                ' (title and date) is printed double width, and the empty elements print as blank
                ' lines.
                Dim splitted As String() = lines.Split(New String() {vbCrLf}, StringSplitOptions.None)
                ticketPrinter.PrintLn(splitted(0), TicketLineMode.LINEMODE_DOUBLEWIDTH)
                For i As Integer = 1 To splitted.Length - 1
                    ticketPrinter.PrintLn(splitted(i))
                Next
                ticketPrinter.EndTicket()
            Catch ex As Exception
                cTicketPrinter.DisplayPrinterError()
            End Try
        End Using
    End Sub

End Class
