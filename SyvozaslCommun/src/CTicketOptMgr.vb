' Keeps one in-memory set of receipt and invoice printing options and moves it as a whole to and
' from the configuration store under the key "TicketOpt". LoadOptions replaces the set with the
' stored one and fills in a port name and line-label defaults when they are missing. Every
' property reads or writes a field of that same private structure, so changes stay in memory until
' SaveOptions writes the whole structure back. The indexed properties turn a number from 1 to 12
' into one of the header, footer, credit-note or deposit lines. Callers are expected to call
' LoadOptions first, edit through the properties, then call SaveOptions.
Imports Syvoza.slTools
Imports Syvoza.slConfigMgr

#Region "Gestionnaire des options de ticket"

''' <summary>
''' Each instance holds its own copy of the options in a value-type field, so edits made through one
''' instance are not seen by another until they are saved and the other reloads.
''' </summary>
Public Class cTicketOptMgr


#Region "Structure declarations"
    ''' <summary>
    ''' Passed whole to the configuration store. Most text lines pair with an integer format field:
    ''' headers 1 to 5, footers 1 to 5, then the credit-note and deposit lines. The indexed
    ''' properties below reach these pairs by number and not by field name.
    ''' </summary>
    Public Structure csTicketOpt
        ''' <summary>
        ''' Numeric port kept next to portName; LoadOptions only reads it to build a "COM" name when
        ''' no port name is stored.
        ''' </summary>
        Dim comPort As Integer
        Dim noTicket As Boolean
        ''' <summary>
        ''' Slot 1 of LblTicket and FmtTicket. The header slots run 1 to 5 and the footer slots
        ''' (fin1 to fin5) run 6 to 10.
        ''' </summary>
        Dim entete1 As String
        Dim fmtEntete1 As Integer
        Dim entete2 As String
        Dim fmtEntete2 As Integer
        Dim entete3 As String
        Dim fmtEntete3 As Integer
        Dim entete4 As String
        Dim fmtEntete4 As Integer
        Dim entete5 As String
        Dim fmtEntete5 As Integer
        Dim fin1 As String
        Dim fmtFin1 As Integer
        Dim fin2 As String
        Dim fmtFin2 As Integer
        Dim fin3 As String
        Dim fmtFin3 As Integer
        Dim fin4 As String
        Dim fmtFin4 As Integer
        Dim fin5 As String
        Dim fmtFin5 As Integer
        ''' <summary>
        ''' Slot 11 in both LblTicket and LblFacture, so receipts and invoices share this text and
        ''' its format fmtAvoir.
        ''' </summary>
        Dim avoir As String
        Dim fmtAvoir As Integer
        ''' <summary>
        ''' Slot 12 in both LblTicket and LblFacture, shared in the same way with fmtAcompte.
        ''' </summary>
        Dim acompte As String
        Dim fmtAcompte As Integer
        Dim Libelle As Integer
        Dim vendeur As Boolean
        Dim regl As Boolean
        Dim rendu As Boolean
        Dim numero As Boolean
        Dim heure As Boolean
        Dim tva As Boolean
        Dim remise As Boolean
        Dim doubleTicket As Boolean
        Dim francs As Boolean
        Dim fidelite As Boolean
        ''' <summary>
        ''' Receipt line-label format, read through LineLabelFormat(False). LoadOptions gives it a
        ''' default only in the branch where neither a port name nor a port number is stored.
        ''' </summary>
        Dim label As String
        Dim printChq As Boolean
        Dim ordreChq As String
        Dim villeChq As String
        Dim openDrawerPass As String
        ''' <summary>
        ''' Invoice line-label format, read through LineLabelFormat(True). LoadOptions defaults it
        ''' whenever it is empty after loading.
        ''' </summary>
        Dim labelFacture As String
        ''' <summary>
        ''' Invoice header and footer lines, reached through LblFacture and FmtFacture slots 1 to
        ''' 10, in the same order as the receipt lines.
        ''' </summary>
        Dim enteteFacture1 As String
        Dim fmtEnteteFacture1 As Integer
        Dim enteteFacture2 As String
        Dim fmtEnteteFacture2 As Integer
        Dim enteteFacture3 As String
        Dim fmtEnteteFacture3 As Integer
        Dim enteteFacture4 As String
        Dim fmtEnteteFacture4 As Integer
        Dim enteteFacture5 As String
        Dim fmtEnteteFacture5 As Integer
        Dim finFacture1 As String
        Dim fmtFinFacture1 As Integer
        Dim finFacture2 As String
        Dim fmtFinFacture2 As Integer
        Dim finFacture3 As String
        Dim fmtFinFacture3 As Integer
        Dim finFacture4 As String
        Dim fmtFinFacture4 As Integer
        Dim finFacture5 As String
        Dim fmtFinFacture5 As Integer
        Dim reglFact As Boolean
        Dim doubleAcompte As Boolean
        ''' <summary>
        ''' Port name used for the printer. LoadOptions derives it from comPort when the stored
        ''' value is empty.
        ''' </summary>
        Dim portName As String
        Dim thermique As Boolean
        Dim forceASCIIPrinter As Boolean
        Dim portConfig As String
        Dim useUSB As Boolean
        Dim USBPrinterName As String
        Dim noOpenDrawer As Boolean
        Dim lineFeed As Integer
        Dim remiseDetail As Boolean
        Dim hideRemiseMotif As Boolean
        Dim fullVendeur As Boolean
        Dim mailTicketSubject As String
        Dim mailTicketMessage As String
    End Structure
