' Implements a message inbox window that lists the messages addressed to the current post, with
' icons for sender type and read state, and shows the selected message's text. FillGrid reloads
' DSMessage, which DSMessage_BeforeFill filters to this post. It then turns each sender id into a
' name and a sender type by looking it up in dvPoste. Moving to another row calls ReadMessage,
' which shows the text, marks the message read and enables or disables the answer and
' previous-message buttons. The buttons delete ticked messages, answer, write, show the earlier
' message or print it.
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slConnect

Public Class frmMessage

    ''' <summary>
    ''' Values are written into the typeSender column and used as keys of imageMapTypeSender, so
    ''' each value needs an image entry there.
    ''' </summary>
    Private Enum TypeEmetteurEnum
        Admin
        Detail
        Caisse
    End Enum
    ''' <summary>
    ''' Used as grid column indexes, so the order must match myColList: id is column 0, typeSender
    ''' 1, read 2 and so on up to title 8, with lastCol equal to the 9 descriptors.
    ''' </summary>
    Public Enum colDef
        id
        typeSender
        read
        sel
        dateMsg
        idSend
        idPrevMsg
        nomSend
        title
        lastCol
    End Enum

    ''' <summary>
    ''' Descriptors are listed in colDef order; id, idSend and idPrevMsg are hidden, and sel is the
    ''' checkbox column that DeleteMessages reads.
    ''' </summary>
    Private myColList As cGridColDesc() = New cGridColDesc() _
        {New cGridColDesc("id", cGridColDesc.gridColType.Hidden, 1), _
         New cGridColDesc("  ", GetType(Object)), _
         New cGridColDesc(My.Resources.Resources.ButtonEtat, GetType(Object)), _
         New cGridColDesc(My.Resources.Resources.ButtonDel, cGridColDesc.gridColType.CheckBox, 4), _
         New cGridColDesc(My.Resources.Resources.TitleDate, cGridColDesc.gridColType.DateTime), _
         New cGridColDesc("idSend", cGridColDesc.gridColType.Hidden, 1), _
         New cGridColDesc("idPrevMsg", cGridColDesc.gridColType.Hidden, 1), _
         New cGridColDesc(My.Resources.Resources.TitleEnvoyePar, cGridColDesc.gridColType.txt), _
         New cGridColDesc(My.Resources.Resources.TitleTitre, cGridColDesc.gridColType.txt, 8)}

    Private imageMapTypeSender As Hashtable = New Hashtable()
    Private imageMapStatus As Hashtable = New Hashtable()

    Public Sub New()
        InitializeComponent()
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        fgAllowEdit = True
        hasTotalRow = False
        colList = myColList
        handleRowColChange = False
        SetIcon(My.Resources.mail_write_16)
    End Sub
    Protected Overrides Sub PostInitializeDialog()

        ' Keys are the enum values that FillGrid stores in column 1, so the sender column shows
        ' only a centred icon.
        imageMapTypeSender.Add(TypeEmetteurEnum.Admin, My.Resources.admin_16)
        imageMapTypeSender.Add(TypeEmetteurEnum.Detail, My.Resources.Detail_16)
        imageMapTypeSender.Add(TypeEmetteurEnum.Caisse, My.Resources.Caisse_16)
        fgResult.Cols(1).ImageMap = imageMapTypeSender
        fgResult.Cols(1).ImageAndText = False
        fgResult.Cols(1).ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

        ' Keys 0 and 1 match the read column, which FillGrid fills with Math.Abs of lu so that a
        ' true value converting to -1 still maps to key 1.
        imageMapStatus.Add(0, My.Resources.mailclose_16)
        imageMapStatus.Add(1, My.Resources.mailopen_16)
        fgResult.Cols(2).ImageMap = imageMapStatus
        fgResult.Cols(2).ImageAndText = False
        fgResult.Cols(2).ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

    End Sub

    ''' <summary>
    ''' Adds this form's buttons to the base enabling; ReadMessage may later disable answer and
    ''' previous-message for a given row.
    ''' </summary>
    Protected Overrides Sub EnableActionButtons(ByVal enabled As Boolean)
        MyBase.EnableActionButtons(enabled)
        btAnswer.Enabled = enabled
        btDelete.Enabled = enabled
        btShowPreviousMsg.Enabled = enabled
        btPrintMessage.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Empties and drops both icon maps before the base close runs.
    ''' </summary>
    Protected Overrides Sub CloseForm()
        imageMapTypeSender.Clear()
        imageMapTypeSender = Nothing
        imageMapStatus.Clear()
        imageMapStatus = Nothing
        MyBase.CloseForm()
    End Sub

    ''' <summary>
    ''' Returns the number of messages loaded; with none it clears the text box and buttons and
    ''' returns 0.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer
        Dim i As Integer
        Dim r As C1.Win.C1FlexGrid.Row
        Dim row As C1.Data.C1DataRow
        Dim typeSender As TypeEmetteurEnum

        ' Refills the whole dataset; DSMessage_BeforeFill adds the recipient filter during this
        ' Fill.
        BeginDatabaseSearch()
        Me.DSMessage.Clear()
        Me.DSMessage.Fill()
        EndDatabaseSearch()

        If Me.dvMessage.Count = 0 Then
            ClearMessage()
            Return Me.dvMessage.Count
        End If

        For i = 0 To dvMessage.Count - 1
            Dim idxPosteSend As Integer
            Dim nomPosteSend As String
            ' Progress is a fraction of the rows done, e.g. row 5 of 20 gives 0.25.
            StepProgressBar(i / dvMessage.Count)
            row = dvMessage.Item(i)
            r = fgResult.Rows.Add()

            ' Sender id 0 means the administrator; an id missing from dvPoste gets the name
            ' "?????" with the admin icon; a known post with no idMag is Detail, otherwise Caisse.
            If CInt(row.Item("idpostesend")) = 0 Then
                nomPosteSend = My.Resources.TxtAdministrateur
                typeSender = TypeEmetteurEnum.Admin
            Else
                idxPosteSend = dvPoste.Find(row.Item("idPosteSend"))
                If idxPosteSend < 0 Then
                    nomPosteSend = "?????"
                    typeSender = TypeEmetteurEnum.Admin
                Else
                    nomPosteSend = CStr(dvPoste.Item(idxPosteSend).Item("description"))
                    If dvPoste.Item(idxPosteSend).Item("idMag") Is DBNull.Value Then
                        typeSender = TypeEmetteurEnum.Detail
                    Else
                        typeSender = TypeEmetteurEnum.Caisse
                    End If
                End If
            End If
            r(colDef.id) = row.Item("id")
            r(colDef.dateMsg) = row.Item("dateMsg")
            r(colDef.idPrevMsg) = row.Item("idPrevMessage")
            r(colDef.idSend) = row.Item("idPosteSend")
            r(colDef.nomSend) = nomPosteSend
            r(colDef.typeSender) = typeSender
            r(colDef.read) = Math.Abs(CInt(row.Item("lu")))
            r(colDef.title) = row.Item("title")
        Next
        Return dvMessage.Count
    End Function

    Protected Overrides Sub ChangeRowPosition()
        ReadMessage()
    End Sub

    Private Sub ReadMessage()
        ' Static, so it keeps its value between calls, starting at -1; returning to the row
        ' already shown skips reloading the text and re-marking it as read.
        Static currentMessage As Integer = -1
        Dim id As Integer

        ' Column 0 is colDef.id.
        id = CInt(fgResult.Item(fgResult.Row, 0))

        If currentMessage = id Then
            Return
        Else
            currentMessage = id
        End If

        ' The full text is not held in the grid, so the row is looked up in dvMessage by its id.
        tbMessage.Text = CStr(dvMessage.Item(dvMessage.Find(currentMessage))("message"))
        ' Marks the message read in the database, then sets the read column to 1 so the icon turns
        ' to open without a reload.
        SqlUtils.ExecSimpleProc("MessageRead", "id", currentMessage)
        fgResult.Item(fgResult.Row, 2) = 1

        ' Column 6 is idPrevMsg; an empty cell means there is no earlier message to show.
        If fgResult.Item(fgResult.Row, 6) Is Nothing Then
            btShowPreviousMsg.Enabled = False
        Else
            btShowPreviousMsg.Enabled = True
        End If

        ' Messages from the administrator (sender 0) cannot be answered.
        If CInt(fgResult.Item(fgResult.Row, colDef.idSend)) = 0 Then
            btAnswer.Enabled = False
        Else
            btAnswer.Enabled = True
        End If

    End Sub

    Private Sub ClearMessage()

        Me.tbMessage.Text = ""
        Me.btShowPreviousMsg.Enabled = False
        Me.btAnswer.Enabled = False
    End Sub

    ''' <summary>
    ''' Starts at row 1, skipping row 0, and deletes each ticked message with its own procedure
    ''' call; the list is searched again only when at least one was deleted.
    ''' </summary>
    Private Sub DeleteMessages()
        Dim i As Integer
        Dim count As Integer

        count = 0

        For i = 1 To fgResult.Rows.Count - 1
            If CBool(fgResult.Item(i, colDef.sel)) Then
                count += 1
                SqlUtils.ExecSimpleProc("DeleteMessage", "id", CInt(fgResult.Item(i, colDef.id)))
            End If
        Next
        If count <> 0 Then
            ProcessStartSearch()
        End If

    End Sub

    ''' <summary>
    ''' Passes the sender as recipient, this message's id as the one being answered, and the
    ''' sender's name.
    ''' </summary>
    Private Sub AnswerMessage()
        Using fr As New slCommun.frmMessageCreate
            fr.ShowDialog(CInt(fgResult.Item(fgResult.Row, colDef.idSend)), CInt(fgResult.Item(fgResult.Row, colDef.id)), CStr(fgResult.Item(fgResult.Row, colDef.nomSend)))
        End Using
    End Sub

    ''' <summary>
    ''' Uses no instance state, so it is Shared; the dialog starts empty.
    ''' </summary>
    Private Shared Sub NewMessage()
        Using fr As New slCommun.frmMessageCreate
            fr.ShowDialog()
        End Using
    End Sub

    Private Sub ShowPreviousMessage()
        Dim idPrevMsg As Integer

        ' Read from the hidden idPrevMsg column of the current row.
        idPrevMsg = fgResult.Item(fgResult.Row, colDef.idPrevMsg)

        ' GetMessage returns date, title (up to 50 characters) and text (up to 1024) as output
        ' parameters.
        Using cProcExec As New cProcExec("GetMessage")

            cProcExec.AddParam("id", idPrevMsg)
            cProcExec.AddParam("dateMsg", Now, ParameterDirection.Output)
            cProcExec.AddParam("title", "", 50, ParameterDirection.Output)
            cProcExec.AddParam("msg", "", 1024, ParameterDirection.Output)

            cProcExec.Exec()

            ' An empty title is taken to mean the earlier message no longer exists, so a warning
            ' is shown instead of the dialog.
            If cProcExec.StrParamValue("title").Length = 0 Then
                SyvozaMessage.Show(My.Resources.ErrorLeMessageDOrigineEstIntrouvable, My.Resources.ErrorIlAProbablementEteEfface, My.Resources.TitleMessagerie, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Using fr As New slCommun.frmMessageCreate
                fr.ShowDialog(cProcExec.DateParamValue("dateMsg"), cProcExec.StrParamValue("title"), cProcExec.StrParamValue("msg"))
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Prints the selected message: its title, a two-column table with received date and sender
    ''' (labels take 15% of the width), a blank line, then the text box content.
    ''' </summary>
    Private Sub PrintMessage()
        Dim row As C1.Win.C1FlexGrid.Row
        row = fgResult.Rows.Item(fgResult.Row)

        Using p As New cGridPrinter
            p.AddTitle(CStr(row(colDef.title)))
            p.DefaultLineSpacing = "1mm"
            Dim t As C1.C1Preview.RenderTable

            t = p.PrepareHeaderTable()

            t.Cols.Count = 2
            t.Cols(0).Width = New C1.C1Preview.Unit("15%parent")

            p.AddTableText(t, 0, 0, "Reçu le", cGridPrinter.PrintStyleEnum.Bold, False)
            p.AddTableText(t, 0, 1, CStr(row.Item(colDef.dateMsg)), cGridPrinter.PrintStyleEnum.Normal, False)
            p.AddTableText(t, 1, 0, "De", cGridPrinter.PrintStyleEnum.Bold, False)
            p.AddTableText(t, 1, 1, CStr(row.Item(colDef.nomSend)), cGridPrinter.PrintStyleEnum.Normal, False)
            p.AddElement(t)
            p.AddText("")
            p.AddText(tbMessage.Text)
            p.LaunchPrintDoc(My.Resources.TitleMessagerie, True, 1)

        End Using

    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Me.DeleteMessages()
    End Sub

    Private Sub btShowPreviousMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShowPreviousMsg.Click
        ShowPreviousMessage()
    End Sub

    Private Sub btAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnswer.Click
        AnswerMessage()
    End Sub

    Private Sub btNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNew.Click
        NewMessage()
    End Sub

    Private Sub btPrintMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrintMessage.Click
        PrintMessage()
    End Sub

    Private Sub DSMessage_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSMessage.BeforeFill
        ' Restricts the fill to messages whose recipient is the current post.
        e.Filter.Add(New C1.Data.FilterCondition(Me.DSMessage, Me.dvMessage.TableViewName, "idPosteDest=" & slBase.defs.MyPoste.PosteId))
    End Sub

End Class
