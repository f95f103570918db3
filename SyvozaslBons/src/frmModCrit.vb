' Lets the user pick which criteria belong to a model, with the full criteria list on one side and
' the model's criteria on the other. Each public ShowDialog overload sets _currentModel and
' _modCritList, then calls the private ShowDialog, which binds both lists and sets the button
' states. With a model id, the model's criteria are read from Mod_Crit and saved back on
' validation. With -1, the caller's list is changed directly and read afterwards through
' CriteresStr. The add and remove handlers change _modCritList and then rebind the list box.
Imports Syvoza.slCommun.SqlUtils
Imports Syvoza.slConnect.defs
Imports Syvoza.slTools.cTools
Imports Syvoza.slTools

Public Class frmModCrit

    ''' <summary>
    ''' Filled only when Nothing, so a reused form instance keeps its first query result plus any
    ''' criteria created through AddCritere.
    ''' </summary>
    Private _critList As List(Of ListItem)
    ''' <summary>
    ''' -1 means the caller's list is edited and nothing is written to the database; any other value
    ''' is a Mod_Crit.idMod.
    ''' </summary>
    Private _currentModel As Integer
    Private _modCritList As List(Of ListItem)

    Public Overloads Function ShowDialog(ByVal idMod As Integer, _
                                         ByVal modele As String) As System.Windows.Forms.DialogResult
        ' This empty list is replaced by the database query in the private ShowDialog.
        _currentModel = idMod
        _modCritList = New List(Of ListItem)
        lblModele.Text = modele
        Return ShowDialog()
    End Function

    Public Overloads Function ShowDialog(ByVal modele As String, _
                                         ByVal modCritList As List(Of ListItem)) As System.Windows.Forms.DialogResult
        _currentModel = -1
        lblModele.Text = modele
        _modCritList = modCritList
        SetIcon(My.Resources.model_16)
        Return ShowDialog()
    End Function

    Private Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        ' Rows with id 0 are left out of the selectable criteria.
        If _critList Is Nothing Then _critList = GetListOfListItemFromDB("SELECT id, nom FROM Critere  " & _
                                                                         "WITH (nolock) WHERE (id <> 0) ORDER BY nom")
        lstCrit.DisplayMember = "Value"
        lstCrit.ValueMember = "ID"
        lstCrit.DataSource = _critList
        lstCrit.RefreshCols()

        ' Runs only in database mode; in list mode the list handed in by the caller is shown as
        ' given.
        If _currentModel <> -1 Then _modCritList = GetListOfListItemFromDB("SELECT Critere.id, Critere.nom FROM Critere " & _
                                                                           "INNER JOIN Mod_Crit " & _
                                                                           "ON Critere.id = Mod_Crit.idCrit " & _
                                                                           "WHERE (Mod_Crit.idMod = " & _currentModel & ") " & _
                                                                           "ORDER BY nom")
        lstModCrit.DisplayMember = "Value"
        lstModCrit.ValueMember = "ID"
        lstModCrit.DataSource = _modCritList

        ' Remove is disabled for an empty model list, and Add is disabled when there is nothing to
        ' pick.
        If _modCritList.Count = 0 Then btRemoveCrit.Enabled = False
        If _critList.Count = 0 Then
            btAddCrit.Enabled = False
        Else
            lstCrit.SelectedIndex = 0
        End If

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Reads (id, name) pairs: the query returns the id in column 0 and the name in column 1.
    ''' </summary>
    Private Shared Function GetListOfListItemFromDB(ByVal request As String) As List(Of ListItem)
        Dim l As New List(Of ListItem)
        Using cx As New SqlClient.SqlConnection(gDBConfigMgr.cxString)
            cx.Open()
            Using cmd As New SqlClient.SqlCommand(request, cx), rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                While rd.Read()
                    ' Column order matters: the name must be column 1 and the id column 0, as both
                    ' queries above select them.
                    l.Add(New ListItem(rd.GetString(1), rd.GetInt32(0)))
                End While
            End Using
        End Using
        Return l
    End Function

    Public ReadOnly Property CriteresStr() As String
        Get
            ' Builds the model's criteria as one ';'-separated string, for callers that used the
            ' list-mode overload.
            Using critString As New cStringSeparator(";")
                critString.AddElementsFromValue(_modCritList)
                Return critString.Build
            End Using
        End Get
    End Property

    Private Sub AddModCritere()
        If lstCrit.SelectedValue IsNot Nothing Then
            ' The duplicate check compares display text, not ids, so two criteria with the same
            ' name count as one.
            If lstModCrit.FindStringExact(lstCrit.Text) <> -1 Then
                SyvozaMessage.Show(My.Resources.TxtCeCritereEstDejaDefiniPourLeModele, My.Resources.TxtModeles)
            Else
                _modCritList.Add(New ListItem(lstCrit.Text, CInt(lstCrit.SelectedValue)))
                ' Setting DataSource to Nothing first forces the list box to rebind, since a plain
                ' List raises no change notice.
                lstModCrit.DataSource = Nothing
                lstModCrit.DataSource = _modCritList
                btRemoveCrit.Enabled = True
            End If
        End If
    End Sub

    Private Sub RemoveModCritere()
        If lstModCrit.SelectedValue IsNot Nothing Then
            ' SelectedIndex can be used on _modCritList because the list box is bound to that same
            ' list in the same order.
            _modCritList.RemoveAt(lstModCrit.SelectedIndex)
            lstModCrit.DataSource = Nothing
            lstModCrit.DataSource = _modCritList
            If _modCritList.Count = 0 Then btRemoveCrit.Enabled = False
        End If
    End Sub

    Private Sub AddCritere()
        Dim crit = GetInput(My.Resources.TxtNomDuCritere, 30)

        If crit IsNot Nothing Then
            Try
                ' The new criterion is inserted through the AddCrit procedure, and the id it
                ' returns goes into both lists, so the criterion is also assigned to the current
                ' model.
                Dim ID = ExecReturnProc("AddCrit", "nom", crit, "id", 0)
                _critList.Add(New ListItem(crit, ID))
                _modCritList.Add(New ListItem(crit, ID))
                lstCrit.DataSource = Nothing
                lstCrit.DataSource = _critList
                lstCrit.RefreshCols()
                lstModCrit.DataSource = Nothing
                lstModCrit.DataSource = _modCritList
                ' Add becomes possible because _critList is now non-empty.
                btAddCrit.Enabled = True
                btRemoveCrit.Enabled = True
            Catch ex As Exception
                ' An error text mentioning IX_Critere is reported as a duplicate name; any other
                ' failure is wrapped and rethrown.
                If GetFullExceptionText(ex).Contains("IX_Critere") Then
                    SyvozaMessage.Show(My.Resources.ErrorCeCritereExisteDeja, _
                                       My.Resources.TitleErreurDeSaisie)
                Else
                    Throw New SyvozaException(My.Resources.ErrorErreurDAjoutDeCritere, _
                                              ex)
                End If
            End Try
        End If
    End Sub

    Public Sub ValidateData()
        ' In list mode the dialog just closes with OK, and the caller keeps the edited list.
        If _currentModel = -1 Then
            DialogResult = DialogResult.OK
        Else
            Try
                gTxMgr.StartTransaction()
                ' All of the model's rows are deleted and then re-inserted, so the saved set
                ' matches the list exactly; a failure rolls back and rethrows.
                ExecuteCommand("DELETE FROM Mod_Crit WHERE idMod = " & _currentModel)
                For Each i In _modCritList
                    ExecuteCommand(String.Format("INSERT INTO Mod_Crit " & _
                                                 "(idMod, idCrit) " & _
                                                 "VALUES ({0}, {1})", _currentModel, i.ID))
                Next
                gTxMgr.CommitTransaction()
                DialogResult = DialogResult.OK
            Catch ex As Exception
                gTxMgr.RollbackTransaction()
                Throw New SyvozaException(My.Resources.ErrorErreurDeStockageDesCriteres, ex)
            End Try
        End If
    End Sub

    Private Sub frmModCrit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F8 validates like OK, and F2 creates a new criterion like btAddCritere.
        If e.KeyCode = Keys.F8 Then
            ValidateData()
            e.Handled = True
        ElseIf e.KeyCode = Keys.F2 Then
            AddCritere()
            e.Handled = True
        End If
    End Sub

    Private Sub btAddCritere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddCritere.Click
        AddCritere()
    End Sub

    Private Sub btAddCrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddCrit.Click
        AddModCritere()
    End Sub

    Private Sub btRemoveCrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveCrit.Click
        RemoveModCritere()
    End Sub

    ''' <summary>
    ''' Double-clicking a model criterion removes it, like btRemoveCrit.
    ''' </summary>
    Private Sub lbModCrit_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstModCrit.DoubleClick
        RemoveModCritere()
    End Sub


    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateData()
    End Sub

    ''' <summary>
    ''' Enter in the full criteria list adds the selected criterion to the model.
    ''' </summary>
    Private Sub cbCrit_EnterPressed(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCrit.EnterPressed
        AddModCritere()
    End Sub

End Class
