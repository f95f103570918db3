''' <summary>
''' Edits a ticket-line format bit mask: 1 underline, 2 bold, 8 centre, 16 right, 32 double width,
''' 64 double height, and left when no alignment bit is set. Init decodes a mask into the toggle
''' commands, the click handlers keep the three alignment commands mutually exclusive, and Result
''' encodes the current states back into a mask.
''' </summary>
Public Class frmTicketLineFormat
  Sub New()

    ' Cet appel est requis par le Concepteur Windows Form.
    InitializeComponent()

    ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

  End Sub

  Public Sub Init(ByVal format As Integer)

    ' Centre wins if both alignment bits are set: 24 gives centre.
    If (format And 8) <> 0 Then
      cmdCenter.Checked = True
    ElseIf (format And 16) <> 0 Then
      cmdRight.Checked = True
    Else
      cmdLeft.Checked = True
    End If

    ' Init only sets states and never clears them, so it expects a freshly created form.
    If (format And 2) <> 0 Then
      cmdBold.Checked = True
    End If
    If (format And 1) <> 0 Then
      cmdUnderline.Checked = True
    End If
    If (format And 32) <> 0 Then
      cmdDblWidth.Checked = True
    End If
    If (format And 64) <> 0 Then
      cmdDblHeight.Checked = True
    End If

  End Sub

  Private Sub cmdLeft_Click(ByVal sender As Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdLeft.Click

    cmdLeft.Checked = True
    cmdCenter.Checked = False
    cmdRight.Checked = False

  End Sub

  Private Sub cmdCenter_Click(ByVal sender As Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdCenter.Click

    cmdLeft.Checked = False
    cmdCenter.Checked = True
    cmdRight.Checked = False

  End Sub

  Private Sub cmdRight_Click(ByVal sender As Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdRight.Click

    cmdLeft.Checked = False
    cmdCenter.Checked = False
    cmdRight.Checked = True

  End Sub
  ''' <summary>
  ''' Left adds no bit. For example, centre plus bold gives 8 Or 2 = 10, and Init(10) restores the
  ''' same states.
  ''' </summary>
  Public ReadOnly Property Result() As Integer
    Get
      ' l'alignement par défaut est GAUCHE
      Dim res As Int32 = 0
      If cmdCenter.Checked Then
        res = res Or 8
      End If
      If cmdRight.Checked Then
        res = res Or 16
      End If
      If cmdUnderline.Checked Then
        res = res Or 1
      End If
      If cmdBold.Checked Then
        res = res Or 2
      End If
      If cmdDblHeight.Checked Then
        res = res Or 64
      End If
      If cmdDblWidth.Checked Then
        res = res Or 32
      End If
      Return res
    End Get
  End Property

End Class
