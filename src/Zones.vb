''' <summary>
''' A space of the case: a floor, a ramp or escalator, a stair landing, a lift car or shaft, or
''' the outside. It holds its geometry, its people, its smoke and its links to other zones.
''' </summary>
<Serializable()> Partial Public Class Zones

    Public Enum ZoneType
        Floor
        Ramp
        Escalator
        Stair
        Lift
        LiftShaft
    End Enum

    Public Enum Direction
        North
        South
        East
        West
    End Enum

    <Serializable()> Public Structure Point_
        Public X As Single
        Public Y As Single
        Public Z As Single
    End Structure

    <Serializable()> Public Structure CustomVertexPositionOnly
        Public x As Single
        Public y As Single
        Public z As Single
    End Structure

    <Serializable()> Public Structure LiftData
        Public Z() As Single
        Public Speed As Single
        Public MaxTimeWaiting As Single
        Public TimeDoorsOpen As Single
        Public TimeToMaxSpeed As Single
        Public Docked As Boolean
        Public myLift As Zones
        Public myLiftShaft As Zones
        Public myDestinationZone As Zones
        Public myLiftCalls As List(Of Zones)
    End Structure

    Private Options As TTAMdataCls_00.cls_Options

    Public Name As String = ""
    Public Manual As Boolean
    Public Type As ZoneType
    Public Index As Integer
    Public Rnd As Double
    Public Position As Point_
    Public Height As Single
    Public Length As Single
    Public Width As Single
    Public TreadWidth As Single
    Public SpinVert As Single
    Public SpinHorz As Single
    Public Loops As Single
    Public RampSpeed As Single
    Public Landings As Integer
    Public DirectionDown As Boolean
    Public ExitToStairLiftDirection As Direction
    Public Lift As LiftData
    Public LiftCar As Boolean
    Public isOutside As Boolean
    Public Visible As Boolean = True
    Public FeederZone As Boolean
    Public FireAffected As Boolean
    Public hasDetector As Boolean
    Public isPremovementPhase As Boolean
    Public AllocatedExit As String = ""
    Public t_preDist As String = ""
    Public WalkingSpeedDist As String = ""

    Public InitialPopulation As Single
    Public Density As Single
    Public NumPeople As Integer
    Public Population As New List(Of Person)
    Public EmptyTime As Single
    Public TravelDistance As Single
    Public Pop_t() As List(Of Person)
    Public DeltaP() As Integer
    Public DeltaD() As Single
    Public DeltaQueuing() As Integer

    Public Area_Gross As Single
    Public Area_Nett As Single

    Public MyArea As Areas
    Public MyArea_Ref As String = ""
    Public MyBlockages As New List(Of Areas)
    Public MyBlockages_Ref As New List(Of String)
    Public MyHRR As HRRS
    Public MyHRR_Ref As String = ""
    Public myHRR_RefData As HRRS.FireSetupData
    Public MyVents As New List(Of Vents)
    Public MyVents_Ref As New List(Of String)
    Public MyExits As New List(Of Exits)
    Public MyExits_Ref As New List(Of String)
    Public ExitTo_ As New List(Of Exits.ExitData)

    Public AreaPolygon As List(Of Areas.VerticeData)
    Public AreaPolygonWithBlockages As New List(Of Areas.VerticeData)
    Public Cells(,) As ZoneCell
    Public AllCells As New List(Of ZoneCell)
    Public FewNeighbourCells As New List(Of ZoneCell)
    Public AllCellsInMainLoop As New List(Of ZoneCell)
    <NonSerialized()> Public NewWallsVerticsNoneSerilised() As CustomVertexPositionOnly
    <NonSerialized()> Public NewWallsIndices() As Short

    ''' <summary>
    ''' ManuallyCreated marks a zone typed in the input (floors, stairs, ramps, lifts) rather than
    ''' one the loader makes (landings, the outside, the lift car); isLiftCar gives the zone a lift
    ''' car's track and call list.
    ''' </summary>
    Public Sub New(ByVal Options_ As TTAMdataCls_00.cls_Options, ByVal ManuallyCreated As Boolean, ByVal isLiftCar As Boolean)
        Options = Options_
        Manual = ManuallyCreated
        LiftCar = isLiftCar
        ' One slot per smoke time step plus index 0: 600 / 2 gives 0 to 300.
        Dim Steps As Integer = CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
        ReDim smk(Steps)
        ReDim Pop_t(Steps)
        For i As Integer = 0 To Steps
            Pop_t(i) = New List(Of Person)
        Next
        If isLiftCar Then
            ReDim Lift.Z(Steps)
            Lift.myLiftCalls = New List(Of Zones)
        End If
    End Sub

    ''' <summary>
    ''' Finds the zone's area by name (a floor) or makes a Length by Width box (stairs, ramps and
    ''' lifts), and takes its outline, extent and gross area. Coordinates are relative to Position.
    ''' </summary>
    Public Sub z_InitializeArea(ByVal AllAreas() As Areas)
        If isOutside Then Exit Sub
        If Type = ZoneType.Floor Then
            For Each anArea As Areas In AllAreas
                If UCase(anArea.Name) = UCase(MyArea_Ref) Then MyArea = anArea : Exit For
            Next
        Else
            MyArea = New Areas
            MyArea.Name = Name
            MyArea.Coordinates.Add(New Areas.Coordinate(0, 0))
            MyArea.Coordinates.Add(New Areas.Coordinate(Length, 0))
            MyArea.Coordinates.Add(New Areas.Coordinate(Length, Width))
            MyArea.Coordinates.Add(New Areas.Coordinate(0, Width))
        End If
        If MyArea Is Nothing Then Exit Sub

        AreaPolygon = New List(Of Areas.VerticeData)
        For Each aPoint As Areas.Coordinate In MyArea.Coordinates
            AreaPolygon.Add(New Areas.VerticeData(aPoint.X, aPoint.Y))
            If Type = ZoneType.Floor Then
                Length = Math.Max(Length, aPoint.X)
                Width = Math.Max(Width, aPoint.Y)
            End If
        Next
        Area_Gross = PolygonArea(MyArea.Coordinates)
        Area_Nett = Area_Gross
    End Sub

    ''' <summary>
    ''' Places the blockages (the outline of the area of the same name, moved to the blockage's
    ''' origin) as holes in AreaPolygonWithBlockages, and builds the triangles the 3D view draws.
    ''' </summary>
    Public Sub z_InitiliseZoneMesh(ByVal AllAreas() As Areas, ByVal AllZones() As Zones)
        If AreaPolygon Is Nothing Then Exit Sub
        AreaPolygonWithBlockages = New List(Of Areas.VerticeData)(AreaPolygon)

        For Each aBlockage As Areas In MyBlockages
            For Each anArea As Areas In AllAreas
                If UCase(anArea.Name) = UCase(aBlockage.Name) Then
                    For Each aPoint As Areas.Coordinate In anArea.Coordinates
                        aBlockage.Coordinates.Add(New Areas.Coordinate(aPoint.X + aBlockage.Origin.X, aPoint.Y + aBlockage.Origin.Y))
                    Next
                    Exit For
                End If
            Next
            If aBlockage.Coordinates.Count > 0 Then
                ' A hole is joined to the outline through its first point and back, so the
                ' polygon stays one list.
                AreaPolygonWithBlockages.Add(AreaPolygon(0))
                For Each aPoint As Areas.Coordinate In aBlockage.Coordinates
                    AreaPolygonWithBlockages.Add(New Areas.VerticeData(aPoint.X, aPoint.Y))
                Next
                AreaPolygonWithBlockages.Add(New Areas.VerticeData(aBlockage.Coordinates(0).X, aBlockage.Coordinates(0).Y))
                Area_Nett -= PolygonArea(aBlockage.Coordinates)
            End If
        Next

        ' The floor as triangles (z = 0), and the smoke layer's sides as two triangles per edge
        ' from the ceiling (z = 0) down to the layer (z = 1).
        Dim Tri As List(Of Areas.VerticeData) = Triangulate(AreaPolygon)
        ReDim MyArea.VerticesNotserilised(Tri.Count - 1)
        ReDim MyArea.Indices(Tri.Count - 1)
        For i As Integer = 0 To Tri.Count - 1
            MyArea.VerticesNotserilised(i).x = Tri(i).X
            MyArea.VerticesNotserilised(i).y = Tri(i).Y
            MyArea.Indices(i) = CShort(i)
        Next

        Dim n As Integer = AreaPolygon.Count
        ReDim NewWallsVerticsNoneSerilised(6 * n - 1)
        ReDim NewWallsIndices(6 * n - 1)
        For i As Integer = 0 To n - 1
            Dim Corner() As Areas.VerticeData = {AreaPolygon(i), AreaPolygon((i + 1) Mod n), AreaPolygon((i + 1) Mod n), AreaPolygon(i), AreaPolygon((i + 1) Mod n), AreaPolygon(i)}
            Dim Z() As Single = {0, 0, 1, 0, 1, 1}
            For k As Integer = 0 To 5
                NewWallsVerticsNoneSerilised(6 * i + k).x = Corner(k).X
                NewWallsVerticsNoneSerilised(6 * i + k).y = Corner(k).Y
                NewWallsVerticsNoneSerilised(6 * i + k).z = Z(k)
                NewWallsIndices(6 * i + k) = CShort(6 * i + k)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns each ExitTo_ entry into an exit of this zone: a copy of the named exit leading to the
    ''' named zone, placed on the boundary, with its door vent and any wall beside it.
    ''' </summary>
    Public Sub z_InitializeExits(ByVal AllExits() As Exits, ByVal AllZones() As Zones, ByVal AllAreas() As Areas, ByVal NotFullRender As Boolean, ByVal TTAMdata As TTAMAnalysis)
        ' A floor whose area was not found gets no exits; InitaliseZones then reports it.
        If MyArea Is Nothing Then Exit Sub
        For Each anExitData As Exits.ExitData In ExitTo_
            Dim ZoneTo As Zones = FindZone(AllZones, anExitData.ZoneName)
            If ZoneTo Is Nothing Then Continue For
            For Each aTemplate As Exits In AllExits
                If UCase(aTemplate.Name) = UCase(anExitData.ExitName) Then
                    Dim E As New Exits(Options, Me, TTAMdata)
                    With E
                        .Name = aTemplate.Name
                        .ExitTo = ZoneTo
                        .ProbablityVent = aTemplate.ProbablityVent
                        .AllocationType = aTemplate.AllocationType
                        .ExitToAllocate = aTemplate.ExitToAllocate
                        .OnOff = aTemplate.OnOff
                        .AlwaysTake = aTemplate.AlwaysTake
                        .AlwaysVent = .Rnd < .ProbablityVent
                        .SetExits(aTemplate.ExitType, aTemplate.Width, ZoneTo.Position.Z > Position.Z)
                        If Not anExitData.WallName Is Nothing Then
                            For Each anArea As Areas In AllAreas
                                If UCase(anArea.Name) = UCase(anExitData.WallName) And Not anArea.WallCoordinates Is Nothing Then
                                    ReDim .MyWalls.WallCoordinates(UBound(anArea.WallCoordinates))
                                    For i As Integer = 0 To UBound(anArea.WallCoordinates)
                                        .MyWalls.WallCoordinates(i) = New List(Of Areas.Coordinate)
                                        For Each aPoint As Areas.Coordinate In anArea.WallCoordinates(i)
                                            .MyWalls.WallCoordinates(i).Add(New Areas.Coordinate(aPoint.X + anExitData.x_wall, aPoint.Y + anExitData.y_wall))
                                        Next
                                    Next
                                End If
                            Next
                        End If
                        .SetExitLocation(anExitData, Me, ZoneTo)
                        If ZoneTo.Type = ZoneType.LiftShaft Then .ExitTo = ZoneTo.Lift.myLift
                    End With

                    ' The door's vent, made by LoadExits as VENT_ and the exit's name.
                    For Each aVent As Vents In TTAMdata.AllVents
                        If aVent.Name = "VENT_" & aTemplate.Name Then
                            E.myVent = CopyVent(aVent)
                            E.myVent.myLandE.VentName = aVent.Name
                            E.myVent.myLandE.ZoneToVentName = ZoneTo.Name
                            E.myVent.myLandE.myExit = E
                            MyVents.Add(E.myVent)
                            Exit For
                        End If
                    Next
                    MyExits.Add(E)
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Gives each of the zone's vents the openings of the vent it names, places it between this
    ''' zone and the zone it leads to, and adds the matching (reciprocal) vent to that zone.
    ''' </summary>
    Public Sub z_InitializeVents(ByVal AllVents() As Vents, ByVal AllZones() As Zones, ByVal TTAMdata As TTAMAnalysis)
        For Each V As Vents In MyVents.ToArray
            If V.Reciprocal Then Continue For
            V.VentTo = FindZone(AllZones, V.myLandE.ZoneToVentName)
            If V.VentTo Is Nothing Then
                MyVents.Remove(V)
                Continue For
            End If
            If V.myLandE.myExit Is Nothing Then
                For Each aTemplate As Vents In AllVents
                    If UCase(aTemplate.Name) = UCase(V.myLandE.VentName) Then
                        Dim aCopy As Vents = CopyVent(aTemplate)
                        V.Nat = aCopy.Nat
                        V.Mech = aCopy.Mech
                        V.Name = aCopy.Name
                        Exit For
                    End If
                Next
                V.SetVentLocation(Me, V.VentTo)
            Else
                With V.myLandE.myExit
                    V.Position.X = .Position.x
                    V.Position.Y = .Position.y
                    V.Position.Z = .Position.z
                    V.Width = .Width
                    V.Vertical = .Vertical
                    V.Orintation = .Orintation
                End With
            End If

            Dim R As Vents = CopyVent(V)
            R.Reciprocal = True
            R.VentTo = Me
            R.myLandE = V.myLandE
            R.myLandE.ZoneToVentName = Name
            R.Position = V.Position
            R.Width = V.Width
            R.Vertical = V.Vertical
            R.Orintation = V.Orintation
            R.MyReciprocalVent = V
            V.MyReciprocalVent = R
            If Not V.VentTo.isOutside Then V.VentTo.MyVents.Add(R)
        Next
    End Sub

    ''' <summary>
    ''' Lays the 1 m cell grid over the zone: cell (i, j) covers i to i + 1 and j to j + 1 and exists
    ''' when its centre is inside the outline and outside the blockages. Cells on the area's walls
    ''' are marked IsWall; each cell knows its up to eight neighbours.
    ''' </summary>
    Public Sub z_InitializeCells(ByVal NotFullRender As Boolean, ByVal TTAMdata As TTAMAnalysis)
        AllCells.Clear()
        FewNeighbourCells.Clear()
        If AreaPolygonWithBlockages.Count = 0 Then
            ReDim Cells(-1, -1)
            Exit Sub
        End If
        Dim MaxX, MaxY As Single
        For Each aPoint As Areas.VerticeData In AreaPolygonWithBlockages
            MaxX = Math.Max(MaxX, aPoint.X)
            MaxY = Math.Max(MaxY, aPoint.Y)
        Next
        ReDim Cells(CInt(Int(MaxX)), CInt(Int(MaxY)))
        For i As Integer = 0 To UBound(Cells, 1)
            For j As Integer = 0 To UBound(Cells, 2)
                If Areas.IsPointInsidePolygon(AreaPolygonWithBlockages, i + 0.5F, j + 0.5F) Then
                    Cells(i, j) = New ZoneCell(i + 0.5F, j + 0.5F, i, j, True, Me, Options, TTAMdata)
                    AllCells.Add(Cells(i, j))
                End If
            Next
        Next

        If Not MyArea.WallCoordinates Is Nothing Then
            For Each aWall As List(Of Areas.Coordinate) In MyArea.WallCoordinates
                For k As Integer = 0 To aWall.Count - 2
                    Dim d As Single = CSng(Math.Sqrt((aWall(k + 1).X - aWall(k).X) ^ 2 + (aWall(k + 1).Y - aWall(k).Y) ^ 2))
                    For l As Single = 0 To d Step 0.1
                        Dim x As Integer = CInt(Int(aWall(k).X + (aWall(k + 1).X - aWall(k).X) * l / Math.Max(d, 0.01)))
                        Dim y As Integer = CInt(Int(aWall(k).Y + (aWall(k + 1).Y - aWall(k).Y) * l / Math.Max(d, 0.01)))
                        If x >= 0 And y >= 0 And x <= UBound(Cells, 1) And y <= UBound(Cells, 2) Then
                            If Not Cells(x, y) Is Nothing Then Cells(x, y).IsWall = True
                        End If
                    Next
                Next
            Next
        End If

        For Each aCell As ZoneCell In AllCells
            For i As Integer = Math.Max(aCell.X_Int - 1, 0) To Math.Min(aCell.X_Int + 1, UBound(Cells, 1))
                For j As Integer = Math.Max(aCell.Y_Int - 1, 0) To Math.Min(aCell.Y_Int + 1, UBound(Cells, 2))
                    If Not Cells(i, j) Is Nothing And Not Cells(i, j) Is aCell Then aCell.NeighbouringCells.Add(Cells(i, j))
                Next
            Next
            If aCell.NeighbouringCells.Count < 8 Then FewNeighbourCells.Add(aCell)
        Next
    End Sub

    ''' <summary>
    ''' Joins the zone to the fire it names and places the fire: at the given point, in a random
    ''' cell (RND), or at the middle of the zone. The fire's curve is then grown.
    ''' </summary>
    Public Sub z_InitializeHRR(ByVal AllHRRs() As HRRS, ByVal TTAMdata As TTAMAnalysis)
        If MyHRR_Ref = "" Or myHRR_RefData.FireName Is Nothing Then Exit Sub
        For Each aHRR As HRRS In AllHRRs
            If UCase(aHRR.Name) = UCase(myHRR_RefData.FireName) Then MyHRR = aHRR : Exit For
        Next
        If MyHRR Is Nothing Then Exit Sub

        With MyHRR
            .MyZone = Me
            .Position.Z = Position.Z
            If myHRR_RefData.RndLocation And AllCells.Count > 0 Then
                Dim aCell As ZoneCell = AllCells(CInt(Int(TTAMdata.TTAM_rnd.NextDouble * AllCells.Count)))
                .Position.X = Position.X + aCell.X
                .Position.Y = Position.Y + aCell.Y
            ElseIf myHRR_RefData.Automatic Or myHRR_RefData.RndLocation Then
                .Position.X = Position.X + Length / 2
                .Position.Y = Position.Y + Width / 2
            Else
                .Position.X = Position.X + myHRR_RefData.x
                .Position.Y = Position.Y + myHRR_RefData.y
            End If

            ' A t-squared (user) fire set off by time grows now; one set off by temperature or
            ' visibility is tested each smoke step. Otherwise the curve is the given list or file.
            If .UserData Then
                .GrowFire(0, 0)
            ElseIf .BuildingQRAData And Not .dQ Is Nothing Then
                .GrowFire(.dQ)
            ElseIf .FilePath <> "" Then
                .GrowFire(.FilePath)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Places InitialPopulation people at random in the zone's cells (a random point within each
    ''' cell), with their premovement time, walking speed and height, and lets each choose an exit.
    ''' </summary>
    Public Function z_InitializePopulation(ByVal TTAMdata As TTAMAnalysis) As String
        Try
            Dim Steps As Integer = CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
            Dim FreeCells As List(Of ZoneCell) = AllCells.FindAll(Function(c) Not c.IsWall)
            If isOutside Or FreeCells.Count = 0 Then Return ""
            For n As Integer = 1 To CInt(Int(InitialPopulation))
                TTAMAnalysis.PopulationCount += 1
                Dim P As New Person(TTAMAnalysis.PopulationCount, Options, TTAMdata.TTAM_rnd)
                Dim aCell As ZoneCell = FreeCells(CInt(Int(TTAMdata.TTAM_rnd.NextDouble * FreeCells.Count)))
                ReDim P.t(Steps)
                With P.Egress
                    .Position.X = Position.X + aCell.X_Int + .Position.X
                    .Position.Y = Position.Y + aCell.Y_Int + .Position.Y
                    .Position.Z = Position.Z
                    .PositionLastSet = .Position
                    .CurrentZone = Me
                    .t_pre = e_ValueOrDistribution(t_preDist, TTAMdata)
                    .WalkingSpeedOrginal = WalkingSpeedDist
                    .WalkingSpeed = e_ValueOrDistribution(WalkingSpeedDist, TTAMdata)
                    If .WalkingSpeed <= 0 Then .WalkingSpeed = 1.4
                End With
                With Options.Egress.P_height
                    If Not .Values Is Nothing Then P.General.Height = .Values(CInt(Int(TTAMdata.TTAM_rnd.NextDouble * (UBound(.Values) + 1))))
                End With
                P.General.TrouserColour = TTAMdata.TTAM_rnd.NextDouble
                Population.Add(P)
                TTAMAnalysis.People.Add(P)
                NumPeople = Population.Count
                e_AllocateNewExit(P, 0, TTAMdata, Nothing, True)
            Next
            If Area_Nett > 0 Then Density = NumPeople / Area_Nett
        Catch ex As Exception
            Return ex.Message
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The zone of that name (any case), OUTSIDE included; Nothing when there is none.
    ''' </summary>
    Private Function FindZone(ByVal AllZones() As Zones, ByVal ZoneName As String) As Zones
        For Each aZone As Zones In AllZones
            If UCase(aZone.Name) = UCase(Trim(ZoneName)) And Not aZone Is Me Then Return aZone
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A new vent with the same openings and name as aVent, and its own per-step arrays.
    ''' </summary>
    Private Function CopyVent(ByVal aVent As Vents) As Vents
        Dim V As New Vents(Options, False)
        Dim NPP() As Single = V.Nat.NPP, VentFlow(,) As Vents.NaturalVents.aventFlow = V.Nat.VentFlow
        V.Nat = aVent.Nat
        V.Nat.NPP = NPP
        V.Nat.VentFlow = VentFlow
        V.Mech = aVent.Mech
        V.Name = aVent.Name
        Return V
    End Function

    Private Shared Function PolygonArea(ByVal Points As List(Of Areas.Coordinate)) As Single
        Dim A As Double = 0
        For i As Integer = 0 To Points.Count - 1
            A += Points(i).X * Points((i + 1) Mod Points.Count).Y - Points((i + 1) Mod Points.Count).X * Points(i).Y
        Next
        Return CSng(Math.Abs(A / 2))
    End Function

    ''' <summary>
    ''' Cuts a simple polygon into triangles by clipping ears, three points per triangle.
    ''' </summary>
    Private Shared Function Triangulate(ByVal Polygon As List(Of Areas.VerticeData)) As List(Of Areas.VerticeData)
        Dim Tri As New List(Of Areas.VerticeData)
        Dim P As New List(Of Areas.VerticeData)(Polygon)
        Dim Turn As Double = 0
        For i As Integer = 0 To P.Count - 1
            Turn += Areas.TriangleArea(0, 0, P(i).X, P(i).Y, P((i + 1) Mod P.Count).X, P((i + 1) Mod P.Count).Y)
        Next
        Do While P.Count > 3
            Dim Ear As Integer = 0
            For i As Integer = 0 To P.Count - 1
                Dim a As Areas.VerticeData = P((i + P.Count - 1) Mod P.Count), b As Areas.VerticeData = P(i), c As Areas.VerticeData = P((i + 1) Mod P.Count)
                If Areas.TriangleArea(a.X, a.Y, b.X, b.Y, c.X, c.Y) * Turn > 0 Then
                    Dim Clear As Boolean = True
                    For Each q As Areas.VerticeData In P
                        If Not q Is a And Not q Is b And Not q Is c AndAlso Areas.TriangleArea(a.X, a.Y, b.X, b.Y, q.X, q.Y) * Turn >= 0 And
                           Areas.TriangleArea(b.X, b.Y, c.X, c.Y, q.X, q.Y) * Turn >= 0 And Areas.TriangleArea(c.X, c.Y, a.X, a.Y, q.X, q.Y) * Turn >= 0 Then
                            Clear = False
                            Exit For
                        End If
                    Next
                    If Clear Then Ear = i : Exit For
                End If
            Next
            Tri.Add(P((Ear + P.Count - 1) Mod P.Count))
            Tri.Add(P(Ear))
            Tri.Add(P((Ear + 1) Mod P.Count))
            P.RemoveAt(Ear)
        Loop
        Tri.AddRange(P)
        Return Tri
    End Function

End Class
