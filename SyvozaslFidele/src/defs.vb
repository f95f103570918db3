' Manages the loyalty-card step of a sale: it finds a client, shows that client's loyalty details
' against the current sale lines, and prints the loyalty block on a ticket or an A4 page.
' cFidelMgr wraps a ucBaseFidel engine, which the constructor obtains through utils and
' initialises with the loyalty formula. SetData hands over the sale lines first. RechFidel then
' loops over a search dialog, and LookForName and DisplayClientInfo pass each candidate to
' frmFidelInfo, which fills lstDepasses and lstUtilisables. A cancelled or retried display runs
' RollbackArtList to undo discounts on the lines. The chosen idFidel and fidelName are what
' PrintTicket and PrintA4 output later, and the defs module keeps the formula modes alongside
' their display labels.
Imports C1.Data
Imports Syvoza.slBase.defs
Imports Syvoza.slCommun.defs
Imports Syvoza.slTools
Imports Syvoza.slTools.SyvozaMessage
Imports Syvoza.slTools.cTools
Imports System.Globalization
Imports Syvoza.slConnect.defs

''' <summary>
''' Holds one loyalty lookup: the card id, the client name, the sale lines shared with the info
''' form, and the two result lists. SetData must run before RechFidel so that DisplayClientInfo and
''' RollbackArtList see the sale lines; while artList is Nothing, RollbackArtList changes nothing.
''' </summary>
Public Class cFidelMgr
    Implements IDisposable

    Private disposed As Boolean = False
    Private cFidel As ucBaseFidel
    ''' <summary>
    ''' Public lists that DisplayClientInfo clears on each call and frmFidelInfo.PrepareData
    ''' refills; Dispose clears them and sets them to Nothing.
    ''' </summary>
    Public lstDepasses As New ArrayList
    Public lstUtilisables As New ArrayList
    Private artList As SortedList
    ''' <summary>
    ''' Set only when the info form closes with OK, so a cancelled or retried display keeps the
    ''' previous name.
    ''' </summary>
    Private fidelName As String = ""
    Private idFidel As Integer = 0

    ' Implement IDisposable.
    ' Do not make this method overridable.
    ' A derived class should not be able to override this method.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Take yourself off the Finalization queue 
        ' to prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub
    Public Property CurrentFidelId() As Integer
        Get
            Return idFidel
        End Get
        Set(ByVal value As Integer)
            idFidel = value
        End Set
    End Property
    Public ReadOnly Property CurrentFidelName() As String
        Get
            Return fidelName
        End Get
    End Property
    Public ReadOnly Property ApplyFormuleImmediatly() As Boolean
        Get
            Return cFidel.ApplyFormuleImmediatly
        End Get
    End Property

    ''' <summary>
    ''' cFidel must already be set by utils.GetFidel when the next line runs, since Initialize is
    ''' called on it straight away.
    ''' </summary>
    Public Sub New()
        utils.GetFidel(cFidel)
        cFidel.Initialize(utils.GetFormuleFidelite)
    End Sub

    ' Dispose(ByVal disposing As Boolean) executes in two distinct scenarios.
    ' If disposing equals True, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals False, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Protected Overloads Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Me.disposed = False Then
            ' If disposing equals True, dispose all managed 
            ' and unmanaged resources.
            If disposing Then
                ' Dispose managed resources.
                cFidel.Dispose()
                cFidel = Nothing
                lstDepasses.Clear()
                lstDepasses = Nothing
                lstUtilisables.Clear()
                lstUtilisables = Nothing
            End If

            ' Release unmanaged resources.
        End If
        ' Set whether or not disposing is True, so every Dispose call after the first does
        ' nothing.
        disposed = True
    End Sub
    ''' <summary>
    ''' Returns True once a card is accepted and False for any dialog result other than OK. A failed
    ''' lookup falls through to Loop, which reopens the search dialog preset with the current
    ''' idFidel.
    ''' </summary>
    Public Function RechFidel() As Boolean
        Using frm As New frmRechFidel
            Do
                Select Case frm.ShowDialog(idFidel)
                    Case DialogResult.OK
                        ' A card number of 0 with the connection up means the user typed a name
                        ' instead, so the search runs by name prefix.
                        If frm.idFidel = 0 AndAlso gTxMgr.isConnected Then
                            'recherche par nom
                            Dim id As Integer = LookForName(frm.SearchName)
                            If id > 0 Then
                                idFidel = id
                                Return True
                            Else
                                'relance la recherche
                            End If
                        ElseIf gTxMgr.isConnected Then
                            'recherche par numéro de carte
                            If DisplayClientInfo(frm.idFidel) > 0 Then
                                idFidel = frm.idFidel
                                Return True
                            Else
                                'relance la recherche
                            End If
                        Else
                            ' With no connection the typed card id is accepted unchecked, and no
                            ' info form is shown.
                            idFidel = frm.idFidel
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            Loop
        End Using
    End Function
    ''' <summary>
    ''' Returns the id of the client confirmed in the info form, or -1 when none matched, the user
    ''' gave up, or the only match was not confirmed.
    ''' </summary>
    Private Function LookForName(ByVal name As String) As Integer

        Dim ds As New C1DataSet
        Dim dv As New C1DataView
        Dim fcs As FilterConditions
        ds.CaseSensitive = False
        ds.DataLibrary = "slDataLibrary"
        ds.DataSetDef = "DSRechFidel"
        ds.FillOnRequest = False
        ds.Locale = New CultureInfo("fr-FR")
        ds.SchemaClassName = "Syvoza.slDataLibrary.DataClass"

        dv.DataSet = ds
        dv.Sort = "description"
        dv.TableViewName = "RechFidel"

        fcs = New FilterConditions
        ' The text gets a trailing %, so the filter is a prefix match: "Dup" finds every name
        ' starting with "Dup".
        fcs.Add(New FilterCondition(ds, dv.TableViewName, "nom like " & PrepareStr(name & "%")))
        ' When cards are not shared between shops and this post is a till, only clients of this
        ' post's shop are searched.
        If Not gGlobalOptions.ShareFidelInMags AndAlso MyPoste.IsCaisse Then
            fcs.Add(New FilterCondition(ds, dv.TableViewName, "idMag=" & MyPoste.IdMag))
        End If

        ds.Fill(fcs)

        Dim res As Integer = -1
        Select Case dv.Count
            Case 0
                Show(My.Resources.ErrorAucunClientNAEteTrouveAvecUnNomCommencantPar & name & " !", My.Resources.TxtEchecDeLaRecherche, , MessageBoxIcon.Error)
            Case 1
                ' A single match goes straight to the info form without the selection list.
                If DisplayClientInfo(dv.Item(0).Item("id")) > 0 Then
                    res = dv.Item(0).Item("id")
                End If
            Case Else
                Dim id As Integer
                Using frm As New frmList
                    frm.FormBorderStyle = FormBorderStyle.Sizable
                    ' The selection list reopens until a client is confirmed (DisplayClientInfo >
                    ' 0), the user leaves the list, or the list runs out of rows.
                    Do While frm.ShowDialog(My.Resources.TxtSelectionClient, dv, "description", "id") = DialogResult.OK
                        id = frm.ResultValue
                        Select Case DisplayClientInfo(id)
                            Case Is > 0
                                res = id
                                Exit Do
                            ' A Retry from the info form removes that client from the choices. The
                            ' sort is switched to id because Find searches on the sort column,
                            ' then set back to description for the next display.
                            Case Is < 0
                                dv.Sort = "id"
                                Dim rowIndex As Integer = dv.Find(id)
                                If rowIndex >= 0 Then
                                    dv.Delete(rowIndex)
                                    If dv.Count = 0 Then Exit Do
                                End If
                                dv.Sort = "description"
                            ' A result of 0 (cancel, no data or error) leaves the client in the
                            ' list and reopens it.
                            Case 0

                        End Select
                    Loop
                End Using
        End Select

        fcs.Clear()
        fcs = Nothing

        dv.Dispose()
        ds.Dispose()

        Return res
    End Function
    Public Sub SetData(ByVal artList As SortedList)
        Me.artList = artList
    End Sub
    ''' <summary>
    ''' Returns 1 on OK, -1 on Retry, and 0 on Cancel, any other result, a PrepareData failure or an
    ''' exception. After the Catch there is no Return, so the Integer default of 0 comes back.
    ''' </summary>
    Private Function DisplayClientInfo(ByVal idC As Integer) As Integer
        Using frm As New frmFidelInfo
            Try
                lstDepasses.Clear()
                lstUtilisables.Clear()

                ' When PrepareData returns False, no form is shown and the lines are not rolled
                ' back.
                If Not frm.PrepareData(idC, cFidel, artList, lstDepasses, lstUtilisables) Then
                    Return 0
                End If

                Select Case frm.ShowDialog
                    Case DialogResult.OK
                        fidelName = frm.GetClientName
                        Return 1
                    Case DialogResult.Cancel
                        RollbackArtList()
                        Return 0
                    Case DialogResult.Retry
                        RollbackArtList()
                        Return -1
                    Case Else
                        Return 0
                End Select
            Catch ex As Exception
                Show(My.Resources.ErrorImpossibleDEditerCeClient, GetFullExceptionText(ex), My.Resources.TxtCarteDeFidelite)
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Undoes every discount on the sale lines: with pVendu 8 and remise 2, a line goes back to
    ''' pVendu 10, remise 0, utilise False.
    ''' </summary>
    Private Sub RollbackArtList()
        If artList Is Nothing Then Return
        Dim z As ligneVente
        For Each z In artList.Values
            z.pVendu += z.remise

            z.remise = 0
            z.utilise = False
        Next
    End Sub
    Public Function AnnulReprise(ByVal montantVente As Double, ByVal montantRemise As Double) As Double
        Return cFidel.AnnulReprise(montantVente, montantRemise)
    End Function
    ''' <summary>
    ''' Prints the card header and client name. With the connection up it adds the sale discount,
    ''' the loyalty status and the readable formula, each only when non-empty; offline it prints the
    ''' "saved for next purchase" note instead.
    ''' </summary>
    Public Sub PrintTicket(ByVal tp As slCommun.cTicketPrinter)
        If gTicketOptMgr.ForceASCIIPrinter Then
            tp.PrintLn(String.Format(My.Resources.TxtTicketCARTEDEFIDELITEASCII, CurrentFidelId), TicketLineMode.WithStars)
        Else
            tp.PrintLn(String.Format(My.Resources.TxtTicketCarteDeFidelite, CurrentFidelId), TicketLineMode.WithStars)
        End If
        tp.PrintLn(fidelName)
        If gTxMgr.isConnected Then
            Dim extra As String = cFidel.GetRemiseVente(True)
            ' A non-zero length converts to True, so empty strings print nothing.
            If extra.Length Then
                ' On a forced-ASCII printer the culture's currency symbol is replaced by the short
                ' currency name from resources.
                If gTicketOptMgr.ForceASCIIPrinter Then extra = extra.Replace(My.Application.Culture.NumberFormat.CurrencySymbol, My.Resources.TxtNomMonnaieCourt)
                tp.PrintLn(extra)
            End If
            extra = cFidel.GetStatusFidelite
            If extra.Length Then
                If gTicketOptMgr.ForceASCIIPrinter Then extra = extra.Replace(My.Application.Culture.NumberFormat.CurrencySymbol, My.Resources.TxtNomMonnaieCourt)
                tp.PrintLn(extra)
            End If
            extra = cFidel.GetReadableFormule(True)
            If extra.Length Then
                If gTicketOptMgr.ForceASCIIPrinter Then extra = extra.Replace(My.Application.Culture.NumberFormat.CurrencySymbol, My.Resources.TxtNomMonnaieCourt)
                tp.PrintLn(extra)
            End If
        Else
            If gTicketOptMgr.ForceASCIIPrinter Then
                tp.PrintLn(My.Resources.TxtEnregistrePourLeProchainAchatASCII)
            Else
                tp.PrintLn(My.Resources.TxtEnregistrePourLeProchainAchat)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The A4 counterpart of PrintTicket, on an invoice or a quote: the same lines, with no
    ''' ASCII forms since a page printer needs none.
    ''' </summary>
    Public Sub PrintA4(ByVal pr As slCommun.cGridPrinter)
        pr.AddText(String.Format(My.Resources.TxtTicketCarteDeFidelite, CurrentFidelId), slCommun.cGridPrinter.PrintStyleEnum.Bold)
        pr.AddText(fidelName)
        If gTxMgr.isConnected Then
            ' The same three strings in the same order as PrintTicket, each skipped when empty.
            For Each extra As String In New String() {cFidel.GetRemiseVente(True), cFidel.GetStatusFidelite, cFidel.GetReadableFormule(True)}
                If extra.Length Then pr.AddText(extra)
            Next
        Else
            pr.AddText(My.Resources.TxtEnregistrePourLeProchainAchat)
        End If
    End Sub
End Class

''' <summary>
''' One sale line that the loyalty engine and RollbackArtList work on. remise is the amount taken
''' off pVendu, and utilise marks that the line was used. The ancienTypeRemise fields keep the
''' discount type the line had before.
''' </summary>
Public Class ligneVente
    Public idArt As Long
    Public description As String
    Public qte As Integer
    Public pVente As Double
    Public pVendu As Double
    Public utilise As Boolean
    Public remise As Double
    Public ancienTypeRemise As Integer
    Public ancienTypeRemiseStr As String

    Public Sub New(ByVal idArt As Long, _
                   ByVal desc As String, _
                   ByVal qte As Integer, _
                   ByVal pVente As Double, _
                   ByVal pVendu As Double, _
                   ByVal typeRemise As Integer, ByVal typeRemiseStr As String)
        Me.idArt = idArt
        Me.description = desc
        Me.qte = qte
        Me.pVente = pVente
        Me.pVendu = pVendu
        Me.ancienTypeRemise = typeRemise
        Me.ancienTypeRemiseStr = typeRemiseStr
        ' A new line starts as RollbackArtList leaves one: unused and with no discount.
        Me.utilise = False
        Me.remise = 0
    End Sub
End Class


Public Module defs
    ''' <summary>
    ''' The values 0 to 3 index modeFidelEnumStr, so the labels must stay in the same order as the
    ''' members.
    ''' </summary>
    Public Enum modeFidelEnum
        aucun
        immediatArticle
        immediatCA
        remiseFixe
    End Enum
    Public modeFidelEnumStr() As String = {My.Resources.TxtFormuleFideleAucune, _
                                           My.Resources.TxtFormuleFideleImmediatSelonLeNombreDArticles, _
                                           My.Resources.TxtFormuleFideleImmediatSelonLeCA, _
                                           "Taux de remise fixe"}
End Module
