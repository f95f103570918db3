Imports Syvoza.slBase

' The SQL password made from a user name, and the in-place encryption of the offline data files.
Public Class SlBaseCryptTests

    <Fact>
    Public Sub ScrambleString_GivesTheSamePasswordForTheSameUserOnly()
        Assert.Equal(Utils.ScrambleString("CAISSE_1"), Utils.ScrambleString("CAISSE_1"))
        Assert.NotEqual(Utils.ScrambleString("CAISSE_1"), Utils.ScrambleString("CAISSE_2"))
    End Sub

    <Fact>
    Public Sub EncryptFile_HidesTheText_DecryptFileGivesItBack_EvenWhenEmptied()
        Dim f As String = Path.GetTempFileName()
        File.WriteAllText(f, "3|15/12/2026|Timbres|12,50")
        Utils.EncryptFile(f)
        Assert.DoesNotContain("Timbres", File.ReadAllText(f))
        Utils.DecryptFile(f)
        Assert.Equal("3|15/12/2026|Timbres|12,50", File.ReadAllText(f))
        ' A synchronised file is emptied, then encrypted again until the next offline sale.
        File.WriteAllText(f, "")
        Utils.EncryptFile(f)
        Utils.DecryptFile(f)
        Assert.Equal("", File.ReadAllText(f))
        File.Delete(f)
    End Sub

End Class
