' A user control that shows and edits the packaging linked to one article for one grid type.
' InitControl must run first to supply the data context and grid type. DisplayData then loads the
' first matching detail row and its packaging into the name, EAN and quantity boxes, or clears
' them. SaveData either creates a new packaging, using the id that CreateArticleBidon returns in
' idBidon, or updates the loaded one, and then submits. The EAN and name boxes are enabled only
' when the control is editable and the quantity is non-zero.
Imports System.Data.Linq
Imports Syvoza.slCommun
Imports Syvoza.slTools

Public Class ucConditionnement
    Private _colisDet As EColis.ColisDetail = Nothing
    Private _colis As EColis.Coli = Nothing
    Private _db As dcModelDataContext
    Private _typeColis As String = ""
    Private _idArt As Long = 0

    Sub InitControl(ByVal db As dcModelDataContext, ByVal typeColis As String)
        _db = db
        _typeColis = typeColis
    End Sub

    Sub DisplayData(ByVal idArt As Long)
        _idArt = idArt
        ' An id of -1 means no article, so both cached entities are dropped and the next save
        ' starts from nothing.
        If _idArt = -1 Then
            _colis = Nothing
            _colisDet = Nothing
            Clear()
        Else
            ' Only the first detail whose parent packaging has the current grid type is used.
            _colisDet = _db.ColisDetails.FirstOrDefault(Function(c) (c.idArt = _idArt) AndAlso (c.Coli.grille = _typeColis))
            If _colisDet Is Nothing Then
                _colis = Nothing
                Clear()
            Else
                _colis = _db.Colis.First(Function(c) c.id = _colisDet.idColis)

                tbNom.Value = _colis.nom
                tbEAN.Value = _colis.codeB_EAN
                tbQtt.Value = _colisDet.qtt
            End If
        End If
        Refresh()
    End Sub

    ''' <summary>
    ''' Changes the article without reloading, so a later SaveData with no loaded detail inserts for
    ''' this id.
    ''' </summary>
    Sub SetIdArt(ByVal idArt As Long)
        _idArt = idArt
    End Sub

    Sub RefreshCurrent()
        If _colis IsNot Nothing Then
            ' Replaces any unsaved in-memory edits with database values, for both the packaging
            ' and its detail.
            _db.Refresh(RefreshMode.OverwriteCurrentValues, _colis)
            _db.Refresh(RefreshMode.OverwriteCurrentValues, _colisDet)
        End If
    End Sub

    Sub SaveData(ByVal nomMod As String, ByVal pv As Decimal)
        Dim idBidon As Long?
        If _colisDet Is Nothing Then
            ' With no loaded detail, an empty or zero quantity means there is nothing to create.
            If tbQtt.Value IsNot DBNull.Value AndAlso CDbl(tbQtt.Value) <> 0 Then
                _colisDet = New EColis.ColisDetail() With {.idArt = _idArt, .qtt = CType(tbQtt.Value, Decimal)}
                _db.ColisDetails.InsertOnSubmit(_colisDet)
                _db.CreateArticleBidon(idBidon)
                _colis = New EColis.Coli() With {.id = idBidon, .qtt = 0, .pv = pv, .grille = _typeColis}
                _colisDet.Coli = _colis

                If String.IsNullOrEmpty(tbNom.Text) Then
                    ' For example, nomMod "Table" and grid "B" give "Table C.B", cut to 30
                    ' characters.
                    _colis.nom = String.Format("{0} C.{1}", nomMod, _typeColis).Truncate(30)
                Else
                    _colis.nom = tbNom.Text
                End If
            Else
                Return
            End If
        Else
            If tbQtt.Value Is Nothing OrElse tbQtt.Value Is DBNull.Value Then
                Return
            End If
            ' The submit is skipped when quantity, EAN and name all still match the stored values.
            If CType(tbQtt.Value, Decimal) = _colisDet.qtt AndAlso
                    tbEAN.Text = _colis.codeB_EAN AndAlso
                    tbNom.Text = _colis.nom Then

                Return
            End If
            _colis.nom = tbNom.Text
        End If
        _colis.codeB_EAN = tbEAN.Text
        ' colisage keeps the quantity as typed, while qtt gets its decimal value.
        _colis.colisage = tbQtt.Text

        _colisDet.qtt = CDec(tbQtt.Text)
        _db.SubmitChanges()
    End Sub

    Private Sub tbEAN_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tbEAN.Validating
        Dim msg As String
        ErrorProvider1.Clear()
        ' The check runs only for a non-empty EAN that differs from the stored one, so keeping the
        ' existing code always passes.
        If Not String.IsNullOrEmpty(tbEAN.Text) AndAlso (_colis Is Nothing OrElse Not tbEAN.Text = _colis.codeB_EAN) Then
            msg = Utils.CompleteCheckEAN(tbEAN.Text, False)
            If msg IsNot Nothing Then
                e.Cancel = True
                ErrorProvider1.SetError(tbEAN, msg)
            End If
        End If
    End Sub

    Sub Clear()
        tbQtt.Value = Nothing
        tbEAN.Value = Nothing
        tbNom.Value = Nothing
        Refresh()
    End Sub

    Property ReadOnlyMode As Boolean
        Get
            Return Not tbQtt.Enabled
        End Get
        Set(value As Boolean)
            tbQtt.Enabled = Not value
            EnableFields()
        End Set
    End Property

    Private Sub tbQtt_TextChanged(sender As Object, e As EventArgs) Handles tbQtt.TextChanged
        EnableFields()
    End Sub

    Private Sub EnableFields()
        ' The same rule drives both boxes: they are disabled in read-only mode or when the
        ' quantity is empty or zero.
        tbEAN.Enabled = Not (ReadOnlyMode OrElse
                String.IsNullOrEmpty(tbQtt.Text) OrElse
                CDec(tbQtt.Text) = 0)
        tbNom.Enabled = Not (ReadOnlyMode OrElse
                String.IsNullOrEmpty(tbQtt.Text) OrElse
                CDec(tbQtt.Text) = 0)
    End Sub
End Class
