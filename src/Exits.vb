' Models one opening between two zones in an egress simulation: where it sits, how many people it
' passes, and the per-cell steering field that leads people to it. SetExitLocation places the
' opening on the source zone's edge and fixes Position, Orintation and OffsetDistance, reading
' Width, so the width must already be set. SetExits turns width and exit type into per-step flow
' rates and density thresholds. SetExitWayPoints builds a grid of ExitCell objects over a floor
' zone, giving each cell a Parent, a travel distance TD and a heading, and SetNearestCellsToExit
' collects the zone cells around the opening. At run time e_MovePeopleThroughExit uses
' GetLocalDensity to refill NearPeopleToward, picks a flow rate, moves whole people into ExitTo
' and logs the step in t(), while CalcWeightedAngle bends cell headings around crowds; angles use
' sine for x and cosine for y, so 0 points along +Y and PI/2 along +X.
Imports System.Math

<Serializable()> Public Class Exits
    ''' <summary>
    ''' Supplies time steps, flow tables and density limits to nearly every method; it is assigned
    ''' only in the constructor, so an Exits built any other way has no options to read.
    ''' </summary>
    Private Options As TTAMdataCls_00.cls_Options
    Public Name As String
    Public ExitType As Type
    ''' <summary>
    ''' One end of the opening, not its centre: the centre is Position plus half of Width along
    ''' Orintation, the same formula used by CheckExitFromFire, SetInitialDirections and
    ''' SetNearestCellsToExit.
    ''' </summary>
    Public Position As aPosition

    ''' <summary>
    ''' Used twice: FlowRates holds people per egress step and FlowDensitys holds the density bands.
    ''' The Select Case in e_MovePeopleThroughExit tests the density values in the order Moderate,
    ''' Optimum, Crush and takes the first band that matches.
    ''' </summary>
    <Serializable()> Structure FlowRateTypes
        Dim Moderate As Single
        Dim Optimum As Single
        Dim Crush As Single
    End Structure

    ''' <summary>
    ''' Start is the time up to which the exit passes nobody; On_ and Off are the lengths of a
    ''' repeating open and closed cycle after Start. When On_ plus Off is zero there is no cycle and
    ''' the exit stays open once Start has passed.
    ''' </summary>
    <Serializable()> Structure Structure_OnOff
        Dim Start As Single
        Dim [On_] As Single
        Dim Off As Single
    End Structure

    <Serializable()> Structure aPosition
        Dim x As Single
        Dim y As Single
        Dim z As Single
    End Structure

    <Serializable()> Public Enum OutsideDirection
        Automatic = 0
        North = 1
        South = 2
        East = 3
        West = 4
    End Enum

    <Serializable()> Public Enum Type
        Door = 0
        Corridor = 1
        Stair = 2
    End Enum

    ''' <summary>
    ''' Geometry helpers for line-of-sight tests; the outer class reaches them through the shared
    ''' CanSeeExit, which in turn uses the shared AreaIsNill, TriCentre and LineIntersection.
    ''' </summary>
    Private Class DirectWayPoint
        Public myWaypoint As New List(Of Areas.VerticeData)
        Public mySubWaypoints As New List(Of DirectWayPoint)
        Private NearestX, NearestY As Single

        ''' <summary>
        ''' Centroid of the three points, shifted into the zone's local frame by subtracting the
        ''' zone Position. For (0,0), (3,0), (0,3) with the zone at (10,10) the result is (1,1)
        ''' minus (10,10), giving (-9,-9).
        ''' </summary>
        Private Shared Function TriCentre(ByVal P1 As Areas.VerticeData, ByVal P2 As Areas.VerticeData, ByVal P3 As Areas.VerticeData, ByVal aZone As Zones) As Areas.TriCentreType
            TriCentre.X = (P1.X + P2.X + P3.X) / 3 - aZone.Position.X
            TriCentre.Y = (P1.Y + P2.Y + P3.Y) / 3 - aZone.Position.Y
        End Function

        Private Function RemoveAllSetNodes(ByVal aVertice As Areas.VerticeData) As Boolean

        End Function

        ''' <summary>
        ''' Treats the three points as collinear when the triangle area lies strictly between -0.01
        ''' and 0.01. CanSeeExit uses this to skip any edge that passes through the exit point, so
        ''' the wall holding the exit never blocks the view of it; the computed Centre plays no part
        ''' in the result.
        ''' </summary>
        Private Shared Function AreaIsNill(ByVal aZone As Zones, ByVal Start As Areas.VerticeData, ByVal Finish As Areas.VerticeData, ByVal Point As Areas.VerticeData) As Boolean
            Dim Area As Single
            Dim Centre As Areas.TriCentreType = TriCentre(Start, Finish, Point, aZone)
            Area = CSng(Areas.TriangleArea(Start.X, Start.Y, Finish.X, Finish.Y, Point.X, Point.Y))
            If Area > -0.01 And Area < 0.01 Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Parametric segment test returning True only for a proper crossing. For (0,0)-(2,0)
        ''' against (1,-1)-(1,1), D is 4, NA and NB are both 2, MuA and MuB are 0.5 and the crossing
        ''' is (1,0). A crossing closer than 0.1 to start1 is ignored, so a cell point lying right
        ''' on a wall is not counted as blocked by it.
        ''' </summary>
        Public Shared Function LineIntersection(ByVal start1 As Areas.VerticeData, ByVal end1 As Areas.VerticeData, ByVal start2 As Areas.VerticeData, ByVal end2 As Areas.VerticeData) As Boolean

            Dim D As Single = (end1.X - start1.X) * (end2.Y - start2.Y) - (end1.Y - start1.Y) * (end2.X - start2.X)
            Dim NA, NB As Single
            Dim MuA, MuB As Single
            Dim Crossing As Areas.VerticeData
            Dim Dis As Single

            ' D is zero for parallel or collinear segments, which are reported as not crossing
            ' even when they overlap.
            If D = 0 Then Return False

            NA = (start1.Y - start2.Y) * (end2.X - start2.X) - (start1.X - start2.X) * (end2.Y - start2.Y)
            NB = (start1.Y - start2.Y) * (end1.X - start1.X) - (start1.X - start2.X) * (end1.Y - start1.Y)

            MuA = NA / D
            MuB = NB / D

            ' MuA and MuB are the fractions along each segment; outside 0 to 1 the infinite lines
            ' meet beyond one of the ends.
            If MuA < 0 OrElse MuA > 1 OrElse MuB < 0 OrElse MuB > 1 Then Return False
            Crossing = New Areas.VerticeData
            Crossing.X = start1.X + MuA * (end1.X - start1.X)
            Crossing.Y = start1.Y + MuA * (end1.Y - start1.Y)

            Dis = Distance(start1.X, Crossing.X, start1.Y, Crossing.Y)
            If Dis < 0.1 Then Return False

            Return True

        End Function

        ''' <summary>
        ''' Tests the segment from the cell point to the exit point against three edge sets in turn
        ''' and returns False at the first crossing. Cell and exit points arrive in global
        ''' coordinates, while polygon and wall points are zone-local and are shifted by
        ''' aZone.Position before testing. CellTowardsExit also calls it with two cell points, so it
        ''' serves as a general cell-to-point sight test.
        ''' </summary>
        Public Shared Function CanSeeExit(ByVal aExit As Exits, ByVal aZone As Zones, ByVal X_Cell As Single, ByVal Y_Cell As Single, ByVal X_Exit As Single, ByVal Y_Exit As Single) As Boolean
            Dim NextVertice As Integer
            Dim p1 As Areas.VerticeData
            Dim p2 As Areas.VerticeData
            Dim ExitPoint As Areas.VerticeData = New Areas.VerticeData(X_Exit, Y_Exit)
            Dim CellPoint As Areas.VerticeData = New Areas.VerticeData(X_Cell, Y_Cell)

            ' The zone polygon is a closed ring: the last vertex pairs with vertex 0.
            For i As Integer = 0 To aZone.AreaPolygonWithBlockages.Count - 1
                If i < aZone.AreaPolygonWithBlockages.Count - 1 Then
                    NextVertice = i + 1
                Else
                    NextVertice = 0
                End If

                p1 = New Areas.VerticeData(aZone.AreaPolygonWithBlockages(i).X + aZone.Position.X, aZone.AreaPolygonWithBlockages(i).Y + aZone.Position.Y)
                p2 = New Areas.VerticeData(aZone.AreaPolygonWithBlockages(NextVertice).X + aZone.Position.X, aZone.AreaPolygonWithBlockages(NextVertice).Y + aZone.Position.Y)
                If Not AreaIsNill(aZone, p1, p2, ExitPoint) Then
                    If LineIntersection(CellPoint, ExitPoint, p1, p2) Then Return False
                End If
            Next

            ' Walls attached to this exit are open polylines, so each has Count minus one edges
            ' and no closing edge; they are shifted by the zone's Position like the polygon.
            If Not aExit.MyWalls Is Nothing Then
                If Not aExit.MyWalls.WallCoordinates Is Nothing Then
                    For Each Wall As List(Of Areas.Coordinate) In aExit.MyWalls.WallCoordinates
                        For j As Integer = 0 To Wall.Count - 2
                            NextVertice = j + 1
                            p1 = New Areas.VerticeData(Wall(j).X + aZone.Position.X, Wall(j).Y + aZone.Position.Y)
                            p2 = New Areas.VerticeData(Wall(NextVertice).X + aZone.Position.X, Wall(NextVertice).Y + aZone.Position.Y)
                            If Not AreaIsNill(aZone, p1, p2, ExitPoint) Then
                                If LineIntersection(CellPoint, ExitPoint, p1, p2) Then Return False
                            End If
                        Next
                    Next
                End If
            End If

            ' Internal walls of the zone's own area, tested the same way as the exit's walls.
            If Not aZone.MyArea.WallCoordinates Is Nothing Then
                For Each Wall As List(Of Areas.Coordinate) In aZone.MyArea.WallCoordinates
                    For j As Integer = 0 To Wall.Count - 2
                        NextVertice = j + 1
                        p1 = New Areas.VerticeData(Wall(j).X + aZone.Position.X, Wall(j).Y + aZone.Position.Y)
                        p2 = New Areas.VerticeData(Wall(NextVertice).X + aZone.Position.X, Wall(NextVertice).Y + aZone.Position.Y)
                        If Not AreaIsNill(aZone, p1, p2, ExitPoint) Then
                            If LineIntersection(CellPoint, ExitPoint, p1, p2) Then Return False
                        End If
                    Next
                Next
            End If

            Return True

        End Function

        ''' <summary>
        ''' Returns the axis-aligned bounding box as four corners in the order (MinX,MinY),
        ''' (MinX,MaxY), (MaxX,MaxY), (MaxX,MinY). Temp refers to the same list object as Area, so
        ''' the caller's list is left sorted by Y. An empty list makes Temp(0) throw.
        ''' </summary>
        Private Function Sub_AreaLimits(ByVal Area As List(Of Areas.VerticeData)) As PointF()
            Dim Temp As List(Of Areas.VerticeData)
            Dim Corners As New List(Of PointF)

            Dim MinX, MaxX, MinY, MaxY As Double

            Temp = Area
            Temp.Sort(AddressOf SortX)
            MinX = Temp(0).X : MaxX = Temp(Temp.Count - 1).X
            Temp.Sort(AddressOf SortY)
            MinY = Temp(0).Y : MaxY = Temp(Temp.Count - 1).Y

            Temp = Nothing
            Corners.Add(New PointF(MinX, MinY))
            Corners.Add(New PointF(MinX, MaxY))
            Corners.Add(New PointF(MaxX, MaxY))
            Corners.Add(New PointF(MaxX, MinY))

            Return Corners.ToArray

        End Function

        ''' <summary>
        ''' Ascending order by X, for List.Sort.
        ''' </summary>
        Private Function SortX(ByVal A As Areas.VerticeData, ByVal B As Areas.VerticeData) As Integer
            If A.X = B.X Then Return 0
            If A.X > B.X Then Return 1
            If A.X < B.X Then Return -1
        End Function

        Private Function SortY(ByVal A As Areas.VerticeData, ByVal B As Areas.VerticeData) As Integer
            If A.Y = B.Y Then Return 0
            If A.Y > B.Y Then Return 1
            If A.Y < B.Y Then Return -1
        End Function

        ''' <summary>
        ''' Orders cells from the farthest to the nearest to NearestX, NearestY: a smaller distance
        ''' returns 1 and so sorts later.
        ''' </summary>
        Public Function SortNeighboursNearest(ByVal A As ExitCell, ByVal B As ExitCell) As Integer
            Dim DistA, DistB As Single
            DistA = Distance(A.X, NearestX, A.Y, NearestY)
            DistB = Distance(B.X, NearestX, B.Y, NearestY)

            If DistA = DistB Then Return 0
            If DistA < DistB Then Return 1
            If DistA > DistB Then Return -1
        End Function
    End Class

    ''' <summary>
    ''' Input record for one exit. Offset measures along the source zone's edge from its origin; in
    ''' Automatic mode a negative Offset centres the exit on the target zone instead.
    ''' </summary>
    <Serializable()> Public Structure ExitData
        Public ExitName As String
        Public ZoneName As String
        Public WallName As String
        Enum OutsideDirection
            Automatic = 0
            North = 1
            South = 2
            East = 3
            West = 4
        End Enum

        Dim Offset As Single
        Dim x_wall As Single
        Dim y_wall As Single
        Dim Direction As OutsideDirection

    End Structure

    ''' <summary>
    ''' One log entry per smoke time step: whether the OnOff cycle closed the exit, the density
    ''' used, the flow rate per unit width per smoke step, and whatever i_Actual holds when
    ''' e_MovePeopleThroughExit finishes.
    ''' </summary>
    <Serializable()> Structure Interval
        Dim Off_t As Boolean
        Dim Density As Single
        Dim Flowrate As Single
        Dim FlowrateActual As Single
    End Structure

    Public Vertical As Boolean = False
    ''' <summary>
    ''' Drawn once from the shared generator at construction, so creating exits in a different order
    ''' changes every later random value.
    ''' </summary>
    Public Rnd As Single
    ''' <summary>
    ''' Fractional person carried from one step to the next so that flow rates below one per step
    ''' still move people over several steps.
    ''' </summary>
    Public RemainderPopulation As Single
    ''' <summary>
    ''' Starts True; CheckExitFromFire is the only method here that changes it, and it only sets it
    ''' to False.
    ''' </summary>
    Public Available As Boolean = True
    Public DistanceToFire As Single
    Public OnOff As Structure_OnOff
    Public ExitLocation As Areas.Coordinate
    ''' <summary>
    ''' Reference point for SortNearest; getClosetCell sets it immediately before sorting.
    ''' </summary>
    Private NearX, NearY As Single
    ''' <summary>
    ''' Direction in radians along the exit's width from Position, with 0 along +Y and PI/2 along
    ''' +X.
    ''' </summary>
    Public Orintation As Double
    ''' <summary>
    ''' When True, GetLocalDensity admits every nearby person of the source zone into
    ''' NearPeopleToward, and the flag is passed on to e_RemovePerson.
    ''' </summary>
    Public AlwaysTake As Boolean = False
    ''' <summary>
    ''' GetLocalDensity admits a person only when the AllocationType of that person's chosen exit
    ''' equals this value, so exits sharing a value share their queues.
    ''' </summary>
    Public AllocationType As Integer
    Public ExitToAllocate As String = ""
    Public Direction As OutsideDirection

    Private Structure struc_Destination
        Dim X_to As Single
        Dim Y_to As Single
        Dim Z_to As Single
    End Structure

    ''' <summary>
    ''' The random draw and the size of t() both depend on TTAMdata and Options, so the analysis
    ''' settings must be final before exits are built.
    ''' </summary>
    Public Sub New(ByVal Options_ As TTAMdataCls_00.cls_Options, ByVal ZoneFrom As Zones, ByVal TTAMdata As TTAMAnalysis)
        Options = Options_
        Rnd = CSng(TTAMdata.TTAM_rnd.NextDouble)
        ExitFrom = ZoneFrom
        ' Upper bound is the number of smoke steps in the analysis, so the array holds one more
        ' entry than that. With AnalysisTime 600 and TimeStepSmk 0.5 the bound is 1200 and there
        ' are 1201 entries.
        ReDim t(CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk))
    End Sub

    ''' <summary>
    ''' Keeps a linked vent, and its reciprocal vent, open while someone heading for this exit has
    ''' finished pre-movement, and records the state for step t.
    ''' </summary>
    Public Sub SwitchOnOffVent(ByVal t As Integer)
        If myVent Is Nothing Then Exit Sub

        ' Any person in NearPeopleToward whose t_pre has passed turns the vent on. When the list
        ' is non-empty but nobody is ready yet, neither branch runs and the vent keeps its
        ' previous state; it is turned off only when the list is empty and AlwaysVent is False.
        If NearPeopleToward.Count > 0 Then
            For Each p In NearPeopleToward
                If p.Egress.t_pre <= t * Options.Analysis.TimeStepSmk Then
                    myVent.IsVenting = True
                    If Not myVent.MyReciprocalVent Is Nothing Then myVent.MyReciprocalVent.IsVenting = True
                    Exit For
                End If
            Next
        ElseIf AlwaysVent = False Then
            myVent.IsVenting = False
            If Not myVent.MyReciprocalVent Is Nothing Then myVent.MyReciprocalVent.IsVenting = False
        End If

        ' The reciprocal vent logs the main vent's state, so the two logs always agree for step t.
        myVent.VentOnOff_Log(t) = myVent.IsVenting
        If Not myVent.MyReciprocalVent Is Nothing Then myVent.MyReciprocalVent.VentOnOff_Log(t) = myVent.IsVenting

    End Sub

    ''' <summary>
    ''' Sorts exits from the farthest from the fire to the nearest.
    ''' </summary>
    Public Shared Function SortFurthestFromFire(ByVal A As Exits, ByVal B As Exits) As Integer

        If A.DistanceToFire > B.DistanceToFire Then Return -1
        If A.DistanceToFire < B.DistanceToFire Then Return 1
        If A.DistanceToFire = B.DistanceToFire Then Return 0

    End Function

    ''' <summary>
    ''' Records the distance from the exit centre to the fire and marks the exit unavailable when
    ''' that distance is below the fire's discount distance.
    ''' </summary>
    Sub CheckExitFromFire(ByVal aHRR As HRRS)
        Dim Xc, Yc As Single
        With Me

            ' Without a positive discount distance the method returns before DistanceToFire is
            ' computed, so the field keeps its previous value.
            If aHRR.DiscountExitDistance = "" Then Exit Sub
            If aHRR.DiscountExitDistance <= 0 Then Exit Sub

            ' Exit centre: half the width along Orintation from Position, sine for x and cosine
            ' for y.
            Xc = .Position.x + Sin(.Orintation) * (.Width / 2)
            Yc = .Position.y + Cos(.Orintation) * (.Width / 2)

            DistanceToFire = Distance(Xc, aHRR.Position.X, Yc, aHRR.Position.Y)
            If DistanceToFire < aHRR.DiscountExitDistance Then Available = False

        End With

    End Sub

    ''' <summary>
    ''' Converts width and exit type into people per egress step and stores the matching density
    ''' bands. With DoorFlow.Optimum 1.3, Width 2, TimeStepSmk 0.5 and TimeStepEgressInteger 2,
    ''' TimeStep is 1 and FlowRates.Optimum becomes 2.6.
    ''' </summary>
    Sub SetExits(ByVal NewExitType As Exits.Type, ByVal NewWidth As Single, ByVal GoingUp As Boolean)
        ' Width is stored first because every flow row below multiplies by it.
        Me.Width = NewWidth
        Me.ExitType = NewExitType
        Dim TimeStep As Single = Options.Analysis.TimeStepSmk * Options.Analysis.TimeStepEgressInteger
        With Me
            Select Case Me.ExitType
                Case Exits.Type.Door
                    .FlowRates.Moderate = Options.Egress.DoorFlow.Moderate * Width * TimeStep
                    .FlowRates.Optimum = Options.Egress.DoorFlow.Optimum * Width * TimeStep
                    .FlowRates.Crush = Options.Egress.DoorFlow.Crush * Width * TimeStep
                    .FlowDensitys.Moderate = Options.Egress.DoorDensity.Moderate
                    .FlowDensitys.Optimum = Options.Egress.DoorDensity.Optimum
                    .FlowDensitys.Crush = Options.Egress.DoorDensity.Crush

                Case Exits.Type.Stair
                    .FlowRates.Moderate = Options.Egress.StairFlow.Moderate * Width * TimeStep
                    .FlowRates.Optimum = Options.Egress.StairFlow.Optimum * Width * TimeStep
                    .FlowRates.Crush = Options.Egress.StairFlow.Crush * Width * TimeStep
                    .FlowDensitys.Moderate = Options.Egress.StairDensity.Moderate
                    .FlowDensitys.Optimum = Options.Egress.StairDensity.Optimum
                    .FlowDensitys.Crush = Options.Egress.StairDensity.Crush
                    ' Upward stair travel scales all three flow rates by StairUpFactor; the
                    ' density bands stay as they are.
                    If GoingUp Then
                        .FlowRates.Moderate = .FlowRates.Moderate * Options.Egress.StairUpFactor
                        .FlowRates.Optimum = .FlowRates.Optimum * Options.Egress.StairUpFactor
                        .FlowRates.Crush = .FlowRates.Crush * Options.Egress.StairUpFactor
                    End If

                Case Exits.Type.Corridor
                    .FlowRates.Moderate = Options.Egress.CorridorFlow.Moderate * Width * TimeStep
                    .FlowRates.Optimum = Options.Egress.CorridorFlow.Optimum * Width * TimeStep
                    .FlowRates.Crush = Options.Egress.CorridorFlow.Crush * Width * TimeStep
                    .FlowDensitys.Moderate = Options.Egress.CorridorDensity.Moderate
                    .FlowDensitys.Optimum = Options.Egress.CorridorDensity.Optimum
                    .FlowDensitys.Crush = Options.Egress.CorridorDensity.Crush
            End Select
        End With
        Exit Sub
    End Sub

    ''' <summary>
    ''' Distance from the exit centre across the opening to the nearest edge of the target zone's
    ''' polygon, set by SetExitLocation and added to the exit point in SetNearestCellsToExit.
    ''' </summary>
    Public OffsetDistance As Single
    ''' <summary>
    ''' Per-step log sized in the constructor and indexed by the smoke step number t.
    ''' </summary>
    Public t() As Interval
    Public StepValue As Integer
    ''' <summary>
    ''' Rebuilt on every GetLocalDensity call and left sorted by each person's Egress.TD; it is the
    ''' candidate list handed to e_RemovePerson.
    ''' </summary>
    Public NearPeopleToward As New List(Of Person)
    Public NearPeopleThrough As New List(Of Person)

    ''' <summary>
    ''' People told to stop while the far side is too crowded; they are released together as soon as
    ''' flow resumes.
    ''' </summary>
    Public PeopleToStop As New List(Of Person)
    Public Waypoint As New Waypoints

    ''' <summary>
    ''' Steering grid for one exit. Cells shares its index ranges with the zone's cell array;
    ''' AllCells lists every non-empty slot, PerimeterCells the cells on the zone outline,
    ''' NearExitCells the zone cells around the opening, and CalcWeightedAngle walks
    ''' AllCellsInMainLoop.
    ''' </summary>
    <Serializable()> Public Class Waypoints
        Public Cells(,) As ExitCell
        Public AllCells As New List(Of ExitCell)
        Public AllCellsInMainLoop As New List(Of ExitCell)
        Public PerimeterCells As New List(Of ExitCell)
        Public CellsWithFewNeighbours As New List(Of ExitCell)
        Public NearExitCells As New List(Of ZoneCell)
        Public PerimeterPoints As New List(Of Areas.Coordinate)
        Public Exit_ As Exits
        Public Area As Areas
    End Class

    Public ProbablityVent As Single
    Public AlwaysVent As Boolean
    Public Width As Single
    Public ExitTo As Zones
    Public ExitFrom As Zones
    Public ExitTowardDensity As Single
    Public ExitAwayDensity As Single
    ''' <summary>
    ''' People per egress step at moderate, optimum and crush conditions, set by SetExits.
    ''' </summary>
    Public FlowRates As FlowRateTypes
    ''' <summary>
    ''' Density thresholds that choose which flow rate applies.
    ''' </summary>
    Public FlowDensitys As FlowRateTypes
    Public myVent As Vents
    Public LiftCalled As Boolean

    ''' <summary>
    ''' Moves whole people from aZone into ExitTo for step t. It first applies the OnOff cycle, then
    ''' picks a density, turns it into a flow rate by the bands below, adds the carried fraction,
    ''' and either moves the whole part of that number or, when the far side is too crowded, stops
    ''' the people waiting at the exit.
    ''' </summary>
    Public Sub e_MovePeopleThroughExit(ByVal aZone As Zones, ByVal t As Integer, ByVal TTAMdata As TTAMAnalysis)
        Dim FlowRate As Single
        Dim NumToMove, i_Actual As Integer
        Dim i As Integer
        Dim aPerson As Person

        Dim Density As Single

        Dim Time As Single = t * Options.Analysis.TimeStepSmk

        ' At or before OnOff.Start nothing moves and the step's log entry is not written.
        If Time <= OnOff.Start Then Exit Sub

        Dim CycleCount As Integer
        Dim TimeInCycle As Single

        ' With Start 10, On_ 5 and Off 3, time 20 gives 10 into the cycles, CycleCount 1,
        ' TimeInCycle 2, so the exit is open; time 25 gives TimeInCycle 7, which exceeds 5, so the
        ' step is logged as off and nobody moves.
        If OnOff.[On_] + OnOff.Off > 0 Then
            Time -= OnOff.Start
            CycleCount = Int(Time / (OnOff.[On_] + OnOff.Off))
            TimeInCycle = Time - CycleCount * (OnOff.[On_] + OnOff.Off)
            If TimeInCycle > OnOff.[On_] Then
                Me.t(t).Off_t = True
                Exit Sub
            Else
                Me.t(t).Off_t = False
            End If
        End If

        ' Stairs and lifts use the larger of the local and whole-zone density. A feeder source
        ' zone uses the optimum density itself, which falls into the second band and yields
        ' exactly FlowRates.Optimum.
        If aZone.Type = Zones.ZoneType.Stair Or aZone.Type = Zones.ZoneType.Lift Then
            Density = Max(GetLocalDensity(t, TTAMdata), aZone.Density)
        Else
            If ExitFrom.FeederZone Then
                Density = FlowDensitys.Optimum
            Else
                Density = GetLocalDensity(t, TTAMdata)
            End If
        End If

        Me.t(t).Density = Density

        ' Cases are tried in order and the first match wins, so a density equal to a band edge
        ' belongs to the lower band.
        Select Case Density
            Case Is <= FlowDensitys.Moderate
                FlowRate = FlowRates.Moderate
            Case FlowDensitys.Moderate To FlowDensitys.Optimum
                ' Sine ease between moderate and optimum. With densities 1 and 2, a density of 1.5
                ' and SlopeFactor 1, the factor is sin(PI/4), about 0.707, so the rate is moderate
                ' plus 70.7 percent of the gap to optimum.
                FlowRate = FlowRates.Moderate + (FlowRates.Optimum - FlowRates.Moderate) * (Sin((Density - FlowDensitys.Moderate) / (FlowDensitys.Optimum - FlowDensitys.Moderate) * PI / 2) ^ Options.Egress.SlopeFactor)
            Case FlowDensitys.Optimum To FlowDensitys.Crush
                ' Between optimum and crush the rate falls from optimum, at a factor of 1, toward
                ' crush, at a factor of 0. When fire effects are modelled and the target is more
                ' crowded than this fire-free zone, the lower end becomes zero with a floor of
                ' Crush/5, so at density equal to Crush the rate is Crush/5.
                If Options.Egress.ModelFireAffected Then
                    If ExitTo.Density <= aZone.Density Or aZone.FireAffected Then
                        FlowRate = FlowRates.Crush + (FlowRates.Optimum - FlowRates.Crush) * (Sin((Density - FlowDensitys.Crush) / (FlowDensitys.Optimum - FlowDensitys.Crush) * PI / 2) ^ Options.Egress.SlopeFactor)
                    Else
                        FlowRate = 0 + (FlowRates.Optimum - 0) * (Sin((Density - FlowDensitys.Crush) / (FlowDensitys.Optimum - FlowDensitys.Crush) * PI / 2) ^ Options.Egress.SlopeFactor)
                        If FlowRate < FlowRates.Crush / 5 Then FlowRate = FlowRates.Crush / 5
                    End If
                Else
                    FlowRate = FlowRates.Crush + (FlowRates.Optimum - FlowRates.Crush) * (Sin((Density - FlowDensitys.Crush) / (FlowDensitys.Optimum - FlowDensitys.Crush) * PI / 2) ^ Options.Egress.SlopeFactor)
                End If
            ' Beyond crush density the rate stays at crush, or at a fifth of it under the same
            ' fire condition as above.
            Case Is >= FlowDensitys.Crush
                If Options.Egress.ModelFireAffected Then
                    If ExitTo.Density <= aZone.Density Or aZone.FireAffected Then
                        FlowRate = FlowRates.Crush
                    Else
                        FlowRate = FlowRates.Crush / 5
                    End If
                Else
                    FlowRate = FlowRates.Crush
                End If
        End Select

        ' The log records the rate per unit width per smoke time step, taken before the carried
        ' fraction is added.
        Me.t(t).Flowrate = FlowRate / Width / Options.Analysis.TimeStepSmk
        FlowRate += RemainderPopulation

        ' The carry can never push the count above the people present in the zone.
        If FlowRate > aZone.NumPeople Then FlowRate = aZone.NumPeople
        ' On a ramp the count is simply everyone near the exit, replacing the density-based value,
        ' including the carry.
        If ExitFrom.Type = Zones.ZoneType.Ramp Then FlowRate = NearPeopleToward.Count
        ' People move only while both the target zone density and the density just past the exit
        ' are below MaxDensity, unless the source is a feeder zone.
        If Max(ExitTo.Density, ExitAwayDensity) < Options.Egress.MaxDensity Or ExitFrom.FeederZone Then
            ' With a total of 2.6, two people move and 0.6 is carried; with 0.6, nobody moves and
            ' all of it is carried to the next step.
            If FlowRate < 1 Then
                RemainderPopulation = FlowRate
            Else
                RemainderPopulation = FlowRate - Int(FlowRate)
            End If
            NumToMove = Int(FlowRate)

            ' Stair zones remove people without the near list; floors and ramps take them from
            ' NearPeopleToward; a lift only exchanges people when it is docked and its destination
            ' matches the zones involved, otherwise that iteration moves nobody.
            For i = 1 To NumToMove
                Select Case aZone.Type
                    Case Zones.ZoneType.Stair
                        ExitTo.e_AddPerson(aZone.e_RemovePerson(t, i_Actual), t, aZone, Me, TTAMdata)
                    Case Zones.ZoneType.Floor, Zones.ZoneType.Ramp

                        If ExitTo.Type = Zones.ZoneType.Lift Then
                            If ExitTo.Lift.Docked And ExitFrom Is ExitTo.Lift.myDestinationZone Then
                                ExitTo.e_AddPerson(aZone.e_RemovePerson(t, NearPeopleToward, AlwaysTake, i_Actual), t, aZone, Me, TTAMdata)
                            End If
                        Else

                            ExitTo.e_AddPerson(aZone.e_RemovePerson(t, NearPeopleToward, AlwaysTake, i_Actual), t, aZone, Me, TTAMdata)
                        End If
                    Case Zones.ZoneType.Lift
                        If aZone.Lift.Docked And aZone.Lift.myDestinationZone Is ExitTo Then
                            ExitTo.e_AddPerson(aZone.e_RemovePerson(t, NearPeopleToward, AlwaysTake, i_Actual), t, aZone, Me, TTAMdata)
                        End If
                End Select
            Next

            ' Flow has resumed, so everyone stopped earlier is released before the list is
            ' emptied.
            For Each aPerson In PeopleToStop
                aPerson.Egress.Stop_ = False
            Next

            PeopleToStop.Clear()
        Else

            ' Stops every waiting person and each of their near neighbours, remembering them so
            ' that a later step that can move people releases them; Contains keeps the list free
            ' of duplicates.
            For Each aPerson In NearPeopleToward
                If Not PeopleToStop.Contains(aPerson) Then PeopleToStop.Add(aPerson)
                aPerson.Egress.Stop_ = True
                For Each bPerson In aPerson.Egress.NearPeople
                    bPerson.Egress.Stop_ = True
                    If Not PeopleToStop.Contains(bPerson) Then PeopleToStop.Add(bPerson)
                Next
            Next
        End If

        Me.t(t).FlowrateActual = i_Actual
    End Sub

    ''' <summary>
    ''' Rebuilds NearPeopleToward and returns the density that governs flow this step. For ordinary
    ''' zones it scans the people in NearExitCells: those in the source zone set the toward density
    ''' and may join the list, all others set the away density. Ramps and lift shafts instead use
    ''' their whole population divided by the source net area. A more crowded stair, lift or ramp
    ''' beyond the exit raises the result, and a waiting crowd places a lift call.
    ''' </summary>
    Public Function GetLocalDensity(ByVal t As Integer, ByVal TTAMdata As TTAMAnalysis) As Single
        Dim MaxDensity As Single
        NearPeopleToward.Clear()
        ExitTowardDensity = 0
        ExitAwayDensity = 0
        Dim aCell As ZoneCell
        ' A lift shaft offers everyone inside the lift; a ramp offers its whole population.
        If ExitFrom.Type = Zones.ZoneType.LiftShaft Then

            NearPeopleToward.AddRange(ExitFrom.Lift.myLift.Population)

        Else
            If ExitFrom.Type = Zones.ZoneType.Ramp Then

                NearPeopleToward.AddRange(ExitFrom.Population)

            Else
                For Each aCell In Waypoint.NearExitCells
                    For Each aPerson In aCell.People
                        With aPerson
                            If aPerson.Egress.CurrentZone Is ExitFrom Then
                                ExitTowardDensity = Max(ExitTowardDensity, aPerson.Egress.LocalDensity)

                                ' A person joins the queue if the exit takes everyone, or if the
                                ' exit they are heading for has the same AllocationType as this
                                ' one.
                                If AlwaysTake Or (.Egress.ExitTowards Is Nothing = False AndAlso AllocationType = .Egress.ExitTowards.AllocationType) Then
                                    NearPeopleToward.Add(aPerson)
                                End If
                            Else
                                ExitAwayDensity = Max(ExitAwayDensity, aPerson.Egress.LocalDensity)
                            End If

                            ' When the target zone has a higher smoke K value than the person's
                            ' current zone, the person is reallocated once and then marked
                            ' Stuborn, so later scans leave that choice alone.
                            If ExitTo.smk_t.K > .Egress.CurrentZone.smk_t.K And .Tenability.Stuborn = False And .Egress.CurrentZone.ExitTo_.Count > 0 Then
                                .Egress.CurrentZone.e_AllocateNewExit(aPerson, t, TTAMdata, Me, False)
                                aPerson.Tenability.Stuborn = True

                            End If
                        End With
                    Next
                Next
            End If
        End If
        MaxDensity = Max(ExitTowardDensity, ExitAwayDensity)

        ' For lift shafts and ramps the result is replaced by head count over net area, discarding
        ' the maximum just computed.
        If ExitFrom.Type = Zones.ZoneType.LiftShaft Or ExitFrom.Type = Zones.ZoneType.Ramp Then
            MaxDensity = NearPeopleToward.Count / ExitFrom.Area_Nett
        End If

        If ExitTo.Type = Zones.ZoneType.Stair Or ExitTo.Type = Zones.ZoneType.Lift Or ExitTo.Type = Zones.ZoneType.Ramp Then
            If ExitTo.Population.Count / ExitTo.Area_Nett > MaxDensity Then
                MaxDensity = ExitTo.Population.Count / ExitTo.Area_Nett
            End If
        End If

        ' A lift is called to the source zone only while someone is waiting, and each zone appears
        ' at most once in the call list.
        If ExitTo.Type = Zones.ZoneType.Lift Then
            If NearPeopleToward.Count > 0 Then
                If ExitTo.Lift.myLiftCalls.Contains(ExitFrom) = False Then
                    ExitTo.Lift.myLiftCalls.Add(ExitFrom)
                End If
            End If
        End If
        ' Sorted by ascending Egress.TD, so e_RemovePerson receives the queue in that order.
        NearPeopleToward.Sort(AddressOf SortNearPeople)
        Return MaxDensity
    End Function

    Private Function SortNearPeople(ByVal x As Person, ByVal y As Person) As Integer
        If x.Egress.TD < y.Egress.TD Then Return -1
        If x.Egress.TD > y.Egress.TD Then Return 1
        If x.Egress.TD = y.Egress.TD Then Return 0
    End Function

    ''' <summary>
    ''' Angular description of a point relative to a cell: its distance D, its bearing A0 in degrees
    ''' with 0 along +Y, and the angle A_Cell that an object of the given width subtends at that
    ''' distance.
    ''' </summary>
    Private Class cls_NearBusyAreaParameters
        Public D As Single
        Public A_Cell As Single
        Public A0 As Single
        Public dA As Single
        Public Amin As Single
        Public Amax As Single
        Public x_Cell As Single
        Public y_Cell As Single
        ''' <summary>
        ''' For an offset of (1,1) and width 1.4142: D is 1.414, A0 is 45 degrees, and A_Cell is
        ''' atan2(1.414, 1.414), also 45 degrees, so the object covers bearings 22.5 to 67.5.
        ''' </summary>
        Public Sub New(ByVal x As Single, ByVal y As Single, ByVal Width As Single)
            D = Math.Pow((x ^ 2 + y ^ 2), 0.5)
            A0 = Math.Atan2(x, y) * (180 / PI)

            A_Cell = Math.Atan2(Width, D) * (180 / PI)
            x_Cell = x
            y_Cell = y
        End Sub

    End Class

    ''' <summary>
    ''' Places the exit on the source zone E_F. It first guesses from the zones' rectangles or the
    ''' requested side, then applies stair, lift and lift-shaft rules, clamps the point inside E_F's
    ''' rectangle, snaps it onto E_F's polygon outline to fix Orintation, moves it to the ends of
    ''' ramps, and finally measures OffsetDistance into E_T.
    ''' </summary>
    Sub SetExitLocation(ByVal anExitData As ExitData, ByVal E_F As Zones, ByVal E_T As Zones)

        Position.z = E_F.Position.Z
        Direction = anExitData.Direction
        Select Case anExitData.Direction
            ' Automatic picks the side of E_F that faces E_T: wholly east or west gives a vertical
            ' exit on that side, wholly north or south a horizontal one. Overlapping rectangles
            ' match no branch and Position keeps only its z value from above.
            Case ExitData.OutsideDirection.Automatic
                If E_T.Position.X >= E_F.Position.X + E_F.Length Then
                    Vertical = True
                    Position.x = E_F.Position.X + E_F.Length

                    If anExitData.Offset >= 0 Then
                        Position.y = E_F.Position.Y + anExitData.Offset
                    Else
                        ' A negative offset centres the exit on E_T: with E_T starting at y 10,
                        ' E_T width 6 and exit Width 2, y is 10 + 3 - 1 = 12, so the exit spans 12
                        ' to 14 around 13.
                        Position.y = E_T.Position.Y + E_T.Width / 2 - Width / 2
                    End If

                ElseIf E_T.Position.X + E_T.Length <= E_F.Position.X Then
                    Vertical = True

                    Position.x = E_F.Position.X
                    If anExitData.Offset >= 0 Then
                        Position.y = E_F.Position.Y + anExitData.Offset
                    Else
                        Position.y = E_T.Position.Y + E_T.Width / 2 - Width / 2
                    End If

                ElseIf E_T.Position.Y >= E_F.Position.Y + E_F.Width Then
                    Vertical = False
                    If anExitData.Offset >= 0 Then
                        Position.x = E_F.Position.X + anExitData.Offset
                    Else
                        Position.x = E_T.Position.X + E_T.Length / 2 - Width / 2
                    End If
                    Position.y = E_F.Position.Y + E_F.Width

                ElseIf E_T.Position.Y + E_T.Width <= E_F.Position.Y Then
                    Vertical = False
                    If anExitData.Offset >= 0 Then
                        Position.x = E_F.Position.X + anExitData.Offset
                    Else
                        Position.x = E_T.Position.X + E_T.Length / 2 - Width / 2
                    End If

                    Position.y = E_F.Position.Y
                End If

            ' An explicit side places the exit on that edge of E_F at the given offset, regardless
            ' of where E_T lies.
            Case ExitData.OutsideDirection.North
                Vertical = False

                Position.x = E_F.Position.X + anExitData.Offset
                Position.y = E_F.Position.Y + E_F.Width

            Case ExitData.OutsideDirection.East
                Vertical = True

                Position.x = E_F.Position.X + E_F.Length
                Position.y = E_F.Position.Y + anExitData.Offset

            Case ExitData.OutsideDirection.South
                Vertical = False

                Position.x = E_F.Position.X + anExitData.Offset
                Position.y = E_F.Position.Y

            Case ExitData.OutsideDirection.West
                Vertical = True

                Position.x = E_F.Position.X
                Position.y = E_F.Position.Y + anExitData.Offset

        End Select

        ' Floor to stair or lift: the exit is centred on the side of the stair or lift named by
        ' its ExitToStairLiftDirection, replacing any placement above.
        If E_F.Type = Zones.ZoneType.Floor And (E_T.Type = Zones.ZoneType.Stair Or E_T.Type = Zones.ZoneType.Lift) Then
            Select Case E_T.ExitToStairLiftDirection
                Case Zones.Direction.East
                    Position.x = E_T.Position.X + E_T.Length
                    Position.y = E_T.Position.Y + E_T.Width / 2 - Width / 2
                    Vertical = True
                Case Zones.Direction.North
                    Position.x = E_T.Position.X + E_T.Length / 2 - Width / 2
                    Position.y = E_T.Position.Y + E_T.Width
                    Vertical = False
                Case Zones.Direction.South
                    Position.x = E_T.Position.X + E_T.Length / 2 - Width / 2
                    Position.y = E_T.Position.Y
                    Vertical = False
                Case Zones.Direction.West
                    Position.x = E_T.Position.X
                    Position.y = E_T.Position.Y + E_T.Width / 2 - Width / 2
                    Vertical = True
            End Select
            Position.z = E_F.Position.Z
        End If

        ' Leaving a lift or lift shaft: the exit is centred on the lift face that
        ' GetDirectionFromLift finds opening into E_T. The ±0.5 offsets set here survive only when
        ' E_F has no MyArea, because the method otherwise resets OffsetDistance further down.
        If E_F.Type = Zones.ZoneType.Lift Or E_F.Type = Zones.ZoneType.LiftShaft Then
            Select Case GetDirectionFromLift(E_T.MyArea, E_T, E_F)
                Case Zones.Direction.East
                    Position.x = E_F.Position.X + E_F.Length
                    Position.y = E_F.Position.Y + E_F.Width / 2 - Width / 2
                    Vertical = True
                    OffsetDistance = 0.5
                Case Zones.Direction.North
                    Position.x = E_F.Position.X + E_F.Length / 2 - Width / 2
                    Position.y = E_F.Position.Y + E_F.Width
                    Vertical = False
                    OffsetDistance = 0.5
                Case Zones.Direction.South
                    Position.x = E_F.Position.X + E_F.Length / 2 - Width / 2
                    Position.y = E_F.Position.Y
                    Vertical = False
                    OffsetDistance = -0.5
                Case Zones.Direction.West
                    Position.x = E_F.Position.X
                    Position.y = E_F.Position.Y + E_F.Width / 2 - Width / 2
                    Vertical = True
                    OffsetDistance = -0.5
            End Select

            Position.z = E_T.Position.Z

        End If

        ' Floor to lift shaft: the same face search, run from the shaft's side, fixes which face
        ' of the shaft the exit sits on.
        If E_F.Type = Zones.ZoneType.Floor And E_T.Type = Zones.ZoneType.LiftShaft Then
            Select Case GetDirectionFromLift(E_F.MyArea, E_F, E_T)
                Case Zones.Direction.East
                    Position.x = E_T.Position.X + E_T.Length
                    Position.y = E_T.Position.Y + E_T.Width / 2 - Width / 2
                    Vertical = True
                Case Zones.Direction.North
                    Position.x = E_T.Position.X + E_T.Length / 2 - Width / 2
                    Position.y = E_T.Position.Y + E_T.Width
                    Vertical = False
                Case Zones.Direction.South
                    Position.x = E_T.Position.X + E_T.Length / 2 - Width / 2
                    Position.y = E_T.Position.Y
                    Vertical = False
                Case Zones.Direction.West
                    Position.x = E_T.Position.X
                    Position.y = E_T.Position.Y + E_T.Width / 2 - Width / 2
                    Vertical = True
            End Select
            Position.z = E_F.Position.Z
        End If

        ' Clamps the point into E_F's bounding rectangle so the perimeter search below starts
        ' inside the zone's extent.
        If Position.y > E_F.Position.Y + E_F.Width Then Position.y = E_F.Position.Y + E_F.Width
        If Position.y < E_F.Position.Y Then Position.y = E_F.Position.Y
        If Position.x > E_F.Position.X + E_F.Length Then Position.x = E_F.Position.X + E_F.Length
        If Position.x < E_F.Position.X Then Position.x = E_F.Position.X

        ' Without an area polygon the exit keeps its rectangle-based position and Orintation, and
        ' OffsetDistance is not measured.
        If E_F.MyArea Is Nothing Then Exit Sub

        Dim ClosestPerim As Single
        Dim LineEnd, WallEnd, Crossing As Areas.VerticeData
        Dim Coord1, Coord2 As Areas.Coordinate
        Dim Perimeter As New List(Of Areas.Coordinate)
        Dim ExitCentre, LineStart, WallStart As Areas.VerticeData
        Dim NextP As Integer
        Dim Pairs As List(Of PointPairs)
        Dim CrossPoint As Single
        Dim HorzAngle, VertAngle, LoopAngle, RiseAngle, RampLength, RunLength, LoopRadius As Single
        Dim OffsetX, OffsetY, OffsetZ, RampDistance As Single
        Dim LineX(), LineY() As Single
        Dim Counter, NextVertice As Integer

        ' Copies the outline into global coordinates so it can be compared with Position.
        For Each Coordinate As Areas.Coordinate In E_F.MyArea.Coordinates
            Perimeter.Add(New Areas.Coordinate(Coordinate.X + E_F.Position.X, Coordinate.Y + E_F.Position.Y))
        Next

        ExitLocation.X = Position.x
        ExitLocation.Y = Position.y

        ' Vertical exit: casts a horizontal line at the exit's y, collects where it crosses each
        ' polygon edge, and moves the exit to the crossing nearest ExitLocation.
        If Vertical Then
            Pairs = New List(Of PointPairs)
            For j As Integer = 0 To Perimeter.Count - 1
                NextP = j + 1
                If NextP > Perimeter.Count - 1 Then NextP = 0
                If ExitLocation.Y >= Min(Perimeter(j).Y, Perimeter(NextP).Y) And ExitLocation.Y <= Max(Perimeter(j).Y, Perimeter(NextP).Y) Then
                    Coord1.X = Perimeter(j).X
                    Coord2.X = Perimeter(NextP).X
                    Coord1.Y = Perimeter(j).Y
                    Coord2.Y = Perimeter(NextP).Y
                    CrossPoint = Coord1.X + (ExitLocation.Y - Coord1.Y) / (Coord2.Y - Coord1.Y) * (Coord2.X - Coord1.X)
                    ' A horizontal edge gives 0/0 and a NaN crossing; the edge's end x is used
                    ' instead.
                    If Single.IsNaN(CrossPoint) Then CrossPoint = Coord2.X
                    ' A crossing exactly at an edge's start vertex is skipped, so a vertex shared
                    ' by two edges yields one crossing instead of two.
                    If CrossPoint = Perimeter(j).X And ExitLocation.Y = Perimeter(j).Y Then Continue For
                    ' B keeps the edge's end vertex to give the wall direction; the (0,0) exit
                    ' position only feeds AvOffset, which SortNearest does not read.
                    Pairs.Add(New PointPairs(New Areas.Coordinate(CrossPoint, ExitLocation.Y), Perimeter(NextP), New Areas.Coordinate(0, 0)))
                End If
            Next
            Pairs.Sort(AddressOf SortNearest)
            If Pairs.Count > 0 Then
                Position.x = Pairs(0).A.X
                Position.y = Pairs(0).A.Y
                ' Orintation points along the wall from B to A and is flipped for edges running
                ' up. For a vertical edge either winding ends at 0: atan2(0, negative) is PI, less
                ' PI is 0, and atan2(0, positive) is already 0, so the exit always extends along
                ' +Y.
                Orintation = Math.Atan2(Position.x - Pairs(0).B.X, Position.y - Pairs(0).B.Y)
                If Pairs(0).A.Y < Pairs(0).B.Y Then Orintation -= PI
            End If
            ' Stair exits ignore the wall angle and always run along +Y.
            If E_F.Type = Zones.ZoneType.Stair Then Orintation = 0
        Else
            Pairs = New List(Of PointPairs)
            For j As Integer = 0 To Perimeter.Count - 1
                NextP = j + 1
                If NextP > Perimeter.Count - 1 Then NextP = 0
                ' Horizontal exit: the same search with a vertical line at the exit's x.
                If ExitLocation.X >= Min(Perimeter(j).X, Perimeter(NextP).X) And ExitLocation.X <= Max(Perimeter(j).X, Perimeter(NextP).X) Then
                    Coord1.X = Perimeter(j).X
                    Coord2.X = Perimeter(NextP).X
                    Coord1.Y = Perimeter(j).Y
                    Coord2.Y = Perimeter(NextP).Y
                    CrossPoint = Coord1.Y + (ExitLocation.X - Coord1.X) / (Coord2.X - Coord1.X) * (Coord2.Y - Coord1.Y)
                    If Single.IsNaN(CrossPoint) Then CrossPoint = Coord2.Y
                    If CrossPoint = Perimeter(j).Y And ExitLocation.X = Perimeter(j).X Then Continue For
                    Pairs.Add(New PointPairs(New Areas.Coordinate(ExitLocation.X, CrossPoint), Perimeter(NextP), New Areas.Coordinate(0, 0)))
                End If
            Next
            Pairs.Sort(AddressOf SortNearest)
            If Pairs.Count > 0 Then
                Position.x = Pairs(0).A.X
                Position.y = Pairs(0).A.Y
                Orintation = Math.Atan2(Position.x - Pairs(0).B.X, Position.y - Pairs(0).B.Y)
                ' For a horizontal edge either winding ends at PI/2: an end vertex to the right
                ' gives atan2(negative, 0) = -PI/2, less PI is -3PI/2, the same heading as PI/2;
                ' one to the left gives PI/2 directly.
                If Pairs(0).A.X < Pairs(0).B.X Then Orintation -= PI
            End If
            If E_F.Type = Zones.ZoneType.Stair Then Orintation = PI / 2
        End If

        ' Entering a ramp: spiral ramps place the exit on the loop circle at the ramp's start
        ' angle; straight ramps put it at the ramp origin.
        If E_T.Type = Zones.ZoneType.Ramp Then
            HorzAngle = CSng(PI2 * (E_T.SpinHorz / 360))
            VertAngle = CSng(PI2 * (E_T.SpinVert / 360))
            If Abs(E_T.Loops) > 0 Then
                LoopAngle = HorzAngle
                RiseAngle = CSng(PI2 * (E_T.SpinVert / 360))
                RampLength = E_T.Length
                RunLength = CSng(RampLength * Cos(RiseAngle))
                ' A loop's radius is the horizontal run over 2π times the loop count; a run of
                ' 31.4 with one loop gives a radius of about 5.
                LoopRadius = CSng(RunLength / E_T.Loops / PI / 2)
                OffsetX = CSng(Sin(LoopAngle) * (LoopRadius + E_T.Width / 2 - Width / 2))
                OffsetY = CSng(Cos(LoopAngle) * (LoopRadius + E_T.Width / 2 - Width / 2) - LoopRadius)
                Position.x = E_T.Position.X + OffsetX
                Position.y = E_T.Position.Y + OffsetY
                Position.z = E_T.Position.Z
                Orintation = LoopAngle
            Else
                Position.x = E_T.Position.X
                Position.y = E_T.Position.Y
                Position.z = E_T.Position.Z
                ' Headings are bucketed by absolute SpinHorz in degrees; Case ranges overlap at
                ' their ends and the first match wins, so 45 counts as vertical. Horizontal exits
                ' shift half a width in x to centre on the ramp line.
                Select Case Abs(E_T.SpinHorz)
                    Case 0 To 45
                        Vertical = True
                        Orintation = 0
                    Case 45 To 135
                        Vertical = False
                        Orintation = PI / 2
                        Position.x -= Width / 2
                    Case 135 To 225
                        Vertical = True
                        Orintation = 0
                    Case 225 To 315
                        Vertical = False
                        Orintation = PI / 2
                        Position.x -= Width / 2
                    Case 315 To 360
                        Vertical = True
                        Orintation = 0
                End Select
            End If
        End If

        ' Leaving a ramp puts the exit at its far end. Spiral ramps add whole turns to the start
        ' angle and rise by sin(VertAngle) times Length; straight ramps step Length along the
        ' heading.
        If E_F.Type = Zones.ZoneType.Ramp Then
            HorzAngle = CSng(PI2 * (E_F.SpinHorz / 360))
            VertAngle = CSng(PI2 * (E_F.SpinVert / 360))
            If Abs(E_F.Loops) > 0 Then
                ' 2π per loop plus the start heading gives the angle at the top of the spiral.
                LoopAngle = CSng(PI2 * E_F.Loops + HorzAngle)
                RiseAngle = CSng(PI2 * (E_F.SpinVert / 360))
                RampLength = E_F.Length
                RunLength = CSng(RampLength * Cos(RiseAngle))
                LoopRadius = CSng(RunLength / E_F.Loops / PI / 2)
                OffsetX = CSng(Sin(LoopAngle) * (LoopRadius + E_F.Width / 2 - Width / 2))
                OffsetY = CSng(Cos(LoopAngle) * (LoopRadius + E_F.Width / 2 - Width / 2) - LoopRadius)
                OffsetZ = CSng(Sin(VertAngle) * E_F.Length)
                Position.x = E_F.Position.X + OffsetX
                Position.y = E_F.Position.Y + OffsetY
                Position.z = E_F.Position.Z + OffsetZ
                Orintation = LoopAngle
            Else
                ' The four quadrant cases step Length along HorzAngle, measured here with cosine
                ' for x and sine for y.
                Select Case HorzAngle
                    Case Is <= CSng(PI / 2)
                        Position.x = CSng(E_F.Position.X + Cos(HorzAngle) * E_F.Length)
                        Position.y = CSng(E_F.Position.Y + Sin(HorzAngle) * E_F.Length)
                    Case Is <= CSng(PI)
                        Position.x = CSng(E_F.Position.X - Cos(HorzAngle - PI) * E_F.Length)
                        Position.y = CSng(E_F.Position.Y - Sin(HorzAngle - PI) * E_F.Length)
                    Case Is <= CSng(3 * PI / 2)
                        Position.x = CSng(E_F.Position.X + Sin(HorzAngle - 3 * PI / 2) * E_F.Length)
                        Position.y = CSng(E_F.Position.Y - Cos(HorzAngle - 3 * PI / 2) * E_F.Length)
                    Case Is <= CSng(PI2)
                        Position.x = CSng(E_F.Position.X + Cos(HorzAngle - PI2) * E_F.Length)
                        Position.y = CSng(E_F.Position.Y + Sin(HorzAngle - PI2) * E_F.Length)
                End Select

                Select Case Abs(E_F.SpinHorz)
                    Case 0 To 45
                        Vertical = True
                        Orintation = 0
                    Case 45 To 135
                        Vertical = False
                        Position.x -= Width / 2
                        Orintation = PI / 2
                    Case 135 To 225
                        Vertical = True
                        Orintation = 0
                    Case 225 To 315
                        Vertical = False
                        Position.x -= Width / 2
                        Orintation = PI / 2
                    Case 315 To 360
                        Vertical = True
                        Orintation = 0
                End Select

                ' Adds the rise, then rescales the 3-D offset so its length equals the ramp
                ' Length. With Length 10 and a 45-degree slope the raw offset (10 across, 10 up)
                ' has length 14.14 and is scaled down to 7.07 each way.
                Position.z = CSng(E_F.Position.Z + Tan(VertAngle) * E_F.Length)
                RampDistance = CSng(((Position.z - E_F.Position.Z) ^ 2 + (Position.y - E_F.Position.Y) ^ 2 + (Position.x - E_F.Position.X) ^ 2) ^ 0.5)
                Position.x = E_F.Position.X + (Position.x - E_F.Position.X) * (E_F.Length / RampDistance)
                Position.y = E_F.Position.Y + (Position.y - E_F.Position.Y) * (E_F.Length / RampDistance)
                Position.z = E_F.Position.Z + (Position.z - E_F.Position.Z) * (E_F.Length / RampDistance)
            End If
        End If

        ' 1000 marks that no crossing has been found; it is turned into 0 at the end if it
        ' survives.
        OffsetDistance = 1000

        If Not E_T.MyArea Is Nothing And Not E_F.Type = Zones.ZoneType.Ramp Then
            ReDim LineX(1)
            ReDim LineY(1)
            With Me
                ' A line through the exit centre at right angles to the opening, reaching Width
                ' times 1000 each way, is intersected with every edge of E_T's polygon to find the
                ' nearest wall straight across.
                LineY(0) = CSng(.Position.y + Cos(.Orintation) * (.Width / 2) + Cos(.Orintation + PI / 2) * -.Width * 1000)
                LineX(0) = CSng(.Position.x + Sin(.Orintation) * (.Width / 2) + Sin(.Orintation + PI / 2) * -.Width * 1000)
                LineY(1) = CSng(.Position.y + Cos(.Orintation) * (.Width / 2) + Cos(.Orintation + PI / 2) * .Width * 1000)
                LineX(1) = CSng(.Position.x + Sin(.Orintation) * (.Width / 2) + Sin(.Orintation + PI / 2) * .Width * 1000)
                LineStart = New Areas.VerticeData(LineX(0), LineY(0))
                LineEnd = New Areas.VerticeData(LineX(1), LineY(1))
                Counter = 0
                For Each aVertice As Areas.VerticeData In E_T.AreaPolygonWithBlockages
                    If Counter < E_T.AreaPolygonWithBlockages.Count - 1 Then
                        NextVertice = Counter + 1
                    Else
                        NextVertice = 0
                    End If
                    WallStart = New Areas.VerticeData(E_T.AreaPolygonWithBlockages(Counter).X + E_T.Position.X, E_T.AreaPolygonWithBlockages(Counter).Y + E_T.Position.Y)
                    WallEnd = New Areas.VerticeData(E_T.AreaPolygonWithBlockages(NextVertice).X + E_T.Position.X, E_T.AreaPolygonWithBlockages(NextVertice).Y + E_T.Position.Y)
                    ' This is the class's own LineIntersection, which returns the crossing point
                    ' or Nothing, not the Boolean helper in DirectWayPoint.
                    Crossing = LineIntersection(LineStart, LineEnd, WallStart, WallEnd)
                    If Not Crossing Is Nothing Then
                        ExitCentre = New Areas.VerticeData(.Position.x + Sin(.Orintation) * (.Width / 2), .Position.y + Cos(.Orintation) * (.Width / 2))
                        ClosestPerim = Distance(ExitCentre.X, Crossing.X, ExitCentre.Y, Crossing.Y)
                        If ClosestPerim < OffsetDistance Then OffsetDistance = ClosestPerim
                    End If
                    Counter += 1
                Next
            End With
        End If

        If OffsetDistance = 1000 Then OffsetDistance = 0

    End Sub

    ''' <summary>
    ''' Returns the crossing of two segments or Nothing. For (0,0)-(2,0) against (1,-1)-(1,1), D is
    ''' 4, MuA and MuB are both 0.5 and the result is (1,0). Parallel segments, with D equal to
    ''' zero, and crossings beyond either end return Nothing.
    ''' </summary>
    Public Function LineIntersection(ByVal start1 As Areas.VerticeData, ByVal end1 As Areas.VerticeData, ByVal start2 As Areas.VerticeData, ByVal end2 As Areas.VerticeData) As Areas.VerticeData
        Dim D As Single = (end1.X - start1.X) * (end2.Y - start2.Y) - (end1.Y - start1.Y) * (end2.X - start2.X)
        If D = 0 Then Return Nothing

        Dim NA As Single = (start1.Y - start2.Y) * (end2.X - start2.X) - (start1.X - start2.X) * (end2.Y - start2.Y)
        Dim NB As Single
        Dim MuA As Single = NA / D
        NB = (start1.Y - start2.Y) * (end1.X - start1.X) - (start1.X - start2.X) * (end1.Y - start1.Y)
        Dim Crossing As Areas.VerticeData
        Dim MuB As Single = NB / D

        If MuA < 0 OrElse MuA > 1 OrElse MuB < 0 OrElse MuB > 1 Then Return Nothing

        Crossing = New Areas.VerticeData
        Crossing.X = start1.X + MuA * (end1.X - start1.X)
        Crossing.Y = start1.Y + MuA * (end1.Y - start1.Y)
        Return Crossing
    End Function

    ''' <summary>
    ''' Finds which face of the lift E_F opens into E_T. It starts from E_F's configured direction
    ''' and probes a point one unit outside the middle of that face, in E_T's local frame, then
    ''' tries the next face in the cycle East, North, South, West. After four misses the cycle is
    ''' back at the starting face, which is returned; an exception returns whatever face was
    ''' current.
    ''' </summary>
    Private Function GetDirectionFromLift(ByVal anArea As Areas, ByVal E_T As Zones, ByVal E_F As Zones) As Zones.Direction
        Dim aDirection As Zones.Direction = E_F.ExitToStairLiftDirection
        Dim Offset As Single = 1
        Try
            Dim X, Y As Single
            For i As Integer = 0 To 3
                Select Case aDirection
                    Case Zones.Direction.East
                        X = E_F.Position.X + E_F.Length - E_T.Position.X + Offset
                        Y = E_F.Position.Y + E_F.Width / 2 - E_T.Position.Y
                        If Areas.IsPointInsidePolygon(E_T.AreaPolygonWithBlockages, X, Y) Then Exit For
                        aDirection = Zones.Direction.North
                    Case Zones.Direction.North
                        X = E_F.Position.X + E_F.Length / 2 - E_T.Position.X
                        Y = E_F.Position.Y + E_F.Width - E_T.Position.Y + Offset
                        If Areas.IsPointInsidePolygon(E_T.AreaPolygonWithBlockages, X, Y) Then Exit For
                        aDirection = Zones.Direction.South
                    Case Zones.Direction.South
                        X = E_F.Position.X + E_F.Length / 2 - E_T.Position.X
                        Y = E_F.Position.Y - E_T.Position.Y - Offset
                        If Areas.IsPointInsidePolygon(E_T.AreaPolygonWithBlockages, X, Y) Then Exit For
                        aDirection = Zones.Direction.West
                    Case Zones.Direction.West
                        X = E_F.Position.X - E_T.Position.X - Offset
                        Y = E_F.Position.Y + E_F.Width / 2 - E_T.Position.Y
                        If Areas.IsPointInsidePolygon(E_T.AreaPolygonWithBlockages, X, Y) Then Exit For
                        aDirection = Zones.Direction.East
                End Select
            Next
        Catch ex As Exception

        End Try
        Return aDirection
    End Function

    ''' <summary>
    ''' Ascending AvOffset.
    ''' </summary>
    Public Function SortDistance(ByVal A As PointPairs, ByVal B As PointPairs) As Integer
        If A.AvOffset > B.AvOffset Then Return 1
        If A.AvOffset < B.AvOffset Then Return -1
        If A.AvOffset = B.AvOffset Then Return 0
    End Function

    ''' <summary>
    ''' Obstacles closest in bearing to the desired heading come first, by absolute dA.
    ''' </summary>
    Private Function SortNearPoints(ByVal a As cls_NearBusyAreaParameters, ByVal b As cls_NearBusyAreaParameters) As Integer
        If Abs(a.dA) > Abs(b.dA) Then Return 1
        If Abs(a.dA) < Abs(b.dA) Then Return -1
        Return 0
    End Function

    ''' <summary>
    ''' Updates DirectionChosen for every cell in AllCellsInMainLoop. In crowded cells more than 5
    ''' from the exit it averages the occupants' headings, turns aside from occupied cells ahead
    ''' that move another way, pulls toward less crowded neighbours, and in very dense cells jumps
    ''' toward a clear neighbour. Every cell then gets a tiny random jitter and is smoothed over its
    ''' last three choices.
    ''' </summary>
    Public Sub CalcWeightedAngle(ByVal t As Integer, ByVal TTAMdata As TTAMAnalysis)
        Dim DeltaA, TargetAngleDeg, theta, DensityLimit, ThetaShare As Single
        Dim DirSum(1) As Single

        For Each aCell In Waypoint.AllCellsInMainLoop
            Dim NeighbourWeight As Single
            ' Every 25th step, t = 0 included, the base Direction is recomputed; cells with direct
            ' sight are left unchanged by SetDirectionWeighted.
            If Int(t / 25) = t / 25 Then SetDirectionWeighted(aCell, TTAMdata)
            theta = aCell.Direction

            ' Only cells with at least two occupants and more than 5 from the exit are steered;
            ' the inner Count test is always true once inside.
            If aCell.myZoneCell.People.Count > 1 And aCell.TD > 5 Then
                If aCell.myZoneCell.People.Count >= 2 Then
                    DirSum(0) = 0
                    DirSum(1) = 0
                    For Each bPerson In aCell.myZoneCell.People

                        ' People heading for this exit contribute their own heading; everyone else
                        ' counts as the cell's base heading, so strangers do not turn the stream.
                        If bPerson.Egress.ExitTowards Is Me Then
                            DirSum(0) += Sin(bPerson.Egress.Direction_deg * (PI / 180))
                            DirSum(1) += Cos(bPerson.Egress.Direction_deg * (PI / 180))
                        Else
                            DirSum(0) += Sin(theta)
                            DirSum(1) += Cos(theta)
                        End If
                    Next
                    theta = Math.Atan2(DirSum(0), DirSum(1))
                End If

                DirSum(0) = Sin(theta)
                DirSum(1) = Cos(theta)

                ' A unit vector along theta, so A0 becomes the crowd heading in degrees.
                Dim ExitTowardsAngles As cls_NearBusyAreaParameters = New cls_NearBusyAreaParameters(DirSum(0), DirSum(1), 1)

                Dim NearObstacles As New List(Of cls_NearBusyAreaParameters)

                ' An obstacle is a cell ahead that is occupied and whose heading is not within 40
                ' degrees of this cell's.
                For Each bCell In aCell.ExitTowardsCells
                    If bCell Is aCell = False AndAlso bCell.myZoneCell.People.Count > 0 AndAlso SameDirection(aCell, bCell) = False Then
                        ' The square root of two, the diagonal of a unit cell.
                        Dim ObstacleWidth As Single = 1.4142135F
                        Dim np As New cls_NearBusyAreaParameters(bCell.X - aCell.X, bCell.Y - aCell.Y, ObstacleWidth)
                        np.dA = ExitTowardsAngles.A0 - np.A0
                        NearObstacles.Add(np)
                    End If
                Next

                TargetAngleDeg = ExitTowardsAngles.A0
                NearObstacles.Sort(AddressOf SortNearPoints)

                Dim OutSideRange As New cls_NearBusyAreaParameters(0, 0, 1)
                Dim ObstacleFound As Boolean = False

                For Each anObstacle As cls_NearBusyAreaParameters In NearObstacles
                    ' The first obstacle in bearing order whose angular span covers the heading
                    ' starts the blocked range.
                    If anObstacle.A0 > ExitTowardsAngles.A0 - anObstacle.A_Cell / 2 And anObstacle.A0 < ExitTowardsAngles.A0 + anObstacle.A_Cell / 2 Then
                        ObstacleFound = True
                        OutSideRange = New cls_NearBusyAreaParameters(0, 0, 1)
                        OutSideRange.Amin = anObstacle.A0 - anObstacle.A_Cell / 2
                        OutSideRange.Amax = anObstacle.A0 + anObstacle.A_Cell / 2
                        Exit For
                    End If
                Next

                If ObstacleFound = True Then

                    ' Widens the range with every obstacle that overlaps either edge. It is a
                    ' single pass in sorted order, so an obstacle that only touches after a later
                    ' widening is not added.
                    For Each anObstacle As cls_NearBusyAreaParameters In NearObstacles
                        If anObstacle.A0 + anObstacle.A_Cell / 2 > OutSideRange.Amax AndAlso anObstacle.A0 - anObstacle.A_Cell / 2 < OutSideRange.Amax Then OutSideRange.Amax = anObstacle.A0 + anObstacle.A_Cell / 2
                        If anObstacle.A0 - anObstacle.A_Cell / 2 < OutSideRange.Amin AndAlso anObstacle.A0 + anObstacle.A_Cell / 2 > OutSideRange.Amin Then OutSideRange.Amin = anObstacle.A0 - anObstacle.A_Cell / 2
                    Next

                    ' The heading moves away from the range centre by half the range. With the
                    ' heading at 0 degrees and a range from -10 to 30, the centre is 10, so the
                    ' target is 0 - 20 = -20 degrees.
                    OutSideRange.A0 = OutSideRange.Amin + (OutSideRange.Amax - OutSideRange.Amin) / 2
                    If ExitTowardsAngles.A0 - OutSideRange.A0 < 0 Then
                        TargetAngleDeg = ExitTowardsAngles.A0 - (OutSideRange.Amax - OutSideRange.Amin) / 2
                    Else
                        TargetAngleDeg = ExitTowardsAngles.A0 + (OutSideRange.Amax - OutSideRange.Amin) / 2
                    End If
                    ' A blocked range wider than 90 degrees is treated as impassable and the cell
                    ' keeps its base direction.
                    If OutSideRange.Amax - OutSideRange.Amin > 90 Then
                        theta = aCell.Direction
                    Else
                        theta = CSng(TargetAngleDeg * (Math.PI / 180))
                    End If

                Else
                    theta = aCell.Direction
                End If

                DirSum(0) = CSng(Math.Sin(theta) * 2)
                DirSum(1) = CSng(Math.Cos(theta) * 2)

                ' Each neighbour pulls toward its own bearing from this cell, weighted by (own
                ' density + 1)/(neighbour density + 1); with own density 2, an empty neighbour
                ' weighs 3 and one at density 5 weighs 0.5, against a weight of 2 for theta.
                For Each bCell In aCell.NeighbouringCells
                    DeltaA = CSng(aCell.chkAngle(bCell) * (PI / 180))
                    NeighbourWeight = (aCell.myZoneCell.Density + 1) / (bCell.myZoneCell.Density + 1)

                    DirSum(0) += Math.Sin(DeltaA) * NeighbourWeight
                    DirSum(1) += Math.Cos(DeltaA) * NeighbourWeight
                Next

                ' ThetaShare is a quarter of the fill ratio, 0.25 at MaxDensity, and shifts that share
                ' of weight back to theta.
                ThetaShare = aCell.myZoneCell.Density / Options.Egress.MaxDensity * 1 / 4
                DirSum(0) = DirSum(0) * (1 - ThetaShare)
                DirSum(1) = DirSum(1) * (1 - ThetaShare)
                DirSum(0) += Sin(theta) * ThetaShare
                DirSum(1) += Cos(theta) * ThetaShare

                theta = CSng(Math.Atan2(DirSum(0), DirSum(1)))

                ' Above half MaxDensity the heading snaps towards a neighbour below a quarter of
                ' MaxDensity. DensityLimit is reset for each neighbour, so the last qualifying neighbour
                ' in list order wins.
                If aCell.myZoneCell.Density > Options.Egress.MaxDensity * 0.5 Then
                    For Each bCell In aCell.NeighbouringCells
                        DensityLimit = CSng(Options.Egress.MaxDensity * 0.25)
                        If bCell.myZoneCell.Density < DensityLimit Then
                            DensityLimit = bCell.myZoneCell.Density
                            DeltaA = CSng(aCell.chkAngle(bCell) * (PI / 180))
                            theta = DeltaA
                        End If
                    Next
                End If
            End If
            ' A jitter of at most 0.01 rad either way keeps equal cells from locking onto
            ' identical headings.
            If TTAMdata.TTAM_rnd.NextDouble < 0.5 Then
                theta -= CSng(TTAMdata.TTAM_rnd.NextDouble * 0.01)
            Else
                theta += CSng(TTAMdata.TTAM_rnd.NextDouble * 0.01)
            End If
            ' Keeps the last three choices and takes their vector mean, so 0.1, 0.2 and 0.3 rad
            ' give about 0.2.
            aCell.DirectionChosenLst.Add(theta)
            If aCell.DirectionChosenLst.Count > 3 Then aCell.DirectionChosenLst.RemoveAt(0)
            DirSum(0) = 0
            DirSum(1) = 0
            For Each Angle As Single In aCell.DirectionChosenLst
                DirSum(0) += Math.Sin(Angle)
                DirSum(1) += Math.Cos(Angle)
            Next
            theta = CSng(Math.Atan2(DirSum(0), DirSum(1)))
            aCell.DirectionChosen = theta

        Next
    End Sub

    ''' <summary>
    ''' Aims the cell at the middle of the first open arc. Probes at radius ProbeRadius (3 to 6)
    ''' through two full turns, in steps of 0.8 / ProbeRadius rad (about 15° for 3, 7.6° for 6). The
    ''' arc starts at an accepted probe that is the first or follows a rejected one, and ends at the
    ''' next rejection. Two turns let an arc that crosses 0 close.
    ''' </summary>
    Private Sub SetDirectionWeighted(ByVal aCell As ExitCell, ByVal TTAMdata As TTAMAnalysis)
        Dim ProbeCell As ExitCell
        Dim PrevProbeCell As ExitCell = Nothing

        ' Cells with direct sight of the exit keep the straight heading set during construction.
        If aCell.DirectionSet Then Exit Sub
        Dim DirectionCentreCalculated As Boolean
        Dim ProbeRadius, FirstCellX, LastCellX, FirstCellY, LastCellY, TD As Single
        Dim CellCount As Integer
        Dim X, Y As Single

        Try
            ProbeRadius = CSng(3 + TTAMdata.TTAM_rnd.NextDouble * 3)
            DirectionCentreCalculated = False
            FirstCellX = Single.MaxValue
            FirstCellY = Single.MaxValue
            LastCellX = Single.MinValue
            LastCellY = Single.MinValue

            For i As Single = 0 To Math.PI * 4 Step PI2 / (ProbeRadius * 2 * Math.PI) * 0.8

                ProbeCell = CellTowardsExit(aCell, i, ProbeRadius)

                If ProbeCell Is Nothing = False And PrevProbeCell Is Nothing And DirectionCentreCalculated = False Then
                    FirstCellX = ProbeCell.X
                    FirstCellY = ProbeCell.Y
                    DirectionCentreCalculated = True

                ElseIf ProbeCell Is Nothing And DirectionCentreCalculated = True Then
                    LastCellX = PrevProbeCell.X
                    LastCellY = PrevProbeCell.Y
                    Exit For
                End If
                PrevProbeCell = ProbeCell

            Next

            ' When no arc both opened and closed, the cell aims at its Parent instead.
            If FirstCellX = Single.MaxValue Or FirstCellY = Single.MaxValue Or LastCellX = Single.MinValue Or LastCellY = Single.MinValue Then
                aCell.Direction = CSng(aCell.chkAngle(aCell.Parent) * (PI / 180))

            Else
                Dim ArcMid As New Areas.VerticeData(FirstCellX + (LastCellX - FirstCellX) / 2, FirstCellY + (LastCellY - FirstCellY) / 2)
                aCell.Direction = CSng(Math.Atan2(ArcMid.X - aCell.X, ArcMid.Y - aCell.Y))
            End If
        Catch ex As Exception
            If aCell.Parent Is Nothing = False Then
                aCell.Direction = CSng(aCell.chkAngle(aCell.Parent) * (PI / 180))
            End If
        End Try

        ' The cell's own heading counts 2.5 times and each neighbour's once. With its own heading
        ' at 0 and four neighbours at 90 degrees, the sum is (4, 2.5), giving about 58 degrees.
        X = CSng(Math.Sin(aCell.Direction) * 2.5)
        Y = CSng(Math.Cos(aCell.Direction) * 2.5)
        TD = aCell.TD
        CellCount = 1
        For Each bCell In aCell.NeighbouringCells
            X += Math.Sin(bCell.Direction)
            Y += Math.Cos(bCell.Direction)
        Next
        aCell.AverageDirection = CSng(Math.Atan2(X, Y))
        aCell.Direction = aCell.AverageDirection
        ' Parent becomes the cell one unit along the new heading, which can be Nothing when that
        ' grid slot is empty.
        aCell.Parent = CellTowards(aCell, aCell.Direction)

    End Sub

    ''' <summary>
    ''' A snapped exit point A with the wall vertex B it leads to, plus the mean distance of both
    ''' from a reference point.
    ''' </summary>
    Structure PointPairs
        Dim A As Areas.Coordinate
        Dim B As Areas.Coordinate
        Dim AvOffset As Single
        Dim Keep As Boolean

        Public Sub New(ByVal NewA As Areas.Coordinate, ByVal NewB As Areas.Coordinate, ByVal ExitPosition As Areas.Coordinate)
            Me.A = NewA
            Me.B = NewB
            Dim ExitA As Double = ((ExitPosition.X - Me.A.X) ^ 2 + (ExitPosition.Y - Me.A.Y) ^ 2) ^ 0.5
            Dim ExitB As Double = ((ExitPosition.X - Me.B.X) ^ 2 + (ExitPosition.Y - Me.B.Y) ^ 2) ^ 0.5
            Me.AvOffset = CSng((ExitA + ExitB) / 2)
        End Sub
    End Structure

    ''' <summary>
    ''' Builds the steering grid for a floor zone with an area and cells. Each step reads what the
    ''' previous one produced: blockages before neighbour lists, direct-sight cells before growth,
    ''' TD and Parent before the probe-based directions that compare TD, and CellsWithFewNeighbours,
    ''' filled by AddCellNeighbours_2, before perimeter mapping uses it.
    ''' </summary>
    Sub SetExitWayPoints(ByVal aZone As Zones, ByVal TTAMdata As TTAMAnalysis)
        If aZone.MyArea Is Nothing Then Exit Sub
        If aZone.Type <> Zones.ZoneType.Floor Then Exit Sub
        If aZone.Cells.Length = 0 Then Exit Sub
        ' The grid matches the zone's cell array index for index.
        ReDim Waypoint.Cells(UBound(aZone.Cells, 1), UBound(aZone.Cells, 2))
        CreateAllCells_1a(aZone, TTAMdata)
        CheckBlockages_1b(aZone)

        ExitCell.AddCellNeighbours_2(Waypoint.Cells, Waypoint.CellsWithFewNeighbours)
        SetDirectionStraightToExit_3(aZone)
        GrowFromParent_4(aZone, TTAMdata)
        SetInitialDirections_5(TTAMdata)
        AddCellsTowardsExit_6()
        SetPerimeterPoints_7(aZone)

    End Sub

    ''' <summary>
    ''' Creates an ExitCell for every occupied zone slot, then inserts the exit centre into the zone
    ''' outline stored in PerimeterPoints.
    ''' </summary>
    Sub CreateAllCells_1a(ByVal aZone As Zones, ByVal TTAMdata As TTAMAnalysis)
        'Create Cells
        For i As Integer = 0 To UBound(aZone.Cells, 1)
            For j As Integer = 0 To UBound(aZone.Cells, 2)
                If aZone.Cells(i, j) Is Nothing = False Then
                    Waypoint.Cells(i, j) = New ExitCell(aZone.Cells(i, j).X, aZone.Cells(i, j).Y, i, j, aZone.Cells(i, j), TTAMdata.TTAM_rnd, Options)
                    Waypoint.AllCells.Add(Waypoint.Cells(i, j))
                End If
            Next
        Next

        Dim x, y, EdgeAngle As Single
        Dim aCoord, bCoord As Areas.Coordinate
        ' Exit centre in the zone's local frame.
        x = Position.x - aZone.Position.X
        y = Position.y - aZone.Position.Y
        x += Math.Sin(Orintation) * Width / 2
        y += Math.Cos(Orintation) * Width / 2

        Waypoint.PerimeterPoints.Clear()
        Waypoint.PerimeterPoints.AddRange(aZone.MyArea.Coordinates)
        Dim NextP As Integer
        For i As Integer = 0 To Waypoint.PerimeterPoints.Count - 1
            NextP = i + 1
            If NextP > Waypoint.PerimeterPoints.Count - 1 Then NextP = 0
            aCoord = Waypoint.PerimeterPoints(i)
            bCoord = Waypoint.PerimeterPoints(NextP)
            ' The first edge whose bounding box contains the exit centre decides where it is
            ' inserted.
            If y >= Min(aCoord.Y, bCoord.Y) And y <= Max(aCoord.Y, bCoord.Y) And x >= Min(aCoord.X, bCoord.X) And x <= Max(aCoord.X, bCoord.X) Then
                EdgeAngle = CSng(Math.Atan2(bCoord.X - aCoord.X, bCoord.Y - aCoord.Y))
                Exit For
            End If
        Next

        Dim ExitLocations As New List(Of Areas.Coordinate)

        ExitLocations.Add(New Areas.Coordinate(x, y))
        ' The point goes just after that edge's start vertex; for the closing edge, NextP is 0, it
        ' is appended. When no edge matches, the loop also ends with NextP 0, so the point is
        ' appended.
        If NextP = 0 Then NextP = Waypoint.PerimeterPoints.Count

        Waypoint.PerimeterPoints.InsertRange(NextP, ExitLocations)
    End Sub

    ''' <summary>
    ''' Marks as Blocked every cell touched by this exit's walls, and flags their zone cells as
    ''' walls. Afterwards any cell whose zone cell is already a wall is blocked too. Exceptions are
    ''' swallowed, leaving whatever was marked so far.
    ''' </summary>
    Sub CheckBlockages_1b(ByVal aZone As Zones)
        Dim CellsToBlock As New List(Of ExitCell)
        Dim WallAngle, WallLength As Single
        Dim NextK As Integer
        Dim LineOffsetX, LineOffsetY As Single
        Dim i As Integer
        Dim X0, X1 As Single
        Dim j As Integer
        Dim Y0, Y1 As Single
        Try
            If MyWalls.WallCoordinates Is Nothing = False Then
                For Each aList As List(Of Areas.Coordinate) In MyWalls.WallCoordinates
                    For k As Integer = 0 To aList.Count - 2
                        NextK = k + 1

                        ' Wall ends are truncated to whole units, matching cells that are one unit
                        ' wide and indexed by the integer part of their local coordinates.
                        X0 = Int(aList(k).X + 0)
                        Y0 = Int(aList(k).Y + 0)
                        X1 = Int(aList(NextK).X + 0)
                        Y1 = Int(aList(NextK).Y + 0)
                        WallLength = Distance(X0, X1, Y0, Y1)
                        WallAngle = CSng(Math.Atan2(X1 - X0, Y1 - Y0))
                        ' Each wall is traced four times, shifted ±0.25 in x and y, so cells on
                        ' both sides of a line running along cell boundaries are caught.
                        For m As Integer = 0 To 3
                            Select Case m
                                Case 0
                                    LineOffsetX = -0.25
                                    LineOffsetY = -0.25
                                Case 1
                                    LineOffsetX = -0.25
                                    LineOffsetY = 0.25
                                Case 2
                                    LineOffsetX = 0.25
                                    LineOffsetY = 0.25
                                Case 3
                                    LineOffsetX = 0.25
                                    LineOffsetY = -0.25
                            End Select

                            ' Samples every 0.1 along the wall; CInt rounds to the nearest index.
                            For l As Single = 0 To WallLength Step 0.1
                                i = CInt(X0 + Math.Sin(WallAngle) * l + LineOffsetX)
                                j = CInt(Y0 + Math.Cos(WallAngle) * l + LineOffsetY)
                                If i >= 0 And j >= 0 And i <= UBound(Waypoint.Cells, 1) And j <= UBound(Waypoint.Cells, 2) Then
                                    If Waypoint.Cells(i, j) Is Nothing = False Then
                                        Waypoint.Cells(i, j).Blocked = True
                                        If Waypoint.Cells(i, j).myZoneCell Is Nothing = False Then
                                            Waypoint.Cells(i, j).myZoneCell.IsWall = True
                                        End If
                                    End If
                                End If

                            Next

                        Next

                    Next
                Next

            End If

            For Each aCell As ExitCell In Waypoint.AllCells
                If aCell.myZoneCell.IsWall Then aCell.Blocked = True
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Walls belonging to this exit, in the zone's local frame; CanSeeExit and CheckBlockages_1b
    ''' read them.
    ''' </summary>
    Public MyWalls As New Areas

    ''' <summary>
    ''' Gives direct-sight cells a straight heading and a Parent one unit toward the exit, then
    ''' clears any cell that has no direct-sight neighbour. This also clears an isolated
    ''' direct-sight cell, so only connected patches of sight act as seeds.
    ''' </summary>
    Private Sub SetDirectionStraightToExit_3(ByVal aZone As Zones)
        Dim Found As Boolean
        With Me
            SetInitialDirections(Waypoint, aZone, Me)

            For Each aCell As ExitCell In Waypoint.AllCells
                If aCell.DirectionSet Then aCell.Parent = CellTowards(aCell, aCell.Direction)
            Next

            For Each aCell As ExitCell In Waypoint.AllCells
                Found = False
                For Each bCell In aCell.NeighbouringCells
                    If bCell.DirectionSet Then
                        Found = True
                        Exit For
                    End If
                Next

                If Found = False Then
                    aCell.Parent = Nothing
                    aCell.DirectionSet = False
                    aCell.TD = 0
                    aCell.Direction = 0
                End If

            Next

        End With
    End Sub

    ''' <summary>
    ''' A cell sees the exit only if four points ±0.45 from its X, Y all have a clear line to the
    ''' exit centre. Such cells get their straight-line distance as TD and a heading straight at the
    ''' exit.
    ''' </summary>
    Private Sub SetInitialDirections(ByRef Waypoint As Exits.Waypoints, ByVal aZone As Zones, ByVal aExit As Exits)
        Try

            Dim OK As Boolean
            ' Exit centre in global coordinates; cell coordinates are shifted by the zone Position
            ' to match.
            Dim DirectExitLocation As Areas.VerticeData = New Areas.VerticeData(aExit.Position.x + Math.Sin(aExit.Orintation) * (aExit.Width / 2), aExit.Position.y + Math.Cos(aExit.Orintation) * (aExit.Width / 2))
            Dim DeltaX, DeltaY As Single

            For Each aCell As ExitCell In Waypoint.AllCells
                With aCell
                    If .myZoneCell Is Nothing = False Then
                        OK = True

                        For j As Integer = 0 To 3
                            Select Case j
                                Case 0
                                    DeltaX = -0.45
                                    DeltaY = -0.45
                                Case 1
                                    DeltaX = -0.45
                                    DeltaY = 0.45
                                Case 2
                                    DeltaX = 0.45
                                    DeltaY = 0.45
                                Case 3
                                    DeltaX = 0.45
                                    DeltaY = -0.45
                            End Select
                            If DirectWayPoint.CanSeeExit(aExit, aZone, aZone.Position.X + .X + DeltaX, aZone.Position.Y + .Y + DeltaY, DirectExitLocation.X, DirectExitLocation.Y) = False Then
                                OK = False
                                Exit For
                            End If
                        Next

                        If OK Then
                            .TD = Distance(DirectExitLocation.X, .X + aZone.Position.X, DirectExitLocation.Y, .Y + aZone.Position.Y)
                            .Direction = CSng(Math.Atan2(DirectExitLocation.X - (.X + aZone.Position.X), DirectExitLocation.Y - (.Y + aZone.Position.Y)))
                            .DirectionSet = True
                        End If

                    End If
                End With
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Spreads Parent and TD outward from the direct-sight region. Unset cells touching it become
    ''' seeds in random order; the wavefront then grows ring by ring, each new cell taking as Parent
    ''' the first processed neighbour and adding the step distance to its TD. Cells are processed by
    ''' ascending TD within each ring.
    ''' </summary>
    Private Sub GrowFromParent_4(ByVal aZone As Zones, ByVal TTAMdata As TTAMAnalysis)
        Dim ActivatedCells As New List(Of ExitCell)
        Dim CellsToCheck, GoodCells As List(Of ExitCell)
        Dim i As Integer
        Dim CellsToRemove As New List(Of ExitCell)
        Dim NextCell, LastCell As ExitCell

        CellsToCheck = New List(Of ExitCell)
        GoodCells = New List(Of ExitCell)

        ' A seed takes the first direct-sight neighbour in list order as Parent, which need not be
        ' the nearest.
        For Each aCell In Waypoint.AllCells
            If aCell.DirectionSet = False And aCell.Blocked = False Then
                For Each bCell In aCell.NeighbouringCells
                    If bCell.DirectionSet Then
                        aCell.Parent = bCell
                        aCell.TD = bCell.TD + Distance(aCell.X, bCell.X, aCell.Y, bCell.Y)
                        GoodCells.Add(aCell)
                        Exit For
                    End If
                Next
            End If

        Next

        For Each NextCell In GoodCells

            NextCell.rndValue = TTAMdata.TTAM_rnd.NextDouble

        Next

        ' With no seeds, the cell nearest ExitLocation seeds the growth on its own.
        If GoodCells.Count = 0 Then
            Waypoint.AllCells.Sort(AddressOf SortCellsNearest)
            ' The fallback seed is its own parent, so the loop below grows from it.
            Waypoint.AllCells(0).Parent = Waypoint.AllCells(0)
            GoodCells.Add(Waypoint.AllCells(0))
        End If
        ' The ExitCell overload is chosen here, sorting by descending rndValue.
        GoodCells.Sort(AddressOf SortCellsRnd)
        CellsToCheck.Clear()
        CellsToCheck.AddRange(GoodCells)
        i = 0
        ' Each pass processes every current cell that has a Parent; a cell gets a Parent once
        ' only, so it enters the list once and the loop ends when no unparented neighbours remain.
        Do While CellsToCheck.Count > 0
            i += 1
            ' Caps the growth at 1000 rings; cells farther out keep no Parent.
            If i > 1000 Then Exit Do
            For Each NextCell In CellsToCheck
                If NextCell.Parent Is Nothing = False Then
                    ActivateNeighbours(NextCell, ActivatedCells)
                    CellsToRemove.Add(NextCell)
                End If
            Next

            For Each LastCell In CellsToRemove
                CellsToCheck.Remove(LastCell)
            Next

            For Each NextCell In ActivatedCells
                CellsToCheck.Add(NextCell)
            Next

            CellsToCheck.Sort(AddressOf SortCellsTD)
            CellsToRemove.Clear()
            ActivatedCells.Clear()
        Loop
    End Sub

    ''' <summary>
    ''' For cells without direct sight, sweeps once round at radius ProbeRadius in steps of 0.8π /
    ''' ProbeRadius rad (36° when ProbeRadius is 4). The cell aims at the midpoint of the first open
    ''' arc, or else at Parent.
    ''' </summary>
    Private Sub SetInitialDirections_5(ByVal TTAMdata As TTAMAnalysis)
        Dim PrevProbeCell As ExitCell = Nothing
        Dim FirstCellY, LastCellX As Single
        Dim ProbeCell As ExitCell
        Dim DirectionSet As Boolean
        Dim AngleNumber As Integer
        Dim X, Y, ProbeAngle As Single
        Dim FirstCellX, LastCellY As Single

        Dim ProbeRadius As Single
        Dim NextCell As ExitCell
        For Each NextCell In Waypoint.AllCells
            If NextCell.DirectionSet = False Then
                Try
                    PrevProbeCell = Nothing
                    ProbeRadius = CSng(3 + TTAMdata.TTAM_rnd.NextDouble * 3)
                    AngleNumber = CInt(PI2 / ProbeRadius)
                    DirectionSet = False
                    FirstCellX = Single.MaxValue
                    FirstCellY = Single.MaxValue
                    LastCellX = Single.MinValue
                    LastCellY = Single.MinValue
                    ' The step works out to 0.8π/ProbeRadius, as in the summary.
                    For ProbeAngle = 0 To PI2 Step (PI2 / (ProbeRadius * 2)) * 0.8

                        ProbeCell = CellTowardsExit(NextCell, ProbeAngle, ProbeRadius)

                        ' FirstCellX and FirstCellY receive the first open cell's X and Y;
                        ' LastCellX and LastCellY receive the last one's.
                        If ProbeCell Is Nothing = False And PrevProbeCell Is Nothing And DirectionSet = False Then
                            FirstCellX = ProbeCell.X
                            FirstCellY = ProbeCell.Y
                            DirectionSet = True

                        ElseIf ProbeCell Is Nothing And DirectionSet = True Then
                            LastCellX = PrevProbeCell.X
                            LastCellY = PrevProbeCell.Y
                            Exit For
                        End If
                        PrevProbeCell = ProbeCell
                    Next

                    ' Without a closed arc the heading points at Parent; a Nothing Parent raises
                    ' an exception that the Catch handles by leaving Direction alone.
                    If FirstCellX = Single.MaxValue Or FirstCellY = Single.MaxValue Or LastCellX = Single.MinValue Or LastCellY = Single.MinValue Then
                        NextCell.Direction = CSng(NextCell.chkAngle(NextCell.Parent) * PI / 180)

                    Else
                        Dim ArcMid As New Areas.VerticeData(FirstCellX + (LastCellX - FirstCellX) / 2, FirstCellY + (LastCellY - FirstCellY) / 2)
                        NextCell.Direction = CSng(Math.Atan2(ArcMid.X - NextCell.X, ArcMid.Y - NextCell.Y))
                    End If

                Catch ex As Exception
                    If NextCell.Parent Is Nothing = False Then
                        NextCell.Direction = CSng(NextCell.chkAngle(NextCell.Parent) * PI / 180)
                    End If
                End Try
            End If

        Next

        ' Each unset cell averages its Parent bearing, weight 2.5, with its neighbours' Direction
        ' values, weight 1. All averages are computed before any is applied, so each one reads the
        ' arc directions from the first pass, not partly updated values.
        For Each aCell In Waypoint.AllCells
            If aCell.DirectionSet = False Then
                If aCell.Parent Is Nothing = False Then
                    X = CSng(Math.Sin(aCell.chkAngle(aCell.Parent) * PI / 180) * 2.5)
                    Y = CSng(Math.Cos(aCell.chkAngle(aCell.Parent) * PI / 180) * 2.5)

                Else
                    X = 0
                    Y = 0
                End If

                Dim TD As Single = aCell.TD
                Dim CellCount As Integer = 1

                For Each bCell In aCell.NeighbouringCells
                    X += Math.Sin(bCell.Direction)
                    Y += Math.Cos(bCell.Direction)
                    If bCell.TD > 0 Then
                        TD += bCell.TD
                        CellCount += 1
                    End If

                Next
                aCell.AverageDirection = CSng(Math.Atan2(X, Y))
            End If
        Next

        ' Applies the averages and re-points Parent one unit along the new heading.
        For Each aCell In Waypoint.AllCells
            If aCell.DirectionSet = False Then
                With aCell
                    .Direction = .AverageDirection
                    .Parent = CellTowards(aCell, aCell.Direction)
                End With
            End If
        Next

        ' Leaves every neighbour list in the order defined by the cell's own SortNeighboursByTD
        ' comparer.
        For Each aCell In Waypoint.AllCells
            aCell.NeighbouringCells.Sort(AddressOf aCell.SortNeighboursByTD)
        Next

    End Sub

    ''' <summary>
    ''' Returns the cell Offset units from aCell in Direction, or Nothing if it is off the grid,
    ''' empty, blocked, has no zone cell, or lies farther from the exit than aCell.
    ''' </summary>
    Public Function CellTowardsExit(ByVal aCell As ExitCell, ByVal Direction As Single, ByVal Offset As Single) As ExitCell
        Dim X, Y As Integer
        Dim NextCell As ExitCell
        Dim NewX As Single = CSng(Math.Sin(Direction) * Offset + aCell.X)
        Dim NewY As Single = CSng(Math.Cos(Direction) * Offset + aCell.Y)
        X = CInt(Int(NewX))
        Y = CInt(Int(NewY))

        If X < 0 Then Return Nothing
        If Y < 0 Then Return Nothing
        If X > UBound(Waypoint.Cells, 1) Then Return Nothing
        If Y > UBound(Waypoint.Cells, 2) Then Return Nothing

        NextCell = Waypoint.Cells(X, Y)
        If NextCell Is Nothing Then Return Nothing
        If NextCell.Blocked Then Return Nothing
        If NextCell.myZoneCell Is Nothing Then Return Nothing
        If NextCell.TD > aCell.TD Then Return Nothing

        ' Beyond 5 from the exit, a probe also fails if its crowd heads another way, is denser
        ' than aCell, or exceeds 75 percent of MaxDensity; with MaxDensity 4 that limit is 3.
        If NextCell.TD > 5 Then
            If Not SameDirection(aCell, NextCell) Then Return Nothing
            If NextCell.myZoneCell.Density > aCell.myZoneCell.Density Then Return Nothing
            If NextCell.myZoneCell.Density > Options.Egress.MaxDensity * 0.75 Then Return Nothing
        End If

        ' Line of sight is tested from the probe back to aCell, reusing CanSeeExit, against
        ' ExitFrom's geometry, so the grid must belong to ExitFrom.
        If Not DirectWayPoint.CanSeeExit(Me, ExitFrom, NextCell.X + ExitFrom.Position.X, NextCell.Y + ExitFrom.Position.Y, aCell.X + ExitFrom.Position.X, aCell.Y + ExitFrom.Position.Y) Then Return Nothing

        Return NextCell
    End Function

    ''' <summary>
    ''' Cells under 10 from the exit gather near neighbours within 10, cells from 10 to under 20
    ''' within 7, and farther cells none; CalcWeightedAngle searches these lists for obstacles.
    ''' </summary>
    Public Sub AddCellsTowardsExit_6()
        Dim NearRadius As Single

        For Each aCell In Waypoint.AllCells
            With aCell
                Select Case .TD
                    Case Is < 10
                        NearRadius = 10
                    Case Is < 20
                        NearRadius = 7
                    Case Else
                        NearRadius = 0
                End Select

                If NearRadius > 0 Then
                    .AddNearNeighbours(.ExitTowardsCells, aCell, NearRadius, 0)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Marks the cells along each edge of the zone outline as perimeter cells, each at most once.
    ''' </summary>
    Public Sub SetPerimeterPoints_7(ByVal aZone As Zones)
        Dim Polygon As List(Of Areas.VerticeData) = aZone.AreaPolygonWithBlockages
        Dim StartCell, EndCell As ExitCell
        Dim EdgeAngle, EdgeLength As Single
        Dim i, NextP, x, y As Integer
        Dim j As Single
        With Waypoint
            For i = 0 To aZone.AreaPolygonWithBlockages.Count - 1
                If i < aZone.AreaPolygonWithBlockages.Count - 1 Then
                    NextP = i + 1
                Else
                    NextP = 0
                End If

                ' Vertex positions are rounded with CInt and clamped above; a vertex on an empty
                ' slot falls back to the nearest cell with few neighbours.
                x = CInt(Polygon(i).X)
                y = CInt(Polygon(i).Y)

                If x > UBound(aZone.Cells, 1) Then x = UBound(aZone.Cells, 1)
                If y > UBound(aZone.Cells, 2) Then y = UBound(aZone.Cells, 2)

                StartCell = .Cells(x, y)

                If StartCell Is Nothing Then StartCell = getClosetCell(x, y)

                x = CInt(Polygon(NextP).X)
                y = CInt(Polygon(NextP).Y)

                If x > UBound(aZone.Cells, 1) Then x = UBound(aZone.Cells, 1)
                If y > UBound(aZone.Cells, 2) Then y = UBound(aZone.Cells, 2)

                EndCell = .Cells(x, y)

                If EndCell Is Nothing Then EndCell = getClosetCell(x, y)

                If StartCell Is Nothing = False And EndCell Is Nothing = False Then

                    If StartCell Is EndCell = False Then
                        EdgeLength = Distance(StartCell.X, EndCell.X, StartCell.Y, EndCell.Y)

                        EdgeAngle = CSng(StartCell.chkAngle(EndCell) * (PI / 180))

                        ' Walks from half a unit before the start to half a unit past the end in
                        ' steps of 0.5; an edge of length 3 gives 9 samples, each taken with Int
                        ' and clamped into the grid.
                        For j = -0.5 To EdgeLength + 0.5 Step 0.5
                            x = CInt(Int(StartCell.X + Math.Sin(EdgeAngle) * j))
                            y = CInt(Int(StartCell.Y + Math.Cos(EdgeAngle) * j))
                            If x > UBound(aZone.Cells, 1) Then x = UBound(aZone.Cells, 1)
                            If y > UBound(aZone.Cells, 2) Then y = UBound(aZone.Cells, 2)
                            If x < 0 Then x = 0
                            If y < 0 Then y = 0

                            If .Cells(x, y) Is Nothing = False Then
                                If Waypoint.PerimeterCells.Contains(.Cells(x, y)) = False Then
                                    Waypoint.PerimeterCells.Add(.Cells(x, y))
                                End If
                            End If
                        Next j

                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Checks whether perimeter cells more than 2 from the exit can step along their heading. Four
    ''' probes near the cell's integer corner, at 0.1 and 0.9 offsets, move one unit along
    ''' Direction; if any lands off the grid, on an empty slot or on a cell with larger TD, the cell
    ''' takes the bearing to the lowest-TD neighbour whose four probes all pass.
    ''' </summary>
    Sub CheckAllPerimeterPoints_8(ByVal aZone As Zones)
        Dim NeighbourAngle As Single
        Dim X, Y As Single
        For Each aCell In Waypoint.PerimeterCells
            If aCell.TD > 2 Then
                For i As Integer = 0 To 3
                    Select Case i
                        Case 0
                            X = 0.1
                            Y = 0.1
                        Case 1
                            X = 0.1
                            Y = 0.9
                        Case 2
                            X = 0.9
                            Y = 0.9
                        Case 3
                            X = 0.9
                            Y = 0.1
                    End Select

                    If CellOK(aCell, aCell.Direction, X, Y) = False Then
                        aCell.NeighbouringCells.Sort(AddressOf SortByTD)
                        For Each bCell In aCell.NeighbouringCells
                            NeighbourAngle = CSng(aCell.chkAngle(bCell) * (PI / 180))
                            Dim OK As Boolean = True
                            For j As Integer = 0 To 3
                                Select Case j
                                    Case 0
                                        X = 0.1
                                        Y = 0.1
                                    Case 1
                                        X = 0.1
                                        Y = 0.9
                                    Case 2
                                        X = 0.9
                                        Y = 0.9
                                    Case 3
                                        X = 0.9
                                        Y = 0.1
                                End Select
                                If CellOK(aCell, NeighbourAngle, X, Y) = False Then
                                    OK = False
                                    Exit For
                                End If
                            Next
                            If OK = True Then
                                aCell.Direction = NeighbourAngle
                                ' Once a replacement heading is found the remaining corner probes
                                ' are skipped and the next perimeter cell begins.
                                GoTo NextPerimeterCell
                            End If
                        Next

                    End If
                Next
            End If
