''' <summary>
''' Loading a case (mod_LoadData.Load_Data) and setting up its zones (mod_TTAMRun.InitaliseZones):
''' two floors on one area, a fire, a vent between them and a stair; and three faulty inputs.
''' </summary>
Public Class LoadDataTests
    Inherits BehindLicence

    ''' <summary>
    ''' The order is relied on: tests replace Lines(4), the Level 1 floor, and Lines(5), Level 2.
    ''' Door D1 is used three times, from Level 1 to Outside, from Level 2 to Stair1 and from the
    ''' stair to Outside, and V1 joins Level 1 to Level 2.
    ''' </summary>
    Private Shared ReadOnly Good() As String = {
        "<Type = Area, PictureFilePath = , Coordinates = 0*0:20*0:20*10:0*10, Scale = 10, OffsetX = 10, OffsetY = 10, Name = Plan>",
        "<Type = HRR, MaxArea = 10, UseZoneArea = False, HRRperUnitArea = 500, Growing = True, Alpha = Medium, Activation = Time, ActivationValue = 0, L = 50, CalorificValue = 18000, UserData = True, FilePath = , Name = Fire1>",
        "<Type = Vent, Natural = True, VentArea = 2, InletArea = 2, Coefficient = 0.6, Roof = True, NaturalSoffit = 3, PlumeType = 0, NaturalActivation = Time, NatActivationValue = 0, Name = V1>",
        "<Type = Exit, Exit_Width = 1, Exit_Type = Door, VentProb = 0, AllocatedExit = 0, Start = 0, OnDuration = 0, OffDuration = 0, AlwaysTake = False, Name = D1>",
        "<Type = Floor, Area = Plan, Height = 3, Origin = 0:0:0, Exit = D1(W5):Outside, Population = 10, Density = 0, PreMovementTime = 30, WalkingSpeed = 1.2, HRR = Fire1, Vent = V1:Level 2, Name = Level 1>",
        "<Type = Floor, Area = Plan, Height = 3, Origin = 0:0:3, Exit = D1:Stair1, Population = 10, Density = 0, PreMovementTime = 30, WalkingSpeed = 1.2, Name = Level 2>",
        "<Type = Stair, Length = 4, Width = 2, Height = 6, TreadWidth = 1, Floors = 2, Direction = Down, ExitToStair = Left, Origin = 20:0:0, Exit = D1:Outside, Population = 0, Density = 0, Name = Stair1>"}

    Private Shared Function NewOptions() As TTAMdataCls_00.cls_Options
        Dim Options As New TTAMdataCls_00.cls_Options
        Options.Analysis.AnalysisTime = 60
        Options.Analysis.TimeStepSmk = 1
        Return Options
    End Function

    Private Shared Function Zone(ByVal Data As TTAMAnalysis, ByVal Name As String) As Zones
        ' Matches zone names without regard to case.
        Return Data.AllZones.First(Function(z) UCase(z.Name) = UCase(Name))
    End Function

    <Fact>
    Public Sub GoodCase_LoadsAndInitialises()
        Dim Options = NewOptions()
        Using closer As New MessageCloser
            ' Load_Data comes first and InitaliseZones then links the loaded items. InitaliseZones
            ' returns "" on success and a message text otherwise.
            Dim Data = Load_Data(Options, Good, True, 0)
            Assert.True(Data.LoadedOK1)
            Assert.Equal(1, Data.AllStairs.Length)
            Assert.Equal("", InitaliseZones(False, Options, Data))
            Assert.Equal("", closer.AllText)

            Dim L1 = Zone(Data, "Level 1"), L2 = Zone(Data, "Level 2")
            Assert.Same(Data.AllAreas(0), L1.MyArea)
            Assert.Same(Data.AllAreas(0), L2.MyArea)
            ' The plan is 20 x 10 m, so 200 m2 nett, split here into 200 cells.
            Assert.Equal(200, L1.Area_Nett, 3)
            Assert.Equal(200, L1.AllCells.Count)
            Assert.Same(Data.AllHRRs(0), L1.MyHRR)
            Assert.Null(L2.MyHRR)

            Dim V = L1.MyVents.First(Function(aVent) aVent.Name = "V1")
            ' V1, declared on Level 1, leads to Level 2, which gets a reciprocal vent that points
            ' back to V1.
            Assert.Same(L2, V.VentTo)
            Assert.Equal(2, V.Nat.m2_vent, 3)
            Assert.Same(V, L2.MyVents.First(Function(aVent) aVent.Reciprocal).MyReciprocalVent)

            Assert.Same(TTAMAnalysis.Outside, L1.MyExits.Single.ExitTo)
            ' The two-floor stair becomes zones Stair1_01 and Stair1_02. Level 2 exits into _02,
            ' and _02 exits into _01.
            Assert.Same(Zone(Data, "Stair1_02"), L2.MyExits.Single.ExitTo)
            Assert.Same(Zone(Data, "Stair1_01"), Zone(Data, "Stair1_02").MyExits.Single.ExitTo)
            ' 10 people on each floor and none in the stair give 20.
            Assert.Equal(20, TTAMAnalysis.People.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FirstKeyNotType_FailsWithTheLoadersMessage()
        Dim Lines = Good.ToList
        ' Level 2's line now starts with Name, so the loader refuses it with a message box and
        ' LoadedOK1 is False.
        Lines(5) = "<Name = Level 2, Type = Floor, Area = Plan, Height = 3, Origin = 0:0:3>"
        Using closer As New MessageCloser
            Assert.False(Load_Data(NewOptions(), Lines.ToArray, True, 0).LoadedOK1)
            Assert.Contains("The first variable (only) should be declared as 'Type'", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub FloorWithUnknownArea_IsReportedByInitaliseZones()
        Dim Lines = Good.ToList
        ' An unknown area name still loads, but InitaliseZones returns a text for it instead of
        ' showing a message box.
        Lines(4) = Lines(4).Replace("Area = Plan", "Area = Nowhere")
        Dim Options = NewOptions()
        Using closer As New MessageCloser
            Dim Data = Load_Data(Options, Lines.ToArray, True, 0)
            Assert.Equal("Level 1 has no area defined got it.", InitaliseZones(False, Options, Data))
            Assert.Equal("", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub NonNumericHeight_FailsTheLoad()
        Dim Lines = Good.ToList
        Lines(4) = Lines(4).Replace("Height = 3", "Height = high")
        Using closer As New MessageCloser
            Assert.False(Load_Data(NewOptions(), Lines.ToArray, True, 0).LoadedOK1)
            Assert.Contains("Check Floor Lines", closer.AllText)
            ' The loader's message shows the faulty pair upper-cased, with no spaces.
            Assert.Contains("HEIGHT=HIGH", closer.AllText)
        End Using
    End Sub

End Class
