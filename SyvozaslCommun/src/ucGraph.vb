Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports C1.Win.C1Chart
Imports Syvoza.slTools.cTools

Public Class ucGraph

    Const MONEY_FORMAT As String = "#,##0"

    ' Tooltip management
    Dim l As C1.Win.C1Chart.Label
    ''' <summary>
    ''' Entries 0 to 100. Every point index the tooltip reads must fit here and in y1pData to
    ''' y3pData, or the tooltip shows "Erreur !".
    ''' </summary>
    Dim tooltipText(100) As String 'not very elegant value of 100
    Dim y1pTitle As String
    Dim y1pData(100) As String
    Dim y2pTitle As String
    Dim y2pData(100) As String
    Dim y3pTitle As String
    Dim y3pData(100) As String


    ''' <summary>
    ''' Only three colours. InternalSetData indexes this by serieNumber when it colours series 0 or
    ''' appends a series, so only series 0 to 2 can be added that way.
    ''' </summary>
    Dim seriesColors() As Color = New Color() {Color.RoyalBlue, Color.DarkViolet, Color.SeaGreen}


    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, because theChart is created there.
        AddInfoLabels()
        theChart.PrintDialogUsage = False
        theChart.ChartLabels.AutoArrangement.Method = AutoLabelArrangementMethodEnum.[Default]
        theChart.ChartLabels.AutoArrangement.Options = _
            AutoLabelArrangementOptions.PointMove Or AutoLabelArrangementOptions.MinimizeOverlappings _
            Or AutoLabelArrangementOptions.LeaderLines

        'Dot chart is invisible by default
        theChart.ChartGroups(0).Visible = False
        'DotChart axis is invisible by default and only used to display a text in the upper left corner
        theChart.ChartArea.AxisY.Visible = False
        'YAxis is set to errror values (it's just placeholder) so we hide its legendEntry
        theChart.ChartGroups.Group0.ChartData.SeriesList(0).LegendEntry = False

    End Sub

    Private Sub ucGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Public Sub SetTitle(ByVal text As String)
        theChart.Header.Text = text
    End Sub

    ''' <summary>
    ''' Set ground axe text
    ''' </summary>
    ''' <param name="xtext"></param>
    ''' <param name="ytext"></param>
    ''' <remarks></remarks>
    Public Sub SetAxesText(ByVal xtext As String, ByVal ytext As String)
        theChart.ChartArea.AxisX.Text = xtext
        ' The currency symbol is added only if the money format was set before this call. For
        ' example, "Montant" with a euro culture becomes "Montant (€)".
        If theChart.ChartArea.AxisY2.AnnoFormatString = MONEY_FORMAT Then
            theChart.ChartArea.AxisY2.Text = String.Format("{0} ({1})", ytext, My.Application.Culture.NumberFormat.CurrencySymbol)
        Else
            theChart.ChartArea.AxisY2.Text = ytext
        End If
    End Sub

    ''' <summary>
    ''' Set left (dot graph) axis text
    ''' </summary>
    ''' <param name="ytext"></param>
    ''' <remarks></remarks>
    Sub SetAxeDotText(ByVal ytext As String)
        ' Shown here because the constructor hides it.
        theChart.ChartArea.AxisY.Visible = True
        theChart.ChartArea.AxisY.Text = ytext
    End Sub

    ''' <summary>
    ''' Group 0 is the dot group on AxisY, and group 1 is the line group on AxisY2. serieNumber must
    ''' be at most the current series count. Equal to the count appends a series, and below the
    ''' count reuses one. Only series 0 and appended series get a colour.
    ''' </summary>
    Private Sub InternalSetData(ByVal xp As Object, ByVal yp As Object, ByVal serieNumber As Integer, ByVal groupNumber As Integer)
        Dim cgr As ChartGroup
        Dim cds As ChartDataSeries = Nothing
        cgr = theChart.ChartGroups(groupNumber)
        'A SetData call to serieNumber implies the series is displayed
        cgr.Visible = True
        If serieNumber = 0 Then
            cds = cgr.ChartData.SeriesList(0)
            cds.LineStyle.Color = seriesColors(serieNumber)
        ElseIf serieNumber = cgr.ChartData.SeriesList.Count Then
            cds = cgr.ChartData.SeriesList.AddNewSeries()
            cds.LineStyle.Color = seriesColors(serieNumber)
        ElseIf serieNumber < cgr.ChartData.SeriesList.Count Then
            cds = cgr.ChartData.SeriesList(serieNumber)
        End If
        cds.LegendEntry = True
        cds.X.CopyDataIn(xp)
        cds.Y.CopyDataIn(yp)

        ' Only series 0 of group 1 sets the X axis annotations, which the dot group shares.
        If groupNumber = 1 Then
            If serieNumber = 0 Then
                With theChart.ChartArea.AxisX
                    .ValueLabels.Clear()
                    ' An Integer array plots its values on the axis. Any other X array is cast to
                    ' String(), and its items become labels at indexes 0 to n-1.
                    If xp.GetType().Name = "Int32[]" Then
                        .AnnoMethod = AnnotationMethodEnum.Values
                    Else
                        Dim i As Integer
                        For i = 0 To DirectCast(xp, String()).Length - 1
                            .ValueLabels.Add(i, CStr(DirectCast(xp, String())(i)))
                        Next
                        .AnnoMethod = AnnotationMethodEnum.ValueLabels
                    End If
                End With
            End If
        End If

        'en cas de valeurs négatives, ne fixe pas l'échelle minimum à 0
        Call SetAxisMin(yp, serieNumber, groupNumber)
    End Sub


    ''' <summary>
    ''' set data for a group 1
    ''' </summary>
    ''' <param name="xp"></param>
    ''' <param name="yp"></param>
    ''' <param name="serieNumber"></param>
    ''' <remarks></remarks>
    Sub SetData(ByVal xp() As Integer, ByVal yp() As Integer, ByVal serieNumber As Integer)
        InternalSetData(xp, yp, serieNumber, 1)
    End Sub

    ''' <summary>
    ''' Tries Double() first, then Integer(). If both casts fail, the exceptions are swallowed and
    ''' the minimum is still forced to 0. For example, {3, -1} keeps automatic scaling, and {3, 5}
    ''' fixes Min at 0. Nothing here sets AutoMin back, so a later negative series keeps an earlier
    ''' Min of 0.
    ''' </summary>
    Private Sub SetAxisMin(ByVal yp As Object, ByVal serieNumber As Integer, ByVal groupNumber As Integer)
        'set Ymin at 0 if >=0 values
        If serieNumber = 0 Then
            Dim dval As Double
            Try
                For Each dval In DirectCast(yp, Double())
                    If dval < 0 Then Exit Sub 'si valeurs négatives ne pas fixer d'échelle min
                Next
            Catch ex As Exception
                Dim ival As Integer
                Try
                    For Each ival In DirectCast(yp, Integer())
                        If ival < 0 Then Exit Sub 'si valeurs négatives ne pas fixer d'échelle min
                    Next
                Catch ex2 As Exception
                End Try
            End Try
            'sinon
            If groupNumber = 1 Then
                theChart.ChartArea.AxisY2.AutoMin = False
                theChart.ChartArea.AxisY2.Min = 0

            Else
                theChart.ChartArea.AxisY.AutoMin = False
                theChart.ChartArea.AxisY.Min = 0

            End If
        End If
    End Sub
    Sub SetData(ByVal xp() As String, ByVal yp() As Double, ByVal serieNumber As Integer)
        InternalSetData(xp, yp, serieNumber, 1)
    End Sub
    Sub SetData(ByVal xp() As String, ByVal yp() As Integer, ByVal serieNumber As Integer)
        InternalSetData(xp, yp, serieNumber, 1)
    End Sub

    Sub SetData(ByVal xp() As String, ByVal yp() As Double, ByVal ypFormat As String, ByVal serieNumber As Integer)
        InternalSetData(xp, yp, serieNumber, 1)
        ' The format is applied after the data. A ypFormat of "c" becomes MONEY_FORMAT.
        SetAxisYFormat(ypFormat)
    End Sub

    ''' <summary>
    ''' Set data for left (dot) group
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetDataDot(ByVal xp() As Integer, ByVal yp() As Integer, ByVal serieNumber As Integer)
        InternalSetData(xp, yp, serieNumber, 0)
    End Sub
    Sub SetDataDot(ByVal xp() As String, ByVal yp() As Double, ByVal serieNumber As Integer)
        InternalSetData(xp, yp, serieNumber, 0)
    End Sub
    ''' <summary>
    ''' set data for grpup 0
    ''' </summary>
    ''' <param name="xp"></param>
    ''' <param name="yp"></param>
    ''' <param name="ypFormat"></param>
    ''' <param name="serieNumber"></param>
    ''' <remarks></remarks>
    Sub SetDataDot(ByVal xp() As String, ByVal yp() As Double, ByVal ypFormat As String, ByVal serieNumber As Integer)
        InternalSetData(xp, yp, serieNumber, 0)
        SetAxisYDotFormat(ypFormat)
    End Sub


    ''' <summary>
    ''' Set a serie of ucGraph object from a datasource, group 1
    ''' </summary>
    ''' <param name="dataSource">
    '''    Must be a class implementing the Ilist and ITypeList interface : BindingSource, dataview
    '''    Do not work if 
    '''    1 - The source is a generic List ; if so make sure the objects are contained in a 
    '''      BindingList (wich implement the necessary interface)
    '''    2 - A arraylist or an array of object ; all the objects in the list/array must have 
    '''      exactly the same type, not just subtypes. Only the properties of the first object in the
    '''      list/array will be used. Also, the list/array will not be updated if the content change.
    ''' </param>
    ''' <param name="field">for group 0, 1, 2nd... serie, the name of the field/the Y property name</param>
    ''' <param name="serieNumber"></param>
    ''' <remarks>
    '''   To rebind the black column, simply recall the method "BindSerie" (only once for a given object).
    '''   To use the "Stats" statistic method (AVG, COUNT... On, for example, the values of a given
    '''   column in a dataview, you can add a rowfilter to the dataview
    '''      Dim dv As New DataView(ds.Tables(0))
    '''      dv.RowFilter = [Your SQL query condition, eg: "(("Case = 7" and "Age = 28")]
    ''' </remarks>
    Sub BindSeries(ByVal dataSource As Object, ByVal field As String, ByVal serieNumber As Integer)
        InternalBindSeries(dataSource, field, serieNumber, 1, Nothing)
    End Sub

    ''' <summary>
    ''' Set a serie of ucGraph object from a datasource, group 1
    ''' </summary>
    ''' <param name="dataSource">
    '''    Must be a class implementing the Ilist and ITypeList interface : BindingSource, dataview
    '''    Do not work if 
    '''    1 - The source is a generic List ; if so make sure the objects are contained in a 
    '''      BindingList (wich implement the necessary interface)
    '''    2 - A arraylist or an array of object ; all the objects in the list/array must have 
    '''      exactly the same type, not just subtypes. Only the properties of the first object in the
    '''      list/array will be used. Also, the list/array will not be updated if the content change.
    ''' </param>
    ''' <param name="field">for group 0, 1, 2nd... serie, the name of the field/the Y property name</param>
    ''' <param name="serieNumber"></param>
    ''' <param name="labels">the name of the field used for the serieX, the X value</param>
    ''' <remarks>
    '''   To rebind the black column, simply recall the method "BindSerie" (only once for a given object).
    '''   To use the "Stats" statistic method (AVG, COUNT... On, for example, the values of a given
    '''   column in a dataview, you can add a rowfilter to the dataview
    '''      Dim dv As New DataView(ds.Tables(0))
    '''      dv.RowFilter = [Your SQL query condition, eg: "(("Case = 7" and "Age = 28")]
    ''' </remarks>
    Sub BindSeries(ByVal dataSource As Object, ByVal field As String, ByVal serieNumber As Integer, ByVal labels As String)
        InternalBindSeries(dataSource, field, serieNumber, 1, labels)
    End Sub

    ''' <summary>
    ''' Set a serie of graph object from a datasource, dot graph
    ''' </summary>
    ''' <param name="dataSource"></param>
    ''' <param name="field"></param>
    ''' <param name="serieNumber"></param>
    ''' <remarks></remarks>
    Sub BindSeriesDot(ByVal dataSource As Object, ByVal field As String, ByVal serieNumber As Integer)
        InternalBindSeries(dataSource, field, serieNumber, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Set a serie of graph object from a datasource
    ''' </summary>
    ''' <param name="dataSource"></param>
    ''' <param name="field"></param>
    ''' <param name="serieNumber"></param>
    ''' <param name="labels">the name of the field used for the serieX, the X value</param>
    ''' <remarks></remarks>
    Sub BindSeriesDot(ByVal dataSource As Object, ByVal field As String, ByVal serieNumber As Integer, ByVal labels As String)
        InternalBindSeries(dataSource, field, serieNumber, 0, labels)
    End Sub

    Private Sub InternalBindSeries(ByVal dataSource As Object, ByVal field As String, ByVal serieNumber As Integer, ByVal groupNumber As Integer, ByVal labels As String)
        Dim seriesList As ChartDataSeriesCollection
        Dim c As PropertyDescriptor
        Dim pt() As PointF
        Dim ptCount As Integer
        Dim oneNegativePoint As Boolean

        ' Make sure we can handle the data source:
        Dim tl As ITypedList = CType(dataSource, ITypedList)
        Dim ct As IList = CType(dataSource, IList)
        ' CType raises InvalidCastException when the source lacks either interface, so this test
        ' catches only a Nothing source.
        If ct Is Nothing OrElse tl Is Nothing Then _
            Throw New Syvoza.slTools.cTools.SyvozaException("Source de données invalide.")

        'A BindSeries call to serieNumber implies the series is displayed
        theChart.ChartGroups(groupNumber).Visible = True

        ' Set up lists, arrays, and collections:
        seriesList = theChart.ChartGroups(groupNumber).ChartData.SeriesList

        ' Make sure we have enough series to work with:
        While serieNumber >= seriesList.Count
            ' Blank series are added up to serieNumber. They get no colour from seriesColors.
            seriesList.AddNewSeries()
        End While

        ' Make sure we can handle this request if bad data:
        If ct.Count = 0 Then Exit Sub

        ' Set up arrays and collections to receive the data:
        ReDim pt(ct.Count - 1)

        Dim pdcp As PropertyDescriptorCollection
        pdcp = tl.GetItemProperties(Nothing)

        ' Get all the data:
        c = pdcp.Item(field)
        If c Is Nothing Then
            Throw New SyvozaException(String.Format("Nom de champ invalide pour la série Y ({0}).", field))
        End If

        seriesList.Item(serieNumber).LegendEntry = True

        For ptCount = 0 To ct.Count - 1
            ' X is the row index, so the X value labels added below line up with the points.
            pt(ptCount).X = ptCount
            Try
                ' Values go through ToString and Single.Parse in the current culture. A Nothing
                ' value, or one that does not parse such as DBNull, becomes NaN and is not
                ' plotted.
                pt(ptCount).Y = Single.Parse(c.GetValue(ct(ptCount)).ToString)
                If pt(ptCount).Y < 0 Then
                    oneNegativePoint = True
                End If
            Catch
                pt(ptCount).Y = Single.NaN
            End Try
        Next

        seriesList.Item(serieNumber).PointData.CopyDataIn(pt)
        'pour le groupe 0 on affectera theChart.ChartGroups(groupNumber).Label le nom de la série, mais ensuite
        'dans le cas du groupe 1 on écrasera avec la description du serieNumber
        seriesList.Item(serieNumber).Label = field

        ' bind the X values if required:
        If serieNumber = 0 AndAlso groupNumber = 1 Then
            If Not labels Is Nothing AndAlso labels.Length > 0 Then
                c = pdcp.Item(labels)
                If c Is Nothing Then
                    Throw New SyvozaException(String.Format("Nom de champ invalide pour la série X ({0}).", labels))
                End If
                With theChart.ChartArea.AxisX
                    Dim XLst As String

                    .ValueLabels.Clear()
                    For ptCount = 0 To ct.Count - 1
                        XLst = c.GetValue(ct(ptCount)).ToString
                        .ValueLabels.Add(ptCount, XLst)
                    Next
                    .AnnoMethod = AnnotationMethodEnum.ValueLabels
                    If Not oneNegativePoint Then
                        theChart.ChartArea.AxisY2.AutoMin = False
                        theChart.ChartArea.AxisY2.Min = 0
                    End If
                End With
            End If
        Else
            If serieNumber = 0 AndAlso groupNumber = 0 Then
                If Not oneNegativePoint Then
                    theChart.ChartArea.AxisY.AutoMin = False
                    theChart.ChartArea.AxisY.Min = 0
                End If
            End If
            'keep the values of the first 3 bound series for the tooltip
            If y1pTitle = Nothing Then
                y1pTitle = field
                If ct.Count > y1pData.Length Then ReDim Preserve y1pData(ct.Count - 1)
                For ptCount = 0 To ct.Count - 1
                    y1pData(ptCount) = c.GetValue(ct(ptCount)).ToString
                Next

            ElseIf y2pTitle = Nothing Then
                y2pTitle = field
                If ct.Count > y2pData.Length Then ReDim Preserve y2pData(ct.Count - 1)
                For ptCount = 0 To ct.Count - 1
                    y2pData(ptCount) = c.GetValue(ct(ptCount)).ToString
                Next

            ElseIf y3pTitle = Nothing Then
                y3pTitle = field
                If ct.Count > y3pData.Length Then ReDim Preserve y3pData(ct.Count - 1)
                For ptCount = 0 To ct.Count - 1
                    y3pData(ptCount) = c.GetValue(ct(ptCount)).ToString
                Next

            End If
        End If

    End Sub

    Sub SetAxisYFormat(ByVal ypFormat As String)
        InternalSetAxisYFormat(ypFormat, 1)
    End Sub

    Sub SetAxisYDotFormat(ByVal ypFormat As String)
        InternalSetAxisYFormat(ypFormat, 0)
    End Sub

    Private Sub InternalSetAxisYFormat(ByVal ypFormat As String, ByVal groupnumber As Integer)

        ' "c" is an alias. MONEY_FORMAT is the value that SetAxesText and DisplayToolTip test to
        ' add the currency symbol and the currency format.
        If ypFormat = "c" Then
            ypFormat = MONEY_FORMAT
        End If
        If groupnumber = 1 Then
            theChart.ChartArea.AxisY2.AnnoFormat = C1.Win.C1Chart.FormatEnum.UserDefined
            theChart.ChartArea.AxisY2.AnnoFormatString = ypFormat

        Else

            theChart.ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.UserDefined
            theChart.ChartArea.AxisY.AnnoFormatString = ypFormat

        End If
    End Sub

    ''' <summary>
    ''' Saccade le background d'un graph
    ''' </summary>
    ''' <remarks>
    ''' Definit dans le designer :
    ''' - Header.BackColor = Black
    ''' - theChart.ChartArea.Style.BackColor/GradientColor = Snow
    ''' </remarks>
    Sub NoHeaderBackground()
        theChart.Header.Style.BackColor = Color.Transparent
        theChart.Legend.Style.BackColor = Color.Transparent
    End Sub

    Sub RotateAxisX()
        ' Turns the X annotations 45 degrees from horizontal.
        theChart.ChartArea.AxisX.AnnotationRotation = -45
    End Sub

    Sub ShowLegend()
        theChart.Legend.Visible = True
    End Sub
    Sub HideLegend()
        theChart.Legend.Visible = False
    End Sub
    Sub SetLegendText(ByVal ParamArray legendText() As String)
        InternalSetLegendText(1, legendText)
    End Sub

    Sub SetLegendDotText(ByVal ParamArray legendText() As String)
        InternalSetLegendText(0, legendText)
    End Sub

    ''' <summary>
    ''' Texts are applied by position. Series 0 to n-1 must already exist, so call this after
    ''' SetData or BindSeries.
    ''' </summary>
    Private Sub InternalSetLegendText(ByVal groupNumber As Integer, ByVal ParamArray legendText() As String)
        Dim i As Integer
        'We do not alter legendEntry attribute : the first call to setdata will do
        For i = 0 To legendText.Length - 1
            theChart.ChartGroups(groupNumber).ChartData.SeriesList(i).Label = legendText(i)
        Next
    End Sub


    ''' <summary>
    ''' add labels to display different info
    ''' </summary>
    ''' <remarks>for now, only the tooltip</remarks>
    Private Sub AddInfoLabels()
        ' A single label is reused for every tooltip. DisplayToolTip changes only its Text and
        ' Visible, so it stays attached to group 1 at these coordinates.
        l = theChart.ChartLabels.LabelsCollection.AddNewLabel()
        l.Visible = False ' Don't show the label at design time
        l.Name = "Info"
        l.Style.Font = New Font("Arial", 8)
        l.Style.HorizontalAlignment = AlignHorzEnum.Far
        l.Style.BackColor = Color.FromKnownColor(KnownColor.Info)
        l.Style.Border.BorderStyle = BorderStyleEnum.SolidLine
        l.Style.Border.Color = Color.Red
        l.Style.Border.Thickness = 1
        l.AttachMethod = AttachMethodEnum.Coordinate
        l.AttachMethodData.GroupIndex = 1
        l.AttachMethodData.X = 0
        l.AttachMethodData.Y = 0
        l.Compass = LabelCompassEnum.North
    End Sub

    ''' <summary>
    ''' Initialize text to display in toolTip, initialize the text to the x Pt value
    ''' </summary>
    ''' <param name="xpText">text for each X point data</param>
    ''' <remarks></remarks>
    Public Sub SetTooltipLabel(ByVal xpText() As String)
        ' The caller's array replaces the field without a copy. It must cover every point index
        ' the mouse can reach.
        tooltipText = xpText
    End Sub

    ''' <summary>
    ''' add hidden data for the current serie
    ''' </summary>
    ''' <param name="title">Name of the series</param>
    ''' <param name="y1p">for each point of the series, a text to display in tooltip (number of projet, etc...)</param>
    ''' <remarks></remarks>
    Public Sub AddHiddenData(ByVal title As String, ByVal y1p() As String)
        ' Overwrites any slot filled by BindSeries. A non-empty title also marks the slot as
        ' taken, so later binds skip it.
        y1pTitle = title
        y1pData = y1p
    End Sub
    Public Sub AddHiddenData(ByVal title1 As String, ByVal y1p() As String, ByVal title2 As String, ByVal y2p() As String)
        y1pTitle = title1
        y1pData = y1p
        y2pTitle = title2
        y2pData = y2p
    End Sub
    Public Sub AddHiddenData(ByVal title1 As String, ByVal y1p() As String, ByVal title2 As String, ByVal y2p() As String, ByVal title3 As String, ByVal y3p() As String)
        y1pTitle = title1
        y1pData = y1p
        y2pTitle = title2
        y2pData = y2p
        y3pTitle = title3
        y3pData = y3p
    End Sub

    ''' <summary>
    ''' display the text into the tootip
    ''' </summary>
    ''' <param name="x">x mouse position inside the chart</param>
    ''' <param name="y">y mouse position inside the chart</param>
    ''' <remarks></remarks>
    Private Sub DisplayToolTip(ByVal x As Integer, ByVal y As Integer)
        DisplayToolTip(x, y, 0)
    End Sub

    ''' <summary>
    ''' Hit-testing is always on group 1, so dot points get no tooltip. Any exception, such as an
    ''' index beyond an array or missing value labels, shows "Erreur !".
    ''' </summary>
    Private Sub DisplayToolTip(ByVal x As Integer, ByVal y As Integer, ByVal serieNumber As Integer)
        Const serieIndex As Integer = 1
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = -1
        Dim cserie As ChartDataSeries

        Try

            With theChart.ChartGroups(serieIndex)
                ' i and j come back by reference. Both must be non-negative for a point to count
                ' as found, and j then indexes tooltipText, ValueLabels and y1pData to y3pData.
                .CoordToDataIndex(x, y, CoordinateFocusEnum.XandYCoord, i, j, k)
                cserie = .ChartData.SeriesList(serieNumber)
                ' Retrieve & display data if test succeed
                If i >= 0 And j >= 0 Then
                    If tooltipText(j) Is Nothing Then
                        ' This needs X value labels, which come from String X data or a bound
                        ' labels field.
                        l.Text = theChart.ChartArea.AxisX.Text & ": " & theChart.ChartArea.AxisX.ValueLabels(j).Text & vbCrLf
                    Else
                        l.Text = tooltipText(j) & vbCrLf
                    End If

                    If theChart.ChartArea.AxisY2.AnnoFormatString = MONEY_FORMAT Then
                        ' Money values use the culture currency format rather than "#,##0". For
                        ' example, 1234.5 under en-US shows "$1,234.50".
                        l.Text &= theChart.ChartArea.AxisY2.Text & String.Format(": {0:c}", cserie.Y(j))
                    Else
                        ' The axis format is inserted into the composite format. For example,
                        ' "0.0" gives "{0:0.0}", and 12.46 shows as "12.5".
                        l.Text &= theChart.ChartArea.AxisY2.Text & String.Format(": {0:" & theChart.ChartArea.AxisY2.AnnoFormatString & "}", cserie.Y(j))
                    End If

                    If Not y1pData(j) Is Nothing Then l.Text &= vbCrLf & y1pTitle & ": " & y1pData(j)
                    If Not y2pData(j) Is Nothing Then l.Text &= vbCrLf & y2pTitle & ": " & y2pData(j)
                    If Not y3pData(j) Is Nothing Then l.Text &= vbCrLf & y3pTitle & ": " & y3pData(j)

                End If
            End With
        Catch exc As Exception
            l.Text = "Erreur !"
        End Try
        ' Shown even when no point was hit, in which case the previous text stays.
        l.Visible = True


    End Sub
    Function GetTitle() As String
        Return theChart.Header.Text
    End Function

    Function GetChart() As C1.Win.C1Chart.C1Chart
        ' The inner control is returned itself, so callers can change any chart setting directly.
        Return theChart

    End Function

    Private Sub Chart1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles theChart.MouseMove
        ' Display the tooltip only if the mouse is over the data area
        Dim myGroup As C1.Win.C1Chart.ChartGroup = theChart.ChartGroups.Group1

        ' The label is hidden whenever the mouse leaves the data area.
        If myGroup Is Nothing OrElse theChart.ChartRegionFromCoord(e.X, e.Y) <> ChartRegionEnum.DataArea Then
            l.Visible = False
        Else
            'on affiche le tooltip
            DisplayToolTip(e.X, e.Y)
        End If
    End Sub

    Private Sub ucGraph_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles theChart.KeyDown


    End Sub

End Class
