Imports System.Diagnostics
Imports System.Windows.Forms
Imports Syvoza.Caisse
Imports Syvoza.slBase
Imports Syvoza.slConfigMgr
Imports Syvoza.Tests.SyvozaslConnect

Namespace SyvozaCaisse

    ''' <summary>
    ''' The till program: its options file, its start (as a process, where the application
    ''' framework runs Load), the connection step of frmCaisse2 against a server that does not
    ''' answer, and the user level command.
    ''' </summary>
    Public Class CaisseTests
        Implements IDisposable

        ''' <summary>
        ''' All three files lie in the start-up folder, where the options manager reads and writes
        ''' them: the tests below write the first two and expect the backup to appear there. Dispose
        ''' deletes all three, so each test starts with no database settings file, options file or
        ''' backup left by an earlier one.
        ''' </summary>
        Private ReadOnly dbConfig As String = Path.Combine(Application.StartupPath, "CaisseDBConfig.xml")
        Private ReadOnly config As String = Path.Combine(Application.StartupPath, "CaisseConfig.xml")
        Private ReadOnly backup As String = Path.Combine(Application.StartupPath, "CaisseConfig.backup.xml")

        ''' <summary>frmCaisse2 with its connection step open to the test, as -S/-d feed it.</summary>
        Private Class Till
            Inherits frmCaisse2
            ''' <summary>
            ''' Start fills the two fields that -S and -d would set, naming a host under the
            ''' reserved .invalid domain, which cannot resolve, so the connection fails and
            ''' frmConnectionError opens. The Boolean from Connect(posteId, True) tells whether the
            ''' start may go on.
            ''' </summary>
            Public Function Start(posteId As Integer) As Boolean
                commandLineServerName = "nohost.invalid"
                commandLineDatabaseName = "Detail"
                Return Connect(posteId, True)
            End Function
        End Class

        ''' <summary>
        ''' xUnit builds a new instance for each test and disposes it afterwards, so this undoes
        ''' every test's files, the three configuration keys it may have written, and the global
        ''' poste.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' File.Delete does nothing when the file is absent, so tests that never created one of
            ' these files need no guard here.
            For Each f In {dbConfig, config, backup}
                File.Delete(f)
            Next
            For Each key In {"CaisseConfig", "CaisseConfig2", "PosteInfo"}
                ConfigurationManager.Write(key, Nothing)
            Next
            ' MyPoste is shared global state that Connect sets in the offline test; resetting it
            ' keeps that poste from reaching later tests.
            slBase.defs.MyPoste = Nothing
        End Sub

        ''' <summary>
        ''' Two separate managers are used, so the second LoadOptions can only get the values from
        ''' the files. Both files start as an empty configuration element. 123456789012 is above the
        ''' Int32 limit of 2147483647, so reading it back unchanged shows LastIdArt keeps all 64
        ''' bits. The backup must exist once SaveOptions has run.
        ''' </summary>
        <Fact>
        Public Sub OptionsSavedAndReadBack_TheConfigBackedUpOnce()
            File.WriteAllText(dbConfig, "<configuration />")
            File.WriteAllText(config, "<configuration />")
            Dim mgr As New cCaisseOptMgr
            mgr.LoadOptions()
            mgr.PosteId = 5
            mgr.LastIdArt = 123456789012L
            mgr.GlobalOpt = "0101"
            mgr.CurrentInterface = InterfaceLanguage.English
            mgr.SaveOptions()

            Dim again As New cCaisseOptMgr
            again.LoadOptions()
            Assert.Equal(5, again.PosteId)
            Assert.Equal(123456789012L, again.LastIdArt)
            Assert.Equal("0101", again.GlobalOpt)
            Assert.Equal(InterfaceLanguage.English, again.CurrentInterface)
            Assert.True(File.Exists(backup))
        End Sub

        <Fact>
        Public Sub WithoutDatabaseSettings_TheOldKeyMovesToTheNewOne()
            ' Only the old CaisseConfig key is written, and there is no database settings file.
            ' LoadOptions is expected to carry posteId 12 over to CaisseConfig2.
            ConfigurationManager.Write("CaisseConfig", New cCaisseOptMgr.csOpt With {.posteId = 12, .globalOpt = "11"})

            Dim mgr As New cCaisseOptMgr
            mgr.LoadOptions()
            Assert.Equal(12, mgr.PosteId)
            Assert.Equal(12, CType(ConfigurationManager.Read("CaisseConfig2"), cCaisseOptMgr.csOpt).posteId)
            ' After the move, the old key still reads as a csOpt, but with posteId 0 instead of
            ' 12.
            Assert.Equal(0, CType(ConfigurationManager.Read("CaisseConfig"), cCaisseOptMgr.csOpt).posteId)
        End Sub

        <Fact>
        Public Sub WithoutDatabaseSettings_TheSavedOptionsAreReadBackAtTheNextStart()
            ' A till started with -S/-d keeps no CaisseDBConfig.xml beside its options file.
            File.WriteAllText(config, "<configuration />")
            ' Only the options file exists. Reading back 5 and 42 shows that a save without
            ' database settings lands where the next LoadOptions looks.
            Dim mgr As New cCaisseOptMgr
            mgr.LoadOptions()
            mgr.PosteId = 5
            mgr.LastIdArt = 42
            mgr.SaveOptions()

            Dim again As New cCaisseOptMgr
            again.LoadOptions()
            Assert.Equal(5, again.PosteId)
            Assert.Equal(42L, again.LastIdArt)
        End Sub

        <Fact>
        Public Sub Start_LoadsTheOptionsAndWaitsInTheDatabaseSettings()
            ' The program runs as a separate process so that its real start runs. Each .dll and
            ' each file whose name starts with Caisse.exe (the .exe and its .config) go to a fresh
            ' temporary folder, so the options file the program writes stays apart from the test
            ' folder's.
            Dim dir = Path.Combine(Path.GetTempPath(), "caisse_" & Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(dir)
            For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory).Where(Function(x) x.EndsWith(".dll") OrElse Path.GetFileName(x).StartsWith("Caisse.exe"))
                File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
            Next
            ' The .exe path is quoted so a temporary path with spaces stays one argument. The
            ' environment variable is set for the child process only.
            Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(dir, "Caisse.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = dir}
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p = Process.Start(psi)
                Try
                    Dim opts = Path.Combine(dir, "CaisseConfig.xml")
                    Dim sw = Stopwatch.StartNew()
                    ' This polls every 200 ms until the options file exists and holds
                    ' CaisseConfig2, meaning the program's LoadOptions has saved. After 60 seconds
                    ' the loop gives up and the assert below fails instead of waiting forever.
                    While Not (File.Exists(opts) AndAlso File.ReadAllText(opts).Contains("CaisseConfig2")) AndAlso sw.Elapsed.TotalSeconds < 60
                        Threading.Thread.Sleep(200)
                    End While
                    ' The extra 2 seconds leave time for the process to exit if the start failed
                    ' after saving. HasExited still False means it is waiting in the database
                    ' dialog.
                    Threading.Thread.Sleep(2000)
                    ' No database is configured: the start stops in frmDBMgr, waiting for the user.
                    Assert.True(File.ReadAllText(opts).Contains("CaisseConfig2"))
                    Assert.False(p.HasExited)
                Finally
                    ' The process is killed only if it is still running, and WaitForExit lets it
                    ' release its files before the folder is deleted.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit()
                    Directory.Delete(dir, True)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub ConnectionError_OfflineStartsFromTheSavedPoste()
            ' The saved PosteInfo stands for the poste an earlier online start kept. Clicking
            ' btDisconnected must make Start return True with MyPoste marked NoConnection and
            ' carrying that name and IdMag 3.
            ConfigurationManager.Write("PosteInfo", New cBasePoste.gPosteInfo With {.m_posteName = "Caisse_2", .m_idMag = 3})
            Using till As New Till
                Dim ok As Boolean
                ' The driver's step acts on the error dialog while Start is blocked in it. Leaving
                ' the Using block ends the driver before the asserts run.
                Using driver As New DialogDriver(ClickWhenOpen("btDisconnected"))
                    ok = till.Start(7)
                End Using
                Assert.True(ok)
                Assert.True(slBase.defs.MyPoste.NoConnection)
                Assert.Equal("Caisse_2", slBase.defs.MyPoste.PosteName)
                Assert.Equal(3, slBase.defs.MyPoste.IdMag)
            End Using
        End Sub

        <Fact>
        Public Sub ConnectionError_QuitEndsTheStart_NewSettingsOpenTheDatabaseDialog()
            ' The same Till is started twice. With btQuit, Start returns False. With
            ' btChangeCxParam, the database dialog opens, the second step cancels it, and Start
            ' again returns False.
            Using till As New Till
                Using driver As New DialogDriver(ClickWhenOpen("btQuit"))
                    Assert.False(till.Start(7))
                End Using
                ' The quit leaves a message that would close the next modal dialog at once. Taking
                ' it here lets the second start's dialogs stay open.
                TakeTheQuitMessage()
                Dim dbDialogSeen As Boolean
                Using driver As New DialogDriver(ClickWhenOpen("btChangeCxParam"),
                                                 Sub()
                                                     Dim dlg = Application.OpenForms.OfType(Of slConnect.frmDBMgr)().First()
                                                     dbDialogSeen = True
                                                     ' Setting DialogResult on a form shown modally
                                                     ' closes it with that result, here Cancel.
                                                     dlg.DialogResult = DialogResult.Cancel
                                                 End Sub)
                    Assert.False(till.Start(7))
                End Using
                TakeTheQuitMessage()
                ' dbDialogSeen shows that the False came after the settings dialog opened, not
                ' from Start failing before it.
                Assert.True(dbDialogSeen)
            End Using
        End Sub

        <Fact>
        Public Sub UserLevel_TheAdminPasswordRaisesTheLevel()
            ' Access rights are global and may already be loaded by another test, so they are
            ' loaded only when the Admin password is missing from the table.
            If Not slBase.defs.gAccessRights.PassTable.ContainsKey(AccessLevel.Admin) Then slCommun.Utils.LoadAccessRights()
            Using till As New Till
                Using driver As New DialogDriver(
                        Sub()
                            Dim entry = Application.OpenForms.OfType(Of slTools.frmEnterName)().First()
                            DialogDriver.Find(Of TextBox)(entry, "tbName").Text = "Admin"
                            DialogDriver.Find(Of Button)(entry, "btOK").PerformClick()
                        End Sub)
                    ' The menu opens frmEnterName. The driver types Admin and clicks OK. Single
                    ' then requires exactly one message, and that message must name level 1.
                    till.mnuOptLevel.PerformClick()
                    Assert.Equal(AccessLevel.Admin, slBase.defs.gAccessRights.GetLevel)
                    Assert.Contains("Vous êtes en niveau d'utilisation 1", driver.Messages.Single())
                End Using
            End Using
        End Sub

        ''' <summary>Application.Exit leaves a quit message that ends the next modal loop: this loop takes it.</summary>
        Private Shared Sub TakeTheQuitMessage()
            ' The throwaway form's ShowDialog returns either on the pending quit message or on the
            ' driver's Close. Either way the loop ends without a user.
            Using f As New Form
                Using driver As New DialogDriver(Sub() f.Close())
                    f.ShowDialog()
                End Using
            End Using
        End Sub

        ''' <summary>A driver step that waits for frmConnectionError (the server takes its time to fail), then clicks one of its buttons.</summary>
        Private Shared Function ClickWhenOpen(button As String) As Action
            ' The dialog appears only once the server fails to answer, so this polls for up to 60
            ' seconds, calling DoEvents every 50 ms so the start can keep running. If the form
            ' never opens, First throws and the test fails instead of clicking nothing.
            Return Sub()
                       Dim sw = Stopwatch.StartNew()
                       While Not Application.OpenForms.OfType(Of slConnect.frmConnectionError)().Any() AndAlso sw.Elapsed.TotalSeconds < 60
                           Application.DoEvents()
                           Threading.Thread.Sleep(50)
                       End While
                       DialogDriver.Find(Of Button)(Application.OpenForms.OfType(Of slConnect.frmConnectionError)().First(), button).PerformClick()
                   End Sub
        End Function

    End Class

End Namespace
