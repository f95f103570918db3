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

        <Fact>
        Public Sub OutOfStockArticle_RefusedWithoutTheRight_SoldWithAutorisationStocks0()
            Prepare(New OneArticleBackup(0))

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
