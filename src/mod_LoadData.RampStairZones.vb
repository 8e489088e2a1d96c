' Expands the ramp and stair definitions held on a TTAMAnalysis into zones appended to its
' AllZones array. Each ramp becomes one zone with its geometry, exits and speed copied over. Each
' stair is split into one zone per landing, chained by internal exits and vents. Each stair also
' gets one natural vent in AllVents and one stair exit in AllExits, and every zone exit that named
' the stair as a whole is redirected to a single landing. Both routines grow arrays with ReDim
' Preserve, so the newest element is always at UBound, and both add one to the module-level
' TotalZones per appended zone.
Partial Module mod_LoadData


    ''' <summary>
    ''' Appends one Ramp-type zone per entry in TempA.AllRamps, in the order they are enumerated.
    ''' </summary>
    Private Sub GenerateRampZones(ByRef TempA As TTAMAnalysis)

        For Each R As Zones In TempA.AllRamps

            ' Grows AllZones by one, so every following UBound(TempA.AllZones) refers to the zone
            ' being built.
            ReDim Preserve TempA.AllZones(UBound(TempA.AllZones) + 1)
            TempA.AllZones(UBound(TempA.AllZones)) = New Zones(Options, True, False)

            ' Sizes the per-step arrays to an upper bound of AnalysisTime / TimeStepSmk, giving
            ' one slot more than the step count; for example 600 and 1 give indices 0 to 600.
            ReDim TempA.AllZones(UBound(TempA.AllZones)).DeltaP(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
            ReDim TempA.AllZones(UBound(TempA.AllZones)).DeltaD(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
            ReDim TempA.AllZones(UBound(TempA.AllZones)).DeltaQueuing(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)

            TempA.AllZones(UBound(TempA.AllZones)).Type = Zones.ZoneType.Ramp

            ' TotalZones is shared module state and counts every zone appended here, not just
            ' ramps.
            TotalZones = TotalZones + 1

            With R
                TempA.AllZones(UBound(TempA.AllZones)).Length = .Length
                TempA.AllZones(UBound(TempA.AllZones)).Width = .Width
                TempA.AllZones(UBound(TempA.AllZones)).Height = .Height
                TempA.AllZones(UBound(TempA.AllZones)).TreadWidth = .TreadWidth
                TempA.AllZones(UBound(TempA.AllZones)).SpinVert = .SpinVert
                TempA.AllZones(UBound(TempA.AllZones)).SpinHorz = .SpinHorz
                TempA.AllZones(UBound(TempA.AllZones)).Loops = .Loops
                TempA.AllZones(UBound(TempA.AllZones)).Position.X = .Position.X
                TempA.AllZones(UBound(TempA.AllZones)).Position.Y = .Position.Y
                TempA.AllZones(UBound(TempA.AllZones)).Position.Z = .Position.Z
                ' Exit and exit-reference lists are appended to the new zone's lists rather than
                ' replacing them.
                TempA.AllZones(UBound(TempA.AllZones)).ExitTo_.AddRange(.ExitTo_)
                TempA.AllZones(UBound(TempA.AllZones)).MyExits_Ref.AddRange(.MyExits_Ref)
                TempA.AllZones(UBound(TempA.AllZones)).RampSpeed = .RampSpeed
                TempA.AllZones(UBound(TempA.AllZones)).Name = .Name
            End With

        Next

    End Sub

    ''' <summary>
    ''' Splits each stair in TempA.AllStairs into S.Landings zones named Name_01, Name_02 and so on,
    ''' then wires their exits and vents and redirects outside references to the stair.
    ''' </summary>
    Private Sub GenerateStairZones(ByRef TempA As TTAMAnalysis)

        Dim Z As Zones
        Dim start, stp, ending As Integer

        For Each S As Zones In TempA.AllStairs

            ' A downward stair is walked from the top landing to landing 1, an upward one from 1
            ' to the top. start, ending and stp are reused later when landings are matched by
            ' height.
            If S.DirectionDown Then
                start = S.Landings
                ending = 1
                stp = -1
            Else
                start = 1
                ending = S.Landings
                stp = 1
            End If

            ' Landings are appended in walking order, so for a downward stair landing 1 ends up at
            ' UBound and for an upward stair the top landing does.
            For count As Integer = start To ending Step stp

                ReDim Preserve TempA.AllZones(UBound(TempA.AllZones) + 1)
                TempA.AllZones(UBound(TempA.AllZones)) = New Zones(Options, False, False)

                ReDim TempA.AllZones(UBound(TempA.AllZones)).DeltaP(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
                ReDim TempA.AllZones(UBound(TempA.AllZones)).DeltaD(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
                ReDim TempA.AllZones(UBound(TempA.AllZones)).DeltaQueuing(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)

                TempA.AllZones(UBound(TempA.AllZones)).Type = Zones.ZoneType.Stair

                TotalZones = TotalZones + 1

                TempA.AllZones(UBound(TempA.AllZones)).Area_Nett = S.Width * S.Length
                TempA.AllZones(UBound(TempA.AllZones)).Density = S.Density
                TempA.AllZones(UBound(TempA.AllZones)).InitialPopulation = S.InitialPopulation


                ' Every landing except the last one walked exits into the next landing in walking
                ' order; for example, landing 3 of a downward stair exits to Name_02.
                If count <> ending Then
                    Dim ED As New Exits.ExitData
                    ED.Offset = -1
                    ED.Direction = Exits.ExitData.OutsideDirection.Automatic
                    ED.ExitName = S.Name & "_InternalExit"
                    ED.ZoneName = S.Name & "_" & Format(count + stp, "00")
                    TempA.AllZones(UBound(TempA.AllZones)).ExitTo_.Clear()
                    TempA.AllZones(UBound(TempA.AllZones)).ExitTo_.Add(ED)
                Else
                    ' The last landing walked takes the stair's own exit list, so only it leads
                    ' out of the stair.
                    TempA.AllZones(UBound(TempA.AllZones)).ExitTo_ = S.ExitTo_
                End If

                ' Each landing gets an equal share of the stair height; for example, 12 m over 4
                ' landings gives 3 m.
                TempA.AllZones(UBound(TempA.AllZones)).Height = S.Height / S.Landings
                TempA.AllZones(UBound(TempA.AllZones)).Name = S.Name & "_" & Format(count, "00")
                TempA.AllZones(UBound(TempA.AllZones)).Position.X = S.Position.X
                TempA.AllZones(UBound(TempA.AllZones)).Position.Y = S.Position.Y
                ' Landing elevations step up from the stair base; with 3 m landings, landing 1
                ' sits at the base and landing 4 sits 9 m above it.
                TempA.AllZones(UBound(TempA.AllZones)).Position.Z = S.Position.Z + ((count - 1) * TempA.AllZones(UBound(TempA.AllZones)).Height)
                TempA.AllZones(UBound(TempA.AllZones)).t_preDist = S.t_preDist
                TempA.AllZones(UBound(TempA.AllZones)).WalkingSpeedDist = S.WalkingSpeedDist
                TempA.AllZones(UBound(TempA.AllZones)).Width = S.Width
                TempA.AllZones(UBound(TempA.AllZones)).Length = S.Length
                TempA.AllZones(UBound(TempA.AllZones)).ExitToStairLiftDirection = S.ExitToStairLiftDirection

            Next

            ' Adds one natural vent per stair that opens at time 0. Its vent and inlet areas are
            ' each half the plan area, and its soffit is at one landing height.
            ReDim Preserve TempA.AllVents(UBound(TempA.AllVents) + 1)
            TempA.AllVents(UBound(TempA.AllVents)) = New Vents(Options, False)

            With TempA.AllVents(UBound(TempA.AllVents))
                .Nat.IsAvailable = True
                .Nat.m2_vent = (S.Width * S.Length) / 2
                .Nat.m2_Inlet = (S.Width * S.Length) / 2
                .Nat.Coefficient = 0.5
                .Nat.Window = False
                .Nat.m_Soffit = S.Height / S.Landings
                .Nat.ActivationType = Vents.When_.Time
                .Nat.ActivationValue = 0
                .Name = S.Name & "_InternalVent"
            End With

            ' In both branches, each landing k gets a vent entry to landing k+1. The index
            ' arithmetic differs only because the append order differs.
            If S.DirectionDown Then

                For count As Integer = 0 To S.Landings - 2

                    Dim V As New Vents(Options, False)

                    V.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                    V.myLandE.VentName = S.Name & "_InternalVent"
                    V.myLandE.Offset = 0
                    ' Counting back from UBound in a downward stair moves from landing 1 upward,
                    ' so index UBound - count - 1 is the landing above.
                    V.myLandE.ZoneToVentName = TempA.AllZones(UBound(TempA.AllZones) - count - 1).Name

                    TempA.AllZones(UBound(TempA.AllZones) - count).MyVents_Ref.Add(S.Name & "_InternalVent:" & TempA.AllZones(UBound(TempA.AllZones) - count - 1).Name)
                    TempA.AllZones(UBound(TempA.AllZones) - count).MyVents.Add(V)

                Next

                ' The stair's own first vent is attached to the top landing, which was appended
                ' first here, at UBound - Landings + 1.
                If S.MyVents_Ref.Count > 0 Then

                    Dim V As New Vents(Options, False)

                    V.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                    V.myLandE.VentName = S.MyVents(0).myLandE.VentName
                    V.myLandE.Offset = 0
                    V.myLandE.ZoneToVentName = S.MyVents(0).myLandE.ZoneToVentName

                    TempA.AllZones(UBound(TempA.AllZones) - S.Landings + 1).MyVents_Ref = S.MyVents_Ref
                    TempA.AllZones(UBound(TempA.AllZones) - S.Landings + 1).MyVents.Add(V)
                End If

            Else

                ' In an upward stair UBound is the top landing, so the landing at UBound - count -
                ' 1 gets a vent to the one above it.
                For count As Integer = 0 To S.Landings - 2

                    Dim V As New Vents(Options, False)

                    V.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                    V.myLandE.VentName = S.Name & "_InternalVent"
                    V.myLandE.Offset = 0
                    V.myLandE.ZoneToVentName = TempA.AllZones(UBound(TempA.AllZones) - count).Name

                    TempA.AllZones(UBound(TempA.AllZones) - count - 1).MyVents_Ref.Add(S.Name & "_InternalVent:" & TempA.AllZones(UBound(TempA.AllZones) - count).Name)
                    TempA.AllZones(UBound(TempA.AllZones) - count - 1).MyVents.Add(V)

                Next

                ' For an upward stair the top landing is the last appended, at UBound.
                If S.MyVents_Ref.Count > 0 Then

                    Dim V As New Vents(Options, False)

                    V.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                    V.myLandE.VentName = S.MyVents(0).myLandE.VentName
                    V.myLandE.Offset = 0
                    V.myLandE.ZoneToVentName = S.MyVents(0).myLandE.ZoneToVentName

                    TempA.AllZones(UBound(TempA.AllZones)).MyVents_Ref = S.MyVents_Ref
                    TempA.AllZones(UBound(TempA.AllZones)).MyVents.Add(V)

                End If

            End If

            ' Adds one stair exit named like the internal exits above, with the tread width and a
            ' direction flag taken from the stair direction.
            Dim nE As New Exits(Options, Nothing, TempA)
            nE.ExitType = TSAM.Exits.Type.Stair
            nE.Name = S.Name & "_InternalExit"
            nE.Width = S.TreadWidth
            nE.SetExits(TSAM.Exits.Type.Stair, S.TreadWidth, Not S.DirectionDown)

            ReDim Preserve TempA.AllExits(UBound(TempA.AllExits) + 1)
            TempA.AllExits(UBound(TempA.AllExits)) = nE

            ' Scans every zone, including the new landings, for exits that target the stair by its
            ' bare name.
            For Each Z In TempA.AllZones

                Dim E As New Exits.ExitData

ex:

                For Each E In Z.ExitTo_

                    ' Matching compares against the upper-cased stair name, so only ZoneName
                    ' values already held in upper case match.
                    If E.ZoneName = UCase(S.Name) Then

                        Dim Candidates As New List(Of LandingDistance)

                        ' Builds one candidate per landing with the height difference between zone
                        ' Z and that landing. All landings of this stair share the height of the
                        ' last appended zone.
                        For cnt As Integer = start To ending Step stp
                            Dim Candidate As LandingDistance
                            Candidate.distance = Math.Abs(Z.Position.Z - (S.Position.Z + ((cnt - 1) * TempA.AllZones(UBound(TempA.AllZones)).Height)))
                            Candidate.Landing = cnt
                            Candidates.Add(Candidate)
                        Next

                        ' The landing ranked first by CompareDistance becomes the exit target.
                        Candidates.Sort(AddressOf CompareDistance)

                        ' No candidates exist when Landings is below 1, and then this zone's exits
                        ' are left unchanged.
                        If Candidates.Count = 0 Then Exit For

                        Dim Ed2 As New Exits.ExitData

                        Ed2.Offset = -1
                        Ed2.Direction = Exits.ExitData.OutsideDirection.Automatic
                        Ed2.ExitName = E.ExitName
                        Ed2.ZoneName = UCase(S.Name & "_" & Format(Candidates.Item(0).Landing, "00"))

                        ' The matching exit is replaced by a copy that points at the chosen
                        ' landing, for example NAME_02.
                        Z.ExitTo_.Remove(E)

                        Z.ExitTo_.Add(Ed2)


                        ' The list has just changed, so the scan of Z.ExitTo_ starts over.
                        ' Replaced entries no longer equal the bare stair name, so the restarts
                        ' end once none remain.
                        GoTo ex

                    End If

                Next

            Next

        Next

    End Sub

End Module
