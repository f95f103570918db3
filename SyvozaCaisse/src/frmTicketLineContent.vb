''' <summary>
''' Lets the user choose which item fields (number, model, category, subcategory) make up a ticket
''' line, stored as a short string of letters. ShowDialog first replays the stored string through
''' TransformConfigString, which ticks the matching checkboxes. Each tick or untick fires a handler
''' that adds or removes that field's resource text in lblSample, so the sample lists fields in the
''' order they were ticked. ConfigString then rebuilds the letters from the first character of each
''' word in the sample, and ReadableString returns the sample as displayed.
''' </summary>
Public Class frmTicketLineContent

  Public Sub New()
    MyBase.New()

    'Cet appel est requis par le concepteur.
    InitializeComponent()

    ' The sample starts empty so that only the checkbox handlers build it.
    lblSample.Text = ""

  End Sub
  Public Overloads Function ShowDialog(ByVal currentConfigStr As String) As DialogResult
  
    TransformConfigString(currentConfigStr)
    Return MyBase.ShowDialog()

  End Function
  Public ReadOnly Property ConfigString() As String
    Get
      ' The guard is needed because splitting an empty sample yields one empty word, and Chars(0)
      ' on it would throw.
      If lblSample.Text.Length = 0 Then Return ""
      Dim res As String = ""
      ' The letters match the N/M/C/S codes that TransformConfigString reads only if each resource
      ' text is a single word starting with that letter.
      For Each Str As String In lblSample.Text.Trim.Split(CChar(" "))
        res += Str.Chars(0)
      Next
      Return res
    End Get
  End Property
  ReadOnly Property ReadableString() As String
    Get
      Return lblSample.Text
    End Get
  End Property
  Public Function TransformConfigString(ByVal value As String) As String

    ' Ticking the "none" box runs its handler, which clears and disables the field boxes.
    If value.Length = 0 Then
      chkAucun.Checked = True
    Else

      ' Boxes are ticked in string order, so "MN" puts model before number in the sample. Unknown
      ' letters are ignored.
      For Each chr As Char In value
        Select Case chr
          Case "N"c : chkNumber.Checked = True
          Case "M"c : chkModel.Checked = True
          Case "C"c : chkCateg.Checked = True
          Case "S"c : chkScat.Checked = True
        End Select
      Next

    End If

    ' The returned text is already rebuilt, because each Checked change ran its handler
    ' synchronously.
    Return lblSample.Text

  End Function
  Private Sub chkAucun_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAucun.CheckedChanged

    ' Unticking each box also fires Process, which removes its text. The label is then cleared as
    ' well.
    If chkAucun.Checked Then
      chkCateg.Checked = False
      chkScat.Checked = False
      chkModel.Checked = False
      chkNumber.Checked = False
      lblSample.Text = ""
    End If
    chkModel.Enabled = Not chkAucun.Checked
    chkCateg.Enabled = Not chkAucun.Checked
    chkScat.Enabled = Not chkAucun.Checked
    chkNumber.Enabled = Not chkAucun.Checked

  End Sub
  ' génération de l'échantillon
  Private Overloads Sub Process(ByVal str As String, ByVal ctrl As CheckBox)

    If ctrl.Checked Then

      lblSample.Text += str + " "

    Else

      lblSample.Text = lblSample.Text.Replace(str + " ", "")

    End If

  End Sub

  Private Sub chkNumber_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNumber.CheckedChanged

    Process(My.Resources.TxtNumero, DirectCast(sender, CheckBox))

  End Sub

  Private Sub chkModel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkModel.CheckedChanged

    Process(My.Resources.TxtModele, DirectCast(sender, CheckBox))

  End Sub

  Private Sub chkCateg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCateg.CheckedChanged

    Process(My.Resources.TxtCategorie, DirectCast(sender, CheckBox))

  End Sub

  Private Sub chkScat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkScat.CheckedChanged

    Process(My.Resources.TxtSousCategorie, DirectCast(sender, CheckBox))

  End Sub
End Class
