''' <summary>
''' Lets the user edit six consecutive value ranges stored as rows 1 to 6 of the Bornes table.
''' ShowDialog first calls ReadData, which seeds default rows into an empty table and loads each
''' row's lower bound into TextBox1 to TextBox6. On validation, each row's upper bound is taken from
''' the next box's lower bound, and row 6 is capped at 100000. Every query runs on the shared
''' connection slConnect.defs.gTxMgr.cx.
''' </summary>
Public Class frmRepartBornes
    Inherits slBase.frmBaseDlg



    ''' <summary>
    ''' Shadows rather than overrides, so the data is loaded only when ShowDialog is called through
    ''' a frmRepartBornes reference.
    ''' </summary>
    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        ReadData()
        Return MyBase.ShowDialog()
    End Function

    Private Sub ReadData()
        Dim requete As String = "SELECT count(*) FROM Bornes"
        Dim cmd As New SqlClient.SqlCommand(requete, slConnect.defs.gTxMgr.cx)
        Dim myNumberOfElement As String = cmd.ExecuteScalar.ToString
        ' The count comes back as text, so the check is a string comparison with "0". After
        ' seeding, the recursive call runs the count again and then loads the new rows.
        If myNumberOfElement = "0" Then
            'Table contains no value --> FillTableWithDefault data an relaunch ReadData
            DefaultTableBornes()
            ReadData()
            Exit Sub
        End If
        ' Only lower bounds are read because each upper bound is rebuilt from the next lower
        ' bound. Ordering by id maps id 1 to TextBox1 and onward through id 6.
        requete = "SELECT valeurMin FROM Bornes ORDER BY id"
        cmd = New SqlClient.SqlCommand(requete, slConnect.defs.gTxMgr.cx)
        Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader
        ' Each call moves the reader forward one row, so the six calls must stay in this order.
        TextBox1.Text = RetourneBorneValue(reader)
        TextBox2.Text = RetourneBorneValue(reader)
        TextBox3.Text = RetourneBorneValue(reader)
        TextBox4.Text = RetourneBorneValue(reader)
        TextBox5.Text = RetourneBorneValue(reader)
        TextBox6.Text = RetourneBorneValue(reader)
        reader.Close()
    End Sub

    ''' <summary>
    ''' Each default range ends where the next begins (row 2 covers 10 to 20). The top value of
    ''' 100000 matches the cap written back by btValid_Click.
    ''' </summary>
    Private Sub DefaultTableBornes()
        ExecuteRequeteInsert("INSERT INTO bornes VALUES(1,0,10)")
        ExecuteRequeteInsert("INSERT INTO bornes VALUES(2,10,20)")
        ExecuteRequeteInsert("INSERT INTO bornes VALUES(3,20,30)")
        ExecuteRequeteInsert("INSERT INTO bornes VALUES(4,30,40)")
        ExecuteRequeteInsert("INSERT INTO bornes VALUES(5,40,50)")
        ExecuteRequeteInsert("INSERT INTO bornes VALUES(6,50,100000)")
    End Sub

    Private Sub ExecuteRequeteInsert(ByVal myString As String)
        Dim cmd As New SqlClient.SqlCommand(myString, slConnect.defs.gTxMgr.cx)
        Dim myReturn As Integer
        myReturn = cmd.ExecuteNonQuery()
        ' Anything other than exactly one inserted row shows a message, and processing carries on.
        If myReturn <> 1 Then
            slTools.SyvozaMessage.Show("Erreur pendant l'insertion dans la table Bornes", "Erreur SQL", slTools.SyvozaMessageBoxButtons.Bt_Ok, MessageBoxIcon.Exclamation)
        End If

    End Sub

    Private Function RetourneBorneValue(ByRef myReader As SqlClient.SqlDataReader) As String
        myReader.Read()
        ' Reads the first column of the current row as a 32-bit integer.
        Return myReader.GetInt32(0).ToString()
    End Function

    Private Sub btValid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btValid.Click
        Dim b1, b2, b3, b4, b5, b6 As Integer
        Try
            b1 = CInt(TextBox1.Text)
            b2 = CInt(TextBox2.Text)
            b3 = CInt(TextBox3.Text)
            b4 = CInt(TextBox4.Text)
            b5 = CInt(TextBox5.Text)
            b6 = CInt(TextBox6.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            slTools.SyvozaMessage.Show("Les bornes doivent être des nombres entiers", "Erreur de saisie", slTools.SyvozaMessageBoxButtons.Bt_Ok, MessageBoxIcon.Exclamation)
            ' btValid's DialogResult is OK: None keeps the dialog open so the boxes can be corrected.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End Try
        ' With boxes holding 0, 10, 20, 30, 40 and 50, row 1 becomes 0 to 10 and row 6 becomes 50
        ' to 100000.
        UpdateBorne(1, b1, b2)
        UpdateBorne(2, b2, b3)
        UpdateBorne(3, b3, b4)
        UpdateBorne(4, b4, b5)
        UpdateBorne(5, b5, b6)
        UpdateBorne(6, b6, 100000)
    End Sub

    Private Sub UpdateBorne(ByVal index As Integer, ByVal valeurMin As Integer, ByVal valeurMax As Integer)
        ' The values are Integers passed through CStr, so only digits and a sign reach the SQL
        ' text.
        Dim requete As String = "UPDATE bornes SET valeurMin = " & CStr(valeurMin) & ", valeurMax = " & CStr(valeurMax) & " WHERE id = " & CStr(index)
        Dim cmd As New SqlClient.SqlCommand(requete, slConnect.defs.gTxMgr.cx)
        Dim myReturn As Integer
        myReturn = cmd.ExecuteNonQuery()
        If myReturn <> 1 Then
            slTools.SyvozaMessage.Show("Erreur pendant la mise à jour de la table Bornes", "Erreur SQL", slTools.SyvozaMessageBoxButtons.Bt_Ok, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Class
