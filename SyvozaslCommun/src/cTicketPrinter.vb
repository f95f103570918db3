Imports System.Runtime.InteropServices
Imports Syvoza.slBase.defs
Imports Syvoza.slTools.cTools
Imports System.IO.Ports
Imports Syvoza.slTools

''' <summary>
''' How an Epson fiscal printer takes the next ticket: a sale ticket, or one whose footer lines
''' are left out.
''' </summary>
Public Enum EpsonFiscalTicketMode
    ''' <summary>
    ''' Default mode; PrintFooter checks only for NoPrintFooter, so this value lets the footer
    ''' print.
    ''' </summary>
    MODE_VENTE
    NoPrintFooter
End Enum

''' <summary>
''' Builds receipt output as printer command strings and sends them to a serial port or appends them
''' to a temporary file. EndTicket and OpenDrawer then deliver that file to a USB printer, a port or
''' Notepad. Per-line mode state (inverse, red, line count) lives here and lasts for the whole
''' instance, not per ticket.
''' </summary>
Public Class cTicketPrinter
    Implements IDisposable

    ''' <summary>
    ''' Set after the first Dispose so the port is closed only once.
    ''' </summary>
    Private disposed As Boolean
    ''' <summary>
    ''' Set only when the constructor opened a COM port; when it is Nothing, every byte goes to
    ''' printOutputFile instead.
    ''' </summary>
    Private moRS232 As SerialPort
    ''' <summary>
    ''' Stays Nothing in serial mode, or when the constructor failed before choosing a file; SendCmd
    ''' then writes nothing at all.
    ''' </summary>
    Private printOutputFile As String

    ''' <summary>
    ''' Counts lines printed by this instance across all tickets; it is never reset.
    ''' </summary>
    Private lineCounter As Integer = 0
    ''' <summary>
    ''' Last inverse state sent to the printer, so SetMode sends the inverse command only when a
    ''' line changes it.
    ''' </summary>
    Private isInverse As Boolean
    ''' <summary>
    ''' Last second-colour state sent, kept for the same reason as isInverse.
    ''' </summary>
    Private isRed As Boolean

    ''' <summary>
    ''' ESC, the prefix of most commands built below.
    ''' </summary>
    Const charEsc = ChrW(27)
    ''' <summary>
    ''' GS, the prefix of the cut, inverse and cheque-related commands.
    ''' </summary>
    Const charGS = ChrW(29)
    Const charLF = ChrW(10)

    ''' <summary>
    ''' Shared trace object used for entry, exit and variable logging.
    ''' </summary>
    Dim tr As cBaseTrace = cBaseTrace.GetTracePtr

    ''' <summary>
    ''' Sent as the code table byte in InitPrinter; changing it through CharSet reinitialises the
    ''' printer at once.
    ''' </summary>
    Private _charSet As Integer = 16

    ' Fiscal printer: the mode set before the header, the printer's own stored header, and the
    ' total of the items of the fiscal ticket, printed before its first payment.
    Private fiscalMode As EpsonFiscalTicketMode = EpsonFiscalTicketMode.MODE_VENTE
    Private fiscalPrinterHeader As Boolean
    Private fiscalTicketOpen As Boolean
    Private fiscalTotal As Double

    ''' <summary>
    ''' The setter calls InitPrinter, so the reset and code table commands go out through whichever
    ''' output is active (port, file, or nowhere).
    ''' </summary>
    Public Property CharSet() As Integer
        Get
            Return _charSet
        End Get
        Set(ByVal value As Integer)
            _charSet = value
            InitPrinter()
        End Set
    End Property

    ''' <summary>
    ''' Standard dispose pattern; suppressing finalization is harmless because the class declares no
    ''' finalizer.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' Picks the output once. Serial is used only for a "COM…" name when USB is off; otherwise a
    ''' temp file is used. Any exception is traced and swallowed, which can leave both outputs
    ''' unset, so IsOpen returns False.
    ''' </summary>
    Public Sub New()
        tr.TraceFunctionEntry(False)

        Try
            If Not gTicketOptMgr.UseUSBPrinter AndAlso gTicketOptMgr.PortName.ToUpper().StartsWith("COM") Then
                tr.TraceVar("COM portName", gTicketOptMgr.PortName, TraceLevel.Verbose)

                ' If opening throws, moRS232 stays Nothing and the catch below leaves the instance
                ' without any output.
                moRS232 = My.Computer.Ports.OpenSerialPort(gTicketOptMgr.PortName)
                If moRS232.IsOpen Then
                    Dim favoriteConfig As New cCOMPortConfig(gTicketOptMgr.PortConfig)
                    With moRS232
                        .BaudRate = favoriteConfig.BaudRate
                        .DataBits = favoriteConfig.DataBits
                        .StopBits = favoriteConfig.StopBits
                        .Parity = favoriteConfig.Parity
                        .Handshake = favoriteConfig.Handshake
                        ' Milliseconds; a write to a printer that does not respond raises a
                        ' timeout instead of blocking forever.
                        .WriteTimeout = 1500
                        ' Characters above ASCII are encoded with the system ANSI code page,
                        ' matching the Asc conversion SendCmd uses for the file path.
                        .Encoding = System.Text.Encoding.Default
                    End With
                    ' Sent only after the line settings are applied, so the reset bytes go out at
                    ' the configured speed.
                    InitPrinter()
                End If
            Else
                ' Chooses the file before InitPrinter, so the init bytes become the first bytes of
                ' the file.
                DefinePrintOutputFile()
                InitPrinter()
            End If

        Catch ex As Exception
            tr.TraceMsg(GetFullExceptionText(ex), TraceLevel.Verbose)
        End Try
        tr.TraceFunctionExit()
    End Sub


    ''' <summary>
    ''' Tries ticket0.tmp, ticket1.tmp and so on in the startup folder. A missing file is used as
    ''' is, and an existing one is deleted and reused. When deletion fails, for example if
    ''' ticket0.tmp is locked, the next index is tried.
    ''' </summary>
    Private Sub DefinePrintOutputFile()
        tr.TraceFunctionEntry(False)

        Dim i As Integer = 0
        While (True)
            printOutputFile = String.Format("{0}\ticket{1}.tmp", Application.StartupPath, i)
            If My.Computer.FileSystem.FileExists(printOutputFile) Then
                Try
                    My.Computer.FileSystem.DeleteFile(printOutputFile)
                Catch ex As Exception
                    i += 1
                    Continue While
                End Try
            End If
            Exit While
        End While
        tr.TraceVar("printOutputFile", printOutputFile, TraceLevel.Verbose)
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Closes only the serial port; the temp file is left on disk.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me.disposed Then
            ' Release unmanaged resources.
            If moRS232 IsNot Nothing Then
                moRS232.Close()
                moRS232.Dispose()
                moRS232 = Nothing
            End If
        End If
        Me.disposed = True
    End Sub


    ''' <summary>
    ''' In file mode this is True as soon as a file name exists, without checking the printer
    ''' itself.
    ''' </summary>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            If moRS232 Is Nothing Then
                Return printOutputFile IsNot Nothing
            End If
            Return moRS232.IsOpen
        End Get
    End Property

    ''' <summary>
    ''' Each Print first runs SetMode with NORMAL, so the mode, alignment and any inverse or colour
    ''' reset precede the reset and code table bytes.
    ''' </summary>
    Public Sub InitPrinter()
        Print(charEsc & "@")
        Print(charEsc & "t" & Chr(_charSet))
    End Sub

    ' Print one line on a ticket and add a LF at its end.
    Public Sub PrintLn(ByVal str As String)
        ' Plain lines use NORMAL, so the mode and alignment sent through Print reset any earlier
        ' formatting.
        PrintLn(str, TicketLineMode.NORMAL)
    End Sub


    ' Print one line on a ticket and add a LF at its end.
    Public Sub PrintLn(ByVal str As String, ByVal mode As TicketLineMode)

        ' WithStars and AutoBreak are flag bits; both can be set, and the star padding is applied
        ' again on each recursive call.
        If (mode And TicketLineMode.WithStars) Then
            ' texte centre entre deux rangees d'etoiles, sur toute la largeur
            str = " " & str & " "
            ' Example at width 40: "TOTAL" becomes " TOTAL " (7 chars). PadLeft((40+7)\2 = 23)
            ' adds 16 stars, and PadRight(40) adds 17 more, so the line is centred in stars.
            str = str.PadLeft((LineWidth(mode) + str.Length) \ 2, "*"c).PadRight(LineWidth(mode), "*"c)
        End If
        ' LineWidth depends on the mode, so a double-width line breaks at 20 characters and a font
        ' B line at 32.
        If (mode And TicketLineMode.AutoBreak) AndAlso str.Length > LineWidth(mode) Then
            ' ligne trop longue: coupee au dernier espace qui tient sur la ligne
            Dim cut As Integer = str.LastIndexOf(" "c, LineWidth(mode))
            ' When there is no space, or the only one is at index 0, the line is cut hard at the
            ' full width.
            If cut <= 0 Then cut = LineWidth(mode)
            PrintLn(str.Substring(0, cut), mode)
            ' The rest is passed back into PrintLn, so it is broken again if it is still too long.
            PrintLn(str.Substring(cut).TrimStart(), mode)
            Return
        End If

        lineCounter += 1
        ' Every 50th line (50, 100, …) waits 5 seconds before sending, counted across all tickets
        ' of this instance.
        If lineCounter Mod 50 = 0 Then
            Threading.Thread.Sleep(5000)
        End If
        Print(str & charLF, mode)

    End Sub

    Public Sub LineFeed()
        LineFeed(1)
    End Sub

    ' Feed the printer with n lines
    Public Sub LineFeed(ByVal n As Integer)
        ' n is sent as a single character code after ESC d; the public overload without an
        ' argument feeds one line.
        Print(charEsc & "d" & Chr(n))
    End Sub

    ''' <summary>
    ''' Checks the port name before EndTicket and OpenDrawer put it into a cmd.exe command line.
    ''' </summary>
    Private Shared Function IsSafePortName(ByVal portName As String) As Boolean
        If String.IsNullOrEmpty(portName) Then
            Return False
        End If
        For Each c As Char In portName
            ' Only letters, digits and \ : . _ - $ pass, so spaces, quotes, & or > never reach
            ' that command line.
            If Not Char.IsLetterOrDigit(c) AndAlso "\:._-$".IndexOf(c) < 0 Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Feeds the configured number of lines and sends the GS V command. In serial mode the bytes
    ''' have already been written. In file mode the whole file is delivered here, and then emptied
    ''' so the next ticket holds only its own data.
    ''' </summary>
    Public Sub EndTicket()
        tr.TraceFunctionEntry(False)

        LineFeed(gTicketOptMgr.LineFeed)

        Print(charGS & "VB" & vbNullChar)

        If moRS232 Is Nothing Then
            If gTicketOptMgr.PortName.ToUpper().StartsWith("SCR") Then
                ' SCR opens the file in Notepad without waiting, and the file is not emptied
                ' afterwards, so later tickets keep adding to the same file.
                Shell("notepad.exe " & printOutputFile, AppWinStyle.NormalFocus, False, -1)
            ElseIf gTicketOptMgr.UseUSBPrinter Then
                Try
                    ' USB mode hands the file's raw bytes to the named Windows printer.
                    cRawPrinterHelper.SendFileToPrinter(gTicketOptMgr.USBPrinterName, printOutputFile)
                Catch ex As Exception
                    SyvozaMessage.Show(String.Format("Erreur d'impression vers {0}. Vérifiez que l'imprimante est bien connectée sur un port USB.", gTicketOptMgr.USBPrinterName),
                                       ex.Message, My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Hand)
                End Try
            Else
                Try
                    If Not IsSafePortName(gTicketOptMgr.PortName) Then
                        Throw New ArgumentException("Nom de port invalide.")
                    End If
                    ' Copies the file to the device named by PortName through the shell's type
                    ' command and redirection.
                    Dim cmd As String = String.Format("{0}\cmd.exe /c type ""{1}"" > {2}", Environment.GetFolderPath(Environment.SpecialFolder.System), printOutputFile, gTicketOptMgr.PortName)
                    tr.TraceVar("cmd", cmd, TraceLevel.Verbose)
                    ' Waits with no time limit until cmd.exe ends, so the file is not emptied
                    ' while it is still being copied.
                    Shell(cmd, AppWinStyle.Hide, True, -1)
                Catch ex As Exception

                    SyvozaMessage.Show(String.Format(My.Resources.TxtErreurDImpressionSurLePort10VerifiezQueLImprimanteEstBienConnecteeSurCePort02, vbCrLf, gTicketOptMgr.PortName, ex.Message), My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Hand)

                End Try
            End If
            ' fichier envoye: vide, pour que l'envoi suivant ne porte que ses propres donnees
            If Not gTicketOptMgr.PortName.ToUpper().StartsWith("SCR") Then My.Computer.FileSystem.WriteAllBytes(printOutputFile, New Byte() {}, False)
        End If

        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Shared so callers without an instance can report failure; the message depends only on USB
    ''' versus port configuration.
    ''' </summary>
    Public Shared Sub DisplayPrinterError()
        If gTicketOptMgr.UseUSBPrinter Then
            SyvozaMessage.Show(String.Format("Erreur d'impression. Vérifiez que l'imprimante ticket est bien connectée sur un port USB.", gTicketOptMgr.USBPrinterName),
                               My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Hand)
        Else
            SyvozaMessage.Show(My.Resources.TxtErreurDeConnexionALImprimanteTicket,
            String.Format(My.Resources.TxtVerifiezQueLImprimanteEstBrancheeSurLePort0EtQuElleEstAllumee, gTicketOptMgr.PortName), My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If
    End Sub


    ''' <summary>
    ''' The drawer message includes the configured port name along with the cable hint.
    ''' </summary>
    Public Shared Sub DisplayDrawerError()
        SyvozaMessage.Show(My.Resources.TxtErrorImpossibleDEnvoyerLOrdreDOuvertureDeTiroirCaisseALImprimanteTicket, _
                   String.Format(My.Resources.TxtVerifiezQueLImprimanteEstBrancheeSurLePort0EtQuElleEstAllumee, gTicketOptMgr.PortName), _
                   My.Resources.TxtVerifiezQuElleEstBienConnecteeAuTiroirCaisse, _
                   My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    ''' <summary>
    ''' Sends the drawer command and delivers the file the same way as EndTicket, but without the
    ''' SCR Notepad branch.
    ''' </summary>
    Public Sub OpenDrawer()
        tr.TraceFunctionEntry(False)

        Print(charEsc & "p" & vbNullChar & "<x")

        If moRS232 Is Nothing Then
            If gTicketOptMgr.UseUSBPrinter Then
                Try
                    cRawPrinterHelper.SendFileToPrinter(gTicketOptMgr.USBPrinterName, printOutputFile)
                Catch ex As Exception
                    SyvozaMessage.Show(String.Format("Erreur d'impression vers {0}. Vérifiez que l'imprimante est bien connectée sur un port USB.", gTicketOptMgr.USBPrinterName),
                                       ex.Message, My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Hand)
                End Try
            Else
                Try
                    If Not IsSafePortName(gTicketOptMgr.PortName) Then
                        Throw New ArgumentException("Nom de port invalide.")
                    End If
                    Dim cmd As String = String.Format("{0}\cmd.exe /c type ""{1}"" > {2}", Environment.GetFolderPath(Environment.SpecialFolder.System), printOutputFile, gTicketOptMgr.PortName)
                    tr.TraceVar("cmd", cmd, TraceLevel.Verbose)
                    Shell(cmd, AppWinStyle.Hide, True, -1)
                Catch ex As Exception

                    SyvozaMessage.Show(String.Format(My.Resources.TxtErreurDImpressionSurLePort10VerifiezQueLImprimanteEstBienConnecteeSurCePort02, vbCrLf, gTicketOptMgr.PortName, ex.Message), My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Hand)

                End Try
            End If
            ' Emptying after delivery keeps the drawer command from being sent again with the next
            ' ticket.
            If Not gTicketOptMgr.PortName.ToUpper().StartsWith("SCR") Then My.Computer.FileSystem.WriteAllBytes(printOutputFile, New Byte() {}, False)
        End If

        tr.TraceFunctionExit()
    End Sub

    ' Nombre de caracteres d'une ligne: 40, 32 en police B, moitie en double largeur
    Private Shared Function LineWidth(ByVal mode As TicketLineMode) As Integer
        LineWidth = If((mode And TicketLineMode.FONTB) <> 0, 32, 40)
        If (mode And TicketLineMode.DBLWIDTH) <> 0 Then LineWidth \= 2
    End Function

    ''' <summary>
    ''' Converts TicketLineMode flags into printer commands, sent before each Print's text. ESC !
    ''' and the alignment command are always resent, while inverse and colour are sent only when
    ''' they change.
    ''' </summary>
    Private Sub SetMode(ByVal mode As TicketLineMode)
        Dim prMode As Integer = 0
        ' Font A on a non-thermal printer sets value 1; thermal printers and font B leave it
        ' clear.
        If (mode And TicketLineMode.FONTB) = 0 AndAlso gTicketOptMgr.Thermique = False Then
            prMode += 1
        End If
        If (mode And TicketLineMode.EMPHASIZED) Then
            prMode += 8
        End If
        If (mode And TicketLineMode.DBLHEIGHT) Then
            prMode += 16
        End If
        If (mode And TicketLineMode.DBLWIDTH) Then
            ' Example on a thermal printer with EMPHASIZED and DBLWIDTH: 8 + 32 = 40 is sent as
            ' the ESC ! byte.
            prMode += 32
        End If
        If (mode And TicketLineMode.UNDERLINE) Then
            prMode += 128
        End If
        SendCmd(charEsc & "!" & Chr(prMode))
        ' impression inversee et seconde couleur: la commande n'est envoyee que lorsqu'elles changent
        If ((mode And TicketLineMode.InverseText) <> 0) <> isInverse Then
            isInverse = Not isInverse
            SendCmd(charGS & "B" & Chr(If(isInverse, 1, 0)))
        End If
        If ((mode And TicketLineMode.IsRed) <> 0) <> isRed Then
            isRed = Not isRed
            SendCmd(charEsc & "r" & Chr(If(isRed, 1, 0)))
        End If

        ' CENTER takes priority over RIGHT; with neither flag, left alignment is sent, so
        ' alignment never carries over from the previous line.
        If (mode And TicketLineMode.CENTER) Then
            SendCmd(charEsc & "a" & Chr(1))
        Else
            If (mode And TicketLineMode.RIGHT) Then
                SendCmd(charEsc & "a" & Chr(2))
            Else
                SendCmd(charEsc & "a" & Chr(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Goes through SetMode with NORMAL, so raw commands sent this way also reset the line
    ''' formatting.
    ''' </summary>
    Public Sub Print(ByVal str As String)
        Print(str, TicketLineMode.NORMAL)
    End Sub

    ''' <summary>
    ''' Each call is self-contained: the mode is resent before every piece of text.
    ''' </summary>
    Public Sub Print(ByVal str As String, ByVal mode As TicketLineMode)
        SetMode(mode)
        SendCmd(str)
    End Sub

    ''' <summary>
    ''' Lowest output layer. It writes to the port if one is open, otherwise appends to the temp
    ''' file, otherwise discards the text.
    ''' </summary>
    Private Sub SendCmd(ByVal str As String)

        If moRS232 IsNot Nothing Then
            moRS232.Write(str)
        Else
            If printOutputFile IsNot Nothing Then
                ' An empty string gives a zero-length array, so nothing is appended.
                Dim tmp(Len(str) - 1) As Byte
                For i As Integer = 1 To Len(str)
                    ' Asc maps each character through the system ANSI code page to one byte,
                    ' matching the serial port's Default encoding.
                    tmp(i - 1) = CByte(Asc(Mid(str, i, 1)))
                Next
                My.Computer.FileSystem.WriteAllBytes(printOutputFile, tmp, True)
            End If
        End If
    End Sub
    Public Sub PrintArt(ByVal str As String, ByVal amount As Double)
        PrintArt(str, amount, TicketLineMode.NORMAL, False)
    End Sub

    Public Sub PrintArt(ByVal str As String, ByVal amount As Double, ByVal mode As TicketLineMode)
        PrintArt(str, amount, mode, False)
    End Sub

    ''' <summary>
    ''' Label on the left, amount on the right, filling one line of the mode's width. Example in
    ''' NORMAL: amount "12,50 €" (7 chars) leaves 40 - 8 = 32 for the label. The label is cut or
    ''' padded to 32, then a space and the amount follow: 40 characters.
    ''' </summary>
    Public Sub PrintArt(ByVal str As String, ByVal amount As Double, ByVal mode As TicketLineMode, ByVal Currency As Boolean)
        Dim amountStr As String

        Dim printWidth As Int32

        If (mode And TicketLineMode.FONTB) Then
            printWidth = 32
        Else
            printWidth = 40
        End If
        If (mode And TicketLineMode.DBLWIDTH) Then
            printWidth = printWidth \ 2
        End If
        ' Currency True prints only the number; otherwise the culture currency format is used, or
        ' the short currency name when ASCII is forced.
        If Currency Then
            amountStr = amount.ToString("#,##0.00")
        Else
            If gTicketOptMgr.ForceASCIIPrinter Then
                amountStr = amount.ToString("#,##0.00 " & My.Resources.NomDeviseCourt)
            Else
                amountStr = amount.ToString("C")
            End If
        End If
        printWidth -= amountStr.Length + 1
        If str.Length > printWidth Then
            str = str.Substring(0, printWidth)
        End If

        ' Only an exact NORMAL mode prints the amount emphasized; any other mode prints the whole
        ' line, amount included, in that mode.
        If mode = TicketLineMode.NORMAL Then
            Print(String.Format("{0,-" & printWidth & "} ", str))
            Print(amountStr & charLF, TicketLineMode.EMPHASIZED)
        Else
            Print(String.Format("{0,-" & printWidth & "} {1}", str, amountStr) & charLF, mode)
        End If

    End Sub

    Public Sub PrintSepLine()
        ' 40 dashes, one full normal-width line.
        PrintLn("----------------------------------------")
    End Sub

    Public Sub PrintSousTotal(ByVal amount As Double)
        PrintSepLine()
        PrintArt(My.Resources.TxtSousTotal, amount, TicketLineMode.EMPHASIZED)
    End Sub

    Public Sub PrintTotal(ByVal amount As Double)
        PrintTotal(amount, 0)
    End Sub

    Public Sub PrintTotal(ByVal amount As Double, ByVal amountHT As Double)

        ' Any nonzero amountHT counts as True, so both net and gross totals are printed. With 0,
        ' only one large total is printed in double width, which leaves 20 characters for label
        ' and amount.
        If amountHT Then
            PrintSepLine()
            PrintArt(My.Resources.TxtTotalHT, amountHT, TicketLineMode.EMPHASIZED)
            PrintArt(My.Resources.TxtTotalTTC, amount, TicketLineMode.EMPHASIZED)
        Else
            PrintSepLine()
            PrintArt(My.Resources.TxtTotalLowercase, amount, TicketLineMode.DBLWIDTH Or TicketLineMode.DBLHEIGHT)
        End If

    End Sub

    ''' <summary>
    ''' Set before the header. printerHeader True leaves the header to the one stored in the
    ''' fiscal printer, so PrintHeader prints nothing.
    ''' </summary>
    Public Sub SetFiscalTicketMode(ByVal mode As EpsonFiscalTicketMode, ByVal printerHeader As Boolean)
        ' Both values are kept until changed again; PrintHeader and PrintFooter read them on every
        ' call.
        fiscalMode = mode
        fiscalPrinterHeader = printerHeader
    End Sub

    ''' <summary>Opens the fiscal ticket: the items and payments that follow belong to it.</summary>
    Public Sub BeginFiscalTicket()
        fiscalTicketOpen = True
        ' Restarts the running total so the next PrintFiscalRegl prints the total of this ticket
        ' only.
        fiscalTotal = 0
    End Sub

    Public Sub PrintArtFiscal(ByVal str As String, ByVal qte As Double, ByVal amount As Double)
        ' Example: qte 2 and "Café" give "2 x Café"; the amount is added to the total as given,
        ' not multiplied by qte.
        If qte <> 1 Then str = String.Format("{0} x {1}", qte, str)
        PrintArt(str, amount, TicketLineMode.IsBold)
        fiscalTotal += amount
    End Sub

    Public Sub PrintArtFiscalDiscount(ByVal str As String, ByVal amount As Double)
        ' Printed as a negative NORMAL line, so the amount appears emphasized.
        PrintArt(str, -amount)
        fiscalTotal -= amount
    End Sub

    ''' <summary>The first payment of a fiscal ticket closes its item list with the total.</summary>
    Public Sub PrintFiscalRegl(ByVal mode As String, ByVal amount As Double)
        ' Only the first payment after BeginFiscalTicket prints the total; without
        ' BeginFiscalTicket no total is printed.
        If fiscalTicketOpen Then
            PrintTotal(fiscalTotal)
            fiscalTicketOpen = False
        End If
        PrintArt(mode, amount)
    End Sub

    ''' <summary>True when the text does not fit on one line of normal print.</summary>
    Public Function isTooLong(ByVal str As String) As Boolean
        ' Measured against the normal width of 40 characters.
        Return str.Length > LineWidth(TicketLineMode.NORMAL)
    End Function

    Public Sub PrintHeader(ByVal theDate As String, ByVal theTime As String, ByVal isFact As Boolean)
        ' With the printer's own stored header, neither the date nor the label lines are printed
        ' here.
        If fiscalPrinterHeader Then Exit Sub

        If gTicketOptMgr.Heure Then
            PrintLn(theDate & " " & theTime, TicketLineMode.CENTER)
        Else
            PrintLn(theDate, TicketLineMode.CENTER)
        End If
        LineFeed()

        Dim length As Integer

        If isFact Then
            For length = 1 To 5
                ' Header lines are options 1 to 5, printed in order up to the first empty one,
                ' each with its own format.
                If gTicketOptMgr.LblFacture(length) = "" Then
                    Exit For
                End If
                PrintLn(gTicketOptMgr.LblFacture(length), CType(gTicketOptMgr.FmtFacture(length), TicketLineMode))
            Next
        Else

            For length = 1 To 5
                If gTicketOptMgr(length) = "" Then
                    Exit For
                End If
                PrintLn(gTicketOptMgr(length), CType(gTicketOptMgr.FmtTicket(length), TicketLineMode))
            Next
        End If

        ' After the loop, length is 1 when the first label was empty and 2 to 6 otherwise, so the
        ' blank line follows only when at least one label was printed.
        If length > 1 Then
            LineFeed()
        End If
    End Sub

    Public Sub PrintFooter(ByVal isFact As Boolean)
        ' The footer is skipped only in NoPrintFooter mode.
        If fiscalMode = EpsonFiscalTicketMode.NoPrintFooter Then Exit Sub

        Dim length As Integer

        If isFact Then
            If gTicketOptMgr.LblFacture(6) <> "" Then
                LineFeed()
                For length = 6 To 10
                    If gTicketOptMgr.LblFacture(length) = "" Then
                        Exit For
                    End If
                    PrintLn(gTicketOptMgr.LblFacture(length), CType(gTicketOptMgr.FmtFacture(length), TicketLineMode))
                Next
            End If
        Else

            If gTicketOptMgr(6) <> "" Then
                LineFeed()
                For length = 6 To 10
                    If gTicketOptMgr(length) = "" Then
                        Exit For
                    End If
                    PrintLn(gTicketOptMgr(length), CType(gTicketOptMgr.FmtTicket(length), TicketLineMode))
                Next
            End If

        End If
    End Sub

    ' Print the given check
    Public Sub PrintChq(ByVal montant As Double, ByVal dateChq As String)
        Dim printWidth As Integer = 36
        Dim i As Integer
        Dim j As Integer
        Dim str As String
        Dim amountStr As String
        Dim Field(4) As String

        SendCmd(charEsc & "c0" & Chr(4))
        SendCmd(charEsc & "c1" & Chr(4))
        ' Resets the ESC ! mode to 0 before the cheque-specific commands.
        SendCmd(charEsc & "!" & vbNullChar)
        SendCmd(charEsc & "V" & Chr(1))
        SendCmd(charEsc & "{" & Chr(1))
        ' The space is character 32, the value SetMode uses for double width.
        SendCmd(charEsc & "! ")

        If gTicketOptMgr.ForceASCIIPrinter Then
            amountStr = String.Format("**{0:#,##0.00 " & My.Resources.NomDeviseCourt & "}**", montant)
        Else
            amountStr = String.Format("**{0:c}**", montant)
        End If
        Field(0) = String.Format("     {0}", amountStr)
        ' Padding to 36 puts the field's last character at index 35, so it appears on the first
        ' printed line.
        Field(1) = amountStr.PadLeft(printWidth)
        Field(2) = String.Format("{0}", gTicketOptMgr.OrdreCheque)
        ' Padded like Field(1); Field(0) and Field(2) are not padded, so they start at index 0 and
        ' reach the last printed lines.
        Field(3) = String.Format(My.Resources.Txt0VilleCheque1DateCheque, gTicketOptMgr.VilleCheque, dateChq).PadLeft(printWidth)

        ' Example: the first line is i = 35, built from 5 spaces plus character 35 of Field(3),
        ' Field(2), Field(1) and Field(0). A field shorter than i + 1 gives a space there, and
        ' characters past index 35 are never printed.
        For i = printWidth - 1 To 0 Step -1
            str = "     "
            For j = 3 To 0 Step -1

                If Field(j).Length > i Then
                    str &= Field(j)(i)
                Else
                    str &= " "
                End If
            Next
            SendCmd(str & charLF)
        Next

        ' Delivers the cheque data like a ticket, including the line feeds and the GS V command.
        EndTicket()
    End Sub

End Class
