' Prints a completed sale either as a receipt on a ticket printer (Print) or as an A4 document
' that is printed, emailed or both (ProcessA4). The caller fills the public fields with the sale's
' header, totals, discounts and customer data, and passes delegates in the constructor that supply
' the data. The line delegate is called with index 0, 1, 2 and so on until it returns False, and
' its ByRef arguments carry each article's values. The payment delegate is called repeatedly until
' it returns a negative value. GetLine turns an article's attributes into a label in both outputs,
' and IsFactureOrDevis decides whether amounts are shown excluding tax.
Imports System.Drawing.Printing
Imports C1.C1Report
Imports C1.C1Preview
Imports C1.Win.C1FlexGrid
Imports Syvoza.slTools
Imports Syvoza.slTools.cTools
Imports Syvoza.slStock
Imports Syvoza.slBase
Imports Syvoza.slCommun
Imports Syvoza.slCommun.CV
Imports Syvoza.slFidele

Public Class cVentePrint
    Implements IDisposable

    ''' <summary>
    ''' Set by Dispose(Boolean) so a second Dispose call skips the cleanup.
    ''' </summary>
    Private disposed As Boolean

    Public dateStr As String
    Public timeStr As String
    Public vendeur As String
    Public numTicket As Integer
    ''' <summary>
    ''' Sale total after the global discount; Print and ProcessA4 add gRemise back to it to show the
    ''' pre-discount amount.
    ''' </summary>
    Public total As Double
    Public gRemise As Double
    ''' <summary>
    ''' Rounding adjustment; it is compared with gRemise so that an amount that is only rounding
    ''' does not print as a discount line.
    ''' </summary>
    Public remiseBelge As Double
    Public gPourcentRemiseStr As String
    Public gRemiseStr As String
    ''' <summary>
    ''' Amount already covered by a credit note, deposit or gift card; it is subtracted from total
    ''' to give the remaining amount due.
    ''' </summary>
    Public reglAvAc As Double
    Public obs As String

    Public fidelMgr As cFidelMgr
    Public lstBonsAchat As List(Of BonAchat)
    ''' <summary>
    ''' When True, Print leaves out the payment block on ordinary tickets, though a fiscal printer
    ''' or a facture with ReglFact set still prints it.
    ''' </summary>
    Public reglDiff As Boolean = False
    ''' <summary>
    ''' Bit flags; bit value 4 makes a line with quantity -1 print as an acompte instead of "CARTE
    ''' CADEAU".
    ''' </summary>
    Public ticketOpt As Integer = 0

    ''' <summary>
    ''' True when the ticket printer is printing a facture; IsFactureOrDevis then switches line
    ''' amounts to excluding-tax values.
    ''' </summary>
    Public factureModeTicket As Boolean
    ''' <summary>
    ''' Compared only with the literals "Devis" and "Ticket"; any other value gets the customer
    ''' address layout and footer in ProcessA4.
    ''' </summary>
    Public typePieceA4 As String
    Public factNum As String
    Public factNom As String
    Public factPrenom As String
    Public factAdr As String
    Public factObs As String

    Public factMail As String

    ''' <summary>
    ''' Gift ticket: Print shows labels and quantities only, with no prices, discounts, totals,
    ''' payments or VAT.
    ''' </summary>
    Public cadeau As Boolean

    ''' <summary>
    ''' Rate to VAT amount, filled by Print's line loop; only Dispose clears it, so a second Print
    ''' on the same instance adds to the amounts already stored.
    ''' </summary>
    Private hashTVA As New Hashtable()


    ''' <summary>
    ''' Required by Print and ProcessA4, which invoke it without a null check; the parameterless
    ''' constructor leaves it Nothing.
    ''' </summary>
    Private _ticketLineHandler As GetTicketLine
    ''' <summary>
    ''' Optional; Print calls it only when the Rendu option is on and it is not Nothing.
    ''' </summary>
    Private _printRenduHandler As PrintRendu
    ''' <summary>
    ''' Receives the ticket printer in Print and Nothing in ProcessA4, so the implementation must
    ''' handle both.
    ''' </summary>
    Private _ticketReglHandler As GetTicketRegl

    ' Implement IDisposable.
    ' Do not make this method virtual.
    ' A derived class should not be able to override this method.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' This object will be cleaned up by the Dispose method.
        ' Therefore, you should call GC.SupressFinalize to
        ' take this object off the finalization queue 
        ' and prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub

    ' Dispose(bool disposing) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me.disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If disposing Then
                ' Dispose managed resources.
                hashTVA.Clear()
            End If


        End If
        disposed = True
    End Sub


    ''' <summary>
    ''' Facture or devis mode: Or evaluates both sides, and comparing a Nothing typePieceA4 with
    ''' "Devis" yields False.
    ''' </summary>
    Private Function IsFactureOrDevis() As Boolean
        Return factureModeTicket Or typePieceA4 = "Devis"
    End Function

    Public Sub New(ByVal ticketLineHandler As GetTicketLine, ByVal ticketReglHandler As GetTicketRegl)
        Me.New(ticketLineHandler, ticketReglHandler, Nothing)
    End Sub

    ''' <summary>
    ''' Stores the delegates that Print and ProcessA4 later pull line and payment data from; the
    ''' two-argument overload passes Nothing for the change handler.
    ''' </summary>
    Public Sub New(ByVal ticketLineHandler As GetTicketLine, ByVal ticketReglHandler As GetTicketRegl, ByVal printRenduHandler As PrintRendu)
        _ticketLineHandler = ticketLineHandler
        _ticketReglHandler = ticketReglHandler
        _printRenduHandler = printRenduHandler
    End Sub

    ''' <summary>
    ''' Leaves every delegate Nothing, so Print and ProcessA4 cannot run on an instance built this
    ''' way.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Builds the article label from the format string, one attribute per letter. With the default
    ''' "NMCS", idArt 12, model "Polo", category "Haut" and subcategory "Homme", the result is "N°12
    ''' Polo Haut Homme". When a ticket printer is given and adding the next part would exceed its
    ''' width, the part built so far is printed in bold and a new line starts with that part. The
    ''' caller then prints only the remainder.
    ''' </summary>
    Private Function GetLine(ByVal idArt As Long, ByVal catStr As String, ByVal sCatStr As String, _
                             ByVal modStr As String, ByVal fournStr As String, ByVal coulStr As String, ByVal tailStr As String, _
                             Optional ByVal tp As cTicketPrinter = Nothing) As String
        Dim sTmp As String = ""
        ' An id of 0 means a miscellaneous article, which gets the fixed resource text instead of
        ' attributes.
        If idArt = 0 Then
            sTmp = My.Resources.TxtArtDivers
        Else
            Dim tptLine As String

            Dim format As String
            ' Without the options manager the label falls back to number, model, category and
            ' subcategory.
            If gTicketOptMgr Is Nothing Then
                format = "NMCS"
            Else
                format = gTicketOptMgr.LineLabelFormat(IsFactureOrDevis())
            End If

            ' Letters are case sensitive: "C" is category and "c" is colour. An unknown letter
            ' adds nothing.
            For Each tf As Char In format
                tptLine = ""
                Select Case tf
                    Case "N"c
                        ' The ASCII-only printer mode drops the "N°" prefix, whose degree sign may
                        ' not be printable.
                        If gTicketOptMgr IsNot Nothing AndAlso gTicketOptMgr.ForceASCIIPrinter Then
                            tptLine = idArt & " "
                        Else
                            tptLine = "N°" & idArt & " "
                        End If
                    Case "M"c
                        tptLine = modStr & " "
                    Case "C"c
                        tptLine = catStr & " "
                    Case "S"c
                        tptLine = sCatStr & " "
                    Case "F"c
                        tptLine = fournStr & " "
                    Case "c"c
                        tptLine = coulStr & " "
                    Case "T"c
                        tptLine = tailStr & " "
                End Select
                If tp Is Nothing OrElse Not tp.isTooLong(sTmp & tptLine) Then
                    sTmp &= tptLine
                Else
                    tp.PrintLn(sTmp, TicketLineMode.IsBold)
                    sTmp = tptLine
                End If
            Next

            ' Each part ends with a space, so the trailing one is removed here.
            sTmp = sTmp.TrimEnd()
        End If
        Return sTmp
    End Function


    ''' <summary>
    ''' Prints the whole receipt in a fixed order: header, vendor, title, article lines with
    ''' discounts and per-rate VAT, totals, payments, VAT summary, remarks, loyalty, vouchers and
    ''' footer. It needs gTicketOptMgr to be set, because it reads it without a null check. Totals,
    ''' payments and VAT are skipped for gift tickets.
    ''' </summary>
    Public Sub Print()
        Dim i As Integer = 0
        Dim s As String

        Dim dec As String
        ' Currency format used in every amount format below: the ASCII resource format, or the
        ' standard "C" format otherwise.
        If gTicketOptMgr.ForceASCIIPrinter Then
            dec = My.Resources.TxtTicketFormatDeviseASCII
        Else
            dec = "C" ' Format monnaie
        End If

        Using tp As New cTicketPrinter
            ' If the printer could not be opened, an error is shown and nothing is printed.
            If Not tp.IsOpen Then
                cTicketPrinter.DisplayPrinterError()
                Exit Sub
            End If
            ' Fiscal printers are told not to print their own footer, because PrintFooter prints
            ' one later.
            If Utils.UseFiscalPrinter Then
                tp.SetFiscalTicketMode(EpsonFiscalTicketMode.NoPrintFooter, False)
            End If
            Try
                'Impression de l'entête
                tp.PrintHeader(dateStr, timeStr, IsFactureOrDevis)

                ' Factures never show the vendor, even when the Vendeur option is on.
                If Not factureModeTicket AndAlso gTicketOptMgr.Vendeur Then
                    tp.PrintLn(My.Resources.TxtVendeur & ": " & vendeur)
                    tp.LineFeed(1)
                End If
                ' TICKET TITLE
                If factureModeTicket Then
                    ' Comparing a String with Nothing in VB treats Nothing as "", so this is True
                    ' when either name part is non-empty.
                    If factNom <> Nothing Or factPrenom <> Nothing Then
                        tp.PrintLn(factNom & " " & factPrenom, TicketLineMode.IsRightAlign)
                    End If
                    If factAdr <> Nothing Then
                        tp.PrintLn(factAdr, TicketLineMode.IsRightAlign)
                    End If
                    tp.LineFeed(1)
                    'Impression du numéro de la facture
                    If gTicketOptMgr.ForceASCIIPrinter Then
                        tp.PrintLn(String.Format(My.Resources.TxtTicketFactureASCII, factNum), TicketLineMode.IsRed)
                    Else
                        tp.PrintLn(String.Format(My.Resources.TxtTicketTitreFacture, factNum), TicketLineMode.IsRed)
                    End If
                    tp.LineFeed(1)
                ElseIf typePieceA4 = "Devis" Then
                    If factNom <> Nothing Then
                        tp.PrintLn(factNom, TicketLineMode.IsRightAlign)
                    End If
                    tp.LineFeed(1)
                    If gTicketOptMgr.ForceASCIIPrinter Then
                        tp.PrintLn(String.Format(My.Resources.Devis0, factNum), TicketLineMode.IsRed)
                    Else
                        tp.PrintLn(String.Format(My.Resources.DevisN0, factNum), TicketLineMode.IsRed)
                    End If
                    tp.LineFeed(1)
                ElseIf cadeau Then
                    If gTicketOptMgr.ForceASCIIPrinter Then
                        tp.PrintLn(String.Format(My.Resources.TxtTicketTitreCadeauASCII, ""), TicketLineMode.IsRed)
                    Else
                        tp.PrintLn(String.Format(My.Resources.TxtTicketTitreCadeau, ""), TicketLineMode.IsRed)
                    End If
                    tp.LineFeed(1)
                Else
                    If gTicketOptMgr.Numero Then
                        ' TICKET NUMBER
                        If gTicketOptMgr.ForceASCIIPrinter Then
                            tp.PrintLn(String.Format(My.Resources.TxtTicketTitreASCII, numTicket), TicketLineMode.IsRed)
                        Else
                            tp.PrintLn(String.Format(My.Resources.TxtTicketTitre, numTicket), TicketLineMode.IsRed)
                        End If
                        tp.LineFeed(1)
                    End If
                End If


                ' TICKET LINES

                'Impression des blocks articles
                If Utils.UseFiscalPrinter Then
                    ' On a fiscal printer the article and payment lines must sit between this call
                    ' and EndTicket.
                    tp.BeginFiscalTicket()
                End If
                Dim idArt As Long
                Dim lnCat As String
                Dim lnSCat As String
                Dim lnModele As String
                Dim lnFourn As String
                Dim lnCoul As String
                Dim lnTail As String
                Dim qtt As Double
                Dim prixTotHt As Double
                Dim prixTotTtc As Double
                Dim tauxTVA As Double
                Dim remiseStr As String
                Dim Remise As Double

                Dim ht, prixLigne, remiseLigne, tva As Double
                Dim totTTC As Double = 0

                ' The delegate fills all ByRef variables for line i and returns False once there
                ' are no more lines. tauxTVA is a fraction here, e.g. 0.2, unlike the percentage
                ' values in ProcessA4's grid.
                While _ticketLineHandler.Invoke(i, idArt, lnCat, lnSCat, lnModele, lnFourn, lnCoul, lnTail, qtt, prixTotTtc, _
                                                         prixTotHt, Remise, remiseStr, tauxTVA)
                    ' Passing tp lets GetLine print the leading part of a long label itself, so s
                    ' holds only its last line.
                    s = GetLine(idArt, lnCat, lnSCat, lnModele, lnFourn, lnCoul, lnTail, tp)
                    If cadeau Then
                        If qtt = 1 Then
                            tp.PrintLn(s)
                        Else
                            tp.PrintLn(s & " x " & qtt)
                        End If
                    Else
                        ' Net amount from the tax-inclusive total: 120 at rate 0.2 gives 120 / 1.2
                        ' = 100.
                        ht = prixTotTtc / (1 + tauxTVA)
                        ' Factures and devis show excluding-tax prices and discounts; tickets show
                        ' tax-inclusive amounts.
                        If IsFactureOrDevis() Then
                            prixLigne = ht
                            remiseLigne = Remise / (1 + tauxTVA)
                        Else
                            prixLigne = prixTotTtc
                            remiseLigne = Remise
                        End If
                        If Utils.UseFiscalPrinter Then
                            ' Fiscal printers get the net amount from the delegate, not the
                            ' computed prixLigne.
                            tp.PrintArtFiscal(s, qtt, prixTotHt)
                        Else
                            If qtt = 1 Then
                                tp.PrintArt(s, prixLigne, TicketLineMode.IsBold)
                            Else
                                ' A quantity of -1 marks a deposit or gift card sale: its label
                                ' prints with the amount, then the article text on its own line.
                                If qtt = -1 Then
                                    If (ticketOpt And 4) <> 0 Then
                                        tp.PrintArt(My.Resources.TxtTicketACOMPTE, prixLigne)
                                    Else
                                        tp.PrintArt("CARTE CADEAU", prixLigne)
                                    End If
                                    tp.PrintLn(s)
                                Else
                                    tp.PrintLn(s, TicketLineMode.IsBold)
                                    ' The quantity line shows the unit price: prixLigne 30 with
                                    ' qtt 3 gives "3 x 10,00".
                                    s = String.Format("          {0} x {1:" & dec & "}", qtt, prixLigne / qtt)
                                    tp.PrintArt(s, prixLigne)
                                End If
                            End If
                        End If
                        ' A discount line is printed when a reason exists and either the line is
                        ' free or negative, or a positive discount was applied.
                        If remiseStr IsNot Nothing AndAlso (prixLigne <= 0 Or remiseLigne > 0) Then
                            If Utils.UseFiscalPrinter Then
                                tp.PrintArtFiscalDiscount(My.Resources.TxtTicketRemiseIncl & "(" & remiseStr & ")", remiseLigne)
                            Else
                                ' Share of the original price: prixLigne 80 with remiseLigne 20
                                ' gives 20 / 100 = 20%, shown as "(100 - 20)" in the detailed
                                ' form.
                                Dim remisePourcent As Double = remiseLigne / (prixLigne + remiseLigne)
                                If gTicketOptMgr.RemiseDetail Then
                                    tp.Print(" ")
                                    If gTicketOptMgr.HideRemiseMotif Then
                                        tp.Print(My.Resources.TxtTicketRemiseIncl, TicketLineMode.IsUnderline)
                                    Else
                                        tp.Print(My.Resources.TxtTicketRemiseIncl & "(" & remiseStr & ")", TicketLineMode.IsUnderline)
                                    End If
                                    tp.PrintLn(String.Format(": {0:p}", remisePourcent))
                                    If qtt = 1 Then
                                        s = String.Format("  ({0:" & dec & "} - {1:" & dec & "})", (prixLigne + remiseLigne), remiseLigne)
                                    Else
                                        s = String.Format("  ({0} x {1:" & dec & "} - {2:" & dec & "})", qtt, (prixLigne + remiseLigne) / qtt, remiseLigne)
                                    End If
                                    tp.PrintLn(s)
                                    tp.LineFeed(1)
                                ElseIf gTicketOptMgr.Remise Then
                                    If gTicketOptMgr.HideRemiseMotif Then
                                        s = String.Format(" " & My.Resources.TxtTicketRemiseIncl & " ({0:p}) {1:" & dec & "}", remisePourcent, remiseLigne)
                                    Else
                                        s = String.Format(" " & My.Resources.TxtTicketRemiseIncl & " ({0:p}) {1:" & dec & "}. {2}", remisePourcent, remiseLigne, remiseStr)
                                    End If
                                    tp.PrintLn(s)
                                End If
                            End If
                        End If
                        ' totTTC sums the net amounts, and only for factures and devis; on
                        ' ordinary tickets it stays 0 when passed to PrintTotal.
                        If IsFactureOrDevis() Then
                            totTTC += ht
                        End If
                        ' VAT for the line, grouped by rate: 120 at 0.2 adds 20 to the 0.2 entry.
                        tva = prixTotTtc - ht
                        If hashTVA.Contains(tauxTVA) Then
                            hashTVA(tauxTVA) = CDbl(hashTVA(tauxTVA)) + tva
                        Else
                            hashTVA.Add(tauxTVA, tva)
                        End If
                    End If
                    ' The index advances for gift lines too, so every line is read exactly once.
                    i += 1
                End While
                ' TICKET TOTAL
                Dim sRemise As String = Nothing
                Dim sRemise2 As String = Nothing
                Dim sRemise3 As String = Nothing
                ' REMISE
                If Not cadeau Then
                    If gTicketOptMgr.Remise Then
                        ' The global discount is shown when the total is zero or negative, or when
                        ' gRemise is positive and is not just the rounding amount.
                        If total <= 0 Or (gRemise > 0 And gRemise <> remiseBelge) Then
                            If gTicketOptMgr.RemiseDetail Then
                                ' An empty reason and a hidden reason give the same text.
                                ' gRemiseStr must not be Nothing here, since its Length is read.
                                If gRemiseStr.Length = 0 Then
                                    sRemise = String.Format("{0}: {1:p}", My.Resources.TxtTicketRemiseIncl, gPourcentRemiseStr)
                                ElseIf gTicketOptMgr.HideRemiseMotif Then
                                    sRemise = String.Format("{0}: {1:p}", My.Resources.TxtTicketRemiseIncl, gPourcentRemiseStr)
                                Else
                                    sRemise = String.Format("{0}({1}): {2:p}", My.Resources.TxtTicketRemiseIncl, gRemiseStr, gPourcentRemiseStr)
                                End If
                                ' Shows the pre-discount total and the discount: total 90 with
                                ' gRemise 10 gives "(100 - 10)", with "T.T.C." added for factures
                                ' and devis.
                                sRemise2 = String.Format(" ({0:" & dec & "} - {1:" & dec & "}{2}", total + gRemise, gRemise, If(IsFactureOrDevis(), " T.T.C.)", ")"))
                            ElseIf gTicketOptMgr.HideRemiseMotif Then
                                sRemise = String.Format("  " & My.Resources.TxtTicketRemiseIncl & " ({0}) {1:" & dec & "}. {2}", gPourcentRemiseStr, gRemise, If(IsFactureOrDevis(), "T.T.C. ", ""))
                            Else
                                sRemise = String.Format("  " & My.Resources.TxtTicketRemiseIncl & " ({0}) {1:" & dec & "}. {2} {3}", gPourcentRemiseStr, gRemise, gRemiseStr, If(IsFactureOrDevis(), "T.T.C. ", ""))
                            End If
                        End If
                        ' The rounding note is built only when the Remise option is on, and it
                        ' uses the pre-discount total.
                        If remiseBelge <> 0 Then
                            sRemise3 = String.Format(My.Resources.ArrondiDécimales0CSur1C, remiseBelge, total + gRemise)
                        End If
                    End If

                    If Not Utils.UseFiscalPrinter Then
                        tp.PrintTotal(total, totTTC)
                        tp.LineFeed(1)
                        If sRemise <> Nothing Then tp.PrintLn(sRemise)
                        If sRemise2 <> Nothing Then tp.PrintLn(sRemise2)
                        If sRemise3 <> Nothing Then tp.PrintLn(sRemise3)
                        ' Total 50 with reglAvAc 20 prints -20, then 30 remaining; negative totals
                        ' such as refunds skip this.
                        If reglAvAc <> 0 And total >= 0 Then
                            tp.PrintArt(My.Resources.TxtAvoirAcompteCarteCadeau, -reglAvAc)
                            If gTicketOptMgr.ForceASCIIPrinter Then
                                tp.PrintArt(My.Resources.TxtTicketResteAPayerASCII, total - reglAvAc)
                            Else
                                tp.PrintArt(My.Resources.TxtTicketResteAPayer, total - reglAvAc)
                            End If
                        End If

                        If gTicketOptMgr.Rendu Then
                            If _printRenduHandler IsNot Nothing Then
                                _printRenduHandler.Invoke(tp)
                            End If
                        End If
                    End If

                    ' Payments are listed on every fiscal printer. Otherwise they appear on
                    ' factures when ReglFact is on, and on tickets when Regl is on and payment is
                    ' not deferred.
                    If Utils.UseFiscalPrinter OrElse (factureModeTicket AndAlso gTicketOptMgr.ReglFact) OrElse (Not factureModeTicket AndAlso gTicketOptMgr.Regl AndAlso Not reglDiff) Then
                        If Not Utils.UseFiscalPrinter Then
                            tp.LineFeed(1)
                            tp.PrintLn(My.Resources.TxtTicketREGLEMENT, TicketLineMode.IsUnderline)
                        End If
                        Dim nbRegls As Integer = 0
                        Dim typeReglStr As String = Nothing
                        Dim montReglBase As Double
                        Dim idx As Integer
                        Do
                            ' The returned idx advances nbRegls by 1 + idx: a return of 0 moves to
                            ' the next payment, a return of 2 skips two entries, and a negative
                            ' value ends the loop.
                            idx = _ticketReglHandler.Invoke(tp, nbRegls, typeReglStr, montReglBase)
                            If idx >= 0 Then
                                If Utils.UseFiscalPrinter Then
                                    tp.PrintFiscalRegl(typeReglStr, montReglBase)
                                Else
                                    tp.PrintArt(typeReglStr, montReglBase)
                                End If

                                nbRegls += 1 + idx
                            End If
                        Loop Until idx < 0
                    End If

                    If gTicketOptMgr.Francs Then
                        tp.LineFeed(1)
                        ' The total is multiplied by the fixed factor 6.55957 for the extra line.
                        tp.PrintLn(String.Format(My.Resources.TxtTicketTotalEnFrancs, total * 6.55957))
                    End If

                    ' Factures and devis always show VAT, whatever the option says.
                    If gTicketOptMgr.TVA Or IsFactureOrDevis() Then
                        tp.LineFeed(1)
                        Dim tx As Double
                        ' With several rates, a heading is followed by one line per rate. With one
                        ' rate, the label is on the same line. With none, nothing prints below the
                        ' blank line.
                        If hashTVA.Keys.Count > 1 Then
                            tp.PrintLn(My.Resources.TxtTicketTVAIncluse & ":")
                            For Each tx In hashTVA.Keys
                                tp.PrintLn(String.Format("   ({0:P}): {1:" & dec & "}", tx, hashTVA(tx)))
                            Next
                        Else
                            For Each tx In hashTVA.Keys
                                tp.PrintLn(String.Format(My.Resources.TxtTicketTVAIncluse & " ({0:P}): {1:" & dec & "}", tx, hashTVA(tx)))
                            Next
                        End If
                    End If
                End If
                ' OBS
                If obs <> Nothing Then
                    tp.LineFeed(1)
                    tp.PrintLn(obs.TrimEnd)
                End If

                ' Loyalty information goes only on ordinary sale tickets, not on factures, devis
                ' or gift tickets.
                If gTicketOptMgr.Fidelite AndAlso fidelMgr IsNot Nothing AndAlso Not IsFactureOrDevis() AndAlso Not cadeau Then
                    tp.LineFeed(1)
                    fidelMgr.PrintTicket(tp)
                End If

                ' Count is used as a Boolean: any nonzero count prints the vouchers.
                If lstBonsAchat IsNot Nothing AndAlso lstBonsAchat.Count Then
                    tp.LineFeed(1)
                    cBonAchatMgr.PrintTicket(tp, lstBonsAchat)
                End If

                tp.PrintFooter(IsFactureOrDevis())

                ' Closes the ticket, which on a fiscal printer also ends the fiscal sequence
                ' started earlier.
                tp.EndTicket()
            Catch ex As Exception
                ' A failure caused by the printer closing is shown as a printer error. Any other
                ' failure is rethrown wrapped with the print-error title.
                If Not tp.IsOpen Then
                    cTicketPrinter.DisplayPrinterError()
                Else
                    Throw New SyvozaException(My.Resources.TitleErreurDImpressionTicket, ex)
                End If
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Lays out an A4 document: address header, date, title, article table, VAT table, discount and
    ''' payment notes, remarks, loyalty and footer. It then prints and/or emails it according to
    ''' mode. Article amounts come from the line delegate, but the VAT breakdown is recomputed from
    ''' the grid's colTTC and colTVA columns.
    ''' </summary>
    Public Sub ProcessA4(ByVal grid As C1FlexGrid, ByVal colTTC As Integer, ByVal colTVA As Integer, ByVal idMag As Integer, ByVal mode As ProcessA4Mode)
        Dim pageHeader As RenderTable
        Dim pageFooter As RenderTable
        Using pr As New CGridPrinter(EPrintMode.IsA4, True)
            ' Without a logo, blank lines keep the address block at the same height as an empty
            ' title with a logo would.
            If gGlobalOptions.LogoPosition = LogoPos0Enum.none Then
                pr.NewLine(3)
            Else
                pr.AddTitle("", True)
            End If
            pageHeader = pr.PrepareAdressHeader()

            'Adresse
            Dim fmi As New cFournMagInfo(idMag)
            ' Tickets use the shop's configured header labels 1 to 5, stopping at the first empty
            ' one; other documents show the shop address on the left and the customer's name and
            ' address.
            If typePieceA4 = "Ticket" Then
                For lbl As Integer = 1 To 5
                    If gTicketOptMgr.LblTicket(lbl) = "" Then Exit For
                    pageHeader.Cells(lbl - 1, 0).Text = gTicketOptMgr.LblTicket(lbl)
                    Dim fmt As TicketLineMode = gTicketOptMgr.FmtTicket(lbl)
                    If (fmt And TicketLineMode.IsBold) <> 0 Then pageHeader.Cells(lbl - 1, 0).Style.FontBold = True
                    ' Double-height or double-width printer text maps to a font 2 points larger.
                    If (fmt And TicketLineMode.IsDoubleHigh) <> 0 Or (fmt And TicketLineMode.IsDoubleWidth) <> 0 Then pageHeader.Cells(lbl - 1, 0).Style.FontSize += 2
                    If (fmt And TicketLineMode.IsUnderline) <> 0 Then pageHeader.Cells(lbl - 1, 0).Style.FontUnderline = True
                Next
            Else
                fmi.FillAdressTable(pageHeader, cFournMagInfo.FillAddressTablePosition.Left)

                cFournMagInfo.FillSimpleAdressTable(pageHeader, String.Format("{0} {1}", factNom, factPrenom), factAdr)
            End If

            pr.AddElement(pageHeader)

            'En tete facture
            pr.NewLine(3)

            Dim tcDate As RenderTable = pr.PrepareTableCols("", 2)

            CType(tcDate.Cols(0), TableVector).Style.TextAlignHorz = AlignHorzEnum.Right
            tcDate.Cols(1).Width = New Unit("10%parent")
            If gTicketOptMgr IsNot Nothing AndAlso gTicketOptMgr.Heure Then
                ' This rewrites the dateStr field itself, so the combined date and time stays on
                ' the instance after the call.
                dateStr = String.Format("{0} - {1}", dateStr, timeStr)
            End If
            pr.AddTableColText(tcDate, dateStr, "")
            pr.AddElement(tcDate)

            pr.NewLine(5)

            ' Non-ticket documents always get the numbered title, while tickets get it only when
            ' the Numero option is on.
            If (gTicketOptMgr IsNot Nothing AndAlso gTicketOptMgr.Numero) Or typePieceA4 <> "Ticket" Then
                pr.AddText(String.Format("{0} N° {1}", typePieceA4, factNum), CGridPrinter.PrintStyleEnum.isSubTitle)
                pr.NewLine(3)
            End If

            Dim col2str As String = "Qtt"
            Dim col4str As String = "Prix"
            Dim col3str As String = "Prix U."

            Dim tc As RenderTable = pr.PrepareTableCols("", 4)

            CType(tc.Cols(0), TableVector).Style.TextAlignHorz = AlignHorzEnum.Left
            tc.Cols(0).Width = New Unit("60%parent")
            CType(tc.Cols(1), TableVector).Style.TextAlignHorz = AlignHorzEnum.Right
            tc.Cols(1).Width = New Unit("10%parent")
            CType(tc.Cols(2), TableVector).Style.TextAlignHorz = AlignHorzEnum.Right
            tc.Cols(2).Width = New Unit("15%parent")
            CType(tc.Cols(3), TableVector).Style.TextAlignHorz = AlignHorzEnum.Right
            tc.Cols(3).Width = New Unit("15%parent")
            pr.AddTableColText(tc, CGridPrinter.PrintStyleEnum.isBold, "Désignation", col2str, col3str, col4str)
            pr.AddTableColText(tc, "")

            Dim i As Integer = 0
            Dim idArt As Long
            Dim lnCatStr As String
            Dim lnSCatStr As String
            Dim lnModeleStr As String
            Dim lnFournStr As String
            Dim lnCoulStr As String
            Dim lnTailStr As String
            Dim qtt As Double
            Dim prixTotHt As Double
            Dim prixTotTtc As Double
            Dim tauxTVA As Double
            Dim remiseStr As String
            Dim Remise As Double

            Dim totTTC As Double = 0
            Dim artStr As String
            While _ticketLineHandler.Invoke(i, idArt, lnCatStr, lnSCatStr, lnModeleStr, lnFournStr, lnCoulStr, lnTailStr, qtt, prixTotTtc, prixTotHt, Remise, remiseStr, tauxTVA)
                ' A deposit or gift card line gets an extra labelled row with its amount, followed
                ' by the normal article row.
                If qtt = -1 Then
                    If (ticketOpt And 4) <> 0 Then
                        pr.AddTableColText(tc, My.Resources.TxtTicketACOMPTE, "", "", prixTotTtc.ToString("c"))
                    Else
                        pr.AddTableColText(tc, "CARTE CADEAU", "", "", prixTotTtc.ToString("c"))
                    End If

                End If
                artStr = GetLine(idArt, lnCatStr, lnSCatStr, lnModeleStr, lnFournStr, lnCoulStr, lnTailStr, Nothing)
                ' The unit price is the line total divided by the quantity: 30 for 3 items gives
                ' 10 in the third column.
                pr.AddTableColText(tc, artStr, qtt.ToString(), (prixTotTtc / qtt).ToString("c"), prixTotTtc.ToString("c"))
                If remiseStr IsNot Nothing AndAlso (prixTotTtc <= 0 Or Remise > 0) Then
                    ' Same share as on the receipt, but always from tax-inclusive amounts:
                    ' prixTotTtc 80 with Remise 20 gives 20%.
                    Dim remisePourcent As Double = Remise / (prixTotTtc + Remise)
                    If gTicketOptMgr IsNot Nothing AndAlso gTicketOptMgr.RemiseDetail Then
                        If gTicketOptMgr.HideRemiseMotif Then
                            artStr = String.Format("   {0}: {1:p}. ", My.Resources.TxtTicketRemiseIncl, remisePourcent)
                        Else
                            artStr = String.Format("   {0} ({1}): {2:p}. ", My.Resources.TxtTicketRemiseIncl, remiseStr, remisePourcent)
                        End If
                        If qtt = 1 Then
                            artStr &= String.Format("({0:c} - {1:c})", prixTotTtc + Remise, Remise)
                        Else
                            artStr &= String.Format("({0} x {1:c} - {2:c})", qtt, (prixTotTtc + Remise) / qtt, Remise)
                        End If

                        pr.AddTableColText(tc, CGridPrinter.PrintStyleEnum.isItalic, artStr)
                        pr.AddTableColText(tc, "")
                    ElseIf gTicketOptMgr IsNot Nothing AndAlso gTicketOptMgr.Remise Then
                        If gTicketOptMgr.HideRemiseMotif Then
                            artStr = String.Format("   {0}: ({1:p}) {2:c}", My.Resources.TxtTicketRemiseIncl, remisePourcent, Remise)
                        Else
                            artStr = String.Format("   {0}: ({1:p}) {2:c}. ({3})", My.Resources.TxtTicketRemiseIncl, remisePourcent, Remise, remiseStr)
                        End If
                        pr.AddTableColText(tc, CGridPrinter.PrintStyleEnum.isItalic, artStr)
                        pr.AddTableColText(tc, "")
                    End If
                End If
                ' Unlike Print, this sums tax-inclusive amounts for every line.
                totTTC += prixTotTtc
                i += 1
            End While

            pr.AddTableColText(tc, "", "", "", "___________")
            pr.AddTableColText(tc, "", "", "Total TTC", totTTC.ToString("c"))
            pr.AddElement(tc)

            pr.NewLine(2)

            Dim tcTVA As RenderTable = pr.PrepareTableCols("", 4)

            CType(tcTVA.Cols(0), TableVector).Style.TextAlignHorz = AlignHorzEnum.Left
            tcTVA.Cols(0).Width = New Unit("5%parent")

            CType(tcTVA.Cols(1), TableVector).Style.TextAlignHorz = AlignHorzEnum.Left
            tcTVA.Cols(1).Width = New Unit("70%parent")

            CType(tcTVA.Cols(2), TableVector).Style.TextAlignHorz = AlignHorzEnum.Right
            tcTVA.Cols(2).Width = New Unit("15%parent")

            tcTVA.Cols(3).Width = New Unit("10%parent")

            Dim tvaDict As New Dictionary(Of Double, Double)
            ' Reads grid rows from 1 onward and groups tax-inclusive totals by the rate column, a
            ' percentage such as 20. Rows with rate 0 are skipped.
            For i = 1 To grid.Rows.Count - 1
                If CDbl(grid(i, colTVA)) <> 0 Then
                    Dim taux As Double = CDbl(grid(i, colTVA))
                    If tvaDict.ContainsKey(taux) Then
                        tvaDict(taux) += CDbl(grid(i, colTTC))
                    Else
                        tvaDict.Add(taux, CDbl(grid(i, colTTC)))
                    End If
                End If
            Next

            Dim tvaVal As Double
            Dim totTVA As Double

            For Each tx As Double In tvaDict.Keys
                ' The net amount is rounded with CMoney, and VAT is computed from it: 120 at 20
                ' gives a net of 100 and VAT of 20. totTVA adds the unrounded product.
                tvaVal = CMoney(tvaDict(tx) / (1 + tx / 100))
                totTVA += tvaVal * tx / 100
                pr.AddTableColText(tcTVA, "", String.Format(My.Resources.DontTVA0P, tx / 100), CMoney(tvaVal * tx / 100).ToString("c"))
            Next

            ' A separator and the Total TVA line appear only when there are several rates.
            If tvaDict.Count > 1 Then
                pr.AddTableColText(tcTVA, "", "", "________")
                pr.AddTableColText(tcTVA, "", "Total TVA", totTVA.ToString("c"))
            End If

            pr.AddElement(tcTVA)

            pr.NewLine(2)

            If gRemise <> 0 Then
                ' The global discount is shown on a till (caisse) post only when the Remise option
                ' is on, and always on the central post.
                If (MyPoste.IsCaisse AndAlso gTicketOptMgr.Remise) OrElse MyPoste.IsCentral Then
                    pr.AddText(String.Format(My.Resources.RemiseIncluse0C, gRemise))
                    pr.NewLine(2)
                End If
            End If
            If reglAvAc <> 0 And total >= 0 Then
                pr.AddText(String.Format("{0} {1}", My.Resources.TxtAvoirAcompteCarteCadeau, -reglAvAc))
                pr.AddText(String.Format("{0} {1}", My.Resources.TxtTicketResteAPayer, total - reglAvAc))
            End If

            'Règlement
            Dim regls As New Dictionary(Of String, Double)
            Dim typeReglStr As String = Nothing
            Dim montReglBase As Double
            Dim idx As Integer
            Dim nbRegls As Integer = 0
            Do
                idx = _ticketReglHandler(Nothing, nbRegls, typeReglStr, montReglBase)
                If idx >= 0 Then
                    If regls.ContainsKey(typeReglStr) Then
                        regls(typeReglStr) += montReglBase
                    Else
                        regls.Add(typeReglStr, montReglBase)
                    End If
                    nbRegls += 1 + idx
                End If
            Loop Until idx < 0

            ' A single payment type is named without an amount, while several types are listed
            ' with their amounts.
            If regls.Count = 1 Then
                pr.AddText("Règlement: " & regls.Keys.First)
                pr.NewLine(2)
            ElseIf regls.Count > 1 Then
                pr.AddText("Règlements: ")
                For Each reg In regls
                    pr.AddText(String.Format("   {0}: {1:c}", reg.Key, reg.Value))
                Next
                pr.NewLine(2)
            End If

            If typePieceA4 = "Ticket" AndAlso gTicketOptMgr.Vendeur Then
                pr.AddText(My.Resources.TxtVendeur & ": " & vendeur)
                pr.NewLine(2)
            End If
            'Observations
            If Not String.IsNullOrEmpty(factObs) Then
                pr.AddText(factObs)
                pr.NewLine(2)
            End If

            If gTicketOptMgr IsNot Nothing AndAlso gTicketOptMgr.Fidelite AndAlso fidelMgr IsNot Nothing Then
                fidelMgr.PrintA4(pr)
                pr.NewLine(2)
            End If

            ' Ticket footers use labels 6 to 10, stopping at the first empty one. Flags are
            ' checked in order, so double size overrides bold and bold overrides underline.
            If typePieceA4 = "Ticket" Then
                pageFooter = pr.PrepareTableCols("", 1)
                For i = 6 To 10
                    If gTicketOptMgr.LblTicket(i) = "" Then Exit For
                    Dim fmt As TicketLineMode = gTicketOptMgr.FmtTicket(i)
                    Dim fs As CGridPrinter.PrintStyleEnum = CGridPrinter.PrintStyleEnum.isNormal
                    If (fmt And TicketLineMode.IsUnderline) <> 0 Then fs = CGridPrinter.PrintStyleEnum.isUnderline
                    If (fmt And TicketLineMode.IsBold) <> 0 Then fs = CGridPrinter.PrintStyleEnum.isBold
                    If (fmt And TicketLineMode.IsDoubleHigh) <> 0 Or (fmt And TicketLineMode.IsDoubleWidth) <> 0 Then fs = CGridPrinter.PrintStyleEnum.isTitle
                    pr.AddTableColText(pageFooter, fs, gTicketOptMgr.LblTicket(i))
                Next
                ' Rows.Count is used as a Boolean, so the footer is added only when at least one
                ' label was written.
                If pageFooter.Rows.Count Then
                    pr.AddElement(pageFooter)
                End If
            Else
                fmi.AddInfoToFooter(pr)
            End If

            If mode = ProcessA4Mode.PrintAndMail Or mode = ProcessA4Mode.Print Then
                pr.LaunchPrintDoc(typePieceA4, MyPoste.DispPrintPrev, 1)
            End If
            ' On a till post with email settings filled in, an email request becomes a direct send
            ' with the configured subject and message. Otherwise EmailDoc is used with factMail.
            If mode = ProcessA4Mode.PrintAndMail Or mode = ProcessA4Mode.Email Then

                If MyPoste.IsCaisse AndAlso MyPoste.EmailIsFilled Then
                    mode = ProcessA4Mode.EmailDirect
                Else
                    pr.EmailDoc(typePieceA4, factMail)
                End If
            End If
            ' Reached either from the switch above or when the caller passes EmailDirect itself.
            If mode = ProcessA4Mode.EmailDirect Then
                pr.DirectEmailDoc(gTicketOptMgr.mailTicketSubject, gTicketOptMgr.mailTicketMessage, factMail)
            End If

        End Using

    End Sub


End Class
