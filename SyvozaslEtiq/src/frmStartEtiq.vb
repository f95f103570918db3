''' <summary>
''' Asks where printing starts on a partly used sheet: the row and the column of the first label,
''' both counted from 1, and whether the last row of each sheet stays empty.
''' </summary>
Public Class frmStartEtiq
    Inherits Syvoza.slBase.frmBaseDlg

    Public ReadOnly Property FirstRow() As Integer
        Get
            Return CInt(nudRow.Value)
        End Get
    End Property

    Public ReadOnly Property FirstCol() As Integer
        Get
            Return CInt(nudCol.Value)
        End Get
    End Property

    Public ReadOnly Property SkipLastRow() As Boolean
        Get
            Return chkSkipLastRow.Checked
        End Get
    End Property

    ''' <summary>
    ''' nbRows and nbCols are the size of the sheet, count the number of labels to print.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal nbRows As Integer, ByVal nbCols As Integer, ByVal count As Integer) As DialogResult
        lblCount.Text = String.Format(My.Resources.TxtFormatVousAllezImprimer0Etiquettes, count)
        nudRow.Maximum = nbRows
        nudCol.Maximum = nbCols
        lblMaxRow.Text = String.Format(My.Resources.TxtFormatMax0, nbRows)
        lblMaxCol.Text = String.Format(My.Resources.TxtFormatMax0, nbCols)
        tTip.SetToolTip(nudRow, String.Format(My.Resources.TxtFormatLeNombreMaximumDeLigneDeLaPlancheEstDe0Etiquettes, nbRows))
        tTip.SetToolTip(nudCol, String.Format(My.Resources.TxtFormatLeNombreMaximumDeColonnesDeLaPlancheEstDe0Etiquettes, nbCols))
        Return MyBase.ShowDialog()
    End Function

End Class
