Imports C1.Data
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports Syvoza.slBase

''' <summary>
''' Accounting account numbers keyed by store and account name, used to build export lines for till
''' entries.
''' </summary>
Public Class cOptCompta
    Implements IDisposable

    Enum ExportFormat
        None
        Sage
        TypeEfficience
    End Enum

    Private DSOptCompta As C1DataSet = Nothing
    Private dvOptCompta As C1DataView = Nothing
    Private currentIdMag As Integer
    Private currentDateCaisse As String
    Private currentMagName As String
    ' Running line code of the Efficience format, carried from one till to the next.
    Private currentLine As Integer

    Public Sub New()
        InitData()
        DSOptCompta.Fill()
    End Sub

    Public Sub New(ByVal dateCaisse As String, ByVal idMag As Integer)
        currentIdMag = idMag
        currentDateCaisse = dateCaisse

        InitData()
        ' Only the given store's rows are loaded. The parameterless constructor leaves the store
        ' at 0 and the date at Nothing for GetLigneComptable.
        DSOptCompta.Fill(New FilterCondition(DSOptCompta, dvOptCompta.TableViewName, "idMag=" & CStr(idMag)), False)
    End Sub

    Public Sub New(ByVal dateCaisse As String, ByVal idMag As Integer, ByVal magName As String, ByVal codeLigne As Integer)
        Me.New(dateCaisse, idMag)
        currentMagName = magName
        currentLine = codeLigne
    End Sub

#Region " IDisposable Support "
    Private disposed As Boolean ' to detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                dvOptCompta.Dispose()
                DSOptCompta.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub

