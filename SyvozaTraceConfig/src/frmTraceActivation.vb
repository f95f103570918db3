' A dialog that reads trace settings from the .exe.config files of five programs in the current
' directory, lets the user edit them one program at a time, and writes them back when OK is
' clicked. Settings live in traceOpt: one CTraceOpt per program, or Nothing when that program's
' file was not found. Load reads every file and then checks the first present program's radio
' button, whose handler fills the controls. Changing the selection copies the controls back into
' the previous program's entry. OK saves the program on screen and rewrites the files.
Imports System.IO
Imports System.Xml

Public Class frmTraceActivation

    ''' <summary>
    ''' Holds one program's settings in memory between reading and writing. The field initialisers
    ''' are the defaults kept when a config lacks the matching element. No control edits indent, so
    ''' whatever value is read is written back unchanged.
    ''' </summary>
    Private Class CTraceOpt
        Public enable As Boolean = False
        Public level As Integer = 4
        Public traceFlow As Boolean = False
        Public flush As Boolean = True
        Public devException As Boolean = False
        Public indent As Integer = 4
    End Class

    ''' <summary>
    ''' Keys into traceOpt. NoProgram means nothing is selected and is never stored as a key.
    ''' </summary>
    Private Enum progList
        NoProgram
        progDetail
        progImport
        progAdmin
        progCaisse
        progEtiq
    End Enum

    ''' <summary>
    ''' Maps each program to its CTraceOpt, or to Nothing when its config file was missing. Code
    ''' that reads an entry tests for Nothing or runs only for programs whose button is enabled.
    ''' </summary>
    Private traceOpt As New Hashtable()
    ''' <summary>
    ''' The program whose settings the controls show. btOK relies on it because that program's
    ''' button is never unchecked before OK is clicked.
    ''' </summary>
    Private currentOption As progList = progList.NoProgram

    Private Sub frmTraceActivation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Picks the first program with a file, in the order Detail, Import, Admin, Caisse, Etiq.
        ' Setting Checked fires that button's CheckedChanged handler, which fills the controls. If
        ' no file is found, the option group is disabled and OK writes nothing.
        If ReadTraceOptions() Then
            If traceOpt(progList.progDetail) IsNot Nothing Then
                currentOption = progList.progDetail
                rbDetail.Checked = True
            ElseIf traceOpt(progList.progImport) IsNot Nothing Then
                currentOption = progList.progImport
                rbImport.Checked = True
            ElseIf traceOpt(progList.progAdmin) IsNot Nothing Then
                currentOption = progList.progAdmin
                rbAdmin.Checked = True
            ElseIf traceOpt(progList.progCaisse) IsNot Nothing Then
                currentOption = progList.progCaisse
                rbCaisse.Checked = True
            ElseIf traceOpt(progList.progEtiq) IsNot Nothing Then
                currentOption = progList.progEtiq
                rbEtiq.Checked = True
            End If
        Else
            gbOpt.Enabled = False
            currentOption = progList.NoProgram
        End If
    End Sub

    ''' <summary>
    ''' Stores every result, even Nothing, so that each key exists, and disables the button of any
    ''' program without a file. Returns True if at least one file was read. Hashtable.Add throws on
    ''' an existing key, so this can run only once per form.
    ''' </summary>
    Private Function ReadTraceOptions() As Boolean

        Dim retval As Boolean = False

        Dim opt As CTraceOpt

        ' Detail
        opt = ReadTraceOpt("detail.exe.config")

        traceOpt.Add(progList.progDetail, opt)
        If opt Is Nothing Then
            rbDetail.Enabled = False
        Else
            retval = True
        End If
        ' Import
        opt = ReadTraceOpt("import.exe.config")

        traceOpt.Add(progList.progImport, opt)
        If opt Is Nothing Then
            rbImport.Enabled = False
        Else
            retval = True
        End If

        ' Admin
        opt = ReadTraceOpt("admin.exe.config")

        traceOpt.Add(progList.progAdmin, opt)
        If opt Is Nothing Then
            rbAdmin.Enabled = False
        Else
            retval = True
        End If

        ' Caisse
        opt = ReadTraceOpt("caisse.exe.config")

        traceOpt.Add(progList.progCaisse, opt)
        If opt Is Nothing Then
            rbCaisse.Enabled = False
        Else
            retval = True
        End If

        ' Etiquettes
        opt = ReadTraceOpt("etiq.exe.config")

        traceOpt.Add(progList.progEtiq, opt)
        If opt Is Nothing Then
            rbEtiq.Enabled = False
        Else
            retval = True
        End If

        Return retval
    End Function

    ''' <summary>
    ''' Skips programs whose file was not read. The Import settings, read only from
    ''' import.exe.config, are also written to four variant files. WriteTraceOpt silently skips any
    ''' of these that are absent.
    ''' </summary>
    Private Sub WriteTraceOptions()
        Dim opt As CTraceOpt

        opt = traceOpt(progList.progDetail)
        If opt IsNot Nothing Then
            WriteTraceOpt(progList.progDetail, "detail.exe.config")
        End If

        opt = traceOpt(progList.progImport)
        If opt IsNot Nothing Then
            WriteTraceOpt(progList.progImport, "import.exe.config")
            WriteTraceOpt(progList.progImport, "import_150_20.exe.config")
            WriteTraceOpt(progList.progImport, "import_150_50.exe.config")
            WriteTraceOpt(progList.progImport, "import_50_20.exe.config")
            WriteTraceOpt(progList.progImport, "import_50_50.exe.config")
        End If

        opt = traceOpt(progList.progAdmin)
        If opt IsNot Nothing Then
            WriteTraceOpt(progList.progAdmin, "admin.exe.config")
        End If

        opt = traceOpt(progList.progCaisse)
        If opt IsNot Nothing Then
            WriteTraceOpt(progList.progCaisse, "caisse.exe.config")
        End If

        opt = traceOpt(progList.progEtiq)
        If opt IsNot Nothing Then
            WriteTraceOpt(progList.progEtiq, "etiq.exe.config")
        End If
    End Sub

    ''' <summary>
    ''' Paths are relative to the current directory. A missing file returns Nothing so the program
    ''' counts as absent; other load or parse errors are not caught. Each setting comes from the
    ''' first matching descendant, and an absent element leaves the default in place.
    ''' </summary>
    Private Function ReadTraceOpt(ByVal fileName As String) As CTraceOpt
        Dim doc As New XmlDocument()
        Dim node As XmlNode
        Dim retval As New CTraceOpt()

        ' With no resolver, loading does not fetch external resources referenced by the document.
        doc.XmlResolver = Nothing
        Try
            doc.Load(fileName)
        Catch ex As FileNotFoundException
            ' Application inconnue
            Return Nothing
        End Try

        node = doc.DocumentElement.SelectSingleNode("descendant::add[@name='enable']")
        If node IsNot Nothing Then
            ' CBool accepts "True"/"False" as well as numeric strings, where any nonzero value
            ' means True. So the "-1" written by WriteTraceOpt reads back as True.
            retval.enable = CBool(node.Attributes("value").Value)
        End If

        node = doc.DocumentElement.SelectSingleNode("descendant::add[@name='traceFlow']")
        If node IsNot Nothing Then
            retval.traceFlow = CBool(node.Attributes("value").Value)
        End If

        node = doc.DocumentElement.SelectSingleNode("descendant::add[@name='traceLevel']")
        If node IsNot Nothing Then
            retval.level = CInt(node.Attributes("value").Value)
        End If

        node = doc.DocumentElement.SelectSingleNode("descendant::trace")
        If node IsNot Nothing Then
            ' Only "true", in any case, turns flush on; any other text turns it off.
            If node.Attributes("autoflush").Value.ToLower() = "true" Then
                retval.flush = True
            Else
                retval.flush = False
            End If
            If node.Attributes("indentsize") IsNot Nothing Then
                retval.indent = CInt(node.Attributes("indentsize").Value)
            End If
        End If

        node = doc.DocumentElement.SelectSingleNode("descendant::add[@key = 'DisplayExceptions']")
        If node IsNot Nothing Then
            ' Only "developer", in any case, turns this on. Any other value, including the empty
            ' string WriteTraceOpt writes, means off.
            If node.Attributes("value").Value.ToLower = "developer" Then
                retval.devException = True
            Else
                retval.devException = False
            End If
        End If

        Return retval
    End Function

    ''' <summary>
    ''' Uses the same XPath queries as ReadTraceOpt and changes only attributes already present;
    ''' missing elements are not added. The document is then saved over the file it was loaded from.
    ''' </summary>
    Private Sub WriteTraceOpt(ByVal prog As progList, ByVal filename As String)
        Dim doc As New XmlDocument()
        Dim node As XmlNode
        Dim opt As CTraceOpt

        opt = CType(traceOpt(prog), CTraceOpt)
        ' Names differ by case under Mono, where Save would make a new file beside the program's own:
        ' a file named in another case (Etiq.exe.config for "etiq.exe.config") is the one written.
        If Not File.Exists(filename) Then filename = If(Array.Find(Directory.GetFiles("."), Function(f) String.Compare(Path.GetFileName(f), filename, True) = 0), filename)
        doc.XmlResolver = Nothing
        Try
            doc.Load(filename)
        Catch ex As FileNotFoundException
            ' Application inconnue
            Return
        End Try

        node = doc.DocumentElement.SelectSingleNode("descendant::add[@name='enable']")
        If node IsNot Nothing Then
            ' CInt(True) is -1 in VB, so an enabled switch is written as "-1" and a disabled one
            ' as "0".
            node.Attributes("value").Value = CStr(CInt(opt.enable))
        End If

        node = doc.DocumentElement.SelectSingleNode("descendant::add[@name='traceFlow']")
        If node IsNot Nothing Then
            node.Attributes("value").Value = CStr(CInt(opt.traceFlow))
        End If

        node = doc.DocumentElement.SelectSingleNode("descendant::add[@name='traceLevel']")
        If node IsNot Nothing Then
            node.Attributes("value").Value = opt.level.ToString
        End If

        node = doc.DocumentElement.SelectSingleNode("descendant::trace")
        If node IsNot Nothing Then
            If opt.flush Then
                node.Attributes("autoflush").Value = "true"
            Else
                node.Attributes("autoflush").Value = "false"
            End If
            If node.Attributes("indentsize") IsNot Nothing Then
                node.Attributes("indentsize").Value = opt.indent.ToString
            End If
        End If

        node = doc.DocumentElement.SelectSingleNode("descendant::add[@key = 'DisplayExceptions']")
        If node IsNot Nothing Then
            If opt.devException Then
                node.Attributes("value").Value = "developer"
            Else
                node.Attributes("value").Value = ""
            End If
        End If

        doc.Save(filename)
    End Sub

    ''' <summary>
    ''' Copies the held settings into the controls; indent has no control. Buttons of programs
    ''' without a file are disabled, so opt is expected to be non-Nothing here.
    ''' </summary>
    Private Sub DisplayConfigInfo(ByVal prog As progList)
        Dim opt As CTraceOpt

        opt = CType(traceOpt(prog), CTraceOpt)

        ' A change to chkActive here also enables or disables gbTraceDetail through
        ' chkActive_CheckedChanged.
        chkActive.Checked = opt.enable
        chkAutoFlush.Checked = opt.flush
        chkDisplayExc.Checked = opt.devException
        chkTraceFlow.Checked = opt.traceFlow
        txtLevel.Text = CStr(opt.level)
    End Sub

    ''' <summary>
    ''' The reverse of DisplayConfigInfo. It updates the CTraceOpt shared in traceOpt, not the file;
    ''' files are written only in btOK_Click.
    ''' </summary>
    Private Sub SaveConfigInfo(ByVal prog As progList)
        Dim opt As CTraceOpt

        opt = CType(traceOpt(prog), CTraceOpt)

        opt.enable = chkActive.Checked
        opt.flush = chkAutoFlush.Checked
        opt.devException = chkDisplayExc.Checked
        opt.traceFlow = chkTraceFlow.Checked
        ' Non-numeric or empty text keeps the level already held. CInt rounds decimals, so "3.6"
        ' becomes 4.
        If IsNumeric(txtLevel.Text) Then
            opt.level = CInt(txtLevel.Text)
        End If
    End Sub

    ''' <summary>
    ''' Checking a button shows that program's settings. Unchecking it, when another button takes
    ''' the selection, copies the edits back into traceOpt so they are not lost when the controls
    ''' are refilled. The four handlers below follow the same pattern.
    ''' </summary>
    Private Sub rbDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDetail.CheckedChanged
        If rbDetail.Checked Then
            DisplayConfigInfo(progList.progDetail)
            currentOption = progList.progDetail
        Else
            ' Changement d'écran
            SaveConfigInfo(progList.progDetail)
        End If
    End Sub

    Private Sub rbImport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbImport.CheckedChanged
        If rbImport.Checked Then
            DisplayConfigInfo(progList.progImport)
            currentOption = progList.progImport
        Else
            ' Changement d'écran
            SaveConfigInfo(progList.progImport)
        End If
    End Sub

    Private Sub rbCaisse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCaisse.CheckedChanged
        If rbCaisse.Checked Then
            DisplayConfigInfo(progList.progCaisse)
            currentOption = progList.progCaisse
        Else
            ' Changement d'écran
            SaveConfigInfo(progList.progCaisse)
        End If
    End Sub

    Private Sub rbEtiq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEtiq.CheckedChanged
        If rbEtiq.Checked Then
            DisplayConfigInfo(progList.progEtiq)
            currentOption = progList.progEtiq
        Else
            ' Changement d'écran
            SaveConfigInfo(progList.progEtiq)
        End If
    End Sub

    Private Sub rbAdmin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAdmin.CheckedChanged
        If rbAdmin.Checked Then
            DisplayConfigInfo(progList.progAdmin)
            currentOption = progList.progAdmin
        Else
            ' Changement d'écran
            SaveConfigInfo(progList.progAdmin)
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' The program on screen still has its edits only in the controls, because its button was
        ' never unchecked. Saving it here puts them into traceOpt before the files are written.
        ' NoProgram means no file was read, so there is nothing to save.
        If currentOption <> progList.NoProgram Then
            SaveConfigInfo(currentOption)
        End If
        ' This is the only place files are written; closing the form any other way leaves every
        ' config unchanged.
        WriteTraceOptions()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' While tracing is off, the detail options are greyed out, but their values are still kept and
    ''' written on OK.
    ''' </summary>
    Private Sub chkActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActive.CheckedChanged
        If chkActive.Checked Then
            gbTraceDetail.Enabled = True
        Else
            gbTraceDetail.Enabled = False
        End If
    End Sub
End Class
