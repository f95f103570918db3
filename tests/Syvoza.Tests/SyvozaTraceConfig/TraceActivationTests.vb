Imports Syvoza.TraceConfig

' Activation on the till's own config file, named as the built program is (Caisse.exe.config),
' while the dialog names it "caisse.exe.config".
Public Class TraceActivationTests

    <Fact>
    Public Sub Activation_SwitchesTheProgramsOwnConfig_NamedInAnotherCase_AndMakesNoLowerCaseCopy()
        ' The till's real config is read first and written back in the Finally, so the switches
        ' this test sets do not stay in it.
        Dim own As String = File.ReadAllText("Caisse.exe.config")
        Try
            Using f As New frmTraceActivation
                f.Show()
                ' The dialog must pick the till's config by itself, even though it looks for the
                ' lower-case name.
                Assert.True(f.rbCaisse.Checked)
                f.chkActive.Checked = True
                f.txtLevel.Text = "4"
                f.chkTraceFlow.Checked = True
                f.btOK.PerformClick()
            End Using
            ' The folder listing gives the names as stored, so a new lower-case copy would show
            ' here even where a case-insensitive file system would open either name.
            Assert.DoesNotContain("caisse.exe.config", Directory.GetFiles(".").Select(Function(x) Path.GetFileName(x)))
            Dim doc As New Xml.XmlDocument
            doc.Load("Caisse.exe.config")
            ' Ticking the two boxes must store -1 in the enable and traceFlow switches, next to
            ' the level 4 that was typed.
            Assert.Equal("-1", doc.SelectSingleNode("//add[@name='enable']/@value").Value)
            Assert.Equal("4", doc.SelectSingleNode("//add[@name='traceLevel']/@value").Value)
            Assert.Equal("-1", doc.SelectSingleNode("//add[@name='traceFlow']/@value").Value)
        Finally
            File.WriteAllText("Caisse.exe.config", own)
        End Try
    End Sub

    <Fact>
    Public Sub Activation_OpensAConfigWithoutIndentSize_AndAnEmptyLevelKeepsTheOldOne()
        Dim own As String = File.ReadAllText("Caisse.exe.config")
        ' This detail config has switches but no indentsize on its trace element. The dialog must
        ' pick Detail and show its level 2.
        File.WriteAllText("detail.exe.config", "<?xml version=""1.0""?><configuration><system.diagnostics><switches>" &
            "<add name=""enable"" value=""0"" /><add name=""traceLevel"" value=""2"" /></switches><trace autoflush=""true"" /></system.diagnostics></configuration>")
        Try
            Using f As New frmTraceActivation
                f.Show()
                Assert.True(f.rbDetail.Checked)
                Assert.Equal("2", f.txtLevel.Text)
                f.chkActive.Checked = True
                ' An empty level must leave the stored 2 in place. Saving must not add an
                ' indentsize the file never had.
                f.txtLevel.Text = ""
                f.btOK.PerformClick()
            End Using
            Dim doc As New Xml.XmlDocument
            doc.Load("detail.exe.config")
            Assert.Equal("-1", doc.SelectSingleNode("//add[@name='enable']/@value").Value)
            Assert.Equal("2", doc.SelectSingleNode("//add[@name='traceLevel']/@value").Value)
            Assert.Null(doc.SelectSingleNode("//trace/@indentsize"))
        Finally
            File.Delete("detail.exe.config")
            File.WriteAllText("Caisse.exe.config", own)
        End Try
    End Sub

End Class
