''' <summary>
''' The results chart (frmG_Graph_Load on the ZedGraph-backed AxChartSpace) and table (UpdateOutputTable)
''' after a run of two 10 x 10 x 3 m rooms, one with a fast t-squared fire.
''' </summary>
Public Class ChartTests
    Inherits BehindLicence

    ''' <summary>
    ''' State shared by every test in the class. Run sets Options, Zones and Values, and the tests
    ''' then hand them to frm_Graph_Load, UpdateOutputTable and GetResultValue, so Run must be
    ''' called first in each test.
    ''' </summary>
    Private Shared Options As TTAMdataCls_00.cls_Options
    Private Shared Zones As ComboBox
    Private Shared Values As ComboBox

    ''' <summary>
    ''' Runs the model for the given time and step on one 10 x 10 m area used by two 3 m floors. The
    ''' floor with origin 0:0:0 holds the fast fire and the other has origin 0:0:5. It then builds
    ''' the two selector boxes and returns TTAMdata_Result.
    ''' </summary>
    Private Shared Function Run(Optional ByVal AnalysisTime As Single = 120, Optional ByVal TimeStep As Single = 1) As TTAMAnalysis
        Options = New TTAMdataCls_00.cls_Options
        Options.Analysis.AnalysisTime = AnalysisTime
        Options.Analysis.TimeStepSmk = TimeStep
        Options.General.ShowAnalysisTime = False
        Dim Lines() As String = {
            "<Type = HRR, MaxArea = 4, UseZoneArea = False, HRRperUnitArea = 500, Growing = True, Alpha = Fast, Activation = Time, ActivationValue = 0, L = 30, CalorificValue = 18000, UserData = True, FilePath = , Name = FIRE1>",
            "<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
            "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:0, HRR = FIRE1, Name = ROOM>",
            "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:5, Name = ROOM2>"}
        Using closer As New MessageCloser
            MainRun(Options, Lines, Nothing, False, True, True, False, Nothing, Nothing, False, 0)
            ' Any message box raised during the run is closed and recorded by the closer, so an
            ' empty text means the run showed no message at all.
            Assert.Equal("", closer.AllText)
        End Using
        Zones = New ComboBox
        ' As WriteResults fills cmb_ChartZones: "(all zones)" and the zones that are not outside.
        Zones.Items.Add("(all zones)")
        Zones.Items.AddRange(TTAMdata_Result.AllZones.Where(Function(z) Not z.isOutside).Select(Function(z) z.Name).ToArray)
        ' Index 0 is "(all zones)", so index 1 picks the first zone listed in AllZones that is not
        ' outside.
        Zones.SelectedIndex = 1
        Values = New ComboBox
        Values.Items.AddRange(New Object() {"Hot Layer - Height(m)", "Hot Layer - Temperature(C)"})
        Values.SelectedItem = "Hot Layer - Temperature(C)"
        Return TTAMdata_Result
    End Function

    <Fact>
    Public Sub Chart_DrawsTheChosenValueOfTheChosenZone()
        Dim Data = Run()
        Dim Chart As New AxMicrosoft.Office.Interop.Owc11.AxChartSpace
        frmG_Graph_Load(Chart, Zones, Values, Options, Data)

        Dim Pane = Chart.Graph.GraphPane
        ' One chosen zone gives one curve, labelled with that zone's name.
        Assert.Equal(1, Pane.CurveList.Count)
        Assert.Equal(Zones.SelectedItem, Pane.CurveList(0).Label.Text)
        Assert.Equal("Hot Layer - Temperature(C)", Pane.YAxis.Title.Text)
        Assert.Equal("Time (sec)", Pane.XAxis.Title.Text)
        Assert.Equal(120, Pane.XAxis.Scale.Max)
        Assert.True(Pane.Legend.IsVisible)
        Dim Points = Pane.CurveList(0).Points
        ' 0 to 120 s in 1 s steps gives 121 points.
        Assert.Equal(121, Points.Count)
        For t As Integer = 0 To 120
            Assert.Equal(t * 1.0, Points(t).X)
            ' Each point must match GetResultValue to 3 decimals, so the chart and the table read
            ' the same result values.
            Assert.Equal(GetResultValue("Hot Layer - Temperature(C)", t, Zones, Options, Data), Points(t).Y, 3)
        Next
        ' The growing fire makes the hot layer hotter at 120 s than at 10 s.
        Assert.True(Points(120).Y > Points(10).Y)

        Zones.SelectedItem = "(all zones)"
        frmG_Graph_Load(Chart, Zones, Values, Options, Data)
        ' "(all zones)" draws one curve per zone in the list: two here. Curve 1 takes the name at
        ' Items(2), the second zone.
        Assert.Equal(2, Chart.Graph.GraphPane.CurveList.Count)
        Assert.Equal(Zones.Items(2), Chart.Graph.GraphPane.CurveList(1).Label.Text)

        ' 119 s in 2 s steps rounds to 60 steps, and the chart shows all 61 points.
        Data = Run(119, 2)
        ' The closer is kept here to show that redrawing after a coarser run raises no message.
        Using closer As New MessageCloser
            frmG_Graph_Load(Chart, Zones, Values, Options, Data)
            Assert.Equal("", closer.AllText)
        End Using
        ' 119 / 2 = 59.5 rounds to 60 steps, and 0 to 60 gives 61 points.
        Assert.Equal(61, Chart.Graph.GraphPane.CurveList(0).Points.Count)
    End Sub

    <Fact>
    Public Sub Table_ShowsTheOutputValuesOfTheChosenZone()
        Dim Data = Run()
        For Each Param In Options.General.OutputParameters
            ' Only the temperature and height outputs are switched on, and the table's columns
            ' follow them in that order after Time.
            Param.On_ = Param.Value = "Hot Layer - Temperature(C)" Or Param.Value = "Hot Layer - Height(m)"
        Next
        Dim Table As New DataGridView
        UpdateOutputTable(Table, Zones, Options)

        Dim dt As DataTable = Table.DataSource
        Assert.Equal({"Time", "Hot Layer - Temperature(C)", "Hot Layer - Height(m)"}, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray)
        ' Thirteen rows at 0, 10, ..., 120 s show that the table samples every 10 s of the 120 s
        ' run, not every 1 s step.
        Assert.Equal(13, dt.Rows.Count)
        For row As Integer = 0 To 12
            Assert.Equal(CStr(row * 10), dt.Rows(row)(0))
            ' Table cells are text: the same value GetResultValue gives, formatted with "0.###".
            Assert.Equal(Format(GetResultValue("Hot Layer - Temperature(C)", row * 10, Zones, Options, Data), "0.###"), dt.Rows(row)(1))
        Next
    End Sub

End Class
