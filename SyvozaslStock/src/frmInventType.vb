' Turns the dialog's radio buttons into an inventory type, checked in the order all, supplier,
' category, model, criteria. The first checked button decides, and when none is checked the result
' is partiel.
Partial Public Class frmInventType

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public ReadOnly Property Result() As TypeInventaire
        Get
            If rbAll.Checked Then
                Return TypeInventaire.total
            End If
            If rbFourn.Checked Then
                Return TypeInventaire.fourn
            End If
            If rbCat.Checked Then
                Return TypeInventaire.cat
            End If
            If rbModel.Checked Then
                Return TypeInventaire.model
            End If
            If rbCrit.Checked Then
                Return TypeInventaire.crit
            End If

            Return TypeInventaire.partiel

        End Get
    End Property
End Class
