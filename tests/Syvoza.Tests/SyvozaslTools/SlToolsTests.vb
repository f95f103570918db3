Imports System.Xml.Serialization
Imports Syvoza.slTools
Imports Syvoza.slConfigMgr

' Tracer choice (CBaseTrace.GetTracePtr) and what the real tracer writes.
<Collection("slTools trace")>
Public Class SlToolsTraceTests

    ' The lines that SyvozaTraceConfig's frmTraceCfg serializes into defs.gTraceFileName.
    Private Shared Function SaveLevels(ByVal className As String, ByVal level As Integer) As String
        ' The file is returned to the caller, which sets it as defs.gTraceFileName and deletes it
        ' afterwards.
        Dim fileName As String = Path.GetTempFileName
        ' One line gives the module or class name and its trace level.
        Dim lines As New List(Of Syvoza.TraceConfig.frmTraceCfg.cLine) From {New Syvoza.TraceConfig.frmTraceCfg.cLine With {.className = className, .value = level}}
        Using fs As New FileStream(fileName, FileMode.Create)
            Call New XmlSerializer(lines.GetType()).Serialize(fs, lines)
        End Using
        Return fileName
    End Function

    <Fact>
    Public Sub GetTracePtr_GivesTheRealTracerOnlyWhenTracingIsOnAndTheCallingModuleHasALevel()
        ' The trace file name and the enable switch are global. They are saved here and restored
        ' in Finally.
        Dim savedFile As String = defs.gTraceFileName, savedEnable As Boolean = CBaseTrace.swEnable.Enabled
        ' One file gives this test module a level of 4. The other gives a level only to a
        ' different class.
        Dim traced As String = SaveLevels(CBaseTrace.ModuleName(GetType(SlToolsTraceTests)), 4)
        Dim other As String = SaveLevels("Syvoza.slTools.frmList", 4)
        Try
            CBaseTrace.swEnable.Enabled = True
            defs.gTraceFileName = traced
            ' Tracing is on and the calling module has a level, so the real tracer is returned.
            Assert.IsType(Of CTrace)(CBaseTrace.GetTracePtr)
            defs.gTraceFileName = other
            ' Tracing is on, but the file has no level for the calling module, so the dummy tracer
            ' is returned.
            Assert.IsType(Of CDummyTrace)(CBaseTrace.GetTracePtr)
            CBaseTrace.swEnable.Enabled = False
            defs.gTraceFileName = traced
            ' Tracing is off, so the dummy tracer is returned even though the module has a level.
            Assert.IsType(Of CDummyTrace)(CBaseTrace.GetTracePtr)
        Finally
            defs.gTraceFileName = savedFile
            CBaseTrace.swEnable.Enabled = savedEnable
            File.Delete(traced)
            File.Delete(other)
        End Try
    End Sub

    <Fact>
    Public Sub RealTracer_WritesFlowAndMessagesUpToTheTraceLevel_ThroughTrace()
        Dim savedLevel As TraceLevel = CBaseTrace.swLevel.Level, savedFlow As Boolean = CBaseTrace.swFlow.Enabled
        Dim sw As New StringWriter
        Dim listener As New TextWriterTraceListener(sw)
        ' The listener captures what CTrace writes through Trace into a string. It is removed in
        ' Finally so later tests do not write into it.
        Trace.Listeners.Add(listener)
        Try
            ' At Info level, TraceMsg is written but the Verbose TraceVar is dropped, so only
            ' three lines are expected.
            CBaseTrace.swLevel.Level = TraceLevel.Info
            ' The flow switch enables the "->" entry and "<-" exit lines, which are named after
            ' the calling class and method.
            CBaseTrace.swFlow.Enabled = True
            Dim tr As New CTrace
            tr.TraceFunctionEntry()
            tr.TraceMsg("Mode Hors connexion")
            tr.TraceVar("procName", "CaisseGetInfo", TraceLevel.Verbose)
            ' The exit line ends with " = " and the value passed, here 3. The message between
            ' entry and exit is indented by one Trace.IndentSize.
            tr.TraceFunctionExit(3)
            listener.Flush()
            Dim lines As String() = sw.ToString.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal({"-> SlToolsTraceTests.RealTracer_WritesFlowAndMessagesUpToTheTraceLevel_ThroughTrace",
                          New String(" "c, Trace.IndentSize) & "Mode Hors connexion",
                          "<- SlToolsTraceTests.RealTracer_WritesFlowAndMessagesUpToTheTraceLevel_ThroughTrace = 3"}, lines)
        Finally
            Trace.Listeners.Remove(listener)
            CBaseTrace.swLevel.Level = savedLevel
            CBaseTrace.swFlow.Enabled = savedFlow
        End Try
    End Sub
End Class

