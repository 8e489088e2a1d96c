' For each lift in the analysis, this appends two zones to AllZones: a shaft zone that takes the
' source lift's geometry, exits and vents, then a car zone that takes its size and lift timing.
' The two new zones hold references to each other. Each new zone gets per-step arrays sized from
' the smoke time step, and TotalZones grows by one for each zone added. Two comparison functions
' support sorting zones by height and landing distances by distance.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Owc11
Imports TTAMdataCls_00.Vents


Partial Module mod_LoadData
	
#Region " Create Zone for Lift Shaft "
    Private Sub GenerateLiftZones(ByRef TempA As TTAMAnalysis)
        Dim ZoneFrom As Zones
        Dim ZoneLiftCar As Zones
        Dim ZoneLiftShaft As Zones

        Dim NrOfPeople As Single
        Dim TimeToEmptyQ As Single
        ' Number of smoke steps, rounded by CInt. For example, 600 / 0.5 gives 1200, so each ReDim
        ' below makes arrays with indices 0 to 1200.
        Dim LastStep As Integer = CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)

        '-------------------------------
        ' Add the two lift zones to the zone array.
        ' Only the lift shaft will be linked to exit
        '-------------------------------

        For Each ZoneFrom In TempA.AllLifts
            TotalZones += 1
            ZoneLiftShaft = New Zones(Options, True, False)
            ZoneLiftShaft.Type = Zones.ZoneType.LiftShaft

            ZoneLiftShaft.Length = ZoneFrom.Length
            ZoneLiftShaft.Width = ZoneFrom.Width
            ZoneLiftShaft.Height = ZoneFrom.Height
            ' Only the shaft takes the source lift's exits and vents; the car zone is given none.
            ZoneLiftShaft.ExitTo_.AddRange(ZoneFrom.ExitTo_)
            ZoneLiftShaft.MyExits_Ref.AddRange(ZoneFrom.MyExits_Ref)
            ZoneLiftShaft.MyVents.AddRange(ZoneFrom.MyVents)
            ZoneLiftShaft.MyVents_Ref = ZoneFrom.MyVents_Ref
            ZoneLiftShaft.ExitToStairLiftDirection = ZoneFrom.ExitToStairLiftDirection
            ZoneLiftShaft.Position.X = ZoneFrom.Position.X
            ZoneLiftShaft.Position.Y = ZoneFrom.Position.Y
            ZoneLiftShaft.Position.Z = ZoneFrom.Position.Z
            ZoneLiftShaft.Name = ZoneFrom.Name


            ReDim ZoneLiftShaft.DeltaP(LastStep)
            ReDim ZoneLiftShaft.DeltaD(LastStep)
            ReDim ZoneLiftShaft.DeltaQueuing(LastStep)

            With TempA
                ' The array grows by one slot at a time, and the shaft is appended before its car,
                ' so each car sits directly after its shaft.
                ReDim Preserve .AllZones(UBound(.AllZones) + 1)
                .AllZones(UBound(.AllZones)) = ZoneLiftShaft
            End With

            '3. Do Lift car
            ZoneLiftCar = New Zones(Options, False, True)

            'Link both zones together
            ZoneLiftCar.Lift.myLiftShaft = ZoneLiftShaft
            ' This two-way link is the only connection set here between the car and its shaft.
            ZoneLiftShaft.Lift.myLift = ZoneLiftCar

            With ZoneLiftCar
                .LiftCar = True
                .Type = Zones.ZoneType.Lift
                TotalZones += 1
                .Area_Nett = ZoneFrom.Width * ZoneFrom.Length
                ' The car height is fixed at 3 and does not depend on the source lift's height.
                .Height = 3
                .Name = ZoneFrom.Name & "_LiftCar"
                .Position.X = ZoneFrom.Position.X
                .Position.Y = ZoneFrom.Position.Y
                .Position.Z = ZoneFrom.Position.Z
                .Width = ZoneFrom.Width
                .Length = ZoneFrom.Length

                .Lift.MaxTimeWaiting = ZoneFrom.Lift.MaxTimeWaiting
                .Lift.Speed = ZoneFrom.Lift.Speed
                .Lift.TimeDoorsOpen = ZoneFrom.Lift.TimeDoorsOpen

                ' A door-open time of zero means it must be estimated from crowd flow. For
                ' example, a 2 x 2 car at density 2 holds 8 people; with Crush flow 1.3 over the 2
                ' m side, 8 / 2.6 × 1.5 ≈ 4.6 s.
                If ZoneFrom.Lift.TimeDoorsOpen = 0 Then

                    'Calculate here the optimal persons inside to minimise the total time to exit
                    NrOfPeople = ZoneFrom.Width * ZoneFrom.Length * Options.Egress.MaxDensity
                    'Lift time
                    TimeToEmptyQ = NrOfPeople / (Options.Egress.DoorFlow.Crush * System.Math.Min(ZoneFrom.Width, ZoneFrom.Length)) * 1.5

                    ZoneLiftCar.Lift.TimeDoorsOpen = TimeToEmptyQ

                End If

                .Lift.TimeToMaxSpeed = ZoneFrom.Lift.TimeToMaxSpeed

                ReDim ZoneLiftCar.DeltaP(LastStep)
                ReDim ZoneLiftCar.DeltaD(LastStep)
                ReDim ZoneLiftCar.DeltaQueuing(LastStep)

            End With

            With TempA
                ReDim Preserve .AllZones(UBound(.AllZones) + 1)
                .AllZones(UBound(.AllZones)) = ZoneLiftCar
            End With

        Next

    End Sub
#End Region

#Region " Sort Zones by height "
    ''' <summary>
    ''' Sorts by Z in descending order: when x is higher than y, x comes first.
    ''' </summary>
    Private Function SortZoneByHeight(ByVal x As Zones, ByVal y As Zones) As Integer

        If y.Position.Z < x.Position.Z Then
            Return -1
        ElseIf y.Position.Z > x.Position.Z Then
            Return 1
        ElseIf y.Position.Z = x.Position.Z Then
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Never returns 0, and equal distances give 1, so the result is ascending by distance with no
    ''' stable order for ties.
    ''' </summary>
    Private Function CompareDistance(ByVal x As LandingDistance, ByVal y As LandingDistance) As Integer
        If x.distance >= y.distance Then
            Return 1
        Else
            Return -1
        End If
    End Function

#End Region

End Module
