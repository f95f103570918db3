' Manages five resale price formulas, numbered 1 to 5, and computes resale prices (PR) with them.
' cPrixReventeMgr loads each formula through GetFormulePR into a cFormuleRevente, and rewrites all
' five through SetFormulePR if any is uninitialised. A formula's Dependency picks the source. 0
' means the price is stored and read by GetPR or GetPRArt. -2 and -1 apply the formula to pa or
' pv. A positive value applies it to another PR number. cFormuleRevente parses a six-field
' semicolon text, then applies a rate up or down followed by rounding.
Imports Syvoza.slTools
Imports Syvoza.slConnect
Imports System.Data.SqlClient
Imports Syvoza.slBase

Public Class cPrixReventeMgr
    ''' <summary>
    ''' Six slots, so indexes match the formula numbers 1 to 5. Slot 0 stays Nothing.
    ''' </summary>
    Private formuleList(5) As cFormuleRevente ' 0 not used for convenience
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    ''' <summary>
    ''' No bounds check: index 0 returns Nothing and indexes above 5 throw. If CanUsePR was off at
    ''' construction, every slot is Nothing.
    ''' </summary>
    Default Public ReadOnly Property FormuleRevente(ByVal i As Integer) As cFormuleRevente
        Get
            Return formuleList(i)
        End Get
    End Property

    ''' <summary>
    ''' True when the price comes from a formula rather than from storage. This reads Dependency, so
    ''' a slot that was never loaded throws.
    ''' </summary>
    Public ReadOnly Property IsComputed(ByVal i As Integer) As Boolean
        Get
            Return formuleList(i).Dependency <> 0
        End Get
    End Property


    Public Sub New()
        ' Without this option nothing is loaded, and the ComputePR overloads and IsComputed hit
        ' Nothing slots until LoadData is called.
        If gGlobalOptions.CanUsePR Then
            LoadData()
        End If
    End Sub

    Public Sub LoadData()
        tr.TraceFunctionEntry(False)
        Try
            Dim i As Integer
            Dim needRewrite As Boolean = False

            ' One command serves all five calls. Only id changes, and the output parameters are
            ' reread after each Exec.
            Using proc As New cProcExec("GetFormulePR")
                With proc
                    .AddParam("id", 0)
                    .AddParam("utilise", False, ParameterDirection.Output)
                    .AddParam("formule", "", 50, ParameterDirection.Output)

                    For i = 1 To 5
                        .ChangeParamValue("id", i)
                        .Exec()
                        ' Existing objects are reused, so a reload updates in place any formula
                        ' already handed out by the indexer.
                        If formuleList(i) Is Nothing Then
                            formuleList(i) = New cFormuleRevente()
                        End If

                        ' A Nothing formula marks a missing row. It is set to manual with empty
                        ' text and flagged for rewrite.
                        If .StrParamValue("formule") Is Nothing Then
                            formuleList(i).SetValues(False, "")
                            needRewrite = True
                            tr.TraceMsg("Formule " & i & " non initialisée", TraceLevel.Verbose)
                        Else
                            formuleList(i).SetValues(.BoolParamValue("utilise"), .StrParamValue("formule"))
                        End If
                    Next
                End With
            End Using
            ' Save writes all five formulas, not only the missing ones.
            If needRewrite Then Save()
        Catch ex As Exception
            ' Errors are only traced. A formula not reached stays manual, so ComputePR reads its
            ' stored price instead of failing on a missing entry.
            tr.TraceMsg(cTools.GetFullExceptionText(ex), TraceLevel.Verbose)
            ' If Exec fails for id 3 on a first load, slots 3 to 5 are created here as manual
            ' formulas with empty text.
            For j As Integer = 1 To 5
                If formuleList(j) Is Nothing Then formuleList(j) = New cFormuleRevente()
            Next
        End Try
        tr.TraceFunctionExit()
    End Sub

    Public Sub Save()
        Dim i As Integer
        tr.TraceFunctionEntry(False)
        Using proc As New cProcExec("SetFormulePR")
            With proc
                .AddParam("id", 0)
                .AddParam("utilise", False)
                .AddParam("formule", "", 50, ParameterDirection.Input)

                For i = 1 To 5
                    .ChangeParamValue("id", i)
                    .ChangeParamValue("utilise", formuleList(i).IsUsed)
                    .ChangeParamValue("formule", formuleList(i).Formule)
                    .Exec()
                Next
            End With
        End Using
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' A stored price (dependency 0) is read by article and PR number. Any other dependency is
    ''' computed.
    ''' </summary>
    Public Function ComputePR(ByVal idArt As Long, ByVal pa As Double, ByVal pv As Double, ByVal numPR As Integer) As Double
        If formuleList(numPR).Dependency = 0 Then
            Using proc As New cProcExec("GetPR", True)
                With proc
                    .AddParam("idArt", idArt)
                    .AddParam("numPR", numPR)
                    .AddParam("price", 0D, ParameterDirection.Output)
                    .Exec()
                    Return .DblParamValue("price")
                End With
            End Using
        Else
            ' Passing Nothing for pr makes InternalComputePR get its source PR back through this
            ' method, following the chain. If PR3 depends on PR1, PR1 is read or computed first.
            Return InternalComputePR(idArt, pa, pv, numPR, Nothing)
        End If
    End Function

    ''' <summary>
    ''' Fills pr(1) to pr(5), so the array needs at least six elements. One GetPRArt call reads all
    ''' five stored values, then the formula-based ones are overwritten in order 1 to 5.
    ''' </summary>
    Public Sub ComputePR(ByVal idArt As Long, ByVal pa As Double, ByVal pv As Double, ByVal pr() As Double)
        Dim i As Integer
        Using proc As New cProcExec("GetPRArt")
            With proc
                .AddParam("idArt", idArt)
                For i = 1 To 5
                    .AddParam("pr" & i, 0D, ParameterDirection.Output)
                Next
                .Exec()
                For i = 1 To 5
                    pr(i) = .DblParamValue("pr" & i)
                Next
            End With
        End Using
        For i = 1 To 5
            ' The Integer converts to Boolean, so any non-zero dependency, negative ones included,
            ' is computed. A formula using a later PR sees that PR's stored value: PR2 built on
            ' PR4 uses the GetPRArt value of PR4.
            If formuleList(i).Dependency Then
                ' idArt 0 never reaches the database here, because pr is supplied.
                pr(i) = InternalComputePR(0, pa, pv, i, pr)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Model and colour overload. Each stored price is fetched by its own GetPR call. Computed ones
    ''' read pr as filled so far, so a dependency on a later index sees what pr held on entry.
    ''' </summary>
    Public Sub ComputePR(ByVal idMod As Integer, ByVal idCoul As Integer, ByVal pa As Double, ByVal pv As Double, ByVal pr As Double())
        For i As Integer = 1 To 5
            If formuleList(i).Dependency = 0 Then
                Using proc As New cProcExec("GetPR")
                    With proc
                        .AddParam("idMod", idMod)
                        .AddParam("idCoul", idCoul)
                        .AddParam("numPR", i)
                        .AddParam("price", 0D, ParameterDirection.Output)
                        .Exec()
                        pr(i) = .DblParamValue("price")
                    End With
                End Using
            Else
                pr(i) = InternalComputePR(0, pa, pv, i, pr)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Dependency 0 throws, since stored prices are handled by the callers. -2 applies the formula
    ''' to pa and -1 to pv. A positive value takes that PR from pr when given, else through
    ''' ComputePR.
    ''' </summary>
    Private Function InternalComputePR(ByVal idArt As Long, ByVal pa As Double, ByVal pv As Double, ByVal i As Integer, ByVal pr As Double()) As Double
        Select Case formuleList(i).Dependency
            Case 0 : Throw New cTools.SyvozaException("Erreur interne Syvoza: Mode non supporté !")
            Case -2 : Return formuleList(i).Compute(pa)
            Case -1 : Return formuleList(i).Compute(pv)

            Case Else
                If pr Is Nothing Then
                    Return formuleList(i).Compute(ComputePR(idArt, pa, pv, formuleList(i).Dependency))
                Else
                    Return formuleList(i).Compute(pr(formuleList(i).Dependency))
                End If
        End Select
    End Function
