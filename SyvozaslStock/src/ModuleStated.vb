' Holds one stock grid cell's values (article, store, quantity and four prices), the print options
' for stock printouts, and shared helpers that resolve a typed code to an article through
' GetModFromArtVisible. Both helpers read a 13-character input as an EAN code with idArt set to
' -1, and parse any other input as a numeric article id. DisplayStockArt then opens the stock
' consultation form on the resolved model. CheckCode only returns the resolved article id, or -1.
Imports Syvoza.slBaseGrid
Imports Syvoza.slStVt
Imports C1.Win.C1FlexGrid
Imports Syvoza.slBase
Imports Syvoza.slTools
Imports C1.C1Report
Imports Syvoza.slTools.cTools
Imports Syvoza.slConnect
Imports Syvoza.slCommun.defs

''' <summary>
''' One cell of the stock grid: qtt comes from gridElem, and the prices are set at construction or
''' through ChangeValue.
''' </summary>
Class gridElemStock
    Inherits gridElem

#Region "Declarations"

    Public idArt As Long
    Public idMag As Integer
    ''' <summary>
    ''' ucCTLStock fills and writes these from the data view columns PAM (pam), dernierPA (pa), PV
    ''' (pv) and PVSolde (pvs).
    ''' </summary>
    Public pam, pa, pv, pvs As Double

#End Region

    Sub New(ByVal idArt As Long, ByVal idmag As Integer, ByVal qtt As Integer, ByVal pam As Double, ByVal pa As Double, ByVal pv As Double, ByVal pvs As Double)
        Me.qtt = qtt
        Me.idArt = idArt
        Me.idMag = idmag
        Me.pam = pam
        Me.pa = pa
        Me.pv = pv
        Me.pvs = pvs
    End Sub

    ''' <summary>
    ''' Any ElemStockPart value other than the four handled here leaves the element unchanged.
    ''' </summary>
    Public Sub ChangeValue(ByVal what As ElemStockPart, ByVal newVal As Double)
        Select Case what
            Case ElemStockPart.pa
                pa = newVal
            Case ElemStockPart.pam
                pam = newVal
            Case ElemStockPart.pv
                pv = newVal
            Case ElemStockPart.pvs
                pvs = newVal
        End Select
    End Sub


End Class


Public Class PrintStockOpt

    ''' <summary>
    ''' Printing defaults to landscape unless the caller changes it.
    ''' </summary>
    Public printOrientation As slCommun.defs.EPrintMode = slCommun.defs.EPrintMode.Landscape
    Public expandMag As Boolean
    Public expandModel As Boolean
End Class

''' <summary>
''' Classe statique d'utilitaires divers
'''   - affichage des articles de stock
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class Utils

    ''' <summary>
    ''' A private constructor keeps Utils usable only through its shared members.
    ''' </summary>
    Private Sub New()
        ' No instances
    End Sub

    ''' <summary>
    ''' Returns False only when the code resolves to no model, and True otherwise, even if the
    ''' dialog is cancelled. Passing selectedArt as 0 opens the form in sale mode. selectedArt is
    ''' overwritten only when the dialog returns OK, so the default -1 survives a cancel.
    ''' </summary>
    Public Shared Function DisplayStockArt(ByVal codeB As String, Optional ByRef selectedArt As Long = -1) As Boolean
        Dim idArt As Long
        Dim codeEAN As String
        ' Example: "12345" gives idArt 12345 and an empty EAN. CLng throws on any non-numeric
        ' input that is not 13 characters long.
        If codeB.Length = 13 Then
            idArt = -1
            codeEAN = codeB
        Else
            idArt = CLng(codeB)
            codeEAN = ""
        End If
        Using getMod As cProcExec = New cProcExec("GetModFromArtVisible")
            Dim idMod As Int32
            getMod.AddParam("idArt", idArt, ParameterDirection.InputOutput)
            getMod.AddParam("codeEAN", codeEAN, 15, ParameterDirection.InputOutput)
            getMod.AddParam("idMod", 0, ParameterDirection.Output)
            getMod.AddParam("idCoul", 0, ParameterDirection.Output)
            getMod.AddParam("idTail", 0, ParameterDirection.Output)
            getMod.AddParam("idLong", 0, ParameterDirection.Output)
            getMod.Exec()
            idMod = getMod.IntParamValue("idMod")
            ' An idMod of -1 is the procedure's signal that no visible model matches the code.
            If idMod = -1 Then
                SyvozaMessage.Show(My.Resources.ErrorLeCodeEstInvalide, My.Resources.TitleErreurDeSaisie)
                Return False
            Else
                ' For an EAN lookup the real article id comes back through the InputOutput idArt
                ' parameter.
                If idArt = -1 Then
                    idArt = getMod.LngParamValue("idArt")
                End If
                Using frmStock As New frmStockConsult
                    If selectedArt = 0 Then
                        frmStock.ModeVente = True
                    End If
                    frmStock.SetModelData(idMod, idArt, getMod.IntParamValue("idCoul"), _
                                          getMod.IntParamValue("idTail"), getMod.IntParamValue("idLong"))
                    If frmStock.ShowDialog(True) = DialogResult.OK Then
                        selectedArt = frmStock.SelectedArtCode
                    End If
                End Using
            End If
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Same lookup as DisplayStockArt but without the form: returns the resolved idArt, or -1 when
    ''' invalid. displayMessage False suppresses the error box, for silent checks.
    ''' </summary>
    Public Shared Function CheckCode(ByVal codeB As String, Optional ByVal displayMessage As Boolean = True) As Long
        Dim idArt As Long
        Dim codeEAN As String
        If codeB.Length = 13 Then
            idArt = -1
            codeEAN = codeB
        Else
            idArt = CLng(codeB)
            codeEAN = ""
        End If
        Using getMod As cProcExec = New cProcExec("GetModFromArtVisible")
            Dim idMod As Int32
            getMod.AddParam("idArt", idArt, ParameterDirection.InputOutput)
            getMod.AddParam("codeEAN", codeEAN, 15, ParameterDirection.InputOutput)
            getMod.AddParam("idMod", 0, ParameterDirection.Output)
            getMod.AddParam("idCoul", 0, ParameterDirection.Output)
            getMod.AddParam("idTail", 0, ParameterDirection.Output)
            getMod.AddParam("idLong", 0, ParameterDirection.Output)
            getMod.Exec()
            idMod = getMod.IntParamValue("idMod")
            If idMod = -1 Then
                If displayMessage Then
                    SyvozaMessage.Show(My.Resources.ErrorLeCodeEstInvalide, My.Resources.TitleErreurDeSaisie)
                End If
                Return -1
            Else
                Return getMod.LngParamValue("idArt")
            End If
        End Using
    End Function
End Class
