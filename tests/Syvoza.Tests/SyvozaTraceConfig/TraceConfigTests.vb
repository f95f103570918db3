Imports System.Diagnostics
Imports System.Windows.Forms
Imports Syvoza.slConfigMgr
Imports Syvoza.slTools
Imports Syvoza.TraceConfig

' The three jobs of SyvozaTraceConfig, through its own forms. They read and write in the working
' folder and in the trace config file, as the program does.
<Collection("slTools trace")>
Public Class TraceConfigTests

    ''' <summary>
    ''' The {0} placeholder fills both the enable and traceFlow values: Format with 0 turns them
    ''' off, and with -1 turns them on. indentsize 2 and the listener are there so tests can check
    ''' that settings the form does not show survive, and so a launched program can send its trace.
    ''' </summary>
    Private Const CaisseConfig As String = "<?xml version=""1.0""?><configuration><appSettings><add key=""DisplayExceptions"" value="""" /></appSettings>" &
        "<system.diagnostics><switches><add name=""enable"" value=""{0}"" /><add name=""traceLevel"" value=""2"" /><add name=""traceFlow"" value=""{0}"" /></switches>" &
        "<trace autoflush=""false"" indentsize=""2""><listeners><add name=""syvoza"" type=""Syvoza.slMiscCS.DebugTraceListener, SyvozaslMiscCS"" /></listeners></trace></system.diagnostics></configuration>"

    <Fact>
    Public Sub ModuleLevels_F5ListsProjectList_DoubleClickTogglesAndCounts_SaveWritesTheLevels()
        ' The saved levels go to a temporary file instead of the real trace file. The Finally
        ' restores the path whatever the asserts do.
        Dim savedFile As String = defs.gTraceFileName
        defs.gTraceFileName = Path.GetTempFileName()
        ' Caisse.frmVente appears twice. The modules come from two projects, so the project list
        ' must hold exactly 2 entries.
        File.WriteAllLines("ProjectList.txt", {"Caisse.frmVente", "Caisse.frmCaisse2", "slTools.TOOLS", "Caisse.frmVente"})
        Try
            Using f As New frmTraceCfg
                ' GenerateModuleList builds the list from ProjectList.txt on a form used for
                ' nothing else. A second form then shows the result.
                f.GenerateModuleList()
            End Using
            Using f As New frmTraceCfg
                f.Show()
                Assert.Equal(2, f.lstProj.ListCount)
                Assert.Equal("Caisse", f.lstProj.SelectedText)
                Assert.Equal("frmVente", f.lstMod.GetItemText(1, 0))
                f.lstMod.SelectedIndex = 1
                ' The double click sets the selected module to level 4, and the project's second
                ' column counts its modules with a level set, here 1.
                DoubleClick(f.lstMod)
                Assert.Equal("4", f.lstMod.GetItemText(1, 1))
                Assert.Equal("1", f.lstProj.GetItemText(0, 1))
                f.btSave.PerformClick()
            End Using
            ' Single fails unless exactly one line was saved: the module whose level was set.
            Dim saved As List(Of frmTraceCfg.cLine) = cXMLConfig.LoadConfig(defs.gTraceFileName, New List(Of frmTraceCfg.cLine))
            Assert.Equal("Caisse.frmVente=4", saved.Single.className & "=" & saved.Single.value)
            ' Reopened, the saved level is counted again, and a second double click sets it back to 0.
            Using f As New frmTraceCfg
                f.Show()
                ' On reopening, the saved level is counted again: 1. A second double click sets it
                ' back to 0, which brings the count down to 0.
                Assert.Equal("1", f.lstProj.GetItemText(0, 1))
                f.lstMod.SelectedIndex = 1
                DoubleClick(f.lstMod)
                Assert.Equal("0", f.lstProj.GetItemText(0, 1))
            End Using
        Finally
            ConfigurationManager.Write("ModuleList", Nothing)
            File.Delete("ProjectList.txt")
            File.Delete(defs.gTraceFileName)
            defs.gTraceFileName = savedFile
        End Try
    End Sub

    <Fact>
    Public Sub Activation_ShowsTheProgramFound_AndWritesItsOptionsBack()
        ' The lower-case config is written with both switches off. The dialog must pick Caisse,
        ' disable Detail, leave Active unticked and show the level 2.
        File.WriteAllText("caisse.exe.config", String.Format(CaisseConfig, 0))
        Try
            Using f As New frmTraceActivation
                f.Show()
                Assert.True(f.rbCaisse.Checked)
                Assert.False(f.rbDetail.Enabled)
                Assert.False(f.chkActive.Checked)
                Assert.Equal("2", f.txtLevel.Text)
                f.chkActive.Checked = True
                f.txtLevel.Text = "4"
                f.chkDisplayExc.Checked = True
                f.btOK.PerformClick()
            End Using
            Dim doc As New Xml.XmlDocument
            doc.Load("caisse.exe.config")
            Assert.Equal("-1", doc.SelectSingleNode("//add[@name='enable']/@value").Value)
            Assert.Equal("4", doc.SelectSingleNode("//add[@name='traceLevel']/@value").Value)
            ' The exceptions box must write developer into DisplayExceptions, which held an empty
            ' value.
            Assert.Equal("developer", doc.SelectSingleNode("//add[@key='DisplayExceptions']/@value").Value)
            ' Options the form does not show keep their values.
            Assert.Equal("2", doc.SelectSingleNode("//trace/@indentsize").Value)
            Assert.Equal("0", doc.SelectSingleNode("//add[@name='traceFlow']/@value").Value)
        Finally
            File.Delete("caisse.exe.config")
        End Try
    End Sub

    <Fact>
    Public Sub Listener_ShowsTheTraceOfARunningCaisse_NotThatOfOtherPrograms()
        ' A copy of this program named Caisse, whose .exe.config turns its trace on and sends it to
        ' the listener, stands for the till.
        ' In a folder of its own, with the libraries: the test folder holds the real Caisse.exe.
        Dim bin As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tc")
        ' Existing files are overwritten, so a folder left by an earlier failed run does not stop
        ' the copy.
        Directory.CreateDirectory(bin)
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory).Where(Function(x) x.EndsWith(".dll") OrElse x.EndsWith("SyvozaTraceConfig.exe"))
            File.Copy(f, Path.Combine(bin, Path.GetFileName(f)), True)
        Next
        Dim exe As String = Path.Combine(bin, "Caisse.exe")
        ' The program copied under the name Caisse gets a config with trace on. Trace.Config.xml
        ' sets level 4 for its MyApplication class, so its startup's entry and exit lines are
        ' traced.
        File.Copy(Path.Combine(bin, "SyvozaTraceConfig.exe"), exe, True)
        File.WriteAllText(exe & ".config", String.Format(CaisseConfig, -1))
        File.WriteAllText(Path.Combine(bin, "Trace.Config.xml"), "<ArrayOfCLine><cLine><className>Syvoza.TraceConfig.My.MyApplication</className><value>4</value></cLine></ArrayOfCLine>")
        ' This process sends its own line through the same kind of listener. That line must not
        ' appear, because it does not come from a Caisse program.
        Dim sender As New Syvoza.slMiscCS.DebugTraceListener
        Dim caisse As Process = Nothing
        Try
            Using f As New frmListener
                f.Show()
                Trace.Listeners.Add(sender)
                Trace.WriteLine("ligne du test")
                caisse = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .WorkingDirectory = bin})
                ' Messages are pumped for up to 30 seconds until the child's startup exit line
                ' arrives. The assert then expects the entry and exit lines next to each other,
                ' separated by a line feed.
                Dim limit As Date = Now.AddSeconds(30)
                While Not f.rtbTrace.Text.Contains("<- MyApplication.MyApplication_Startup") AndAlso Now < limit
                    Application.DoEvents()
                End While
                Assert.Contains("-> MyApplication.MyApplication_Startup" & vbLf & "<- MyApplication.MyApplication_Startup", f.rtbTrace.Text)
                Assert.DoesNotContain("ligne du test", f.rtbTrace.Text)

                ' Stop turns the menu item into Démarrer, and Clean empties the trace box.
                f.mniStop.PerformClick()
                Assert.Equal("Démarrer", f.mniStop.Text)
                f.mniClean.PerformClick()
                Assert.Equal("", f.rtbTrace.Text)
            End Using
        Finally
            ' The listener is removed from the process-wide Trace.Listeners so later tests do not
            ' send to it. The child is killed only if it was started, and then the folder is
            ' deleted.
            Trace.Listeners.Remove(sender)
            If caisse IsNot Nothing Then caisse.Kill()
            Directory.Delete(bin, True)
        End Try
    End Sub

    Private Shared Sub DoubleClick(ByVal ctl As Control)
        ' OnDoubleClick is protected, so reflection calls it on the control. This raises
        ' DoubleClick as a user's double click would, with no mouse input.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, {EventArgs.Empty})
    End Sub

End Class
