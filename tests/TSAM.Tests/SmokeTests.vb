''' <summary>
''' The smoke layer of a 10 x 10 x 3 m room with a fast t-squared fire, run through Load_Data,
''' InitaliseZones and MainTimeStep.
''' </summary>
Public Class SmokeTests
    Inherits BehindLicence

    ''' <summary>
    ''' Shared between the tests: each call to Run or the fire-file test replaces both, and the
    ''' WriteResults test uses the Data that Run filled just before it.
    ''' </summary>
    Private Shared Options As TTAMdataCls_00.cls_Options
    Private Shared Data As TTAMAnalysis

    ''' <summary>
    ''' Builds a fire, a 10 x 10 m area and a 3 m high floor, optionally puts a vent line first,
    ''' loads them, sets up the zones, steps the smoke model for 300 s at 1 s steps, and returns the
    ''' zone named ROOM. ZoneVent is pasted straight after "HRR = FIRE1", so it must begin with a
    ''' comma, as in ", Vent = V1:Outside".
    ''' </summary>
    Private Shared Function Run(ByVal Vent As String, ByVal ZoneVent As String) As Zones
        Options = New TTAMdataCls_00.cls_Options
        Options.Analysis.AnalysisTime = 300
        Options.Analysis.TimeStepSmk = 1
        Dim Lines As New List(Of String) From {
            "<Type = HRR, MaxArea = 4, UseZoneArea = False, HRRperUnitArea = 500, Growing = True, Alpha = Fast, Activation = Time, ActivationValue = 0, L = 30, CalorificValue = 18000, UserData = True, FilePath = , Name = FIRE1>",
            "<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
            "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:0, HRR = FIRE1" & ZoneVent & ", Name = ROOM>"}
        ' The vent line is inserted at index 0, so it comes before the floor line that names it.
        If Vent <> "" Then Lines.Insert(0, Vent)
        ' Every message raised while loading, setting up or stepping is collected here. The load
        ' check shows them as its failure text, and the last check requires there to be none.
        Using closer As New MessageCloser
            Data = Load_Data(Options, Lines.ToArray, False, 0)
            Assert.True(Data.LoadedOK1, closer.AllText)
            ' An empty string means setup succeeded; any other text fails the test.
            Assert.Equal("", InitaliseZones(True, Options, Data))
            MainTimeStep(Options.Analysis.AnalysisTime, Options.Analysis.TimeStepSmk, Nothing, Options, Nothing, Data)
            Assert.Equal("", closer.AllText)
        End Using
        ' UCase makes the name match ignore case.
        Return Data.AllZones.First(Function(z) UCase(z.Name) = "ROOM")
    End Function

    <Fact>
    Public Sub FireFile_SkipsBlankAndHeaderRows()
        ' Tab-separated and LF-ended: a "Time HRR" header row, a blank row, then the points (0,
        ' 0), (60, 1000) and (300, 1000). It is written to the working directory, matching
        ' FilePath in the fire line.
        IO.File.WriteAllText("HRRFILE.TXT", "Time" & vbTab & "HRR" & vbLf & vbLf & "0" & vbTab & "0" & vbLf & "60" & vbTab & "1000" & vbLf & "300" & vbTab & "1000" & vbLf)
        Options = New TTAMdataCls_00.cls_Options
        Options.Analysis.AnalysisTime = 300
        Options.Analysis.TimeStepSmk = 1
        Dim Lines() As String = {
            "<Type = HRR, MaxArea = 4, UseZoneArea = False, HRRperUnitArea = 500, Activation = Time, ActivationValue = 0, CalorificValue = 18000, UserData = False, FilePath = HRRFILE.TXT, Name = FIRE1>",
            "<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
            "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:0, HRR = FIRE1, Name = ROOM>"}
        Using closer As New MessageCloser
            Data = Load_Data(Options, Lines, False, 0)
            Assert.Equal("", InitaliseZones(True, Options, Data))
            Assert.Equal("", closer.AllText)
        End Using
        Dim Fire = Data.AllZones.First(Function(z) UCase(z.Name) = "ROOM").MyHRR
        ' The third argument is the number of decimal places compared. Index 200 lies on the flat
        ' part between 60 s and 300 s.
        Assert.Equal(500, Fire.Fire(29).Q, 1)
        Assert.Equal(1000, Fire.Fire(200).Q, 1)
    End Sub

    <Fact>
    Public Sub ClosedRoom_LayerGetsHotterAndLower()
        Dim Room = Run("", "")
        ' At time 0 the layer interface height m equals the ceiling height.
        Assert.Equal(Room.Height, Room.smk(0).m)
        For t As Integer = 60 To 300 Step 60
            Assert.True(Room.smk(t).K > Room.smk(t - 60).K, "hotter at " & t)
            ' A height of 0 is allowed, because a layer that has reached the floor can fall no
            ' lower.
            Assert.True(Room.smk(t).m < Room.smk(t - 60).m Or Room.smk(t).m = 0, "lower at " & t)
        Next
        ' K is in kelvin, so subtracting 273 requires the layer to be above 100 °C at 300 s.
        Assert.True(Room.smk(300).K - 273 > 100)
        Assert.True(Room.smk(100).Plu_mass > 0 And Room.smk(100).Vis_Ref < 100)
    End Sub

    <Fact>
    Public Sub WriteResults_AndGetResultValue_GiveTheSameFigures()
        Dim Room = Run("", "")
        Data.Tenability = t_CalcCalculateTenability(Options, Data)
        StartMain()
        SelectedCase.Options = Options
        TTAMdata_Result = Data
        Dim Text As String = WriteResults(Options, Data)
        Dim cmb As New ComboBox
        cmb.Items.Add(Room.Name) : cmb.SelectedIndex = 0
        ' Over100 stays -1 until the first second above 100 °C. The report must quote that second,
        ' and the maximum formatted to two decimals.
        Dim MaxC As Double = 0, Over100 As Integer = -1
        For t As Integer = 0 To 300
            Dim C As Double = GetResultValue("Hot Layer - Temperature(C)", t, cmb, Options, Data)
            Assert.Equal(CDbl(Room.smk(t).K - 273), C)
            MaxC = Math.Max(MaxC, C)
            If Over100 < 0 And C > 100 Then Over100 = t
        Next
        Assert.Contains("- Maximum smoke temp (C) = " & Format(MaxC, "0.00"), Text)
        Assert.Contains("- Temperature exceeds 100C @ " & Over100 & " sec", Text)
    End Sub

    <Fact>
    Public Sub RoofVent_SlowsTheDescent()
        Dim Closed = Run("", "")
        Dim Vented = Run("<Type = Vent, Natural = True, VentArea = 4, InletArea = 4, Coefficient = 0.6, Roof = True, NaturalSoffit = 3, NaturalActivation = Time, NatActivationValue = 0, Name = V1>", ", Vent = V1:Outside")
        ' With 4 m² openings open from time 0, the interface at 200 s must sit at least 0.2 m
        ' higher than in the closed room.
        Assert.True(Vented.smk(200).m > Closed.smk(200).m + 0.2)
        Assert.True(Vented.smk(200).SmkVented > 0)
        Assert.True(Closed.smk(200).SmkVented = 0)
    End Sub

    <Fact>
    Public Sub TimedExtract_StaysShutBeforeItsTime()
        ' The extract is switched on by time at 120 s. VentOnOff_Log is indexed by second, so it
        ' must be off at 119 and on at 120.
        Dim Room = Run("<Type = Vent, Mechanical = True, ExtractRate = 5, MechanicalSoffit = 3, ExtractPoints = 4, MechanicalActivation = Time, MechActivationValue = 120, Name = V1>", ", Vent = V1:Outside")
        Dim v = Room.MyVents(0)
        Assert.False(v.VentOnOff_Log(119))
        Assert.Equal(0, Room.smk(119).SmkVented)
        Assert.True(v.VentOnOff_Log(120))
        Assert.True(Room.smk(150).SmkVented > 0)
        Assert.True(Room.smk(150).NumExtractPoints > 0)
    End Sub

End Class
