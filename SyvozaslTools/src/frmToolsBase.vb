Option Strict On
Option Explicit On 

Imports System.ComponentModel

Public Class frmToolsBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'sub to set the icon from a bitmap
    Protected Sub SetIcon(ByVal img As Bitmap)
        Icon = cTools.GetIcon(img)
    End Sub

    Private Sub frmToolsBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs on Load, after the derived designers set their own BackColor, so the shared dialog
        ' color always wins.
        BackColor = CType(gDialogsBackColor, System.Drawing.Color)
    End Sub

    ' Under Mono a modal form closes before its buttons' Click handlers have run: cModalClose.
    Private ReadOnly modalClose As New cModalClose(Me)
    Public Shadows Property DialogResult() As System.Windows.Forms.DialogResult
        Get
            Return modalClose.DialogResult
        End Get
        Set(ByVal value As System.Windows.Forms.DialogResult)
            modalClose.DialogResult = value
        End Set
    End Property
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If modalClose.Closing(e) Then MyBase.OnClosing(e)
    End Sub
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If Not modalClose.Pending Then MyBase.OnFormClosing(e)
    End Sub

End Class

''' <summary>
''' Under Mono a modal form closes as soon as its DialogResult is set, by a button before its
''' Click handlers have run. As on .NET, that close waits here until they have run (or the next
''' message, when no button set it) and takes the DialogResult they leave: None keeps it open.
''' A dialog base (frmToolsBase, frmBaseDlg) hands its DialogResult and OnClosing to it and skips
''' OnFormClosing while the close is Pending.
''' </summary>
Public Class cModalClose
    Private ReadOnly form As Form
    Private pendingResult As System.Windows.Forms.DialogResult
    Private closePending As Boolean

    Public Sub New(ByVal form As Form)
        Me.form = form
    End Sub

    Public ReadOnly Property Pending() As Boolean
        Get
            Return closePending
        End Get
    End Property

    Public Property DialogResult() As System.Windows.Forms.DialogResult
        Get
            Return If(closePending, pendingResult, form.DialogResult)
        End Get
        Set(ByVal value As System.Windows.Forms.DialogResult)
            If closePending Then pendingResult = value Else form.DialogResult = value
        End Set
    End Property

    ''' <summary>False when the close waits for the Click handlers (e is cancelled).</summary>
    Public Function Closing(ByVal e As System.ComponentModel.CancelEventArgs) As Boolean
        If closePending Then
            closePending = False
            form.DialogResult = pendingResult
        ElseIf form.Modal AndAlso form.DialogResult <> System.Windows.Forms.DialogResult.None Then
            e.Cancel = True
            pendingResult = form.DialogResult
            closePending = True
            Dim ctl As System.Windows.Forms.Control = form.GetNextControl(form, True)
            Do While ctl IsNot Nothing
                RemoveHandler ctl.Click, AddressOf CloseAfterClick
                If TypeOf ctl Is Button AndAlso CType(ctl, Button).DialogResult = pendingResult Then AddHandler ctl.Click, AddressOf CloseAfterClick
                ctl = form.GetNextControl(ctl, True)
            Loop
            form.BeginInvoke(New EventHandler(AddressOf CloseAfterClick), form, EventArgs.Empty)
            Return False
        End If
        Return True
    End Function

    Private Sub CloseAfterClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Not Enabled: a Click handler has a dialog of its own open; the button calls again.
        If Not closePending OrElse Not form.Enabled Then Return
        If pendingResult = System.Windows.Forms.DialogResult.None Then closePending = False Else form.DialogResult = pendingResult
    End Sub
End Class
