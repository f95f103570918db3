Imports System.Reflection
Imports System.Windows.Forms
Imports Syvoza.slBase
Imports Syvoza.slCaisse

Namespace SyvozaslCaisse

    ''' <summary>
    ''' The sale screen's stock rule (CheckInitialQte, as the code column checks an entered code):
    ''' an article out of stock is sold only where the poste's rights allow stock below zero. The
    ''' rights are those frmCaisse2 loads, cCaisseAdminOptMgr read offline from the poste.
    ''' </summary>
    <Collection("slBase globals")>
    Public Class StockRuleTests

        Private Class Poste
            Inherits cBasePoste
            Public Sub New(ByVal options As Integer)
                posteInfo.m_idMag = 1 : posteInfo.m_posteName = "CAISSE_1" : posteInfo.m_FormuleFidelLocal = "" : posteInfo.m_options = options
            End Sub
        End Class

        ''' <summary>Offline backup that knows one article, 123, with no stock left.</summary>
        Private Class OutOfStockBackup
            Inherits cBaseCaisseBackup
            Default Public Overrides ReadOnly Property IdArt(ByVal artId As Long, ByVal codeEAN As String) As Long
                Get
                    If artId <> 123 Then Return -1
                    currentArt.idArt = 123 : currentArt.model = "M1" : currentArt.tva = 20
                    currentStock.qte = 0 : currentStock.pv = 10 : currentStock.pvs = 8 : currentStock.pa = 4
                    Return 123
                End Get
            End Property
        End Class

        <Fact>
        Public Sub OutOfStockArticle_RefusedWithoutTheRight_SoldWithAutorisationStocks0()
            Dim dataDir As String = Application.StartupPath & "\Data"
            Syvoza.slConnect.defs.gDBConfigMgr.server = "127.0.0.1,1;Connect Timeout=1"
            Syvoza.slConnect.defs.gTxMgr = New Syvoza.slConnect.TransactionMgr()
            Syvoza.slCommun.defs.gGlobalOptions = New Syvoza.slCommun.cGlobalOptions
            Syvoza.slCommun.defs.gGlobalOptions.SetOptions("")
            Syvoza.slCommun.defs.gTicketOptMgr = New Syvoza.slCommun.cTicketOptMgr
            IO.Directory.CreateDirectory(dataDir)
            For Each d In {"DSVendeursCaisse|DBVendeurs.xml", "DSCaisseOptions|DBMiscData.xml"}
                Dim ds As New C1.Data.C1DataSet With {.DataLibrary = "slDataLibrary", .DataSetDef = d.Split("|"c)(0), .SchemaClassName = "Syvoza.slDataLibrary.DataClass"}
                Syvoza.slCommun.Utils.WriteCryptedXML(ds, dataDir & "\" & d.Split("|"c)(1))
            Next
            slCaisse.defs.gVendeurMgr = New cVendeurMgr
            slCaisse.defs.caisseDataMgr = New cCaisseDataMgr(1)
            slCaisse.defs.caisseBackup = New OutOfStockBackup
            slCaisse.defs.gCaisseRecap = New cBaseCaisseRecap

            For Each allowed In {False, True}
                slBase.defs.MyPoste = New Poste(If(allowed, PosteAccess.AutorisationStocks0, PosteAccess.None))
                Syvoza.slCommun.defs.gAdminOptMgr = New Syvoza.slCommun.cCaisseAdminOptMgr(1)
                Using f As New frmVente(1, 7)
                    GetType(frmVente).GetMethod("InitializeDialog", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
                    Dim ok = CBool(GetType(frmVente).GetMethod("CheckArtEntry", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {1, "123"}))
                    Assert.Equal(allowed, ok)
                    Assert.Equal(If(allowed, "", slCaisse.My.Resources.TxtStocksInsuffisants), f.rtbError.Text)
                End Using
            Next
        End Sub

    End Class

End Namespace
