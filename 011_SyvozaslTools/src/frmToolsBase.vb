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

    ' Under Mono a modal form closes as soon as its DialogResult is set, by a button before its
    ' Click handlers have run. As on .NET, that close waits here until they have run (or the next
    ' message, when no button set it) and takes the DialogResult they leave: None keeps it open.
    Private pendingResult As System.Windows.Forms.DialogResult
    Private closePending As Boolean
    Public Shadows Property DialogResult() As System.Windows.Forms.DialogResult
        Get
            Return If(closePending, pendingResult, MyBase.DialogResult)
        End Get
        Set(ByVal value As System.Windows.Forms.DialogResult)
            If closePending Then pendingResult = value Else MyBase.DialogResult = value
        End Set
    End Property
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If closePending Then
            closePending = False
            MyBase.DialogResult = pendingResult
        ElseIf Me.Modal AndAlso MyBase.DialogResult <> System.Windows.Forms.DialogResult.None Then
            e.Cancel = True
            pendingResult = MyBase.DialogResult
            closePending = True
            Dim ctl As System.Windows.Forms.Control = GetNextControl(Me, True)
            Do While ctl IsNot Nothing
                RemoveHandler ctl.Click, AddressOf CloseAfterClick
                If TypeOf ctl Is Button AndAlso CType(ctl, Button).DialogResult = pendingResult Then AddHandler ctl.Click, AddressOf CloseAfterClick
                ctl = GetNextControl(ctl, True)
            Loop
            BeginInvoke(New EventHandler(AddressOf CloseAfterClick), Me, EventArgs.Empty)
            Return
        End If
        MyBase.OnClosing(e)
    End Sub
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If Not closePending Then MyBase.OnFormClosing(e)
    End Sub
    Private Sub CloseAfterClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Not Enabled: a Click handler has a dialog of its own open; the button calls again.
        If Not closePending OrElse Not Me.Enabled Then Return
        If pendingResult = System.Windows.Forms.DialogResult.None Then closePending = False Else MyBase.DialogResult = pendingResult
    End Sub

End Class