End Class

Public Class cFormuleRevente
    ''' <summary>
    ''' Parsed from the formula text, in field order: mode, source PR number, rate, rounding type,
    ''' rounding direction and rounding unit. For FromPR, the sign of numPR chooses between adding
    ''' and subtracting the rate.
    ''' </summary>
    Dim type As ModeRevente
    Dim numPR As Integer
    Dim val As Double
    Dim typeAr As TypeArrondi
    Dim sensAr As SensArrondi
    Dim uniteAr As Integer

    Public Property IsUsed() As Boolean

    Private _formule As String
    Public Property Formule() As String
        Get
            Return _formule
        End Get
        Private Set(ByVal value As String)
            _formule = value
        End Set
    End Property

    ''' <summary>
    ''' checkUsage reports unused formulas as manual. The mode comes from the stored text, while the
    ''' rate and PR number come from the parsed fields. A rate of 0.25 prints as a percentage in the
    ''' current culture's format.
    ''' </summary>
    Default Public ReadOnly Property ReadableFormule(ByVal checkUsage As Boolean) As String
        Get
            Dim txt As String = ""

            If Formule = "" Or (checkUsage And Not IsUsed) Then Return "Défini manuellement"

            Select Case CInt(cTools.SubstringBeforeFirst(Formule, ";"))
                Case ModeRevente.FromPA : txt = "en plus du prix d'achat"
                Case ModeRevente.FromPV : txt = "en moins du prix de vente"
                Case ModeRevente.FromPR
                    If numPR > 0 Then
                        txt = "en plus du prix de revente"
                    Else
                        txt = "en moins du prix de revente"
                    End If

            End Select
            Return String.Format("{0:p} {1} {2}", val, txt, CStr(IIf(numPR = 0, "", CStr(Math.Abs(numPR)))))
        End Get
    End Property

    ''' <summary>
    ''' Unused gives 0. FromPR gives the absolute numPR, so -3 and 3 both depend on PR3. Any other
    ''' mode gives its enum value, which InternalComputePR reads as -2 or -1.
    ''' </summary>
    Public ReadOnly Property Dependency() As Integer
        Get
            If Not IsUsed Then Return 0
            If type = ModeRevente.FromPR Then Return Math.Abs(numPR)
            Return CInt(type)
        End Get
    End Property


    ''' <summary>
    ''' The text is stored even when invalid, so Save writes it back unchanged. Only a six-field
    ''' text flagged as used becomes active; "a;b" stays unused.
    ''' </summary>
    Public Sub SetValues(ByVal used As Boolean, ByVal newFormule As String)
        IsUsed = used
        Me.Formule = newFormule

        If IsUsed Then
            Dim fields As String() = newFormule.Split(New Char() {";"c})

            If fields.Length <> 6 Then
                ' formule importée de Syvoza 2.x (donc invalide...)
                IsUsed = False
                Exit Sub
            End If

            ' These conversions use the current culture and throw on non-numeric fields. The
            ' formula stays unused until all six are read, and LoadData traces the error.
            IsUsed = False
            type = CInt(fields(0))
            numPR = CInt(fields(1))
            val = CDbl(fields(2))
            typeAr = CInt(fields(3))
            sensAr = CInt(fields(4))
            uniteAr = CInt(fields(5))
            IsUsed = True
        End If
    End Sub

    ''' <summary>
    ''' FromPA, or FromPR with a positive numPR, adds the rate; every other case subtracts it. With
    ''' price 100 and val 0.2 that is 120 or 80, before rounding.
    ''' </summary>
    Public Function Compute(ByVal price As Double) As Double
        Dim retPrice As Double

        If type = ModeRevente.FromPA Or (type = ModeRevente.FromPR And numPR > 0) Then
            retPrice = price * (1.0# + val)
        Else
            retPrice = price * (1.0# - val)
        End If
        Return Utils.ComputeArrondiValue(retPrice, typeAr, sensAr, uniteAr)
    End Function
End Class
