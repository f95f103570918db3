' Adds or edits one address-book entry in a C1DataView owned by the caller. The ShowDialog
' overload stores the view and a row position, with -1 meaning a new entry. It fills the category
' list and preloads the fields when editing. SaveChanges is reached from the validation button,
' from F8, or from Enter on the category list. It validates the input, rejects duplicate names,
' and writes the row. On any rejection it sets DialogResult to None, which keeps the dialog open.
' Result returns the typed address.
Imports System.Windows.Forms

Imports Syvoza.slTools
Imports Syvoza.slBase

Imports C1.Data

Public Class frmMailEdit
	Inherits frmBaseDlg

	Private dvMail As C1.Data.C1DataView
	''' <summary>
	''' Index in dvMail of the row being edited, or -1 when a new row is to be added.
	''' </summary>
	Private pos As Integer

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	Public Overloads Function ShowDialog(ByVal dvMail As C1.Data.C1DataView, ByVal pos As Integer) As System.Windows.Forms.DialogResult
		Me.dvMail = dvMail
		Me.pos = pos
		' The list index equals the TypeMail value for 0 to 5, so SelectedIndex is stored directly
		' in "type" and read back the same way.
		For position As Integer = 0 To 5
			Me.cbCategory.Items.Add(CType(position, TypeMail).ToString())
		Next

		If pos = -1 Then
			Me.cbCategory.SelectedIndex = 0
		Else
			Dim dr As C1DataRow = dvMail.Item(pos)
			Me.tbDest.Text = dr("description")
			Me.tbAddress.Text = dr("adresse")
			' The stored type must lie in 0..5 to be a valid index in the list.
			Me.cbCategory.SelectedIndex = dr("type")
		End If

		Return MyBase.ShowDialog()
	End Function

	Public ReadOnly Property Result() As String
		Get
			Return tbAddress.Text
		End Get
	End Property

	'sauvegarde la modification de l'adresse
	Private Sub SaveChanges()
		If tbDest.Text Is Nothing OrElse tbDest.Text.Length = 0 OrElse tbAddress.Text Is Nothing OrElse tbAddress.Text.Length = 0 Then
			SyvozaMessage.Show("Vous devez entrer toutes les informations du contact", "Erreur de saisie")
			Me.DialogResult = Windows.Forms.DialogResult.None
		ElseIf CType(Me.cbCategory.SelectedIndex, TypeMail) <> TypeMail.Téléphone AndAlso (Not cTools.IsEmail(Me.tbAddress.Text)) Then
			SyvozaMessage.Show("L'adresse e-mail n'est pas dans le bon format !", "Erreur de saisie")
			Me.DialogResult = Windows.Forms.DialogResult.None
		Else
			Dim dr As C1.Data.C1DataRow
			If pos = -1 Then
				' Find searches the view's sort key. In the view built by frmMail that key is
				' description, so this rejects a name already in the book.
				If dvMail.Find(Me.tbDest.Text) >= 0 Then
					SyvozaMessage.Show("Ce nom existe déjà dans le carnet d'adresse !", "Erreur de saisie")
					Me.DialogResult = Windows.Forms.DialogResult.None
					Exit Sub
				End If
				dr = Me.dvMail.AddNew
			Else
				' When editing, a match at pos is the row itself, so an unchanged name passes.
				' Editing row 3 with the name found at 3 is accepted, but a match at 5 is
				' rejected.
				If dvMail.Find(Me.tbDest.Text) >= 0 AndAlso dvMail.Find(Me.tbDest.Text) <> pos Then
					SyvozaMessage.Show("Ce nom existe déjà dans le carnet d'adresse !", "Erreur de saisie")
					Me.DialogResult = Windows.Forms.DialogResult.None
					Exit Sub
				End If
				dr = Me.dvMail.Item(pos)
			End If

			dr("description") = Me.tbDest.Text
			dr("adresse") = Me.tbAddress.Text
			dr("type") = Me.cbCategory.SelectedIndex
			' EndEdit commits the new or changed values into the row held by the caller's view.
			dr.EndEdit()

			Me.DialogResult = Windows.Forms.DialogResult.OK
		End If
	End Sub

	Private Sub btValiderF8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btValiderF8.Click
		SaveChanges()
	End Sub

	Private Sub frmMailEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If e.KeyCode = Keys.F8 Then
			SaveChanges()
		End If
	End Sub

	Private Sub frmMailEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		If e.KeyChar = vbCr Then
			' Enter acts like Tab from tbDest up to the control before cbCategory. On cbCategory
			' itself, Enter saves instead.
			If Me.ActiveControl.TabIndex >= Me.tbDest.TabIndex And Me.ActiveControl.TabIndex < Me.cbCategory.TabIndex Then
				SendKeys.Send(vbTab)
				e.Handled = True
			ElseIf Me.ActiveControl Is Me.cbCategory Then
				SaveChanges()
				e.Handled = True
			End If
		End If
	End Sub
End Class
