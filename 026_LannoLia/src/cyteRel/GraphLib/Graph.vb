' Stores chart data point by point and rebuilds a Windows Forms chart from it on request. ThisSet
' and ThisPoint pick the cell that GraphData, LabelText and LegendText read or write, and they
' grow NumSets and NumPoints when they point past them. Values live in one dictionary keyed by set
' and point, labels in one keyed by point and legends in one keyed by set. Setting DrawMode runs
' zzzDesenha, which reads all three dictionaries up to the current counts. The control draws
' nothing itself: size and location changes are copied onto Chart.
Imports System.Windows.Forms.DataVisualization.Charting

Namespace cyteRel.GraphLib

    ''' <summary>
    ''' The graph control of the chart window (frmGraficoInterno), with the interface of the old graph control: data is
    ''' given point by point (ThisSet, ThisPoint, GraphData, LabelText, LegendText) and setting DrawMode to gphDraw draws
    ''' it on the Windows Forms chart in Chart. The control keeps the chart where it is placed.
    ''' </summary>
    Public Class Graph
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>
        ''' Counts start at 1 set and 2 points; ThisSet and ThisPoint can only raise them, and only
        ''' NumSets and NumPoints can lower them.
        ''' </summary>
        Private glfNumSets As Short = 1
        Private glfNumPoints As Short = 2
        Private glfThisSet As Short = 1
        Private glfThisPoint As Short = 1
        ''' <summary>
        ''' Keyed by zzzChave(set, point); a pair never given has no entry, so it reads and draws as
        ''' 0.
        ''' </summary>
        Private glfDados As New Dictionary(Of Integer, Single)
        ''' <summary>
        ''' Labels are keyed by point alone, so every series shares them; legends below are keyed by
        ''' set alone.
        ''' </summary>
        Private ReadOnly glfRotulos As New Dictionary(Of Integer, String)
        Private ReadOnly glfLegendas As New Dictionary(Of Integer, String)

        ''' <summary>The chart that shows the graph.</summary>
        Public Property Chart As Chart

        Public Property GraphType As Short = GraphTypeConstants.gphBar2D
        Public Property GraphStyle As Short
        Public Property GridStyle As Short
        Public Property IndexStyle As Short
        Public Property Labels As Short = LabelsConstants.gphOn
        Public Property GraphTitle As String = ""

        ''' <summary>Number of series; points already given keep their values.</summary>
        Public Property NumSets As Short
            Get
                Return glfNumSets
            End Get
            Set(value As Short)
                ' Values below 1 become 1, e.g. 0 or -3 gives 1; values of sets above the new
                ' count stay stored and zzzDesenha skips them until the count grows again.
                glfNumSets = Math.Max(value, 1S)
            End Set
        End Property

        ''' <summary>Number of points of each series.</summary>
        Public Property NumPoints As Short
            Get
                Return glfNumPoints
            End Get
            Set(value As Short)
                ' Same floor of 1 as NumSets; points past the count stay stored but are not drawn.
                glfNumPoints = Math.Max(value, 1S)
            End Set
        End Property

        ''' <summary>The series that GraphData and LegendText refer to (1-based).</summary>
        Public Property ThisSet As Short
            Get
                Return glfThisSet
            End Get
            Set(value As Short)
                ' No lower bound is applied here. A larger index grows the count: with NumSets 1,
                ' setting ThisSet = 3 makes NumSets 3, and series 2 then draws as all zeros.
                glfThisSet = value
                If glfThisSet > glfNumSets Then glfNumSets = glfThisSet
            End Set
        End Property

        ''' <summary>The point that GraphData and LabelText refer to (1-based).</summary>
        Public Property ThisPoint As Short
            Get
                Return glfThisPoint
            End Get
            Set(value As Short)
                glfThisPoint = value
                If glfThisPoint > glfNumPoints Then glfNumPoints = glfThisPoint
            End Set
        End Property

        ''' <summary>The value of point ThisPoint of series ThisSet.</summary>
        Public Property GraphData As Single
            Get
                Dim locValor As Single
                ' A missing entry leaves locValor at 0, so an unset point reads 0.
                glfDados.TryGetValue(zzzChave(glfThisSet, glfThisPoint), locValor)
                Return locValor
            End Get
            Set(value As Single)
                glfDados(zzzChave(glfThisSet, glfThisPoint)) = value
            End Set
        End Property

        ''' <summary>The label of point ThisPoint.</summary>
        Public Property LabelText As String
            Get
                Dim locTexto As String = Nothing
                ' An unset label reads as an empty string rather than Nothing.
                Return If(glfRotulos.TryGetValue(glfThisPoint, locTexto), locTexto, "")
            End Get
            Set(value As String)
                glfRotulos(glfThisPoint) = value
            End Set
        End Property

        ''' <summary>The legend of series ThisSet.</summary>
        Public Property LegendText As String
            Get
                Dim locTexto As String = Nothing
                Return If(glfLegendas.TryGetValue(glfThisSet, locTexto), locTexto, "")
            End Get
            Set(value As String)
                glfLegendas(glfThisSet) = value
            End Set
        End Property

        ''' <summary>Clears what the constant names (values, labels, legends, or everything).</summary>
        Public Property DataReset As Short
            Get
                ' Always reads gphNone, because the property acts only when it is set.
                Return DataResetConstants.gphNone
            End Get
            Set(value As Short)
                ' Any value other than the four listed clears nothing, and the counts and the
                ' selected set and point are never touched.
                Select Case value
                    Case DataResetConstants.gphGraphData : glfDados.Clear()
                    Case DataResetConstants.gphLabelText : glfRotulos.Clear()
                    Case DataResetConstants.gphLegendText : glfLegendas.Clear()
                    Case DataResetConstants.gphAllData
                        glfDados.Clear()
                        glfRotulos.Clear()
                        glfLegendas.Clear()
                End Select
            End Set
        End Property

        ''' <summary>gphDraw (and the other drawing modes) draws the graph on the chart; gphClear empties the chart.</summary>
        Public Property DrawMode As Short
            Get
                ' Always reads gphNoAction, so reading the property never triggers a draw.
                Return DrawModeConstants.gphNoAction
            End Get
            Set(value As Short)
                Select Case value
                    Case DrawModeConstants.gphNoAction
                    Case DrawModeConstants.gphClear
                        ' Only the series are removed; titles and chart areas stay until the next
                        ' draw.
                        If Chart IsNot Nothing Then Chart.Series.Clear()
                    Case Else
                        ' Every other value redraws from the stored data, including values that
                        ' are not draw modes.
                        zzzDesenha()
                End Select
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            ' Bounds is in the parent's coordinates, so the chart covers the control when both
            ' share a parent. A size of 2 pixels or less in either direction leaves the chart as
            ' it was.
            If Chart IsNot Nothing AndAlso Width > 2 AndAlso Height > 2 Then Chart.Bounds = Bounds
        End Sub

        Protected Overrides Sub OnLocationChanged(e As EventArgs)
            MyBase.OnLocationChanged(e)
            If Chart IsNot Nothing AndAlso Width > 2 AndAlso Height > 2 Then Chart.Bounds = Bounds
        End Sub

        Private Shared Function zzzChave(parSerie As Short, parPonto As Short) As Integer
            ' Example: set 2, point 3 gives 200003. A point is a Short, so a positive point stays
            ' below 100000 and cannot reach the next set's range.
            Return parSerie * 100000 + parPonto
        End Function

        ''' <summary>
        ''' One chart series per set: pie, bars (horizontal when GraphStyle is 1 or 3, stacked for the complementary
        ''' styles 2 and 3, 100% stacked for 6 and 7), lines, area or polar, with the titles, labels and legends given.
        ''' </summary>
        Private Sub zzzDesenha()
            Dim locTipo As SeriesChartType
            Dim locArea As ChartArea

            If Chart Is Nothing Then Exit Sub
            ' Pie, line, area and polar ignore GraphStyle. Every other GraphType, bars included,
            ' is chosen by GraphStyle, and styles 0, 4, 5 or any unlisted style give plain
            ' columns.
            Select Case GraphType
                Case GraphTypeConstants.gphPie2D, GraphTypeConstants.gphPie3D : locTipo = SeriesChartType.Pie
                Case GraphTypeConstants.gphLine : locTipo = SeriesChartType.Line
                Case GraphTypeConstants.gphArea : locTipo = SeriesChartType.Area
                Case GraphTypeConstants.gphLogLin, GraphTypeConstants.gphPolar : locTipo = SeriesChartType.Polar
                Case Else
                    Select Case GraphStyle
                        Case 1 : locTipo = SeriesChartType.Bar
                        Case 2 : locTipo = SeriesChartType.StackedColumn
                        Case 3 : locTipo = SeriesChartType.StackedBar
                        Case 6 : locTipo = SeriesChartType.StackedColumn100
                        Case 7 : locTipo = SeriesChartType.StackedBar100
                        Case Else : locTipo = SeriesChartType.Column
                    End Select
            End Select

            ' Series and titles are rebuilt on each draw, so repeated draws do not pile up series.
            Chart.Series.Clear()
            Chart.Titles.Clear()
            If GraphTitle <> "" Then Chart.Titles.Add(GraphTitle)
            ' A chart without areas gets one, so ChartAreas(0) below always exists.
            If Chart.ChartAreas.Count = 0 Then Chart.ChartAreas.Add("ChartArea1")
            locArea = Chart.ChartAreas(0)
            ' 3D is switched off for every other type, because the same area is reused between
            ' draws.
            locArea.Area3DStyle.Enable3D = (GraphType = GraphTypeConstants.gphPie3D OrElse GraphType = GraphTypeConstants.gphBar3D)
            locArea.AxisX.MajorGrid.Enabled = (GridStyle = GridStyleConstants.gphVertical OrElse GridStyle = GridStyleConstants.gphBoth)
            locArea.AxisY.MajorGrid.Enabled = (GridStyle = GridStyleConstants.gphHorizontal OrElse GridStyle = GridStyleConstants.gphBoth)

            For locSerie As Short = 1 To glfNumSets
                Dim locLegenda As String = Nothing
                Dim locSeries As New Series("Serie" & locSerie) With {.ChartType = locTipo}
                ' A series without legend text is left out of the legend. Pie charts are the
                ' exception, because their legend lists points rather than series.
                If glfLegendas.TryGetValue(locSerie, locLegenda) AndAlso locLegenda <> "" Then
                    locSeries.LegendText = locLegenda
                Else
                    locSeries.IsVisibleInLegend = (locTipo = SeriesChartType.Pie)
                End If
                For locPonto As Short = 1 To glfNumPoints
                    Dim locValor As Single
                    Dim locRotulo As String = Nothing
                    glfDados.TryGetValue(zzzChave(locSerie, locPonto), locValor)
                    glfRotulos.TryGetValue(locPonto, locRotulo)
                    ' A point without a label goes under its number, e.g. point 4 gets the X label
                    ' "4". A missing value plots as 0.
                    Dim locIndice = locSeries.Points.AddXY(If(locRotulo, CStr(locPonto)), locValor)
                    ' gphYAxisLabelsOnly shows the value on each point, the same as gphOn.
                    If Labels = LabelsConstants.gphOn OrElse Labels = LabelsConstants.gphYAxisLabelsOnly Then
                        locSeries.Points(locIndice).IsValueShownAsLabel = True
                    End If
                Next
                Chart.Series.Add(locSeries)
            Next
            ' Invalidate makes the chart repaint with the new series.
            Chart.Invalidate()
        End Sub

    End Class

End Namespace
