Public Class ucFormuleFidel
    ''' <summary>
    ''' Stays Nothing until Initialize selects a mode, so ApplyFormuleImmediatly, GetFormule and
    ''' GetReadableFormule all require Initialize to have run first.
    ''' </summary>
    Private currentFidelControl As ucBaseFidel = Nothing

    Private formuleFidel As String
    ''' <summary>
    ''' Set only while Initialize runs, so DisplayControl loads the stored formula into the first
    ''' control; any later change of mode starts the new control with Nothing.
    ''' </summary>
    Private initializing As Boolean

    Public ReadOnly Property ApplyFormuleImmediatly() As Boolean
        Get
            Return currentFidelControl.ApplyFormuleImmediatly
        End Get
    End Property

    Public Sub Initialize(ByVal formule As String)
        initializing = True

        formuleFidel = formule

        Me.cbTypeFormuleFidel.Items.AddRange(modeFidelEnumStr)

        ' Setting SelectedIndex raises SelectedIndexChanged, which builds the control while
        ' initializing is still True. The enum's numeric value is used as the list position, so
        ' the items in modeFidelEnumStr must follow modeFidelEnum's order.
        Me.cbTypeFormuleFidel.SelectedIndex = utils.GetModeFidel(formuleFidel)

        initializing = False
    End Sub

    Public Function GetFormule() As String
        Return currentFidelControl.GetFormule()
    End Function

    Public Function GetReadableFormule() As String
        Return currentFidelControl.GetReadableFormule(False)
    End Function

    Private Sub DisplayControl()
        ' The previous control is taken out of the panel before being disposed, so the panel never
        ' holds a disposed child.
        If Not (currentFidelControl Is Nothing) Then
            Me.pnlFormuleFidel.Controls.Remove(currentFidelControl)

            currentFidelControl.Dispose()
        End If

        ' Replaces currentFidelControl through ByRef with a new control for the selected mode;
        ' unsupported modes throw here before anything is added.
        utils.GetFidel(currentFidelControl, Me.cbTypeFormuleFidel.SelectedIndex)

        Me.pnlFormuleFidel.Controls.Add(currentFidelControl)
        currentFidelControl.Location = New System.Drawing.Point(0, 0)
        currentFidelControl.Name = "currentFidelControl"

        If initializing Then
            currentFidelControl.Initialize(formuleFidel)
        Else
            currentFidelControl.Initialize(Nothing)
        End If
    End Sub

    Private Sub cbTypeFormuleFidel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTypeFormuleFidel.SelectedIndexChanged
        DisplayControl()
    End Sub
End Class

Public Class utils
    Public Shared Function GetCurrentModeFidel() As modeFidelEnum
        '-------------------------------------------------------------------
        Return GetModeFidel(GetFormuleFidelite())
    End Function

    Public Shared Function GetModeFidel(ByVal formuleFidel As String) As modeFidelEnum
        '-------------------------------------------------------------------
        Dim sMode As String

        ' An empty formula means no loyalty mode.
        If (formuleFidel.Length = 0) Then Return modeFidelEnum.aucun

        ' The mode number is the text before the first "|": for "3|..." sMode is "3" and the
        ' result is the enum member with value 3. Text that is not numeric makes CType throw.
        sMode = slTools.cTools.SubstringBeforeFirst(formuleFidel, "|")

        If (sMode Is Nothing) OrElse (CType(sMode, Integer) = 0) Then Return modeFidelEnum.aucun

        Return CType(CType(sMode, Integer), modeFidelEnum)
    End Function

    Public Shared Function GetFormuleFidelite() As String
        '-------------------------------------------------------------------
        If (slCommun.defs.gGlobalOptions.ShareFidelInMags OrElse slBase.defs.MyPoste.FormuleFideliteLocale = "") Then
            Return slCommun.defs.gGlobalOptions.FormuleFidel
        Else
            Return slBase.defs.MyPoste.FormuleFideliteLocale
        End If
    End Function

    Public Shared Function UseFidelite() As Boolean
        '-------------------------------------------------------------------
        'Une autre façon d'utiliser GetFormuleFidelite
        '   Dire qu'on peut utiliser la fidelite se fait en regardant si 
        '   la formule renvoyee par GetFormuleFidelite est != Aucun (cf code de ucFormuleFidel).
        '   Pour etre coherent, il faut prendre à cette variable la même règle
        If (slCommun.defs.gGlobalOptions.ShareFidelInMags OrElse slBase.defs.MyPoste.FormuleFideliteLocale = "") Then
            Return slCommun.defs.gGlobalOptions.UseFidel
        Else
            Return slBase.defs.MyPoste.UseFidelLocal
        End If
    End Function

    Public Shared Function GetFidel(ByRef cFidel As ucBaseFidel) As Boolean
        '-------------------------------------------------------------------
        Dim mode As modeFidelEnum

        ' Derives the mode from whichever formula GetFormuleFidelite selects.
        mode = GetModeFidel(GetFormuleFidelite())

        Return GetFidel(cFidel, mode)
    End Function

    Public Shared Function GetFidel(ByRef cFidel As ucBaseFidel, ByVal mode As modeFidelEnum) As Boolean
        '-------------------------------------------------------------------
        Select Case mode
            Case modeFidelEnum.aucun
                cFidel = New ucFidelAucun
            Case modeFidelEnum.immediatArticle
                cFidel = New ucFidelImmArt

            Case modeFidelEnum.immediatCA
                cFidel = New ucFidelImmCA

            Case modeFidelEnum.remiseFixe
                cFidel = New ucFidelTauxFixe

            Case Else
                ' Any mode without a matching control is rejected, with its number appended to the
                ' error text.
                Throw New slTools.cTools.SyvozaException(My.Resources.ErrorModeFideliteNonSupporte & CInt(mode).ToString())
        End Select

        ' Returns True whenever no exception was thrown.
        Return True
    End Function

    Public Shared Sub AddFidelPrint(ByVal idFidel As Integer, ByVal opt As slBase.EtiqPrintOpt)
        '--------------------------------------------------------------------------------------
        Dim p As slConnect.cProcExec = New slConnect.cProcExec("AddFidelPrint")

        p.AddParam("id", idFidel)
        p.AddParam("opt", opt)

        ' Finally disposes the procedure object even when Exec throws.
        Try
            p.Exec()
        Finally
            p.Dispose()
            p = Nothing
        End Try
    End Sub
End Class