#End Region

    Private Sub InitData()
        DSOptCompta = New C1DataSet()
        dvOptCompta = New C1DataView()

        DSOptCompta.DataLibrary = "slDataLibrary"
        DSOptCompta.DataSetDef = "DSOptCompta"
        DSOptCompta.FillOnRequest = False
        DSOptCompta.SchemaClassName = "Syvoza.slDataLibrary.DataClass"

        dvOptCompta.AllowAddNew = True
        dvOptCompta.AllowDelete = True
        dvOptCompta.DataSet = DSOptCompta
        dvOptCompta.ReadOnly = False
        dvOptCompta.TableViewName = "OptCompta"
        ' Find relies on this sort order, so the key array must stay {idMag, nomCompte} in that
        ' order.
        dvOptCompta.Sort = "idMag, nomCompte"
    End Sub

    Public Function GetNumCompte(ByVal idMag As Integer, ByVal nomCompte As String) As Integer
        Dim val As Object()
        Dim index As Integer

        val = New Object() {idMag, nomCompte}
        index = dvOptCompta.Find(val)
        ' 0 means no account is mapped.
        If index < 0 Then Return 0

        Return CInt(dvOptCompta(index)("numCompte"))
    End Function

    Public Sub SetNumCompte(ByVal idMag As Integer, ByVal nomCompte As String, ByVal numCompte As Integer)
        Dim val As Object()
        Dim index As Integer
        Dim row As C1DataRow

        val = New Object() {idMag, nomCompte}
        index = dvOptCompta.Find(val)

        If index >= 0 Then
            ' Setting 0 for an existing mapping removes it, matching GetNumCompte's meaning of 0.
            If numCompte = 0 Then
                dvOptCompta(index).Delete()
            Else
                dvOptCompta(index)("numCompte") = numCompte
            End If
        Else
            row = dvOptCompta.AddNew()
            row("idMag") = idMag
            row("nomCompte") = nomCompte
            row("numCompte") = numCompte
            row.EndEdit()
        End If
    End Sub

    Public Sub Save()
        ' Changes stay in memory until Save is called.
        DSOptCompta.Update()
    End Sub

    Public Function GetLigneComptable(ByVal nomCompte As String, ByVal montant As Double) As String
        Dim numCompte As Integer = GetNumCompte(currentIdMag, nomCompte)
        Dim debit, credit As String

        ' Entries with no mapped account produce no export line.
        If numCompte = 0 Then Return Nothing

        debit = ""
        credit = ""
        ' Turnover ("ca") goes in the credit column and every other account in debit. The amount
        ' is formatted with the current culture.
        If nomCompte = "ca" Then
            credit = montant.ToString()
        Else
            debit = montant.ToString()
        End If

        ' Only the Sage format produces a line. Any other format returns Nothing, so callers must
        ' skip Nothing results.
        Select Case gGlobalOptions.FormatExportComptable
            Case ExportFormat.Sage
                Return String.Format("VTE;{0};;{1};VTE DU {0};{2};{3}", currentDateCaisse, numCompte, debit, credit)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Sales journal line of one total: turnover, HT turnover and VAT in credit, the payments
    ''' and expenses in debit. Nothing when the account is not mapped or the format makes none.
    ''' </summary>
    Public Function GetLigneComptableVente(ByVal nomCompte As String, ByVal montant As Double) As String
        Dim isCredit As Boolean = nomCompte = "ca" OrElse nomCompte = "caht" OrElse nomCompte = "tva"
        Return FormatLigne("VTE", GetNumCompte(currentIdMag, nomCompte), montant, isCredit, "")
    End Function

    ''' <summary>
    ''' Bank journal lines of one deposit: the bank account ("bq") in debit, the payment account
    ''' in credit. Each line ends with a line break.
    ''' </summary>
    Public Function GetLigneComptableBanque(ByVal nomCompte As String, ByVal montant As Double) As String
        Dim numCompte As Integer = GetNumCompte(currentIdMag, nomCompte)
        Dim numBanque As Integer = GetNumCompte(currentIdMag, "bq")
        If numCompte = 0 OrElse numBanque = 0 OrElse montant = 0 Then Return Nothing
        Return FormatLigne("BQ", numBanque, montant, False, "") & vbCrLf & FormatLigne("BQ", numCompte, montant, True, "") & vbCrLf
    End Function

    ''' <summary>
    ''' One sales journal line per credit note, deposit ("av") or town voucher ("bm"): the ones
    ''' used (positive) in debit, the ones issued (negative) in credit. Each line ends with a
    ''' line break.
    ''' </summary>
    Public Function GetLignesAvAc(ByVal avAcEmis As Dictionary(Of String, Double), ByVal avAcUtils As Dictionary(Of String, Double), ByVal bonMairieUtils As Dictionary(Of String, Double)) As String
        Dim sb As New Text.StringBuilder
        For Each lst As KeyValuePair(Of String, Dictionary(Of String, Double)) In {New KeyValuePair(Of String, Dictionary(Of String, Double))("av", avAcEmis), _
                                                                                    New KeyValuePair(Of String, Dictionary(Of String, Double))("av", avAcUtils), _
                                                                                    New KeyValuePair(Of String, Dictionary(Of String, Double))("bm", bonMairieUtils)}
            For Each av As KeyValuePair(Of String, Double) In lst.Value
                Dim str As String = FormatLigne("VTE", GetNumCompte(currentIdMag, lst.Key), Math.Abs(av.Value), av.Value < 0, " N° " & av.Key)
                If str IsNot Nothing Then sb.AppendLine(str)
            Next
        Next
        Return sb.ToString
    End Function

    ''' <summary>Line code of the last line made, where the next till's lines carry on.</summary>
    Public Function LastLine() As Integer
        Return currentLine
    End Function

    Private Function FormatLigne(ByVal journal As String, ByVal numCompte As Integer, ByVal montant As Double, ByVal isCredit As Boolean, ByVal suffixe As String) As String
        If numCompte = 0 Then Return Nothing
        Dim debit As String = If(isCredit, "", montant.ToString())
        Dim credit As String = If(isCredit, montant.ToString(), "")
        Select Case gGlobalOptions.FormatExportComptable
            Case ExportFormat.Sage
                Return String.Format("{4};{0};;{1};{4} DU {0}{5};{2};{3}", currentDateCaisse, numCompte, debit, credit, journal, suffixe)
            Case ExportFormat.TypeEfficience
                currentLine += 1
                Return String.Format("{0};{1};{2};{3};{1} {4} DU {2}{5};{6};{7}", currentLine, journal, currentDateCaisse, numCompte, currentMagName, suffixe, debit, credit)
        End Select
        Return Nothing
    End Function
End Class
