' A checked list box that flips an item's check mark on a mouse click, using the last selected
' index it remembers to decide whether the click acts.
Option Strict On
Option Explicit On

Partial Public Class cCheckedList
    Inherits System.Windows.Forms.CheckedListBox

    Private currentIndex As Integer = -1

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.New()
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub


    'Comportement du controle
    '---------------------------
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        currentIndex = SelectedIndex
    End Sub

    ''' <summary>
    ''' When SelectedIndex still equals the remembered index the method returns early, so the click
    ''' neither toggles the item nor reaches the base MouseClick event.
    ''' </summary>
    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)

        If currentIndex = SelectedIndex Then
            Exit Sub
        End If

        If CheckedIndices.Contains(SelectedIndex) Then
            SetItemChecked(SelectedIndex, False)
        Else
            SetItemChecked(SelectedIndex, True)
        End If

        MyBase.OnMouseClick(e)
    End Sub

End Class
