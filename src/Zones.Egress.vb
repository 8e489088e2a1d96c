''' <summary>
''' People's movement: walking across a floor along the exit's waypoint cells, passing through
''' exits at the flow they allow, riding stairs, ramps and lift cars, and recording where
''' everyone is at each egress step.
''' </summary>
Partial Public Class Zones

    Private LiftDoorTime As Single
    Private LiftMoveTime As Single
    Private ExitInUse As Exits

    ''' <summary>
    ''' One egress step for the zone's people: first the exits pass the people queued at them
    ''' into the zones beyond, then everyone past their premovement time walks one step towards
    ''' their exit, and last overlapping people are pushed apart.
    ''' </summary>
    Public Sub e_MovePeople(ByVal t As Integer, ByVal TTAMdata As TTAMAnalysis)
        Dim dt As Single = Options.Analysis.TimeStepSmk * Options.Analysis.TimeStepEgressInteger

        'PASS PEOPLE THROUGH THE EXITS - a lift car empties through its shaft's exits
        If Type = ZoneType.Lift Then
            If Not Lift.myLiftShaft Is Nothing Then
                For Each anExit As Exits In Lift.myLiftShaft.MyExits
                    anExit.e_MovePeopleThroughExit(Me, t, TTAMdata)
                Next
            End If
        Else
            For Each anExit As Exits In MyExits
                ExitInUse = anExit
                anExit.e_MovePeopleThroughExit(Me, t, TTAMdata)
            Next
        End If

        'Only floors are walked across; stairs, ramps and lifts hold people until they are through
        If Type <> ZoneType.Floor Then Exit Sub

        For Each aPerson As Person In Population.ToArray
            e_MovePerson(aPerson, t, dt, TTAMdata)
        Next

        'OVERLAP - the people in the same and the neighbouring cells
        For Each aPerson As Person In Population
            With aPerson.Egress
                .NearPeople.Clear()
                If Not .CurrentExitCell Is Nothing Then
                    Dim aCell As ZoneCell = .CurrentExitCell.myZoneCell
                    .NearPeople.AddRange(aCell.People)
                    For Each bCell As ZoneCell In aCell.NeighbouringCells
                        .NearPeople.AddRange(bCell.People)
                    Next
                    .NearPeople.RemoveAll(Function(p As Person) p.Egress.CurrentZone IsNot Me)
                End If
            End With
            aPerson.PersonOverLap(t, Options.Egress.MaxDensity, Options)
        Next
    End Sub

    ''' <summary>
    ''' Walks one person one egress step: straight at their point on the exit once the cell can
    ''' see it, otherwise along the cell's chosen direction, at their walking speed slowed by the
    ''' local density. A step that would leave the zone is shortened, then tried along the cell's
    ''' own direction, and otherwise not taken.
    ''' </summary>
    Private Sub e_MovePerson(ByVal aPerson As Person, ByVal t As Integer, ByVal dt As Single, ByVal TTAMdata As TTAMAnalysis)
        Dim Theta, Speed, X0, Y0, Ex, Ey As Single
        Dim aCell As ExitCell

        With aPerson.Egress
            .PositionLastSet = .Position
            .TravelSpeed = 0
            If .ExitTowards Is Nothing Then e_AllocateNewExit(aPerson, t, TTAMdata, Nothing, True)
            If .ExitTowards Is Nothing Then Exit Sub
            If t * Options.Analysis.TimeStepSmk < .t_pre Or .Stop_ Then Exit Sub

            ' A person kept waiting at a lift past the time it allows looks for another exit.
            If .ExitTowards.ExitTo.Type = ZoneType.Lift And .MaxLiftWaitingTime > 0 And t * Options.Analysis.TimeStepSmk > .MaxLiftWaitingTime Then
                e_AllocateNewExit(aPerson, t, TTAMdata, .ExitTowards, False)
            End If

            aCell = .CurrentExitCell
            If Not aCell Is Nothing Then
                If Not aCell.myZoneCell Is Nothing Then .LocalDensity = aCell.myZoneCell.Density
            End If

            ' The point the person heads for, ExitPosition of the way along the exit's width. One who
            ' has reached it in a cell the exit does not take its queue from heads for its middle.
            For Each Fraction As Single In {.ExitPosition, 0.5F}
                Ex = .ExitTowards.Position.x + Math.Sin(.ExitTowards.Orintation) * .ExitTowards.Width * Fraction
                Ey = .ExitTowards.Position.y + Math.Cos(.ExitTowards.Orintation) * .ExitTowards.Width * Fraction
                If aCell Is Nothing OrElse (Ex - .Position.X) ^ 2 + (Ey - .Position.Y) ^ 2 > 0.25 OrElse .ExitTowards.Waypoint.NearExitCells.Contains(aCell.myZoneCell) Then Exit For
                .ExitPosition = 0.5
            Next

            If aCell Is Nothing OrElse aCell.DirectionSet OrElse aCell.TD < 2 Then
                Theta = Math.Atan2(Ex - .Position.X, Ey - .Position.Y)
            ElseIf aCell.DirectionChosenLst.Count > 0 Then
                Theta = aCell.DirectionChosen
            Else
                Theta = aCell.Direction
            End If
            Theta += (TTAMdata.TTAM_rnd.NextDouble - 0.5) * 0.1 * Options.Egress.RndMovement

            ' PD 7974 speed against density, or the walking speed power law up to MaxDensity.
            If Options.Egress.UsePD7974 Then
                Speed = .WalkingSpeed * Math.Min(1, (1 - 0.266 * .LocalDensity) / (1 - 0.266 * 0.54))
            Else
                Speed = .WalkingSpeed * (1 - (Math.Min(.LocalDensity, Options.Egress.MaxDensity) / Options.Egress.MaxDensity) ^ Options.Egress.WalkingSpeedPower)
            End If
            Speed = Math.Max(Speed, 0.1 * .WalkingSpeed) * dt
            ' Walking straight at the exit, the step ends at the exit, where the person waits their turn.
            If aCell Is Nothing OrElse aCell.DirectionSet OrElse aCell.TD < 2 Then Speed = Math.Min(Speed, Math.Max(Math.Sqrt((Ex - .Position.X) ^ 2 + (Ey - .Position.Y) ^ 2) - 0.05, 0))

            X0 = .Position.X
            Y0 = .Position.Y
            .Moved = False
            ' The full step, then half of it, then a full step along the cell's own direction.
            For i As Integer = 0 To 2
                If i = 2 Then
                    If aCell Is Nothing Then Exit For
                    Theta = aCell.Direction
                End If
                .Position.X = X0 + Math.Sin(Theta) * Speed * If(i = 1, 0.5F, 1.0F)
                .Position.Y = Y0 + Math.Cos(Theta) * Speed * If(i = 1, 0.5F, 1.0F)
                If Not e_ChkOutside(aPerson) Then
                    .Moved = True
                    Exit For
                End If
            Next
            If Not .Moved Then
                .Position.X = X0
                .Position.Y = Y0
                .Jiggles += 1
            End If

            .Direction_deg = Theta * 180 / Math.PI
            .TravelSpeed = aPerson.DistanceBetweenPoints / dt
        End With
    End Sub

    ''' <summary>
    ''' Moves the lift car one smoke step: with people aboard it goes to the lowest floor its
    ''' shaft opens onto, otherwise to the first floor that called it. It speeds up over
    ''' TimeToMaxSpeed and stays docked with its doors open for TimeDoorsOpen.
    ''' </summary>
    Public Sub e_MoveLift(ByVal t As Integer)
        Dim dt As Single = Options.Analysis.TimeStepSmk
        Dim dZ, Speed As Single

        With Lift
            If .myDestinationZone Is Nothing Then
                If NumPeople > 0 And Not .myLiftShaft Is Nothing Then
                    For Each anExit As Exits In .myLiftShaft.MyExits
                        If .myDestinationZone Is Nothing OrElse anExit.ExitTo.Position.Z < .myDestinationZone.Position.Z Then .myDestinationZone = anExit.ExitTo
                    Next
                ElseIf .myLiftCalls.Count > 0 Then
                    .myDestinationZone = .myLiftCalls(0)
                End If
                .Docked = False
                LiftMoveTime = 0
            End If

            If .myDestinationZone Is Nothing Then
                ' Nobody aboard and no calls: the car stays where it is.
            ElseIf .Docked Then
                LiftDoorTime += dt
                If LiftDoorTime >= .TimeDoorsOpen Or NumPeople >= Area_Nett * Options.Egress.MaxDensity Then
                    .myLiftCalls.Remove(.myDestinationZone)
                    .myDestinationZone = Nothing
                    .Docked = False
                End If
            Else
                LiftMoveTime += dt
                Speed = .Speed * Math.Min(1, LiftMoveTime / Math.Max(.TimeToMaxSpeed, dt)) * dt
                dZ = .myDestinationZone.Position.Z - Position.Z
                If Math.Abs(dZ) <= Speed Then
                    Position.Z = .myDestinationZone.Position.Z
                    .Docked = True
                    LiftDoorTime = 0
                Else
                    Position.Z += Math.Sign(dZ) * Speed
                End If
            End If
        End With

        If Not Lift.Z Is Nothing AndAlso t <= UBound(Lift.Z) Then Lift.Z(t) = Position.Z
        For Each aPerson As Person In Population
            aPerson.Egress.Position.Z = Position.Z
        Next
    End Sub

    ''' <summary>
    ''' Chooses the exit a person heads for. Exits of the person's exit type (ExitTypeInt, set
    ''' from the zone's AllocatedExit when 0) are preferred; anExit, and exits leading back to
    ''' the zone anExit comes from, are left out while another remains. Nearer (by the waypoint
    ''' travel distance) and wider exits are likelier. NewToZone is False for a change of mind,
    ''' which ChkAllocateNewExit can switch off.
    ''' </summary>
    Public Sub e_AllocateNewExit(ByVal aPerson As Person, ByVal t As Integer, ByVal TTAMdata As TTAMAnalysis, ByVal anExit As Exits, ByVal NewToZone As Boolean)
        If Not NewToZone And Not Options.Egress.ChkAllocateNewExit Then Exit Sub
        Dim Choices As New List(Of PossibleExit)
        Dim aChoice As PossibleExit
        Dim MinTD As Single = Single.MaxValue
        Dim MaxWidth, SumP, r As Single
        Dim xIndex, yIndex As Integer

        With aPerson.Egress
            If NewToZone And .ExitTypeInt = 0 And AllocatedExit <> "" Then .ExitTypeInt = CInt(e_ValueOrDistribution(AllocatedExit, TTAMdata))
            xIndex = CInt(Int(.Position.X - Position.X))
            yIndex = CInt(Int(.Position.Y - Position.Y))

            For i As Integer = 0 To 2
                For Each bExit As Exits In MyExits
                    If bExit.Available Or i = 2 Then
                        If (bExit IsNot anExit AndAlso (anExit Is Nothing OrElse bExit.ExitTo IsNot anExit.ExitFrom)) Or i = 2 Then
                            If .ExitTypeInt = 0 Or bExit.AllocationType = .ExitTypeInt Or i > 0 Then
                                aChoice = New PossibleExit
                                aChoice.ExitRef = bExit
                                aChoice.Width = bExit.Width
                                aChoice.TD = CSng(Math.Sqrt((bExit.Position.x + Math.Sin(bExit.Orintation) * bExit.Width / 2 - .Position.X) ^ 2 + _
                                                            (bExit.Position.y + Math.Cos(bExit.Orintation) * bExit.Width / 2 - .Position.Y) ^ 2 + _
                                                            (bExit.Position.z - .Position.Z) ^ 2))
                                If Not bExit.Waypoint.Cells Is Nothing Then
                                    If xIndex >= 0 And yIndex >= 0 And xIndex <= UBound(bExit.Waypoint.Cells, 1) And yIndex <= UBound(bExit.Waypoint.Cells, 2) Then
                                        If Not bExit.Waypoint.Cells(xIndex, yIndex) Is Nothing Then aChoice.TD = bExit.Waypoint.Cells(xIndex, yIndex).TD
                                    End If
                                End If
                                MinTD = Math.Min(MinTD, aChoice.TD)
                                MaxWidth = Math.Max(MaxWidth, aChoice.Width)
                                Choices.Add(aChoice)
                            End If
                        End If
                    End If
                Next
                If Choices.Count > 0 Then Exit For
            Next
            If Choices.Count = 0 Then
                .ExitTowards = Nothing
                Exit Sub
            End If

            ' P = (width / widest) x ((nearest TD + 1) / (TD + 1))^2, so twice as far is a quarter as likely.
            For Each aChoice In Choices
                aChoice.Width_F = aChoice.Width / Math.Max(MaxWidth, 0.01)
                aChoice.TD_F = 1
                If Options.Egress.WeightDistance Then aChoice.TD_F = ((MinTD + 1) / (aChoice.TD + 1)) ^ 2
                aChoice.P = aChoice.Width_F * aChoice.TD_F
                SumP += aChoice.P
            Next
            r = TTAMdata.TTAM_rnd.NextDouble * SumP
            For Each aChoice In Choices
                r -= aChoice.P
                .ExitTowards = aChoice.ExitRef
                If r <= 0 Then Exit For
            Next

            .ExitsChoosen += 1
            .MaxLiftWaitingTime = 0
            If .ExitTowards.ExitTo.Type = ZoneType.Lift Then
                If .ExitTowards.ExitTo.Lift.MaxTimeWaiting > 0 Then .MaxLiftWaitingTime = Math.Max(t * Options.Analysis.TimeStepSmk, .t_pre) + aChoice.TD / Math.Max(.WalkingSpeed, 0.1) + .ExitTowards.ExitTo.Lift.MaxTimeWaiting
            End If
            If Not .ExitTowards.Waypoint.Cells Is Nothing Then
                If xIndex >= 0 And yIndex >= 0 And xIndex <= UBound(.ExitTowards.Waypoint.Cells, 1) And yIndex <= UBound(.ExitTowards.Waypoint.Cells, 2) Then
                    .PreviousExitCell = .CurrentExitCell
                    .CurrentExitCell = .ExitTowards.Waypoint.Cells(xIndex, yIndex)
                End If
            End If
        End With
        aPerson.SetExitPosition()
    End Sub

    ''' <summary>
    ''' A number, or the name of one of the egress distributions (one of its drawn values).
    ''' </summary>
    Private Function e_ValueOrDistribution(ByVal Text As String, ByVal TTAMdata As TTAMAnalysis) As Single
        If IsNumeric(Text) Then Return CSng(Text)
        For Each aDist As BuildingQRARandom.cls_Data.cls_Distribution_ In Options.Egress.Distributions
            If UCase(aDist.Name) = UCase(Trim(Text)) And Not aDist.Values Is Nothing Then
                Return CSng(aDist.Values(CInt(Int(TTAMdata.TTAM_rnd.NextDouble * (UBound(aDist.Values) + 1)))))
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' True when the person's position is off this floor: outside its polygon, or on a wall cell.
    ''' </summary>
    Public Function e_ChkOutside(ByVal aPerson As Person) As Boolean
        If isOutside Or Type <> ZoneType.Floor Or AreaPolygonWithBlockages.Count = 0 Then Return False
        Dim X As Single = aPerson.Egress.Position.X - Position.X
        Dim Y As Single = aPerson.Egress.Position.Y - Position.Y
        If Not Areas.IsPointInsidePolygon(AreaPolygonWithBlockages, X, Y) Then Return True
        If Not Cells Is Nothing AndAlso X >= 0 And Y >= 0 AndAlso Int(X) <= UBound(Cells, 1) And Int(Y) <= UBound(Cells, 2) Then
            If Not Cells(Int(X), Int(Y)) Is Nothing Then Return Cells(Int(X), Int(Y)).IsWall
        End If
        Return False
    End Function

    ''' <summary>
    ''' Records step t: each person's place, heading, zone and exit type, and the zone's
    ''' population, density and queue (the people waiting at its exits). The zone's Density
    ''' becomes its current density, which the exits' flows read.
    ''' </summary>
    Public Sub e_RecordPersonLocation(ByVal t As Integer, ByVal TTAMdata As TTAMAnalysis)
        NumPeople = Population.Count
        If Area_Nett > 0 Then Density = NumPeople / Area_Nett
        If Not Pop_t Is Nothing Then
            If t <= UBound(Pop_t) Then Pop_t(t) = New List(Of Person)(Population)
        End If
        If t > UBound(DeltaP) Then Exit Sub

        If NumPeople = 0 And t > 0 AndAlso DeltaP(t - 1) > 0 Then EmptyTime = t * Options.Analysis.TimeStepSmk
        DeltaP(t) = NumPeople
        DeltaD(t) = Density
        DeltaQueuing(t) = 0
        For Each anExit As Exits In MyExits
            DeltaQueuing(t) += anExit.NearPeopleToward.Count
        Next

        For Each aPerson As Person In Population
            With aPerson.t(t)
                .Position = aPerson.Egress.Position
                .Direction = aPerson.Egress.Direction_deg * Math.PI / 180
                .ZoneType = Type
                .FloorType = Type
                .Outside = isOutside
                .ExitTowardsType = aPerson.Egress.ExitTypeInt
                .Incapcitated = aPerson.Tenability.Incapacitated
            End With
        Next
    End Sub

    ''' <summary>
    ''' Stairs: the first person heading for the exit now passing people who has walked the
    ''' stair's length.
    ''' </summary>
    Public Function e_RemovePerson(ByVal t As Integer, ByRef i_Actual As Integer) As Person
        Dim TD As Single = TravelDistance
        If TD = 0 Then TD = CSng(Math.Sqrt(Length ^ 2 + Height ^ 2))
        For Each aPerson As Person In Population
            If aPerson.Egress.TimeInZone * aPerson.Egress.WalkingSpeed >= TD And (aPerson.Egress.ExitTowards Is ExitInUse Or aPerson.Egress.ExitTowards Is Nothing) Then
                Return e_TakePerson(aPerson, i_Actual)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The first of the people queued at an exit (nearest first) who is past their premovement
    ''' time and heading for that exit (anyone, with AlwaysTake). On a ramp or escalator they must
    ''' also have reached its end.
    ''' </summary>
    Public Function e_RemovePerson(ByVal t As Integer, ByVal NearPeople As List(Of Person), ByVal AlwaysTake As Boolean, ByRef i_Actual As Integer) As Person
        Dim TD As Single = TravelDistance
        If TD = 0 Then TD = Length
        For Each aPerson As Person In NearPeople
            With aPerson.Egress
                If .CurrentZone Is Me And t * Options.Analysis.TimeStepSmk >= .t_pre Then
                    If AlwaysTake Or Type = ZoneType.Lift OrElse (Not .ExitTowards Is Nothing AndAlso .ExitTowards.NearPeopleToward Is NearPeople) Then
                        If (Type <> ZoneType.Ramp And Type <> ZoneType.Escalator) OrElse .TimeInZone * If(RampSpeed > 0, RampSpeed, .WalkingSpeed) >= TD Then
                            NearPeople.Remove(aPerson)
                            Return e_TakePerson(aPerson, i_Actual)
                        End If
                    End If
                End If
            End With
        Next
        Return Nothing
    End Function

    Private Function e_TakePerson(ByVal aPerson As Person, ByRef i_Actual As Integer) As Person
        Population.Remove(aPerson)
        NumPeople = Population.Count
        i_Actual += 1
        Return aPerson
    End Function

    ''' <summary>
    ''' A person comes in through anExit: they stand just past it, at their place along its
    ''' width, and choose their next exit (OUTSIDE has none: they are out).
    ''' </summary>
    Public Sub e_AddPerson(ByVal aPerson As Person, ByVal t As Integer, ByVal ZoneFrom As Zones, ByVal anExit As Exits, ByVal TTAMdata As TTAMAnalysis)
        If aPerson Is Nothing Then Exit Sub
        Population.Add(aPerson)
        NumPeople = Population.Count

        With aPerson.Egress
            .CurrentZone = Me
            .TimeInZone = 0
            .FromFloor = (ZoneFrom.Type = ZoneType.Floor)
            .Stop_ = False
            .Moved = False
            .inLift = (Type = ZoneType.Lift)
            .isOutside = isOutside
            .CurrentExitCell = Nothing
            .ExitTowards = Nothing
            .NearPeople.Clear()
            .Position.X = anExit.Position.x + Math.Sin(anExit.Orintation) * anExit.Width * .ExitPosition
            .Position.Y = anExit.Position.y + Math.Cos(anExit.Orintation) * anExit.Width * .ExitPosition
            .Position.Z = Position.Z
            If anExit.Vertical Then
                .Position.X += anExit.OffsetDistance
            Else
                .Position.Y += anExit.OffsetDistance
            End If
            ' Step a little further in, whichever side of the exit line the zone lies.
            For Each Offset As Single In {0.3, -0.3}
                If Not e_ChkOutside(aPerson) Then Exit For
                If anExit.Vertical Then .Position.X += Offset Else .Position.Y += Offset
                If e_ChkOutside(aPerson) Then
                    If anExit.Vertical Then .Position.X -= Offset Else .Position.Y -= Offset
                End If
            Next
            .PositionLastSet = .Position
            If anExit.ExitToAllocate <> "" Then .ExitTypeInt = CInt(e_ValueOrDistribution(anExit.ExitToAllocate, TTAMdata))
        End With

        If isOutside Then
            aPerson.t(t).Outside = True
            aPerson.t(t).Position = aPerson.Egress.Position
            Exit Sub
        End If
        e_AllocateNewExit(aPerson, t, TTAMdata, anExit, True)
    End Sub

End Class
