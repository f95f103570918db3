Imports System.Windows.Forms
Imports Syvoza.Caisse
Imports Syvoza.slBase
Imports Syvoza.slConfigMgr
Imports Syvoza.Tests.SyvozaslConnect

Namespace SyvozaCaisse

    ''' <summary>
    ''' T1 (Outils, Préférences) at a poste whose options were never saved: the till offline with
    ''' the poste an earlier online start kept, and the options frmCaisse2's Load reads.
    ''' </summary>
    Public Class OptionsTests
        Implements IDisposable

        ''' <summary>
        ''' This is the card options file for the CBOpt key. Its text before the test is kept in
        ''' saved, so Dispose can write it back, or delete the file if there was none.
        ''' </summary>
        Private ReadOnly config As String = ConfigurationManager.FileFor("CBOpt")
        Private ReadOnly saved As String = If(File.Exists(config), File.ReadAllText(config), Nothing)
        ' The till's own options file, which the OK of the options backs up.
        Private ReadOnly caisseConfig As String = Path.Combine(Application.StartupPath, "CaisseConfig.xml")
        Private ReadOnly backup As String = Path.Combine(Application.StartupPath, "CaisseConfig.backup.xml")

        Public Sub New()
            ' Deleting the file makes this a poste whose options were never saved. The empty till
            ' options file gives the OK of the options something to back up.
            File.Delete(config)
            File.WriteAllText(caisseConfig, "<configuration />")
            ConfigurationManager.Write("PosteInfo", New cBasePoste.gPosteInfo With {.m_posteName = "Caisse_1", .m_idMag = 2})
            ' Poste 7 is initialized with False after its PosteInfo is written. Fresh option
            ' managers and empty global options give each test the same start.
            slBase.defs.MyPoste = New slCommun.cPoste(7)
            CType(slBase.defs.MyPoste, slCommun.cPoste).Initialize(False)
            Caisse.defs.caisseOptMgr = New cCaisseOptMgr
            slCommun.defs.gGlobalOptions = New slCommun.cGlobalOptions
            slCommun.defs.gGlobalOptions.SetOptions("")
            slCommun.defs.gTicketOptMgr = New slCommun.cTicketOptMgr
            slCommun.defs.gTicketOptMgr.LoadOptions()
            slCommun.defs.gAfficheurOptMgr = New slCommun.cAfficheurOptMgr
            slCommun.defs.gAfficheurOptMgr.LoadOptions()
        End Sub

        ''' <summary>
        ''' The earlier CBOpt file is restored rather than deleted, so the folder keeps whatever it
        ''' held before the test.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If saved Is Nothing Then File.Delete(config) Else File.WriteAllText(config, saved)
            File.Delete(caisseConfig)
            File.Delete(backup)
            slBase.defs.MyPoste = Nothing
        End Sub

        <Fact>
        Public Sub Preferences_OpenOnANewPoste_AndSaveTheCardTerminalReadBackAtTheNextStart()
            Dim shown As Boolean
            Using f As New frmOptions
                Using driver As New DialogDriver(
                        Sub()
                            ' shown is read before the step ticks the box, so it records that a
                            ' new poste opens with the terminal off.
                            Dim terminal = DialogDriver.Find(Of CheckBox)(f, "chkUseCBTerminal")
                            shown = Not terminal.Checked
                            terminal.Checked = True
                            DialogDriver.Find(Of Button)(f, "btOK").PerformClick()
                        End Sub)
                    Assert.Equal(DialogResult.OK, f.ShowDialog())
                End Using
            End Using
            Assert.True(shown)

            ' A fresh cCBOptMgr reads the saved file. The port reads 1 although only the terminal
            ' box was changed.
            Dim again As New slCaisse.cCBOptMgr
            again.LoadOptions()
            Assert.True(again.UseTerminal)
            Assert.Equal(1, again.ComPort)
        End Sub

        <Fact>
        Public Sub ExtendedOptions_DefaultLoyaltyThenCancel_KeepsTheLocalFormula()
            Dim savedRights = slBase.defs.gAccessRights
            Try
                ' Rights are replaced with a manager where L1 has the password dir, and the level
                ' is then raised with it. The shared rights are put back in the Finally.
                slBase.defs.gAccessRights = New cAccessRightsMgr
                slBase.defs.gAccessRights.ChangePassword(AccessLevel.L1, "dir")
                slBase.defs.gAccessRights.ChangeLevel("dir")
                slCommun.defs.gGlobalOptions.ShareFidelInMags = False
                slBase.defs.MyPoste.FormuleFideliteLocale = "True|0|"
                Using f As New frmOptionsExt
                    ' The two steps run in order: the loyalty default first, then Cancel.
                    Using driver As New DialogDriver(
                            Sub() DialogDriver.Find(Of Button)(f, "btDefaultFidel").PerformClick(),
                            Sub() DialogDriver.Find(Of Button)(f, "btCancel").PerformClick())
                        Assert.Equal(DialogResult.Cancel, f.ShowDialog())
                    End Using
                End Using
                ' The formula starts as True|0| and must read 0| afterwards: the Cancel does not
                ' take it back to its earlier value.
                Assert.Equal("0|", slBase.defs.MyPoste.FormuleFideliteLocale)
            Finally
                slBase.defs.gAccessRights = savedRights
            End Try
        End Sub

    End Class

End Namespace
