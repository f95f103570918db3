' Manages the cash register reference data, namely currencies, discount messages, VAT rates, and
' credit notes, deposits and gift cards, in one C1DataSet read through four views. When connected,
' the constructor and RefreshDataFromDB fill the set from the database and write an encrypted XML
' copy to disk; offline, the constructor reads that copy instead. New or used credit note, deposit
' and gift card records go into the AvAc view; connected, the set is updated inside the current
' sale transaction, and offline a procedure call is written to the sale stream. AvoirList,
' AcompteList and CarteCadeauList all set the filter of the same view, so each call changes what
' earlier returned views show.
Imports C1.Data
Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports System.Windows.Forms
Imports System.IO

Public Class cCaisseDataMgr
    Implements IDisposable

    ''' <summary>
    ''' Set by the first Dispose call, so a second call does not dispose the views and data set
    ''' again.
    ''' </summary>
    Private disposed As Boolean
    ''' <summary>
    ''' The views and data set are released only when disposing is True, i.e. when called from the
    ''' public Dispose.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                Me.dvDevises.Dispose()
                Me.dvMsgRemise.Dispose()
                Me.dvAvAc.Dispose()
                Me.DSOptions.Dispose()
                Me.dvTVA.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Declared WithEvents so DSOptions_BeforeFill can limit each Fill from the database.
    ''' </summary>
    Private WithEvents DSOptions As New C1DataSet
    ''' <summary>
    ''' Target of the offline procedure calls in SaveAvAc and UseAvAc; set through the StreamWriter
    ''' property, and neither opened nor closed by this class.
    ''' </summary>
    Private swVente As StreamWriter
    ''' <summary>
    ''' Local encrypted copy of DSOptions, written after each fill or change and read when starting
    ''' offline.
    ''' </summary>
    Private optSaveFile As String = String.Concat(Application.StartupPath, "\Data\DBMiscData.xml")
    Private dvDevises As New C1DataView
    Private dvMsgRemise As New C1DataView
    Private dvTVA As New C1DataView
    Private dvAvAc As New C1DataView
    ''' <summary>
    ''' Store id written into new AvAc rows and used to limit the fill when credit notes are not
    ''' global.
    ''' </summary>
    Private currentMag As Integer

    Public Property StreamWriter() As StreamWriter
        Get
            Return swVente
        End Get
        Set(ByVal Value As StreamWriter)
            swVente = Value
        End Set
    End Property

    Public ReadOnly Property DevisesList() As C1DataView
        Get
            Return Me.dvDevises
        End Get
    End Property

    Public ReadOnly Property MsgRemiseList() As C1DataView
        Get
            Return Me.dvMsgRemise
        End Get
    End Property

    Public ReadOnly Property TVAList() As C1DataView
        Get
            Return Me.dvTVA
        End Get
    End Property

    ''' <summary>
    ''' Credit notes are the AvAc rows whose idArt is -1, as written by SaveAvoir. E.g. idMag 3,
    ''' empty clientName and includeExpired False gives "idArt = -1 AND (idTicketUtil IS NULL OR
    ''' idTicketUtil &lt; 0) AND idMag=3 AND (dateValidite IS NULL OR dateValidite &gt;=
    ''' '&lt;today&gt;')". An idMag of -1 keeps every store.
    ''' </summary>
    Default Public ReadOnly Property AvoirList(ByVal idMag As Integer, ByVal clientName As String, ByVal includeExpired As Boolean) As C1DataView
        Get
            Dim strFiltre As String = "idArt = -1"

            ' Unused means no using ticket: UseAvAc stores the ticket id, and markAsUsed stores 0,
            ' which fails the "< 0" test, so both kinds are left out.
            strFiltre &= " AND (idTicketUtil IS NULL OR idTicketUtil < 0)"

            If idMag <> -1 Then
                strFiltre &= " AND idMag=" & idMag
            End If

            If (clientName.Length > 0) Then
                strFiltre += " AND " & Syvoza.slTools.cTools.PrepareDataviewLikeSearch("client", cTools.SearchMode.LIKE_ANY, clientName)
            End If

            If Not includeExpired Then
                ' Today's date is in yyyy-MM-dd form, so a credit note whose validity date is
                ' today still appears.
                strFiltre &= " AND (dateValidite IS NULL OR dateValidite >= '" & Now.ToString("yyyy-MM-dd") & "')"
            End If

            Me.dvAvAc.RowFilter = strFiltre

            Return Me.dvAvAc
        End Get
    End Property

    ''' <summary>
    ''' Deposits are the rows with a real article id that are not gift cards; unlike the other two
    ''' lists, expired rows are never filtered out.
    ''' </summary>
    Public ReadOnly Property AcompteList(ByVal idMag As Integer, ByVal clientName As String) As C1DataView
        Get
            Dim strFiltre As String = "idArt <> -1"

            strFiltre &= " AND (idTicketUtil IS NULL OR idTicketUtil < 0) AND isCadeau = 0"

            If idMag <> -1 Then
                strFiltre &= " AND idMag=" & idMag
            End If

            If (clientName.Length > 0) Then
                strFiltre += " AND " & Syvoza.slTools.cTools.PrepareDataviewLikeSearch("client", cTools.SearchMode.LIKE_ANY, clientName)
            End If

            Me.dvAvAc.RowFilter = strFiltre

            Return Me.dvAvAc
        End Get
    End Property

    ''' <summary>
    ''' code is matched against the gift card's idArt: "123" adds "idArt = 123", a non-numeric code
    ''' such as "abc" adds "1 = 0" so the view is empty, and an empty code keeps every unused gift
    ''' card.
    ''' </summary>
    Public ReadOnly Property CarteCadeauList(ByVal idMag As Integer, ByVal code As String, ByVal includeExpired As Boolean) As C1DataView
        Get
            Dim strFiltre As String = "(idTicketUtil IS NULL OR idTicketUtil < 0) AND isCadeau = 1"

            If idMag <> -1 Then
                strFiltre &= " AND idMag=" & idMag
            End If

            If Not String.IsNullOrEmpty(code) Then
                Dim codeArt As Long
                If Long.TryParse(code, codeArt) Then
                    strFiltre &= " AND idArt = " & codeArt
                Else
                    strFiltre &= " AND 1 = 0"
                End If
            End If

            If Not includeExpired Then
                strFiltre &= " AND (dateValidite IS NULL OR dateValidite >= '" & Now.ToString("yyyy-MM-dd") & "')"
            End If

            Me.dvAvAc.RowFilter = strFiltre

            Return Me.dvAvAc
        End Get
    End Property

    ''' <summary>
    ''' The views are bound and sorted before the data is filled or loaded, so they show the rows as
    ''' soon as the constructor returns.
    ''' </summary>
    Public Sub New(ByVal _curMag As Integer)
        MyBase.New()

        currentMag = _curMag

        Me.DSOptions.CaseSensitive = False
        Me.DSOptions.DataLibrary = "slDataLibrary"
        Me.DSOptions.DataSetDef = "DSCaisseOptions"
        Me.DSOptions.FillOnRequest = False
        Me.DSOptions.SchemaClassName = "Syvoza.slDataLibrary.DataClass"

        With Me.dvDevises
            .DataSet = Me.DSOptions
            .Sort = "nom"
            .TableViewName = "Devises"
        End With

        With Me.dvMsgRemise
            .DataSet = Me.DSOptions
            .Sort = "nom"
            .TableViewName = "TypeRemise"
        End With

        With Me.dvAvAc
            .DataSet = Me.DSOptions
            .Sort = "id"
            .TableViewName = "AvAc"
        End With

        With Me.dvTVA
            .DataSet = Me.DSOptions
            .Sort = "id"
            .TableViewName = "TVA"
        End With

        ' Connected: the set is filled from the database, then the copy is saved so a later
        ' offline start has this data; offline: the copy is loaded, and the process ends if it is
        ' missing.
        If slConnect.defs.gTxMgr.isConnected Then
            Me.DSOptions.Fill()

            Me.SaveDBData()
        Else
            Me.LoadDBData()
        End If
    End Sub

    ''' <summary>
    ''' Offline this does nothing, and the data loaded earlier stays as it is.
    ''' </summary>
    Public Sub RefreshDataFromDB()
        If slConnect.defs.gTxMgr.isConnected Then
            'Refresh DB data ...
            Me.DSOptions.Fill()

            Me.SaveDBData()
        End If
    End Sub

    ''' <summary>
    ''' idArt -1 is what marks the row as a credit note; markAsUsed True stores idTicketUtil 0, so
    ''' the note never shows in AvoirList.
    ''' </summary>
    Public Function SaveAvoir(ByVal ticketDate As Date, ByVal montant As Double, ByVal client As String, _
                              ByVal idTicket As Integer, ByVal obs As String, _
                              ByVal markAsUsed As Boolean, ByVal dateValidite As Date) As Integer
        Return SaveAvAc(ticketDate, montant, client, idTicket, -1, obs, False, markAsUsed, dateValidite)
    End Function

    Public Function SaveAcompte(ByVal ticketDate As Date, ByVal montant As Double, ByVal client As String, _
                                ByVal idTicket As Integer, ByVal codeB As Long, ByVal obs As String) As Integer
        ' Passing Nothing as the validity date stores DBNull, so a deposit never expires.
        Return SaveAvAc(ticketDate, montant, client, idTicket, codeB, obs, False, False, Nothing)
    End Function

    Public Function SaveCarteCadeau(ByVal ticketDate As Date, ByVal montant As Double, _
                                ByVal idTicket As Integer, ByVal codeB As Long, ByVal obs As String, ByVal dateValidite As DateTime) As Integer
        ' A gift card has no client name and is flagged isCadeau, which AcompteList and
        ' CarteCadeauList use to tell the two kinds apart.
        Return SaveAvAc(ticketDate, montant, "", idTicket, codeB, obs, True, False, dateValidite)
    End Function

    ''' <summary>
    ''' The row is added to the in-memory view in both modes, so the lists show it at once.
    ''' Connected, the function returns the row's id read after the update; offline it returns -1
    ''' and queues an AddAvAc call.
    ''' </summary>
    Private Function SaveAvAc(ByVal ticketDate As Date, ByVal montant As Double, ByVal client As String, _
                              ByVal IdTicket As Integer, ByVal idArt As Long, ByVal obs As String, _
                              ByVal isCarteCadeau As Boolean, ByVal markAsUsed As Boolean, ByVal dateValidite As Date) As Integer
        Dim nvRow As C1DataRow = Me.dvAvAc.AddNew

        nvRow("idMag") = currentMag
        nvRow("montant") = montant
        nvRow("client") = client
        nvRow("dateAvAc") = ticketDate
        nvRow("idTicket") = IdTicket
        nvRow("idArt") = idArt
        nvRow("idTicketUtil") = IIf(markAsUsed, 0, DBNull.Value)
        nvRow("obs") = obs
        nvRow("isCadeau") = isCarteCadeau
        ' A Date compared with Nothing tests against its default value, so an unset validity date
        ' is stored as DBNull rather than that date.
        nvRow("dateValidite") = IIf(dateValidite = Nothing, DBNull.Value, dateValidite)

        nvRow.EndEdit()

        If slConnect.defs.gTxMgr.isConnected Then
            Me.UpdateInSaleTransaction()

            'Sauvegarde des datas de consultation
            Me.SaveDBData()

            Return CInt(nvRow("id"))
        Else
            Using cpExec As New cProcExec("AddAvAc")
                cpExec.AddParam("idMag", currentMag)
                cpExec.AddParam("montant", montant)
                cpExec.AddParam("client", client, 25, ParameterDirection.Input)
                cpExec.AddParam("dateAvAc", ticketDate)
                cpExec.AddParam("idTicket", IdTicket)
                cpExec.AddParam("idArt", idArt)
                ' Line breaks in obs are written as "¤" in the queued values, while the row added
                ' above keeps the original text.
                cpExec.AddParam("obs", obs.Replace(vbCrLf, "¤"))
                cpExec.AddParam("isCadeau", isCarteCadeau)
                cpExec.AddParam("dateValidite", IIf(dateValidite = Nothing, DBNull.Value, dateValidite))
                cpExec.WriteProcValues(swVente)
            End Using

            'Sauvegarde de datas de consultation
            Me.SaveDBData()

            Return -1
        End If
    End Function

    ''' <summary>
    ''' Marks a credit note, deposit or gift card as used by the given ticket, first in memory and
    ''' in the local copy, then in the database or in the offline stream.
    ''' </summary>
    Public Sub UseAvAc(ByVal idAvAc As Integer, ByVal idTicket As Integer)

        ' The filter is cleared first so Find searches every row by the "id" sort key, not only
        ' the rows left visible by the last list call.
        Me.dvAvAc.RowFilter = ""
        Dim indIdAvAc As Integer = Me.dvAvAc.Find(idAvAc)
        Me.dvAvAc.Item(indIdAvAc)("idTicketUtil") = idTicket

        'Sauvegarde des datas de consultation
        Me.SaveDBData()

        If slConnect.defs.gTxMgr.isConnected Then
            Me.UpdateInSaleTransaction()
        Else
            Using cpExec As New cProcExec("UseAvAc")
                cpExec.AddParam("id", idAvAc)
                cpExec.AddParam("idTicketUtil", idTicket)
                cpExec.WriteProcValues(swVente)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Writes DSOptions on the sale's connection and in its transaction, as frmCommande does, so the
    ''' rows commit or roll back with the ticket; cleared once written, so the next Fill does not run
    ''' on the finished transaction.
    ''' </summary>
    Private Sub UpdateInSaleTransaction()
        Me.DSOptions.Schema.Connections(0).DbConnection = slConnect.defs.gTxMgr.cx
        Me.DSOptions.Schema.Connections(0).DbTransaction = slConnect.defs.gTxMgr.CurrentTransaction
        Try
            Me.DSOptions.Update()
        Finally
            Me.DSOptions.Schema.Connections(0).DbConnection = Nothing
            Me.DSOptions.Schema.Connections(0).DbTransaction = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole data set, every table, to the encrypted file.
    ''' </summary>
    Public Sub SaveDBData()
        slCommun.Utils.WriteCryptedXML(Me.DSOptions, Me.optSaveFile)
    End Sub

    ''' <summary>
    ''' Only a missing file is caught: a message is shown and the process exits with code 1; any
    ''' other error reaches the caller.
    ''' </summary>
    Public Sub LoadDBData()
        Try
            slCommun.Utils.ReadCryptedXML(DSOptions, Me.optSaveFile)
            ' Offline, the VAT rates are read from the local copy.
            slCommun.defs.gTVAMgr.SetLocalRates(Me.dvTVA)
        Catch ex As FileNotFoundException
            SyvozaMessage.Show(My.Resources.ErrorFichierDeSynchronisationIntrouvable & optSaveFile, _
                               My.Resources.TxtLApplicationDoitEtreLanceeEnModeConnecteAuMoinsUneFoisAvantDePouvoirTravaillerEnModeDeconnecte, _
                               My.Resources.TitleErreurDeLancement, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
            Environment.Exit(1)
        End Try
    End Sub

    ''' <summary>
    ''' Limits every Fill from the database: only visible discount messages, AvAc rows of the
    ''' current store unless credit notes are global, and only unused rows with idTicket 0 or more.
    ''' </summary>
    Private Sub DSOptions_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSOptions.BeforeFill
        'Quant ne charge que le message de remise visible
        e.Filter.Add(New FilterCondition(Me.DSOptions, Me.dvMsgRemise.TableViewName, "visible=1"))

        'Quand on ne veut pas des avoirs globaux on filtre
        If Not slCommun.defs.gGlobalOptions.AvoirGlobal Then e.Filter.Add(New FilterCondition(Me.DSOptions, Me.dvAvAc.TableViewName, "idMag=" & currentMag))

        'Ne charge que les avoirs inutiliser
        e.Filter.Add(New FilterCondition(Me.DSOptions, Me.dvAvAc.TableViewName, "(idTicketUtil IS NULL OR idTicketUtil < 0) AND idTicket>=0"))
    End Sub

End Class