#End Region


#Region "Variable declarations"
    ''' <summary>
    ''' Trace object fetched once per instance; only LoadOptions uses it, to log entry and exit.
    ''' </summary>
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()
    ''' <summary>
    ''' Single state shared by every property. Until LoadOptions runs, it holds default values:
    ''' Nothing strings, zero integers and False flags.
    ''' </summary>
    Private ticketOptions As csTicketOpt
#End Region

#Region "Public Sub to TicketOption"
    ''' <summary>
    ''' Loads nothing. An instance used without LoadOptions reports default values, and saving it
    ''' would store those defaults.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Replaces the whole in-memory structure with the stored one, so any unsaved property changes
    ''' are lost. It then fills the port name and label defaults.
    ''' </summary>
    Public Sub LoadOptions()
        tr.TraceFunctionEntry(False)

        ' If the store returns Nothing, converting to the structure gives the default value, so
        ' the defaults below apply to every field. If the store returns another type, the cast
        ' throws, the field keeps its previous value and no exit trace is written.
        ticketOptions = CType(ConfigurationManager.Read("TicketOpt"), csTicketOpt)

        ' VB string comparison treats Nothing and "" as equal, so both a missing and an empty port
        ' name reach this branch.
        If ticketOptions.portName = Nothing Then
            ' No stored port number either. For example, a fresh configuration with comPort 0 ends
            ' with portName "COM1" and label "NCM".
            If ticketOptions.comPort = 0 Then
                'Default COM Port =rel 1.01[]
                ticketOptions.portName = "COM1"
                ' The receipt label is only set here. When a port number exists, a stored label is
                ' kept even if it is empty.
                ticketOptions.label = "NCM"
            Else
                ' Builds the name from the stored number; comPort 3 gives "COM3". Negative numbers
                ' pass through unchanged, for example "COM-1".
                ticketOptions.portName = "COM" & ticketOptions.comPort
            End If
        End If

        ' Same Nothing-or-empty rule as the port name; the invoice label gets a default whatever
        ' the port state is.
        If ticketOptions.labelFacture = Nothing Then
            ticketOptions.labelFacture = "NCM"
        End If
        tr.TraceFunctionExit()

    End Sub
    ''' <summary>
    ''' Writes the whole structure, including any defaults that LoadOptions filled in, so they
    ''' become stored values. No tracing is done here.
    ''' </summary>
    Public Sub SaveOptions()
        ConfigurationManager.Write("TicketOpt", ticketOptions)
    End Sub

    ''' <summary>
    ''' Changing this does not update PortName. It only matters on a later LoadOptions, and only if
    ''' the stored port name is empty then.
    ''' </summary>
    Public Property OldComPort() As Integer
        Get
            Return ticketOptions.comPort
        End Get
        Set(ByVal Value As Integer)
            ticketOptions.comPort = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the raw field. Setting it to "" is kept until the next LoadOptions, which
    ''' replaces it with a derived "COM" name.
    ''' </summary>
    Public Property PortName() As String
        Get
            Return ticketOptions.portName
        End Get
        Set(ByVal Value As String)
            ticketOptions.portName = Value
        End Set
    End Property

    Public Property PortConfig() As String
        Get
            Return ticketOptions.portConfig
        End Get
        Set(ByVal Value As String)
            ticketOptions.portConfig = Value
        End Set
    End Property

    Public Property UseUSBPrinter() As Boolean
        Get
            Return ticketOptions.useUSB
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.useUSB = Value
        End Set
    End Property

    Public Property USBPrinterName() As String
        Get
            Return ticketOptions.USBPrinterName
        End Get
        Set(ByVal Value As String)
            ticketOptions.USBPrinterName = Value
        End Set
    End Property

    Public Property NoTicket() As Boolean
        Get
            Return ticketOptions.noTicket
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.noTicket = Value
        End Set
    End Property

    Public Property NoOpenDrawer() As Boolean
        Get
            Return ticketOptions.noOpenDrawer
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.noOpenDrawer = Value
        End Set
    End Property

    Public Property LineFeed() As Integer
        Get
            Return ticketOptions.lineFeed
        End Get
        Set(ByVal Value As Integer)
            ticketOptions.lineFeed = Value
        End Set
    End Property

    ''' <summary>
    ''' Default property, so options(3) is the same as options.LblTicket(3). Slots 1–5 are headers,
    ''' 6–10 footers, 11 the credit note and 12 the deposit; any other index reads "" and writes are
    ''' ignored.
    ''' </summary>
    Default Public Property LblTicket(ByVal i As Integer) As String
        Get
            Select Case i

                Case 1
                    Return ticketOptions.entete1
                Case 2
                    Return ticketOptions.entete2

                Case 3
                    Return ticketOptions.entete3

                Case 4
                    Return ticketOptions.entete4

                Case 5
                    Return ticketOptions.entete5

                ' Footers start at 6, so footer n is slot n + 5; slot 8 returns fin3.
                Case 6
                    Return ticketOptions.fin1

                Case 7
                    Return ticketOptions.fin2

                Case 8
                    Return ticketOptions.fin3

                Case 9
                    Return ticketOptions.fin4

                Case 10
                    Return ticketOptions.fin5

                Case 11
                    Return ticketOptions.avoir

                Case 12
                    Return ticketOptions.acompte
                ' Gives callers that loop over indices an empty line, not an error, for unknown
                ' slots.
                Case Else
                    Return ""
            End Select
        End Get
        Set(ByVal Value As String)
            ' There is no Case Else, so a write to an index outside 1–12 is silently dropped.
            Select Case i

                Case 1
                    ticketOptions.entete1 = Value

                Case 2
                    ticketOptions.entete2 = Value

                Case 3
                    ticketOptions.entete3 = Value

                Case 4
                    ticketOptions.entete4 = Value

                Case 5
                    ticketOptions.entete5 = Value

                Case 6
                    ticketOptions.fin1 = Value

                Case 7
                    ticketOptions.fin2 = Value

                Case 8
                    ticketOptions.fin3 = Value

                Case 9
                    ticketOptions.fin4 = Value

                Case 10
                    ticketOptions.fin5 = Value

                Case 11
                    ticketOptions.avoir = Value

                Case 12
                    ticketOptions.acompte = Value

            End Select
        End Set
    End Property


    ''' <summary>
    ''' Uses the same numbering as LblTicket. The getter has no Case Else, so an index outside 1–12
    ''' returns the Integer default 0.
    ''' </summary>
    Public Property FmtTicket(ByVal i As Integer) As Integer
        Get

            Select Case i

                Case 1
                    Return ticketOptions.fmtEntete1

                Case 2
                    Return ticketOptions.fmtEntete2

                Case 3
                    Return ticketOptions.fmtEntete3

                Case 4
                    Return ticketOptions.fmtEntete4

                Case 5
                    Return ticketOptions.fmtEntete5

                Case 6
                    Return ticketOptions.fmtFin1

                Case 7
                    Return ticketOptions.fmtFin2

                Case 8
                    Return ticketOptions.fmtFin3

                Case 9
                    Return ticketOptions.fmtFin4

                Case 10
                    Return ticketOptions.fmtFin5

                Case 11
                    ' Same field as FmtFacture(11); changing one changes the other.
                    Return ticketOptions.fmtAvoir

                Case 12
                    Return ticketOptions.fmtAcompte

            End Select
        End Get
        Set(ByVal Value As Integer)
            Select Case i
                Case 1
                    ticketOptions.fmtEntete1 = Value

                Case 2
                    ticketOptions.fmtEntete2 = Value

                Case 3
                    ticketOptions.fmtEntete3 = Value

                Case 4
                    ticketOptions.fmtEntete4 = Value

                Case 5
                    ticketOptions.fmtEntete5 = Value

                Case 6
                    ticketOptions.fmtFin1 = Value

                Case 7
                    ticketOptions.fmtFin2 = Value

                Case 8
                    ticketOptions.fmtFin3 = Value

                Case 9
                    ticketOptions.fmtFin4 = Value

                Case 10
                    ticketOptions.fmtFin5 = Value

                Case 11
                    ticketOptions.fmtAvoir = Value

                Case 12
                    ticketOptions.fmtAcompte = Value

            End Select
        End Set
    End Property
    ''' <summary>
    ''' Invoice counterpart of LblTicket, with the same numbering. Slots 11 and 12 point at the same
    ''' avoir and acompte fields as the receipt, so LblFacture(12) = "x" also changes LblTicket(12).
    ''' </summary>
    Public Property LblFacture(ByVal i As Integer) As String
        Get
            Select Case i

                Case 1
                    Return ticketOptions.enteteFacture1

                Case 2
                    Return ticketOptions.enteteFacture2

                Case 3
                    Return ticketOptions.enteteFacture3

                Case 4
                    Return ticketOptions.enteteFacture4

                Case 5
                    Return ticketOptions.enteteFacture5

                Case 6
                    Return ticketOptions.finFacture1

                Case 7
                    Return ticketOptions.finFacture2

                Case 8
                    Return ticketOptions.finFacture3

                Case 9
                    Return ticketOptions.finFacture4

                Case 10
                    Return ticketOptions.finFacture5

                Case 11
                    Return ticketOptions.avoir

                Case 12
                    Return ticketOptions.acompte

                ' Unknown slots read as "" here too, matching LblTicket.
                Case Else
                    Return ""
            End Select
        End Get
        Set(ByVal Value As String)
            Select Case i

                Case 1
                    ticketOptions.enteteFacture1 = Value

                Case 2
                    ticketOptions.enteteFacture2 = Value

                Case 3
                    ticketOptions.enteteFacture3 = Value

                Case 4
                    ticketOptions.enteteFacture4 = Value

                Case 5
                    ticketOptions.enteteFacture5 = Value

                Case 6
                    ticketOptions.finFacture1 = Value

                Case 7
                    ticketOptions.finFacture2 = Value

                Case 8
                    ticketOptions.finFacture3 = Value

                Case 9
                    ticketOptions.finFacture4 = Value

                Case 10
                    ticketOptions.finFacture5 = Value

                Case 11
                    ticketOptions.avoir = Value

                Case 12
                    ticketOptions.acompte = Value

            End Select
        End Set
    End Property


    ''' <summary>
    ''' Invoice counterpart of FmtTicket. Slots 11 and 12 share fmtAvoir and fmtAcompte with the
    ''' receipt, and an index outside 1–12 reads 0 and writes nothing.
    ''' </summary>
    Public Property FmtFacture(ByVal i As Integer) As Integer
        Get

            Select Case i

                Case 1
                    Return ticketOptions.fmtEnteteFacture1

                Case 2
                    Return ticketOptions.fmtEnteteFacture2

                Case 3
                    Return ticketOptions.fmtEnteteFacture3

                Case 4
                    Return ticketOptions.fmtEnteteFacture4

                Case 5
                    Return ticketOptions.fmtEnteteFacture5

                Case 6
                    Return ticketOptions.fmtFinFacture1

                Case 7
                    Return ticketOptions.fmtFinFacture2

                Case 8
                    Return ticketOptions.fmtFinFacture3

                Case 9
                    Return ticketOptions.fmtFinFacture4

                Case 10
                    Return ticketOptions.fmtFinFacture5

                Case 11
                    Return ticketOptions.fmtAvoir

                Case 12
                    Return ticketOptions.fmtAcompte

            End Select
        End Get
        Set(ByVal Value As Integer)

            Select Case i

                Case 1
                    ticketOptions.fmtEnteteFacture1 = Value

                Case 2
                    ticketOptions.fmtEnteteFacture2 = Value

                Case 3
                    ticketOptions.fmtEnteteFacture3 = Value

                Case 4
                    ticketOptions.fmtEnteteFacture4 = Value

                Case 5
                    ticketOptions.fmtEnteteFacture5 = Value

                Case 6
                    ticketOptions.fmtFinFacture1 = Value

                Case 7
                    ticketOptions.fmtFinFacture2 = Value

                Case 8
                    ticketOptions.fmtFinFacture3 = Value

                Case 9
                    ticketOptions.fmtFinFacture4 = Value

                Case 10
                    ticketOptions.fmtFinFacture5 = Value

                Case 11
                    ticketOptions.fmtAvoir = Value

                Case 12
                    ticketOptions.fmtAcompte = Value

            End Select
        End Set
    End Property
    ''' <summary>
    ''' The flag chooses the store: True uses the invoice label and False the receipt label, so the
    ''' two formats are read and written separately.
    ''' </summary>
    Public Property LineLabelFormat(ByVal isFact As Boolean) As String
        Get
            If isFact Then
                Return ticketOptions.labelFacture
            Else
                Return ticketOptions.label
            End If

        End Get
        Set(ByVal Value As String)
            If isFact Then
                ticketOptions.labelFacture = Value
            Else
                ticketOptions.label = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Flags from here on are plain field pass-throughs with no defaults: they are False until
    ''' loaded or set.
    ''' </summary>
    Public Property Vendeur() As Boolean
        Get
            Return ticketOptions.vendeur
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.vendeur = Value
        End Set
    End Property

    Public Property Regl() As Boolean
        Get
            Return ticketOptions.regl
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.regl = Value
        End Set
    End Property

    Public Property Rendu() As Boolean
        Get
            Return ticketOptions.rendu
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.rendu = Value
        End Set
    End Property

    Public Property Numero() As Boolean
        Get
            Return ticketOptions.numero
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.numero = Value
        End Set
    End Property

    Public Property Heure() As Boolean
        Get
            Return ticketOptions.heure
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.heure = Value
        End Set
    End Property

    Public Property TVA() As Boolean
        Get
            Return ticketOptions.tva
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.tva = Value
        End Set
    End Property

    Public Property Remise() As Boolean
        Get
            Return ticketOptions.remise
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.remise = Value
        End Set
    End Property

    Public Property RemiseDetail() As Boolean
        Get
            Return ticketOptions.remiseDetail
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.remiseDetail = Value
        End Set
    End Property
    Public Property DoubleTicket() As Boolean
        Get
            Return ticketOptions.doubleTicket
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.doubleTicket = Value
        End Set
    End Property

    Public Property DoubleAcompte() As Boolean
        Get
            Return ticketOptions.doubleAcompte
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.doubleAcompte = Value
        End Set
    End Property

    Public Property Francs() As Boolean
        Get
            Return ticketOptions.francs
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.francs = Value
        End Set
    End Property

    Public Property Fidelite() As Boolean
        Get
            Return ticketOptions.fidelite
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.fidelite = Value
        End Set
    End Property

    Public Property ReglFact() As Boolean
        Get
            Return ticketOptions.reglFact
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.reglFact = Value
        End Set
    End Property

    Public Property Thermique() As Boolean
        Get
            Return ticketOptions.thermique
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.thermique = Value
        End Set
    End Property

    Public Property ForceASCIIPrinter() As Boolean
        Get
            Return ticketOptions.forceASCIIPrinter
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.forceASCIIPrinter = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the flag; CanPrintChq also requires the payee and city texts.
    ''' </summary>
    Public Property PrintCheque() As Boolean
        Get
            Return ticketOptions.printChq
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.printChq = Value
        End Set
    End Property

    Public Property OrdreCheque() As String
        Get
            Return ticketOptions.ordreChq
        End Get
        Set(ByVal Value As String)
            ticketOptions.ordreChq = Value
        End Set
    End Property

    Public Property VilleCheque() As String
        Get
            Return ticketOptions.villeChq

        End Get
        Set(ByVal Value As String)
            ticketOptions.villeChq = Value

        End Set
    End Property

    ''' <summary>
    ''' Computed from the three cheque properties, not stored. It is True only when printing is
    ''' enabled and both texts are non-empty. For example, PrintCheque True with VilleCheque ""
    ''' gives False.
    ''' </summary>
    Public ReadOnly Property CanPrintChq() As Boolean
        Get
            ' String.IsNullOrEmpty treats Nothing and "" the same, so an unloaded or blank text
            ' blocks cheque printing.
            If PrintCheque = False _
            OrElse String.IsNullOrEmpty(OrdreCheque) _
            OrElse String.IsNullOrEmpty(VilleCheque) Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property


    ''' <summary>
    ''' The getter turns a missing value into "", so callers can compare or measure it without
    ''' checking for Nothing.
    ''' </summary>
    Public Property OpenDrawerPass() As String
        Get
            If ticketOptions.openDrawerPass Is Nothing Then
                Return ""
            Else
                Return ticketOptions.openDrawerPass

            End If

        End Get
        Set(ByVal Value As String)
            ' Stored as given, including Nothing. The getter still hides Nothing, but SaveOptions
            ' writes the raw value.
            ticketOptions.openDrawerPass = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the other flags, this reads False until it is loaded or set.
    ''' </summary>
    Public Property HideRemiseMotif() As Boolean
        Get
            Return ticketOptions.hideRemiseMotif
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.hideRemiseMotif = Value
        End Set
    End Property

    Public Property FullVendeur() As Boolean
        Get
            Return ticketOptions.fullVendeur
        End Get
        Set(ByVal Value As Boolean)
            ticketOptions.fullVendeur = Value
        End Set
    End Property

    ''' <summary>
    ''' Mail texts are passed through unchanged. LoadOptions gives them no default, so they stay
    ''' Nothing until they are stored or set.
    ''' </summary>
    Public Property mailTicketSubject() As String
        Get
            Return ticketOptions.mailTicketSubject
        End Get
        Set(ByVal Value As String)
            ticketOptions.mailTicketSubject = Value
        End Set
    End Property

    Public Property mailTicketMessage() As String
        Get
            Return ticketOptions.mailTicketMessage
        End Get
        Set(ByVal Value As String)
            ticketOptions.mailTicketMessage = Value
        End Set
    End Property

#End Region

End Class

#End Region ' Gestionnaire des options de ticket
