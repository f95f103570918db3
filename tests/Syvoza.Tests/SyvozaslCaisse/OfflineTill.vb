Imports System.Reflection
Imports System.Windows.Forms
Imports Syvoza.slCaisse

Namespace SyvozaslCaisse

    ''' <summary>
    ''' The till of store 1 offline, as the 014 tests set it up: a server that does not answer, the
    ''' global options, the local copies of the sellers and till options with the VAT rates
    ''' (Data\*.xml) and the article look-up of an offline backup.
    ''' </summary>
    Friend Module OfflineTill

        Public ReadOnly dataDir As String = Application.StartupPath & "\Data"

        ''' <summary>Offline backup that knows one article: 123, 10.00 incl. 20 % VAT, bought 4.00.</summary>
        Public Class OneArticleBackup
            Inherits cBaseCaisseBackup
            Private ReadOnly stock As Double
            Public Sub New(Optional ByVal stock As Double = 5)
                Me.stock = stock
            End Sub
            Default Public Overrides ReadOnly Property IdArt(ByVal artId As Long, ByVal codeEAN As String) As Long
                Get
                    If artId <> 123 Then Return -1
                    currentArt.idArt = 123 : currentArt.model = "M1" : currentArt.tva = 20
                    currentStock.qte = stock : currentStock.pv = 10 : currentStock.pvs = 8 : currentStock.pa = 4
                    Return 123
                End Get
            End Property
        End Class

        ''' <summary>Sets the till's globals; the backup answers with article 123 and the recap is the base one.</summary>
        Public Sub Prepare(Optional ByVal backup As cBaseCaisseBackup = Nothing)
            Syvoza.slConnect.defs.gDBConfigMgr.server = "127.0.0.1,1;Connect Timeout=1"
            Syvoza.slConnect.defs.gTxMgr = New Syvoza.slConnect.TransactionMgr()
            Syvoza.slCommun.defs.gGlobalOptions = New Syvoza.slCommun.cGlobalOptions
            Syvoza.slCommun.defs.gGlobalOptions.SetOptions("")
            Syvoza.slCommun.defs.gTicketOptMgr = New Syvoza.slCommun.cTicketOptMgr
            IO.Directory.CreateDirectory(dataDir)
            For Each d In {"DSVendeursCaisse|DBVendeurs.xml", "DSCaisseOptions|DBMiscData.xml"}
                Dim ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = d.Split("|"c)(0), .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
                If d.StartsWith("DSCaisseOptions") Then         ' the VAT rates: id 1 at 5.5 %, id 2 at 20 %
                    Dim tva As New C1.Data.C1DataView With {.DataSet = ds, .TableViewName = "TVA"}
                    For Each t In {(1, 5.5), (2, 20.0)}
                        Dim r As C1.Data.C1DataRow = tva.AddNew()
                        r("id") = t.Item1 : r("tva") = t.Item2 : r.EndEdit()
                    Next
                End If
                Syvoza.slCommun.Utils.WriteCryptedXML(ds, dataDir & "\" & d.Split("|"c)(1))
            Next
            slCaisse.defs.gVendeurMgr = New cVendeurMgr
            slCaisse.defs.caisseDataMgr = New cCaisseDataMgr(1)
            slCaisse.defs.caisseBackup = If(backup, New OneArticleBackup)
            slCaisse.defs.gCaisseRecap = New cBaseCaisseRecap
        End Sub

        ''' <summary>Calls a private member by name, as the form's keys and buttons do.</summary>
        Public Function [Call](ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
            Dim t As Type = If(TypeOf o Is Type, CType(o, Type), o.GetType())
            Return t.GetMethod(name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic).Invoke(If(TypeOf o Is Type, Nothing, o), args)
        End Function

        Public Function Grid(ByVal f As frmVente) As C1.Win.C1FlexGrid.C1FlexGrid
            Return CType(GetType(frmVente).GetProperty("fgTicket", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), C1.Win.C1FlexGrid.C1FlexGrid)
        End Function

    End Module

End Namespace