' Option objects kept by ConfigurationManager in the program's configuration file.
Public Class SlConfigMgrTests

    Public Structure csTestOpt
        Public serverName As String
        Public posteId As Integer
        Public level As TraceLevel
    End Structure

    <Fact>
    Public Sub ReadGivesBackWhatWriteKept_WithItsType_NothingForAnUnknownKey()
        ' The paths are taken first so that Finally can delete the files these writes create.
        Dim files As String() = {ConfigurationManager.FileFor("TestOpt"), ConfigurationManager.FileFor("DBConfig")}
        Try
            ConfigurationManager.Write("TestOpt", New csTestOpt With {.serverName = "srv", .posteId = 3, .level = TraceLevel.Warning})
            ' A Hashtable is written under its own key and must come back as a Hashtable with its
            ' int values.
            ConfigurationManager.Write("ModuleList", New Hashtable From {{"Syvoza.slTools.frmList", 0}, {"Syvoza.slTools.cTools", 4}})
            ConfigurationManager.Write("DBConfig", New csTestOpt With {.serverName = "db"})

            Dim opt As csTestOpt = CType(ConfigurationManager.Read("TestOpt"), csTestOpt)
            Assert.Equal("srv", opt.serverName)
            Assert.Equal(3, opt.posteId)
            Assert.Equal(TraceLevel.Warning, opt.level)
            Dim ht As Hashtable = CType(ConfigurationManager.Read("ModuleList"), Hashtable)
            Assert.Equal(2, ht.Count)
            Assert.Equal(4, ht("Syvoza.slTools.cTools"))
            ' A key that was never written reads back as Nothing.
            Assert.Null(ConfigurationManager.Read("CaisseConfig2"))
            ' The connection settings stand in a file of their own ("CaisseDBConfig.xml" for Caisse).
            Assert.EndsWith("DBConfig.xml", files(1))
            ' DBConfig is written to its own file, whose name ends in DBConfig.xml, and it reads
            ' back like any other key.
            Assert.True(File.Exists(files(1)))
            Assert.Equal("db", CType(ConfigurationManager.Read("DBConfig"), csTestOpt).serverName)
        Finally
            For Each f As String In files
                File.Delete(f)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ACorruptFile_ThrowsTheConfigurationErrorThatCaisseRecoversFrom()
        Dim fileName As String = ConfigurationManager.FileFor("TestOpt")
        Try
            ' A truncated XML document makes the file unreadable.
            File.WriteAllText(fileName, "<configuration><entry key=")
            Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() ConfigurationManager.Read("TestOpt"))
            ' The type is compared by name alone.
            Assert.Equal("ConfigurationErrorsException", ex.GetType.Name)
        Finally
            File.Delete(fileName)
        End Try
    End Sub
End Class

' Import of fixed-width files (cFileConverter with cItemDesc field types).
Public Class SlToolsFileConverterTests

    Private Shared Function Converter(ByVal lines As String) As cFileConverter
        ' Fixed format means fields are cut by width in the order they are added: 6 + 4 + 6 + 2 =
        ' 18 characters per line.
        Dim conv As New cFileConverter With {.inputIsFixedFormat = True, .inputFile = Path.GetTempFileName}
        File.WriteAllText(conv.inputFile, lines)
        conv.itemList.Add("code", New cItemDesc(6, ItemTypes.tlong))
        conv.itemList.Add("qte", New cItemDesc(4, ItemTypes.tint))
        conv.itemList.Add("prix", New cItemDesc(6, ItemTypes.tmoneyCent))
        ' The last 2 characters are declared as an empty item.
        conv.itemList.Add("skip", New cItemDescEmpty(2))
        Return conv
    End Function

    <Fact>
    Public Sub FixedWidthLines_AreConvertedByFieldType_CentsBecomeAnAmount()
        Dim outFile As String = Path.GetTempFileName
        Using conv As cFileConverter = Converter("000123  12001234XX" & vbCrLf & "000124   3    -5YY" & vbCrLf)
            conv.ProcessOutput(outFile, {"code", "qte", "prix", "skip"})
            ' "000123" stays as read. "  12" gives 12. Cents "001234" give 12.34, and "    -5"
            ' gives -0.05. CStr formats the expected amounts in the current culture.
            Assert.Equal({"000123;12;" & CStr(12.34), "000124;3;" & CStr(-0.05)}, File.ReadAllLines(outFile))
            File.Delete(conv.inputFile)
        End Using
        File.Delete(outFile)
    End Sub

    <Fact>
    Public Sub AFieldThatIsNotOfItsType_StopsTheImport()
        ' The quantity field here is " 1.5", which is not an integer.
        Using conv As cFileConverter = Converter("000123 1.5001234XX" & vbCrLf)
            Dim dict As New Dictionary(Of Long, Integer)
            Assert.ThrowsAny(Of Exception)(Sub() conv.ProcessOutput(dict, {"code", "qte"}))
            ' The failure stops the import before the line is added, so the dictionary stays
            ' empty.
            Assert.Empty(dict)
            ' A cents field also refuses a value with a decimal point.
            Assert.Throws(Of Exception)(Sub() Call New cItemDesc(ItemTypes.tmoneyCent).ProcessValue("12.5"))
            File.Delete(conv.inputFile)
        End Using
    End Sub
End Class