NextPerimeterCell:
        Next

    End Sub

    ''' <summary>
    ''' Orders by distance to NearX, NearY and breaks ties by lower TD first.
    ''' </summary>
    Private Function SortNearest(ByVal A As ExitCell, ByVal B As ExitCell) As Integer
        Dim DistA, DistB As Single
        DistA = CSng(((A.X - NearX) ^ 2 + (A.Y - NearY) ^ 2) ^ 0.5)
        DistB = CSng(((B.X - NearX) ^ 2 + (B.Y - NearY) ^ 2) ^ 0.5)

        If DistA = DistB Then
            If A.TD > B.TD Then Return 1
            If A.TD < B.TD Then Return -1
            Return 0
        End If
        If DistA > DistB Then Return 1
        If DistA < DistB Then Return -1
    End Function

    ''' <summary>
    ''' Returns the cell with few neighbours nearest the point, or Nothing if there are none; the
    ''' sort reorders CellsWithFewNeighbours itself.
    ''' </summary>
    Private Function getClosetCell(ByVal x As Single, ByVal y As Single) As ExitCell
        NearX = x
        NearY = y
        Waypoint.CellsWithFewNeighbours.Sort(AddressOf SortNearest)
        If Waypoint.CellsWithFewNeighbours.Count > 0 Then Return Waypoint.CellsWithFewNeighbours(0)
        Return Nothing
    End Function

    Private Function SortByTD(ByVal A As ExitCell, ByVal B As ExitCell) As Integer
        If A.TD = B.TD Then Return 0
        If A.TD > B.TD Then Return 1
        If A.TD < B.TD Then Return -1
    End Function

    ''' <summary>
    ''' True when one unit from the cell's integer position plus the offset, along Direction, lands
    ''' on an existing grid cell whose TD is not greater than this cell's.
    ''' </summary>
    Private Function CellOK(ByVal CurrentCell As ExitCell, ByVal Direction As Single, ByVal OffsetX As Single, ByVal OffsetY As Single) As Boolean
        Dim CellColumn, CellRow As Single
        Dim X, Y As Single
        X = CurrentCell.X_Int + OffsetX
        Y = CurrentCell.Y_Int + OffsetY

        CellColumn = CSng(Int(Math.Sin(Direction) + X))
        CellRow = CSng(Int(Math.Cos(Direction) + Y))

        If CellColumn > UBound(Waypoint.Cells, 1) Then Return False
        If CellRow > UBound(Waypoint.Cells, 2) Then Return False
        If CellColumn < 0 Then Return False
        If CellRow < 0 Then Return False
        If Waypoint.Cells(CInt(CellColumn), CInt(CellRow)) Is Nothing Then Return False
        If Waypoint.Cells(CInt(CellColumn), CInt(CellRow)).TD > CurrentCell.TD Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Arguments are ordered X0, X1, Y0, Y1, not as two points; every call here follows that order.
    ''' </summary>
    Private Shared Function Distance(ByVal X0 As Single, ByVal X1 As Single, ByVal Y0 As Single, ByVal Y1 As Single) As Single
        Dim dX As Single
        Dim dY As Single
        dX = X0 - X1
        dY = Y0 - Y1
        Distance = CSng(Math.Pow(dX ^ 2 + dY ^ 2, 0.5))
    End Function

    ''' <summary>
    ''' One unit along Direction, clamped into the grid rather than rejected; returns Nothing only
    ''' when that slot holds no cell.
    ''' </summary>
    Public Function CellTowards(ByVal aCell As ExitCell, ByVal Direction As Single) As ExitCell
        Dim X, Y As Integer
        Dim NewX As Single = CSng(Math.Sin(Direction) + aCell.X)
        Dim NewY As Single = CSng(Math.Cos(Direction) + aCell.Y)
        X = CInt(Int(NewX))
        Y = CInt(Int(NewY))

        If X < 0 Then X = 0
        If Y < 0 Then Y = 0
        If X > UBound(Waypoint.Cells, 1) Then X = UBound(Waypoint.Cells, 1)
        If Y > UBound(Waypoint.Cells, 2) Then Y = UBound(Waypoint.Cells, 2)

        Return Waypoint.Cells(X, Y)
    End Function

    ''' <summary>
    ''' True for an empty neighbour. Otherwise the neighbour's heading must lie within 40 degrees of
    ''' this cell's: the distances to the +40 and -40 bounds add up to 80 only between them. With
    ''' this cell at 0, a neighbour at 30 gives 10 + 70 = 80 and passes; one at 50 gives 10 + 90 =
    ''' 100 and fails.
    ''' </summary>
    Private Function SameDirection(ByVal aCell As ExitCell, ByVal aNeighbour As ExitCell) As Boolean
        If aNeighbour.myZoneCell.People.Count = 0 Then Return True

        Dim SameDirectionAngle As Single = CSng(40 * PI / 180)
        Dim DeltaAngle1, DeltaAngle2, MinusAngle, PlusAngle As Single
        Dim PosVect As Areas.Coordinate
        Dim NegVect As Areas.Coordinate

        PosVect.X = Math.Sin(aCell.Direction + SameDirectionAngle)
        PosVect.Y = Math.Cos(aCell.Direction + SameDirectionAngle)
        NegVect.X = Math.Sin(aCell.Direction - SameDirectionAngle)
        NegVect.Y = Math.Cos(aCell.Direction - SameDirectionAngle)
        PlusAngle = CSng(Math.Atan2(PosVect.X, PosVect.Y))
        MinusAngle = CSng(Math.Atan2(NegVect.X, NegVect.Y))

        DeltaAngle1 = CSng(If(Math.Abs(PlusAngle - aNeighbour.Direction) > PI, PI2 - Math.Abs(PlusAngle - aNeighbour.Direction), Math.Abs(PlusAngle - aNeighbour.Direction)))
        DeltaAngle2 = CSng(If(Math.Abs(MinusAngle - aNeighbour.Direction) > PI, PI2 - Math.Abs(MinusAngle - aNeighbour.Direction), Math.Abs(MinusAngle - aNeighbour.Direction)))

        If DeltaAngle1 + DeltaAngle2 <= 2 * SameDirectionAngle + 0.0001 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Claims every neighbour that has no Parent yet, setting its Parent and TD and adding it to
    ''' AddCells; neighbours already claimed are not revisited.
    ''' </summary>
    Public Sub ActivateNeighbours(ByVal aExitCell As ExitCell, ByVal AddCells As List(Of ExitCell))
        With aExitCell
            For Each NextExitcell In .NeighbouringCells
                If NextExitcell.Parent Is Nothing Then
                    NextExitcell.Parent = aExitCell
                    AddCells.Add(NextExitcell)
                    NextExitcell.TD = aExitCell.TD + Distance(aExitCell.X, NextExitcell.X, aExitCell.Y, NextExitcell.Y)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' ZoneCell overload: ascending rndValue.
    ''' </summary>
    Public Function SortCellsRnd(ByVal A As ZoneCell, ByVal B As ZoneCell) As Integer
        If A.rndValue = B.rndValue Then Return 0
        If A.rndValue > B.rndValue Then Return 1
        If A.rndValue < B.rndValue Then Return -1
    End Function

    Public Function SortCellsTD(ByVal A As ExitCell, ByVal B As ExitCell) As Integer
        If A.TD > B.TD Then Return 1
        If A.TD = B.TD Then Return 0
        Return -1
    End Function

    ''' <summary>
    ''' ExitCell overload: descending rndValue, the one GrowFromParent_4 uses.
    ''' </summary>
    Public Function SortCellsRnd(ByVal A As ExitCell, ByVal B As ExitCell) As Integer
        If A.rndValue < B.rndValue Then Return 1
        If A.rndValue = B.rndValue Then Return 0
        Return -1
    End Function

    ''' <summary>
    ''' Ascending distance from ExitLocation, whose value depends on whether SetNearestCellsToExit
    ''' has already overwritten it.
    ''' </summary>
    Public Function SortCellsNearest(ByVal A As ExitCell, ByVal B As ExitCell) As Integer
        Dim ADistance, BDistance As Single

        ADistance = CSng(((A.X - ExitLocation.X) ^ 2 + (A.Y - ExitLocation.Y) ^ 2) ^ 0.5)
        BDistance = CSng(((B.X - ExitLocation.X) ^ 2 + (B.Y - ExitLocation.Y) ^ 2) ^ 0.5)
        If ADistance = BDistance Then Return 0
        If ADistance > BDistance Then Return 1
        If ADistance < BDistance Then Return -1
    End Function

    Public Function SortCellsNearest(ByVal A As ZoneCell, ByVal B As ZoneCell) As Integer
        Dim DistA, DistB As Single

        DistA = CSng(((A.X - ExitLocation.X) ^ 2 + (A.Y - ExitLocation.Y) ^ 2) ^ 0.5)
        DistB = CSng(((B.X - ExitLocation.X) ^ 2 + (B.Y - ExitLocation.Y) ^ 2) ^ 0.5)
        If DistA = DistB Then Return 0
        If DistA > DistB Then Return 1
        If DistA < DistB Then Return -1
    End Function

    ''' <summary>
    ''' Orders snapped points by distance from ExitLocation, which SetExitLocation sets to the
    ''' pre-snap position just before sorting.
    ''' </summary>
    Private Function SortNearest(ByVal First As PointPairs, ByVal Second As PointPairs) As Integer
        Dim DistA, DistB As Single
        DistA = CSng(((First.A.X - ExitLocation.X) ^ 2 + (First.A.Y - ExitLocation.Y) ^ 2) ^ 0.5)
        DistB = CSng(((Second.A.X - ExitLocation.X) ^ 2 + (Second.A.Y - ExitLocation.Y) ^ 2) ^ 0.5)

        If DistA = DistB Then Return 0
        If DistA > DistB Then Return 1
        If DistA < DistB Then Return -1
    End Function

    ''' <summary>
    ''' Collects the zone cells that count as being at the exit: cells of aZone within a radius of
    ''' the exit centre, and for an indoor floor target with cells, target cells inside an ellipse
    ''' spanning the opening. All are flagged IsNearExit, and GetLocalDensity reads their occupants.
    ''' </summary>
    Public Sub SetNearestCellsToExit(ByVal aZone As Zones)
        Dim NearRadius As Single
        Dim ExitCoord As Areas.VerticeData
        Dim FarX, FarY As Single

        ' Radius is the larger of half the width and width to the power 0.75: Width 2 gives max(1,
        ' 1.68) = 1.68, and Width 1 gives 1.
        NearRadius = CSng(Max(Width / 2, Width ^ 0.75))
        ExitCoord = New Areas.VerticeData(Position.x + Math.Sin(Orintation) * (Width / 2), Position.y + Math.Cos(Orintation) * (Width / 2))
        Waypoint.AllCells.Sort(AddressOf SortCellsNearest)

        'Get Cells Near Exit to area

        For i As Integer = 0 To aZone.AllCells.Count - 1

            ' Zone cells are local, so the zone Position is added before measuring.
            If Distance(aZone.Position.X + aZone.AllCells(i).X, ExitCoord.X, aZone.Position.Y + aZone.AllCells(i).Y, ExitCoord.Y) <= NearRadius Then
                Waypoint.NearExitCells.Add(aZone.AllCells(i))
            End If
        Next i
        Dim x, y As Single
        With aZone
            If ExitTo.Type = Zones.ZoneType.Floor And ExitTo.AllCells.Count > 0 And ExitTo.isOutside = False Then

                x = Position.x - ExitTo.Position.X
                y = Position.y - ExitTo.Position.Y
                If Vertical Then
                    ' The exit point is pushed across the opening by OffsetDistance, in x for a
                    ' vertical exit and y for a horizontal one, landing inside the target zone.
                    x += OffsetDistance
                Else
                    y += OffsetDistance
                End If
                FarX = CSng(x + Math.Sin(Orintation) * Width)
                FarY = CSng(y + Math.Cos(Orintation) * Width)

                ' Width 2 gives 2 × √(1.333² + 2²), about 4.81, before the anchor distance is
                ' added below.
                NearRadius = CSng(((Width / 1.5) ^ 2 + (Math.Min(Int(Width / 2) + 1, 3)) ^ 2) ^ 0.5 * 2)
                ' ExitLocation is overwritten with a point in the target zone's local frame, and
                ' every later SortCellsNearest or SortNearest call uses this new value.
                ExitLocation.X = x
                ExitLocation.Y = y

                ' Ramp and lift sources anchor on the nearest target cell; others anchor on the
                ' nearest cell with few neighbours, which are edge cells.
                If ExitFrom.Type = Zones.ZoneType.Ramp Or ExitFrom.Type = Zones.ZoneType.Lift Then
                    ExitTo.AllCells.Sort(AddressOf SortCellsNearest)
                Else
                    ExitTo.FewNeighbourCells.Sort(AddressOf SortCellsNearest)
                End If

                If ExitTo.AllCells.Count > 0 Then
                    If ExitFrom.Type = Zones.ZoneType.Ramp Or ExitFrom.Type = Zones.ZoneType.Lift Then
                        x = ExitTo.AllCells(0).X
                        y = ExitTo.AllCells(0).Y
                    Else
                        x = ExitTo.FewNeighbourCells(0).X
                        y = ExitTo.FewNeighbourCells(0).Y
                    End If

                    ' The ellipse grows by the gap between the exit point and the anchor, so a
                    ' distant anchor still leaves cells inside.
                    NearRadius += Distance(ExitLocation.X, x, ExitLocation.Y, y)

                    For i As Integer = 0 To ExitTo.AllCells.Count - 1

                        ' Ellipse test: a cell is near when its distances to the anchor and to the
                        ' exit's far end add up to less than NearRadius.
                        If Distance(ExitTo.AllCells(i).X, x, ExitTo.AllCells(i).Y, y) + Distance(ExitTo.AllCells(i).X, FarX, ExitTo.AllCells(i).Y, FarY) < NearRadius Then

                            Waypoint.NearExitCells.Add(ExitTo.AllCells(i))

                        End If

                    Next

                End If
            End If
        End With

        ' Flags every collected cell, from both zones.
        For Each aCell In Waypoint.NearExitCells
            aCell.IsNearExit = True
        Next
    End Sub

End Class
