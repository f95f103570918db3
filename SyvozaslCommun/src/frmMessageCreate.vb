' Composes a titled message and stores it through the "AddMessage" procedure, either for one given
' recipient or for each poste ticked in the grid, and can also show an existing message read-only.
' The ShowDialog overload picks the mode: the recipient overload hides the poste panel and sets
' idDest, the date overload also hides the send button, and the plain overload keeps the grid,
' which Load fills only while idDest is 0. The send button and F8 both call SendMessages, which
' checks the input, runs the procedure once per destination, offers to print a summary and returns
' the count. A non-zero count closes the dialog with OK.
Imports Syvoza.slConnect
Imports Syvoza.slBase
Imports System.Windows.Forms
Imports Syvoza.slTools
Imports C1.Data
Public Class frmMessageCreate
    Inherits frmBaseDlg

    ''' <summary>
    ''' Zero means grid mode, where Load fills the grid and SendMessages reads the ticked rows; a
    ''' non-zero value is the single destination.
    ''' </summary>
    Private idDest As Integer
    Private nomDest As String = ""
    ''' <summary>
    ''' Zero is sent as DBNull, so a link to an earlier message is stored only when one was given.
    ''' </summary>
    Private idPrevMessage As Integer

    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        HelpIndex = HelpPage.Web_messages
        Return MyBase.ShowDialog()
    End Function

    Public Overloads Function ShowDialog(ByVal idDest As Integer, ByVal idPrevMessage As Integer, ByVal nomDest As String) As DialogResult

        Me.idDest = idDest
        Me.nomDest = nomDest
        Me.idPrevMessage = idPrevMessage

        pnlPostes.Visible = False
        ' Shrinking the form by the panel width removes the empty space the hidden panel would
        ' leave.
        Me.Width -= pnlPostes.Width

        Return MyBase.ShowDialog()

    End Function

    Public Overloads Function ShowDialog(ByVal dateMsg As Date, ByVal title As String, ByVal message As String) As DialogResult

        pnlPostes.Visible = False
        Me.Width -= pnlPostes.Width
        btSend.Visible = False
        btCancel.Text = My.Resources.TxtFermer

        ' Read-only mode: the title bar joins the resource text with the message's short date, and
        ' only the close button remains.
        Me.Text = My.Resources.TxtDateMessageDu & dateMsg.ToShortDateString()
        tbTitle.Text = title
        tbMessage.Text = message

        Return MyBase.ShowDialog()

    End Function

    Private Sub frmMessageCreate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetIcon(My.Resources.mail_16)

        If idDest = 0 Then
            FillGrid()
        End If
    End Sub

    Private Sub FillGrid()
        Dim i As Integer

        If Not slBase.defs.MyPoste Is Nothing Then
            Dim f As New FilterConditions
            ' When the current poste is known, only postes with no store, or with a store that
            ' magView links to this poste, are loaded.
            f.Add(New FilterCondition(DSPoste, dvPoste.TableViewName, "idMag IS NULL or idMag in (select idMag from magView where idPoste=" & slBase.defs.MyPoste.PosteId & ")"))
            DSPoste.Fill(f, False)
        Else
            DSPoste.Fill()
        End If

        ' Each loaded row starts unticked, so nothing is sent until the user selects destinations.
        For i = 0 To dvPoste.Count - 1
            dvPoste(i)("sel") = False
        Next i

        fgPostes.AutoSizeCols()

    End Sub

    Private Function ChangeSelection() As Boolean
        Dim str As String

        ' With both boxes cleared no row would remain, so False is returned and the calling
        ' handler ticks its box again.
        If chkCaisses.Checked = False And chkDetail.Checked = False Then
            Return False
        End If

        ' Caisses cleared keeps rows with a null idMag, detail cleared keeps rows with an idMag,
        ' and both ticked removes the filter.
        If Not chkCaisses.Checked Then
            str = "idMag is NULL"
        ElseIf Not chkDetail.Checked Then
            str = "not idMag is NULL"
        Else
            str = ""
        End If

        dvPoste.RowFilter = str
        Return True

    End Function

    Private Function SendMessages() As Integer
        Dim i As Integer
        Dim header As C1.C1Preview.RenderTable
        Dim nb As Integer = 0

        If tbTitle.Text = "" Then
            SyvozaMessage.Show(My.Resources.ErrorVousDevezEntrerUnSujet, My.Resources.TitleMessage, , MessageBoxIcon.Error)
            Return 0
        End If

        If tbMessage.Text = "" Then
            SyvozaMessage.Show(My.Resources.ErrorVousDevezEntrerUnTexteDeMessage, My.Resources.TitleMessage, , MessageBoxIcon.Error)
            Return 0
        End If

        ' The parameters are built once, and in grid mode only idPosteDest changes between runs,
        ' so every recipient gets the same sender, title, text and previous-message link.
        Using p As New cProcExec("AddMessage")
            p.AddParam("idPosteDest", idDest)
            If slBase.defs.MyPoste Is Nothing Then
                p.AddParam("idPosteSend", 0)
            Else
                p.AddParam("idPosteSend", slBase.defs.MyPoste.PosteId)
            End If

            If idPrevMessage = 0 Then
                p.AddParam("idPrevMessage", DBNull.Value)
            Else
                p.AddParam("idPrevMessage", idPrevMessage)
            End If
            p.AddParam("title", tbTitle.Text)
            p.AddParam("message", tbMessage.Text)
            If idDest <> 0 Then
                p.Exec()
                nb = 1
            Else
                ' Row 0 is the grid's header row, so data rows start at 1.
                For i = 1 To fgPostes.Rows.Count - 1
                    If CType(fgPostes.Item(i, "sel"), Boolean) Then
                        nb += 1
                        p.ChangeParamValue("idPosteDest", fgPostes.Item(i, "id"))
                        p.Exec()
                    End If
                Next i
                ' No ticked row means nothing was stored, so 0 keeps the dialog open.
                If nb = 0 Then
                    SyvozaMessage.Show(My.Resources.ErrorVousDevezAuMoinsSelectionnerUnPostePourLEnvoiDuMessage, My.Resources.TitleMessage, , MessageBoxIcon.Error)
                    Return 0
                End If
            End If
        End Using

        ' Printing is offered only after the messages are stored, and declining still returns the
        ' sent count.
        If SyvozaMessage.Show(My.Resources.TxtVoulezVousImprimerCeMessage, My.Resources.TitleMessage, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Using printer As New cGridPrinter

                printer.AddTitle(tbTitle.Text)
                printer.DefaultLineSpacing = "1mm"
                header = printer.PrepareHeaderTable()
                header.Cols.Count = 2
                ' The header is a two-column table with labels in a first column 15% of the parent
                ' width and values beside them.
                header.Cols(0).Width = New C1.C1Preview.Unit("15%parent")
                printer.AddTableText(header, 0, 0, My.Resources.TxtEnvoyeLe, cGridPrinter.PrintStyleEnum.Bold)
                printer.AddTableText(header, 0, 1, Now.ToShortDateString & My.Resources.TxtAQuelleHeure & Now.ToShortTimeString)
                printer.AddTableText(header, 1, 0, My.Resources.TxtAQui, cGridPrinter.PrintStyleEnum.Bold)

                ' In grid mode the recipient line is rebuilt from the ticked rows' descriptions,
                ' so rows "A" and "B" print as "A; B".
                If idDest = 0 Then
                    Dim SS As New cStringSeparator("; ")

                    For i = 1 To fgPostes.Rows.Count - 1
                        If CType(fgPostes.Item(i, "sel"), Boolean) Then
                            SS.AddElement(fgPostes.Item(i, "description"))
                        End If
                    Next

                    nomDest = SS.Build
                End If

                printer.AddTableText(header, 1, 1, nomDest)

                printer.AddElement(header)
                printer.AddText("")
                printer.AddText(tbMessage.Text)

                printer.LaunchPrintDoc(My.Resources.TitleMessage, True)
            End Using
        End If

        Return nb
    End Function

    Private Sub chkCaisses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCaisses.CheckedChanged
        ' Changes made before the form is shown are ignored, so setup cannot trigger filtering or
        ' re-ticking.
        If Not Me.Visible Then Exit Sub

        If Not ChangeSelection() Then
            chkCaisses.Checked = True
        End If
    End Sub

    Private Sub chkDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDetail.CheckedChanged
        If Not Me.Visible Then Exit Sub

        If Not ChangeSelection() Then
            chkDetail.Checked = True
        End If
    End Sub

    Private Sub btSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSend.Click

        ' A result of 0 means a check failed, and the dialog stays open for correction.
        If SendMessages() <> 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelectAll.Click
        Dim i As Integer

        ' Every data row is ticked, starting after the header row.
        For i = 1 To fgPostes.Rows.Count - 1
            fgPostes.Item(i, "sel") = True
        Next i

    End Sub


    Private Sub btCleanSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCleanSelection.Click
        Dim i As Integer

        For i = 1 To fgPostes.Rows.Count - 1
            fgPostes.Item(i, "sel") = False
        Next i
    End Sub

    Private Sub frmMessageCreate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F8 sends only when the send button is usable, so it does nothing in read-only mode;
        ' focus moves to the button first, as a click would.
        If e.KeyCode = Keys.F8 AndAlso btSend.Enabled AndAlso btSend.Visible Then
            Me.ActiveControl = btSend
            If SendMessages() <> 0 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub
End Class
