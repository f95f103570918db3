Imports System.Linq
Imports Syvoza.slBaseGrid
Imports Syvoza.slTools
Imports System.Windows.Forms.Control
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun
Imports Syvoza.slConnect.defs

Partial Public Class frmDetailDorsatecLot
    Inherits frmBaseGrid

    ''' <summary>
    ''' Values are used as grid column indexes and must follow the order of myColList.
    ''' </summary>
    Protected Enum colDef
        idArt
        designation
        qtt
        lot
        dlu
        lastCol
    End Enum

    Private idBon As Integer
    Private db As New dcBonsDataContext(gDBConfigMgr.cxString)
    Private lignes As List(Of EBons.LigneLivr)
    Friend Property HasChanges As Boolean
    Private myColList As New List(Of cGridColDesc) From {New cGridColDesc("Code", cGridColDesc.gridColType.Code),
                                                            New cGridColDesc("Désignation", cGridColDesc.gridColType.Text),
                                                            New cGridColDesc("Qte.", cGridColDesc.gridColType.Numeric, 2),
                                        New cGridColDesc("Lot", cGridColDesc.gridColType.Text, 4),
                                        New cGridColDesc("D.L.U.", cGridColDesc.gridColType.Text, 4)
                                        }

#Region "constructor/desctructor"
    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        fgAllowEdit = True

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        ColList = myColList
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

    End Sub
#End Region

#Region "ShowDialog"
    ''' <summary>
    ''' call the dialog box
    ''' </summary>
    Public Shadows Function ShowDialog(idBon As Integer) As System.Windows.Forms.DialogResult
        ' Stored before MyBase.ShowDialog, which is modal and returns only after the form closes.
        Me.idBon = idBon
        SetIcon(My.Resources.BL_CodeBarre_16)
        AutoSearch = True
        Return MyBase.ShowDialog()
    End Function
#End Region

#Region "Grid management"

    Private Sub fgResult_AfterEdit(sender As Object, e As RowColEventArgs) Handles fgResult.AfterEdit
        Dim idArt = CLng(fgResult(e.Row, colDef.idArt))
        Dim newValue = CStr(fgResult(e.Row, e.Col))
        ' Throws if no line has this idArt; when two lines share an idArt, the line at the same
        ' rank as this row among the rows of that article is updated.
        Dim rang = Enumerable.Range(fgResult.Rows.Fixed, e.Row - fgResult.Rows.Fixed).Count(Function(r) CLng(fgResult(r, colDef.idArt)) = idArt)
        Dim ligneLivr As EBons.LigneLivr = lignes.Where(Function(x) x.idArt = idArt).ElementAt(rang)
        ' Edits to other columns are not copied to the line, though SubmitChanges still runs.
        Select Case e.Col
            Case colDef.lot
                ligneLivr.lot = newValue
            Case colDef.dlu
                ligneLivr.dateLimiteUtilisation = newValue
        End Select
        ' Each edit is saved at once rather than when the form closes.
        db.SubmitChanges()
        ' Set only after SubmitChanges returns, so a failed save leaves it unchanged.
        HasChanges = True

    End Sub
#End Region

End Class
