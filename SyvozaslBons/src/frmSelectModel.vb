' Lets the user pick a model in modelFilter, which is filled when the form loads. OK and F8 both
' close the dialog with OK only after ValidateForm passes, and the caller then reads IdArt, which
' looks the chosen model up in gCategMonoArtMgr.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Windows.Forms.Control
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports Syvoza.slBons.cCategMonoArtMgr
Imports Syvoza.slCommun.defs

Public Class frmSelectModel
    Inherits frmBaseDlg

#Region "Declarations"
    ''' <summary>
    ''' When True, validation also requires the chosen model to be mono-article.
    ''' </summary>
    Public Property MonoArtModelSelection As Boolean = False
#End Region

#Region "Properties"
    Public ReadOnly Property IdArt As Long
        Get
            Dim monoArtInfo As MonoArtInfo
            ' Looked up again on every read from the filter's current model.
            monoArtInfo = gCategMonoArtMgr.GetMonoArtInfo(modelFilter.CurrentModel)

            If (monoArtInfo IsNot Nothing) Then
                Return monoArtInfo.IdArt

            Else
                ' -1 signals that the manager returned no mono-article info for the current model.
                Return -1
            End If
        End Get

    End Property

#End Region

#Region "Form Management"
    Private Sub frmSelectModel_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        modelFilter.Initialize(-1)
        modelFilter.FillModel()
    End Sub

#End Region

#Region "Validation Management"
    Private Function ValidateForm() As Boolean
        ' A current model of 0 means nothing is selected yet.
        If modelFilter.CurrentModel = 0 Then
            SyvozaMessage.Show(My.Resources.VousDevezSélectionnerUnModèle, "")
            Return False
        End If

        If MonoArtModelSelection AndAlso Not modelFilter.IsMonoArt Then
            SyvozaMessage.Show(My.Resources.VousDevezSélectionnerUnModèleMonoArticle, "")
            Return False
        End If

        Return True
    End Function

    Private Sub btOK_Click(sender As System.Object, e As System.EventArgs) Handles btOK.Click
        ' When validation fails, DialogResult is left unset, so the dialog stays open.
        If ValidateForm() Then DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
#End Region

#Region "Keyboard Management"
    Private Sub frmSelectModel_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F8
                If ValidateForm() Then DialogResult = System.Windows.Forms.DialogResult.OK
                ' Marked handled even when validation fails, so F8 is consumed either way.
                e.Handled = True
        End Select
    End Sub
#End Region

End Class
