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

End Class
