' Loads descriptive data for one product model through the GetModInfo stored procedure and exposes
' it as properties. The constructor prepares the call with an idMod input and sized output
' parameters. Setting Model runs the procedure, and the name, supplier, category, subcategory,
' observation and image properties then read its outputs, so Model must be set before they are
' read. Colours and criteria come from separate queries on each read, and Dispose releases the
' shared procedure object.
Imports Syvoza.slConnect


Public Class cModInfo
    Implements IDisposable

    Private prMod As cProcExec

#Region " IDisposable Support "
    Private disposed As Boolean

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' Disposing twice does no harm because the disposed flag skips the second pass.
                prMod.Dispose()
                prMod = Nothing

            End If

        End If
        Me.disposed = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

#Region "Constructeur"
    Public Sub New()


        prMod = New cProcExec("GetModInfo")
        ' idMod starts at 0, and nothing runs until Model is set.
        prMod.AddParam("idMod", 0)

        prMod.AddParam("model", "", 25, ParameterDirection.Output)
        prMod.AddParam("fourn", "", 32, ParameterDirection.Output)
        prMod.AddParam("cat", "", 50, ParameterDirection.Output)
        prMod.AddParam("scat", "", 50, ParameterDirection.Output)
        prMod.AddParam("obs", "", 255, ParameterDirection.Output)
        prMod.AddParam("imageFile", "", 256, ParameterDirection.Output)


    End Sub

#End Region

#Region "Propriétés"
    Public Property Model() As Integer

        Get
            Return prMod.IntParamValue("idMod")
        End Get

        Set(ByVal Value As Integer)
            ' Each assignment runs the procedure again, even with the same id, refreshing every
            ' output parameter at once.
            prMod.ChangeParamValue("idMod", Value)
            prMod.Exec()


        End Set

    End Property
    ReadOnly Property ModelName() As String

        Get
            Return prMod.StrParamValue("model")


        End Get

    End Property


    ReadOnly Property ModelImageFileName() As String

        Get
            ' An empty or missing stored file name falls back to a name built from the model name.
            ' A stored name that is not on disk gives an empty string, while the fallback gives
            ' Nothing when nothing matches.
            If prMod.StrParamValue("imageFile") Is Nothing OrElse prMod.StrParamValue("imageFile").Length = 0 Then

                Return MatchingFileName(ModelName)


            Else
                If IO.File.Exists(Utils.ImageDirectory & "\" & prMod.StrParamValue("imageFile")) Then
                    Return Utils.ImageDirectory & "\" & prMod.StrParamValue("imageFile")
                Else
                    Return ""
                End If

            End If

        End Get

    End Property


    ''' <summary>
    ''' Tries the extensions in the fixed order jpg, png, bmp, gif under the image directory and
    ''' returns the first path that exists; for a model named A1 with both A1.png and A1.gif
    ''' present, the png path is returned.
    ''' </summary>
    Public Shared Function MatchingFileName(ByVal modelName As String) As String
        If IO.File.Exists(Utils.ImageDirectory & "\" & modelName & ".jpg") Then
            Return Utils.ImageDirectory & "\" & modelName & ".jpg"
        End If

        If IO.File.Exists(Utils.ImageDirectory & "\" & modelName & ".png") Then
            Return Utils.ImageDirectory & "\" & modelName & ".png"
        End If

        If IO.File.Exists(Utils.ImageDirectory & "\" & modelName & ".bmp") Then
            Return Utils.ImageDirectory & "\" & modelName & ".bmp"
        End If

        If IO.File.Exists(Utils.ImageDirectory & "\" & modelName & ".gif") Then
            Return Utils.ImageDirectory & "\" & modelName & ".gif"
        End If

        Return Nothing
    End Function


    Public ReadOnly Property ModelFourn() As String
        Get
            Return prMod.StrParamValue("fourn")
        End Get
    End Property

    ReadOnly Property ModelCat() As String

        Get
            Return prMod.StrParamValue("cat")


        End Get

    End Property


    ReadOnly Property ModelSCat() As String

        Get
            Return prMod.StrParamValue("scat")


        End Get

    End Property

    ReadOnly Property ModelCrit() As String

        Get
            ' Runs GetModCrit with the current id on every read and returns its crit output.
            Return SqlUtils.ExecReturnProc("GetModCrit", "idMod", Model, "crit", "", 256)


        End Get

    End Property
    ReadOnly Property ModelCoul() As String

        Get

            Dim coul As String
            'Recup list contenant les couleurs
            Dim lstCoul As New ArrayList

            ' Filters on this instance's Model. DISTINCT and ORDER BY
            ' give each colour once, sorted by name.
            SqlUtils.FillListElemString(lstCoul, "SELECT  DISTINCT couleur.nom FROM Article INNER JOIN couleur ON Article.idCoul = couleur.id INNER JOIN Model ON Article.idMod = Model.id WHERE   Model.id=" & Model & " ORDER BY dbo.couleur.nom")

            Dim cs As New Syvoza.slTools.cStringSeparator(", ")

            For Each coul In lstCoul
                cs.AddElement(coul)

            Next
            lstCoul.Clear()


            Return cs.Build
        End Get

    End Property

    ReadOnly Property ModelObs() As String

        Get
            Return prMod.StrParamValue("obs")


        End Get

    End Property
    ReadOnly Property ModelLongDesc() As String
        Get
            ' The resource format receives a line break as argument 0, then the category and the
            ' subcategory.
            Return String.Format(My.Resources.TxtCat10SCat2, vbCrLf, ModelCat, ModelSCat)


        End Get
    End Property


    Public ReadOnly Property ModelDesc() As String
        Get
            Return String.Format("{0} {1} {2}", ModelName, ModelCat, ModelSCat)

        End Get

    End Property
    ReadOnly Property ModelFullDesc() As String
        Get
            ' The supplier is shown first only when the global setting allows it; otherwise the
            ' result equals ModelDesc.
            If Utils.CanShowFourn() Then

                Return String.Format("{0} {1} {2} {3}", ModelFourn, ModelName, ModelCat, ModelSCat)


            Else
                Return ModelDesc


            End If


        End Get
    End Property
#End Region

End Class
