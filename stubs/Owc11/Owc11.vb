' Stands in for the Office Web Components 11 chart objects and enums (Microsoft.Office.Interop.Owc11)
' that the results chart uses; each passes its settings on to the ZedGraph pane of its AxChartSpace.
Imports AxMicrosoft.Office.Interop.Owc11

Namespace Microsoft.Office.Interop.Owc11
    Public Enum ChartChartTypeEnum
        chChartTypeScatterLine = 6
        chChartTypeScatterLineMarkers = 7
    End Enum

    Public Enum ChartDimensionsEnum
        chDimXValues = 0
        chDimYValues = 1
    End Enum

    Public Enum ChartAxisPositionEnum
        chAxisPositionLeft = -3
        chAxisPositionBottom = -4
    End Enum

    Public Enum ChartSpecialDataSourcesEnum
        chDataLiteral = -1
    End Enum

    ''' <summary>The chart space's Constants object, read late-bound by name.</summary>
    Public Class ChartConstants
        Public ReadOnly chAxisPositionLeft As ChartAxisPositionEnum = ChartAxisPositionEnum.chAxisPositionLeft
        Public ReadOnly chAxisPositionBottom As ChartAxisPositionEnum = ChartAxisPositionEnum.chAxisPositionBottom
        Public ReadOnly chDataLiteral As ChartSpecialDataSourcesEnum = ChartSpecialDataSourcesEnum.chDataLiteral
    End Class

    Public Class ChCharts
        Private ReadOnly Space As AxChartSpace
        Private ReadOnly List As New System.Collections.Generic.List(Of ChChart)

        Friend Sub New(ByVal aSpace As AxChartSpace)
            Space = aSpace
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As ChChart
            Get
                Return List(Index)
            End Get
        End Property

        ''' <summary>
        ''' Index is ignored and the chart is always appended, whereas in OWC it gives the position
        ''' where the chart is inserted.
        ''' </summary>
        Public Function Add(Optional ByVal Index As Integer = -1) As ChChart
            Dim aChart As New ChChart(Space)
            List.Add(aChart)
            Return aChart
        End Function

        Friend Sub Clear()
            List.Clear()
        End Sub
    End Class

    Public Class ChChart
        Private ReadOnly Space As AxChartSpace
        Public ReadOnly SeriesCollection As ChSeriesCollection
        Private ReadOnly Left, Bottom As ChAxis

        Friend Sub New(ByVal aSpace As AxChartSpace)
            Space = aSpace
            SeriesCollection = New ChSeriesCollection(aSpace)
            ' Every chart takes its axes from the chart space's one pane, so a second chart shares
            ' axes, series and legend with the first, unlike OWC, where each chart has its own.
            Left = New ChAxis(aSpace, aSpace.Graph.GraphPane.YAxis)
            Bottom = New ChAxis(aSpace, aSpace.Graph.GraphPane.XAxis)
        End Sub

        Public ReadOnly Property Axes(ByVal Index As ChartAxisPositionEnum) As ChAxis
            Get
                ' Any position other than left gives the bottom axis here, whereas OWC also has
                ' top and right axes.
                If Index = ChartAxisPositionEnum.chAxisPositionLeft Then Return Left
                Return Bottom
            End Get
        End Property

        Public Property HasLegend() As Boolean
            Get
                Return Space.Graph.GraphPane.Legend.IsVisible
            End Get
            Set(ByVal value As Boolean)
                Space.Graph.GraphPane.Legend.IsVisible = value
                Space.Redraw()
            End Set
        End Property
    End Class

    Public Class ChSeriesCollection
        Private ReadOnly Space As AxChartSpace
        Private ReadOnly List As New System.Collections.Generic.List(Of ChSeries)
        Private ReadOnly Colours As New ZedGraph.ColorSymbolRotator

        Friend Sub New(ByVal aSpace As AxChartSpace)
            Space = aSpace
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As ChSeries
            Get
                Return List(Index)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>
        ''' Index is ignored and the series is appended, taking the rotator's next colour and no
        ''' symbol.
        ''' </summary>
        Public Function Add(Optional ByVal Index As Integer = -1) As ChSeries
            Dim aCurve As ZedGraph.LineItem = Space.Graph.GraphPane.AddCurve("", New ZedGraph.PointPairList, Colours.NextColor, ZedGraph.SymbolType.None)
            Dim aSeries As New ChSeries(Space, aCurve)
            List.Add(aSeries)
            Return aSeries
        End Function
    End Class

    Public Class ChSeries
        Private ReadOnly Space As AxChartSpace
        Public ReadOnly Curve As ZedGraph.LineItem
        Private X(), Y() As Double
        Private Type_ As ChartChartTypeEnum = ChartChartTypeEnum.chChartTypeScatterLine

        Friend Sub New(ByVal aSpace As AxChartSpace, ByVal aCurve As ZedGraph.LineItem)
            Space = aSpace
            Curve = aCurve
        End Sub

        Public Property Type() As ChartChartTypeEnum
            Get
                Return Type_
            End Get
            Set(ByVal value As ChartChartTypeEnum)
                Type_ = value
                Curve.Symbol.Type = If(value = ChartChartTypeEnum.chChartTypeScatterLineMarkers, ZedGraph.SymbolType.Circle, ZedGraph.SymbolType.None)
                Space.Redraw()
            End Set
        End Property

        Public Property Caption() As String
            Get
                Return Curve.Label.Text
            End Get
            Set(ByVal value As String)
                Curve.Label.Text = value
                Space.Redraw()
            End Set
        End Property

        ''' <summary>Sets the X or Y values from a literal array; the curve is drawn from the pairs both give.</summary>
        Public Sub SetData(ByVal Dimension As ChartDimensionsEnum, ByVal DataSourceIndex As Integer, ByVal Data As Object)
            ' DataSourceIndex is ignored and Data is always read as a literal list, whereas OWC
            ' can also take values from a bound data source.
            Dim Values As New System.Collections.Generic.List(Of Double)
            For Each Value As Object In Data
                Values.Add(System.Convert.ToDouble(Value))
            Next
            If Dimension = ChartDimensionsEnum.chDimXValues Then X = Values.ToArray Else Y = Values.ToArray
            If X IsNot Nothing AndAlso Y IsNot Nothing Then
                Curve.Points = New ZedGraph.PointPairList(X, Y)
                Space.Redraw()
            End If
        End Sub
    End Class

    Public Class ChAxis
        Private ReadOnly Space As AxChartSpace
        Private ReadOnly Axis As ZedGraph.Axis
        Public ReadOnly Title As ChTitle
        Public ReadOnly Scaling As ChScaling

        Friend Sub New(ByVal aSpace As AxChartSpace, ByVal anAxis As ZedGraph.Axis)
            Space = aSpace
            Axis = anAxis
            Axis.Title.IsVisible = False
            Title = New ChTitle(aSpace, anAxis)
            Scaling = New ChScaling(aSpace, anAxis)
        End Sub

        Public Property HasTickLabels() As Boolean
            Get
                Return Axis.Scale.IsVisible
            End Get
            Set(ByVal value As Boolean)
                Axis.Scale.IsVisible = value
                Space.Redraw()
            End Set
        End Property

        Public Property HasMajorGridlines() As Boolean
            Get
                Return Axis.MajorGrid.IsVisible
            End Get
            Set(ByVal value As Boolean)
                Axis.MajorGrid.IsVisible = value
                Space.Redraw()
            End Set
        End Property

        Public Property HasTitle() As Boolean
            Get
                Return Axis.Title.IsVisible
            End Get
            Set(ByVal value As Boolean)
                Axis.Title.IsVisible = value
                Space.Redraw()
            End Set
        End Property
    End Class

    Public Class ChTitle
        Private ReadOnly Space As AxChartSpace
        Private ReadOnly Axis As ZedGraph.Axis

        Friend Sub New(ByVal aSpace As AxChartSpace, ByVal anAxis As ZedGraph.Axis)
            Space = aSpace
            Axis = anAxis
        End Sub

        Public Property Caption() As String
            Get
                Return Axis.Title.Text
            End Get
            Set(ByVal value As String)
                Axis.Title.Text = value
                Space.Redraw()
            End Set
        End Property
    End Class

    Public Class ChScaling
        Private ReadOnly Space As AxChartSpace
        Private ReadOnly Axis As ZedGraph.Axis

        Friend Sub New(ByVal aSpace As AxChartSpace, ByVal anAxis As ZedGraph.Axis)
            Space = aSpace
            Axis = anAxis
        End Sub

        Public Property Minimum() As Double
            Get
                Return Axis.Scale.Min
            End Get
            Set(ByVal value As Double)
                ' Automatic scaling at this end stays off once a bound is set, and no member here
                ' turns it back on.
                Axis.Scale.Min = value
                Axis.Scale.MinAuto = False
                Space.Redraw()
            End Set
        End Property

        Public Property Maximum() As Double
            Get
                Return Axis.Scale.Max
            End Get
            Set(ByVal value As Double)
                Axis.Scale.Max = value
                Axis.Scale.MaxAuto = False
                Space.Redraw()
            End Set
        End Property
    End Class
End Namespace
