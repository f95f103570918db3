Imports Syvoza.slBase

' The document families read from the TypeBon bits, and the names of the payment types.
Public Class SlBaseUtilsTests

    <Fact>
    Public Sub BonFamilies_AreReadFromTheTypeBits()
        ' Families are tested from the TypeBon bits, so one value can belong to several: the retro
        ' delivery of an order counts as a delivery of an order.
        Assert.True(Utils.IsBonCommande(TypeBon.CommandeClient))
        Assert.False(Utils.IsBonCommande(TypeBon.Livraison))
        Assert.True(Utils.IsBonLivraisonDeCommande(TypeBon.LivraisonDeCommandeRetro))
        Assert.True(Utils.IsBonClient(TypeBon.AvoirClient))
        ' AvoirClient is a client document while plain Avoir is not, so the client family rests on
        ' its own bit.
        Assert.False(Utils.IsBonClient(TypeBon.Avoir))
        Assert.True(Utils.IsBonRetro2Mag(TypeBon.Retro))
    End Sub

    <Fact>
    Public Sub PaymentTypeNames_FollowTheAccentsOfTheDatabase_AndRefuseOtherTypes()
        ' Devise is named "Espèces" with its accent, passing True gives "Cheque" without one, and
        ' Compose has no name, so it throws.
        Assert.Equal("Espèces", Utils.GetTypeReglStr(TypeRegl.Devise))
        Assert.Equal("Cheque", Utils.GetTypeReglStr(TypeRegl.Cheque, True))
        Assert.Throws(Of Syvoza.slTools.cTools.SyvozaException)(Function() Utils.GetTypeReglStr(TypeRegl.Compose))
    End Sub

End Class
