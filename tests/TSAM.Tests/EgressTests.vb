''' <summary>
''' Occupants of a floor with one door to the outside, run through MainRun.
''' </summary>
Public Class EgressTests
    Inherits BehindLicence

    ' A 10 x 10 m room of 30 people with its door at N4.5.
    Private Shared Function Run(ByVal ExitWidth As String) As Zones
        ' The exit width is spliced into the exit line as text. Door E1 sits at N4.5 on the room's
        ' edge and leads Outside.
        Return RunCase("ROOM",
            "<Type = Exit, Exit_Width = " & ExitWidth & ", Exit_Type = Door, Name = E1>",
            "<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
            "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:0, Population = 30, PreMovementTime = 0, WalkingSpeed = 1.2, Exit = E1(N4.5):Outside, Name = ROOM>")
    End Function

    Private Shared Function RunCase(ByVal ZoneName As String, ByVal ParamArray Lines As String()) As Zones
        ' Sets the shared application type to TTAM for the run, since other test classes set it to
        ' TSAM.
        Global.TSAM.My.MyProject.Application.Type = AppType.TTAM
        Dim Options As New TTAMdataCls_00.cls_Options
        ' 300 s at 0.5 s steps leaves time for everyone to get out, even through the narrow doors.
        Options.Analysis.AnalysisTime = 300
        Options.Analysis.TimeStepSmk = 0.5
        Options.General.ShowAnalysisTime = False
        Using closer As New MessageCloser
            MainRun(Options, Lines, Nothing, False, True, True, False, Nothing, Nothing, False, 0)
            Assert.Equal("", closer.AllText)
        End Using
        ' The name is upper-cased before the compare, so ZoneName must be passed in upper case, as
        ' "ROOM" and "HALL" are.
        Return TTAMdata_Result.AllZones.First(Function(z) UCase(z.Name) = ZoneName)
    End Function

    <Fact>
    Public Sub OneDoor_EveryoneEndsOutside()
        Dim Room = Run("1")
        Assert.Equal(30, TTAMAnalysis.People.Count)
        ' The count at index 2 equals the population of 30, and the last entry is zero, so the
        ' room starts full and ends empty.
        Assert.Equal(30, Room.DeltaP(2))
        Assert.Equal(0, Room.DeltaP(UBound(Room.DeltaP)))
        Assert.True(Room.EmptyTime > 0)
        For Each p In TTAMAnalysis.People
            Assert.True(p.Egress.CurrentZone.isOutside)
        Next

        ' Someone 3 m out in front of the door's middle heads for its middle.
        Dim Door As Exits = Room.MyExits(0), Person As Person = TTAMAnalysis.People(0)
        ' Door.Orintation is used as an angle: (sin o, cos o) runs along the door and (cos o, -sin
        ' o) across it.
        Dim o As Double = Door.Orintation
        Person.Egress.ExitTowards = Door
        Person.Egress.CurrentZone = Room
        ' Half the width along the door reaches its middle, and 3 m across moves the person out in
        ' front of it.
        Person.Egress.Position.X = CSng(Door.Position.x + Math.Sin(o) * Door.Width / 2 + Math.Cos(o) * 3)
        Person.Egress.Position.Y = CSng(Door.Position.y + Math.Cos(o) * Door.Width / 2 - Math.Sin(o) * 3)
        Person.SetExitPosition()
        ' ExitPosition is a fraction of the door's width, so its middle gives 0.5, checked to 2
        ' decimals.
        Assert.Equal(0.5, Person.Egress.ExitPosition, 2)
    End Sub

    <Fact>
    Public Sub NarrowerDoor_TakesLongerToEmpty()
        Dim Wide = Run("2")
        Dim Narrow = Run("0.5")
        Assert.True(Wide.EmptyTime > 0 And Narrow.EmptyTime > 0)
        ' A 0.5 m door must take over 10 s longer to empty than a 2 m one. The failure message
        ' shows both times.
        Assert.True(Narrow.EmptyTime > Wide.EmptyTime + 10, Narrow.EmptyTime & " vs " & Wide.EmptyTime)
    End Sub

    ' The one who reaches the end of a narrow door beside it moves along to where the door takes its queue.
    <Fact>
    Public Sub NarrowDoorOfAHall_EmptiesCompletely()
        ' A 20 x 10 m hall of 40 people with a 10 s pre-movement time and a fire, emptying through
        ' one 0.5 m door.
        Dim Hall = RunCase("HALL",
            "<Type = HRR, MaxArea = 4, UseZoneArea = False, HRRperUnitArea = 500, Growing = True, Alpha = Fast, Activation = Time, ActivationValue = 0, L = 30, CalorificValue = 18000, UserData = True, FilePath = , Name = FIRE1>",
            "<Type = Exit, Exit_Width = 0.5, Exit_Type = Door, Name = E1>",
            "<Type = Area, PictureFilePath = , Coordinates = 0*0:20*0:20*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
            "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:0, HRR = FIRE1, Population = 40, PreMovementTime = 10, WalkingSpeed = 1.2, Exit = E1(N4.5):Outside, Name = HALL>")
        Assert.Equal(0, Hall.DeltaP(UBound(Hall.DeltaP)))
        Assert.True(Hall.EmptyTime > 0)
        Assert.True(TTAMAnalysis.People.All(Function(p) p.Egress.CurrentZone.isOutside))
    End Sub

End Class
