Imports Syvoza.slConnect

''' <summary>
''' VAT rates of the database (procedure GetTVA: id and rate in percent), read once on first use.
''' Rates are given back as fractions: a stored 20 gives 0.2.
''' </summary>
Public Class cTVAMgr
    Private rates As SortedList(Of Integer, Double)

    Private Sub Load()
        If rates IsNot Nothing Then Exit Sub
        rates = New SortedList(Of Integer, Double)
        ' Offline the rates are those of the till's local copy (SetLocalRates), else none.
        If Not slConnect.defs.gTxMgr.isConnected Then Exit Sub
        Using Proc As New cProcExec("GetTVA")
            Dim reader As SqlClient.SqlDataReader = Proc.ExecReader()
            While reader.Read
                rates(Convert.ToInt32(reader(0))) = Convert.ToDouble(reader.GetDecimal(1) / 100)
            End While
            reader.Close()
        End Using
    End Sub

    ''' <summary>Offline, the rates of the till's local copy of the TVA table: id and rate in percent.</summary>
    Public Sub SetLocalRates(ByVal dvTVA As C1.Data.C1DataView)
        rates = New SortedList(Of Integer, Double)
        For i As Integer = 0 To dvTVA.Count - 1
            rates(Convert.ToInt32(dvTVA(i)("id"))) = Convert.ToDouble(dvTVA(i)("tva")) / 100
        Next
    End Sub

    ''' <summary>Rate of the given VAT id, 0 when the id is unknown.</summary>
    Public Function GetValue(ByVal id As Integer) As Double
        Load()
        Dim rate As Double
        rates.TryGetValue(id, rate)
        Return rate
    End Function

    ''' <summary>
    ''' The first rate (lowest id), the one the till uses for articles without their own rate
    ''' and that tvaLocale.csv pairs with its first line.
    ''' </summary>
    Public Function GetTVADivers() As Double
        Load()
        If rates.Count = 0 Then Return 0
        Return rates.Values(0)
    End Function

    ''' <summary>Rate applied to amounts without an article, such as credit notes.</summary>
    Public Function GetBaseTVA() As Double
        Return GetTVADivers()
    End Function
End Class
