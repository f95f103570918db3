Imports System.Net
Imports System.Threading
Imports System.Windows.Forms
Imports Syvoza.slConnect
Imports Syvoza.slTools

Namespace SyvozaslConnect

    ''' <summary>
    ''' slConnect keeps its settings in the globals gDBConfigMgr and gTxMgr, so these tests run
    ''' one after the other.
    ''' </summary>
    <Collection("SyvozaslConnect")>
    Public Class SlConnectTests

        ' ---- Jobs ----

        <Fact>
        Public Sub DBMgr_EmptyFieldShowsMessageAndKeepsDialogOpen_ThenSetsServerAndDatabase()
            ' With server and database cleared, the dialog shows its own defaults, (local) and
            ' Detail, as the assert below checks.
            gDBConfigMgr.server = Nothing
            gDBConfigMgr.database = Nothing
            Using dlg As New frmDBMgr
                ' Find searches child controls recursively by name and takes the first match.
                Dim tbServer = DialogDriver.Find(Of TextBox)(dlg, "tbServerName")
                Dim tbDB = DialogDriver.Find(Of TextBox)(dlg, "tbDBName")
                Dim btOK = DialogDriver.Find(Of Button)(dlg, "btOK")
                Dim defaults As String = Nothing, stillOpen As Boolean
                ' The driver runs each step on a timer tick inside the modal loop of ShowDialog.
                ' The first OK click on an empty server raises a message box, which the driver
                ' answers, and the second step then finds the dialog still open.
                Using driver As New DialogDriver(
                        Sub()
                            defaults = tbServer.Text & "|" & tbDB.Text
                            tbServer.Text = ""
                            btOK.PerformClick()
                        End Sub,
                        Sub()
                            stillOpen = dlg.Visible
                            tbServer.Text = "srv1"
                            tbDB.Text = "Sales"
                            btOK.PerformClick()
                        End Sub)
                    ' ShowDialog returns OK only after the second, complete click.
                    Assert.Equal(DialogResult.OK, dlg.ShowDialog())
                    Assert.Equal("(local)|Detail", defaults)
                    Assert.True(stillOpen)
                    Assert.Single(driver.Messages)
                    Assert.Contains("Vous devez entrer un nom de serveur", driver.Messages(0))
                End Using
            End Using
            ' The dialog has written both values into the global gDBConfigMgr by the time it
            ' closes.
            Assert.Equal("srv1", gDBConfigMgr.server)
            Assert.Equal("Sales", gDBConfigMgr.database)
        End Sub

        <Fact>
        Public Sub ConnectionError_ButtonsReturnIgnoreAbortRetry_AndShowTheErrorText()
            ' Each button gets a new dialog, because a click closes the one it is on.
            For Each bt In {"btDisconnected", "btQuit", "btChangeCxParam"}
                Using dlg As New frmConnectionError
                    Dim errorText As String = Nothing
                    Using driver As New DialogDriver(
                            Sub()
                                errorText = DialogDriver.Find(Of Label)(dlg, "lblErrorType").Text
                                DialogDriver.Find(Of Button)(dlg, bt).PerformClick()
                            End Sub)
                        ' Offline work maps to Ignore, quit maps to Abort, and changing the
                        ' connection settings maps to Retry.
                        Dim expected = If(bt = "btDisconnected", DialogResult.Ignore, If(bt = "btQuit", DialogResult.Abort, DialogResult.Retry))
                        ' The first argument true allows offline work. The test that passes False
                        ' finds the offline button hidden.
                        Assert.Equal(expected, dlg.ShowDialog(True, ConnectionStatus.ClientComputerDisconnected))
                    End Using
                    ' The label shows the same text that GetConnexionErrorStr gives for the status
                    ' passed in.
                    Assert.Equal(cTools.GetConnexionErrorStr(ConnectionStatus.ClientComputerDisconnected), errorText)
                End Using
            Next
        End Sub

        <Fact>
        Public Sub FileTransfer_DownloadsFromTheServerFolder_AndReportsEachFile()
            ' A unique folder per run keeps earlier downloads out of the file count.
            Dim dest = Path.Combine(Path.GetTempPath(), "slConnect_dl_" & Guid.NewGuid.ToString("N"))
            Using server As New FileServer()
                Dim results As New List(Of DownloadFinishedEventArgs)
                Using frm As New frmFileTransfer("localhost", "Images")
                    AddHandler frm.DownloadFinished, Sub(s, e) results.Add(e)
                    frm.Show()
                    Dim files As New Hashtable From {{"a.jpg", 1L}, {"missing.jpg", 2L}}
                    ' The asserts that follow expect every DownloadFinished event to have fired by
                    ' the time StartDownload returns.
                    frm.StartDownload(files, dest)
                    Assert.False(frm.TransferCanceled)
                End Using
                Assert.Equal(2, results.Count)
                Assert.True(results.Single(Function(r) r.FileName = "a.jpg").Success)
                Dim failed = results.Single(Function(r) r.FileName = "missing.jpg")
                Assert.False(failed.Success)
                ' The 404 answer for missing.jpg is reported as a failure with error text, and no
                ' file is left for it in the destination.
                Assert.False(String.IsNullOrEmpty(failed.TransferError))
                Assert.Equal("/Images/a.jpg", server.Requests.First(Function(r) r.EndsWith("a.jpg")))
                Assert.Equal(FileServer.Content, File.ReadAllText(Path.Combine(dest, "a.jpg")))
                Assert.Equal({Path.Combine(dest, "a.jpg")}, Directory.GetFiles(dest))
            End Using
            ' The folder is deleted only after the server and the form are disposed.
            Directory.Delete(dest, True)
        End Sub

        <Fact>
        Public Sub NoServer_CheckSQLConnectionAndLoginTakeTheirErrorPaths()
            gDBConfigMgr.server = "(local)"
            gDBConfigMgr.database = "Detail"
            ' With no SQL Server at (local), the check returns SqlServerIncohrence and not an OK
            ' status.
            Assert.Equal(ConnectionStatus.SqlServerIncohrence, gTxMgr.CheckSQLConnection())
            Using driver As New DialogDriver()
                Assert.False(gTxMgr.Login("caisse1", "pw"))
                ' DoEvents gives the driver's timer a chance to answer the message box before the
                ' message count is checked.
                Application.DoEvents()
                Assert.Single(driver.Messages)
                Assert.Contains("Connexion à la base de données impossible", driver.Messages(0))
            End Using
            ' A failed login leaves isConnected false.
            Assert.False(gTxMgr.isConnected)
        End Sub

        <Fact>
        Public Sub DBOptions_SavedAndReadBack_AndGroupedPerDatabase()
            ' A random database name gets its own settings section, "DB" plus the name, so runs do
            ' not collide.
            Dim db = "T" & Guid.NewGuid.ToString("N").Substring(0, 8)
            gDBConfigMgr.server = "srv2"
            gDBConfigMgr.database = db
            gDBConfigMgr.LastUser = "Marie"
            gDBConfigMgr.SaveOptions()

            Dim opt As New cDBOptMgr
            opt.LoadOptions()
            Assert.Equal({"srv2", db, "Marie"}, {opt.server, opt.database, opt.LastUser})
            ' GetSetting reads the Visual Basic application settings, where the server is stored
            ' under the database's own section.
            Assert.Equal("srv2", GetSetting("Syvoza", "DB" & db, "ServerName"))
            Assert.NotEqual("", GetSetting("Syvoza", "Default", "DefaultDBName", ""))
            ' The per-database section is deleted so that repeated runs leave nothing behind.
            DeleteSetting("Syvoza", "DB" & db)
        End Sub

        ' ---- Rules ----

        <Fact>
        Public Sub ConnectionString_IsBuiltFromTheOptions_AndMasksThePasswordForTrace()
            Dim opt As New cDBOptMgr With {.server = "srv", .database = "Sales", .UserName = "u1", .Password = "pw"}
            Assert.Equal("Server=srv;Database=Sales;User id=u1;Password=pw", opt.cxString)
            ' The trace string is the connection string with the password replaced by ****.
            Assert.Equal("Server=srv;Database=Sales;User id=u1;Password=****", opt.tracecxString)
        End Sub

        <Fact>
        Public Sub ConnectionString_KeepsASeparatorTypedInTheUserNameOrPasswordInsideThatValue()
            Dim opt As New cDBOptMgr With {.server = "srv", .database = "Sales", .UserName = "u1;Database=master", .Password = "p;w"}
            ' Parsing with SqlConnectionStringBuilder shows how a client would read the string.
            ' The ";" inside the values must stay inside them, so the Database=master typed in the
            ' user name never overrides Sales.
            Dim cs As New System.Data.SqlClient.SqlConnectionStringBuilder(opt.cxString)
            Assert.Equal("srv", cs.DataSource)
            Assert.Equal("Sales", cs.InitialCatalog)
            Assert.Equal("u1;Database=master", cs.UserID)
            Assert.Equal("p;w", cs.Password)
        End Sub

        <Fact>
        Public Sub ConnectionError_WithoutOfflineWork_HidesTheOfflineButtonAndEnterQuits()
            Using dlg As New frmConnectionError
                ' The value starts as true, so the assert fails if the step never runs.
                Dim offlineVisible As Boolean = True
                Using driver As New DialogDriver(
                        Sub()
                            offlineVisible = DialogDriver.Find(Of Button)(dlg, "btDisconnected").Visible
                            ' Enter, through AcceptButton, is the quit button here, so the dialog
                            ' returns Abort.
                            dlg.AcceptButton.PerformClick()
                        End Sub)
                    Assert.Equal(DialogResult.Abort, dlg.ShowDialog(False, ConnectionStatus.SQLServerDisconnected))
                End Using
                Assert.False(offlineVisible)
            End Using
        End Sub

        <Fact>
        Public Sub ErrorStatusText_EachFailureGivesAnErrorText_TheOkStatusesNone()
            ' The NoError text serves as the reference that means "no error".
            Dim noError = cTools.GetConnexionErrorStr(ConnectionStatus.NoError)
            For Each s In {ConnectionStatus.ClientComputerDisconnected, ConnectionStatus.ServerComputerDisconnected,
                           ConnectionStatus.SQLServerDisconnected, ConnectionStatus.SqlServerIncohrence}
                Assert.NotEqual(noError, cTools.GetConnexionErrorStr(s))
            Next
            For Each s In {ConnectionStatus.Ok, ConnectionStatus.ConnectionOK, ConnectionStatus.Connected}
                Assert.Equal(noError, cTools.GetConnexionErrorStr(s))
            Next
        End Sub

        <Fact>
        Public Sub ProcValues_WrittenAndReplayedInOrder_AndAnotherProcIsRefused()
            Dim line As String
            Using pe As New cProcExec("AddVente")
                pe.AddParam("id", 5)
                pe.AddParam("nom", "Dupont")
                pe.AddParam("obs", DBNull.Value)
                ' total is declared without a value and gets 12.5 through ChangeParamValue.
                pe.AddParam("total")
                pe.ChangeParamValue("total", 12.5D)
                Using ms As New MemoryStream, sw As New StreamWriter(ms)
                    pe.WriteProcValues(sw)
                    ' The StreamWriter buffers, so it is flushed before the MemoryStream is read.
                    ' TrimEnd then strips the line ending.
                    sw.Flush()
                    line = Text.Encoding.UTF8.GetString(ms.ToArray()).TrimEnd()
                End Using
            End Using
            ' The second instance declares the same parameters in the same order with placeholder
            ' values, and ReadProcValues replaces them from the line.
            Using pe As New cProcExec("AddVente")
                pe.AddParam("id", 0)
                pe.AddParam("nom", "")
                pe.AddParam("obs", "x")
                pe.AddParam("total", 0D)
                Assert.True(pe.ReadProcValues(line))
                Assert.Equal(5, pe.IntParamValue("id"))
                Assert.Equal("Dupont", pe.StrParamValue("nom"))
                ' A DBNull value written out comes back as Nothing from StrParamValue.
                Assert.Null(pe.StrParamValue("obs"))
                Assert.Equal(12.5D, pe.DecParamValue("total"))
                ' Changing a parameter that was never added throws.
                Assert.Throws(Of cTools.SyvozaException)(Sub() pe.ChangeParamValue("inconnu", 1))
            End Using
            Using other As New cProcExec("AddAvoir")
                ' A line written for AddVente is refused by a cProcExec named AddAvoir.
                Assert.Throws(Of cTools.SyvozaException)(Sub() other.ReadProcValues(line))
            End Using
        End Sub

        <Fact>
        Public Sub FileTransfer_StopAfterTheFirstFile_LeavesTheRestUndownloaded()
            Dim dest = Path.Combine(Path.GetTempPath(), "slConnect_dl_" & Guid.NewGuid.ToString("N"))
            Using server As New FileServer()
                Dim finished As Integer
                Using frm As New frmFileTransfer("localhost", "/Images/")
                    AddHandler frm.DownloadFinished, Sub(s, e)
                                                         finished += 1
                                                         ' Stopping from inside the first DownloadFinished
                                                         ' handler must prevent b and c, so exactly one event
                                                         ' and one file are expected.
                                                         frm.StopDownload()
                                                     End Sub
                    frm.Show()
                    frm.StartDownload(New Hashtable From {{"a.jpg", 1L}, {"b.jpg", 2L}, {"c.jpg", 3L}}, dest)
                    Assert.True(frm.TransferCanceled)
                End Using
                Assert.Equal(1, finished)
                Assert.Single(Directory.GetFiles(dest))
            End Using
            Directory.Delete(dest, True)
        End Sub

    End Class

    ''' <summary>
    ''' The central server's HTTP folders, on this machine at the port frmFileTransfer uses:
    ''' every *.jpg but missing.jpg answers Content.
    ''' </summary>
    Friend NotInheritable Class FileServer
        Implements IDisposable

        ''' <summary>
        ''' The body returned for every file except missing.jpg.
        ''' </summary>
        Public Const Content As String = "image data"
        ''' <summary>
        ''' The server thread adds to this list while the test reads it, which is why the add takes
        ''' a lock.
        ''' </summary>
        Public ReadOnly Requests As New List(Of String)
        Private ReadOnly listener As New HttpListener

        Public Sub New()
            ' Port 3454 must be the port frmFileTransfer requests from.
            listener.Prefixes.Add("http://localhost:3454/")
            listener.Start()
            ' A background thread does not keep the test process alive if the listener is never
            ' closed.
            Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Serve()
            Try
                Do
                    ' GetContext blocks until a request arrives. Closing the listener in Dispose
                    ' makes it throw, and the Catch then ends the loop.
                    Dim ctx = listener.GetContext()
                    SyncLock Requests
                        Requests.Add(ctx.Request.Url.AbsolutePath)
                    End SyncLock
                    If ctx.Request.Url.AbsolutePath.EndsWith("missing.jpg") Then
                        ctx.Response.StatusCode = 404
                    Else
                        Dim data = Text.Encoding.UTF8.GetBytes(Content)
                        ' The length is set before the body is written, so the client knows the
                        ' body is complete.
                        ctx.Response.ContentLength64 = data.Length
                        ctx.Response.OutputStream.Write(data, 0, data.Length)
                    End If
                    ' Closing the response sends it and frees the connection for the next request.
                    ctx.Response.Close()
                Loop
            Catch ex As Exception
                ' The listener was stopped.
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class

End Namespace
