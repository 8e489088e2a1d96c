''' <summary>
''' Occupants of a 10 x 10 m floor with one door to the outside, run through MainRun.
''' </summary>
Public Class EgressTests
    Inherits BehindLicence

    Private Shared Function Run(ByVal ExitWidth As String) As Zones
        Global.TSAM.My.MyProject.Application.Type = AppType.TTAM
        Dim Options As New TTAMdataCls_00.cls_Options
        Options.Analysis.AnalysisTime = 300
        Options.Analysis.TimeStepSmk = 0.5
        Options.General.ShowAnalysisTime = False
        Dim Lines As String() = {
            "<Type = Exit, Exit_Width = " & ExitWidth & ", Exit_Type = Door, Name = E1>",
            "<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
            "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:0, Population = 30, PreMovementTime = 0, WalkingSpeed = 1.2, Exit = E1(N4.5):Outside, Name = ROOM>"}
        Using closer As New MessageCloser
            MainRun(Options, Lines, Nothing, False, True, True, False, Nothing, Nothing, False, 0)
            Assert.Equal("", closer.AllText)
        End Using
        Return TTAMdata_Result.AllZones.First(Function(z) UCase(z.Name) = "ROOM")
    End Function

    <Fact>
    Public Sub OneDoor_EveryoneEndsOutside()
        Dim Room = Run("1")
        Assert.Equal(30, TTAMAnalysis.People.Count)
        Assert.Equal(30, Room.DeltaP(2))
        Assert.Equal(0, Room.DeltaP(UBound(Room.DeltaP)))
        Assert.True(Room.EmptyTime > 0)
        For Each p In TTAMAnalysis.People
            Assert.True(p.Egress.CurrentZone.isOutside)
        Next
    End Sub

    <Fact>
    Public Sub NarrowerDoor_TakesLongerToEmpty()
        Dim Wide = Run("2")
        Dim Narrow = Run("0.5")
        Assert.True(Wide.EmptyTime > 0 And Narrow.EmptyTime > 0)
        Assert.True(Narrow.EmptyTime > Wide.EmptyTime + 10, Narrow.EmptyTime & " vs " & Wide.EmptyTime)
    End Sub

End Class
