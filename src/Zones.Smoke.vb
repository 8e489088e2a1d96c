Imports System.Math
''' <summary>
''' The zone's smoke: a hot layer under the ceiling filled by the fire plume and by smoke from
''' other zones, and emptied by the open vents. smk(t) holds the layer at each smoke step.
''' </summary>
Partial Public Class Zones

    <Serializable()> Public Structure SmokeData
        Public K As Single 'Layer temperature (Kelvin)
        Public m As Single 'Layer interface height above the floor (m)
        Public m3 As Single
        Public kg_smoke As Single 'Layer gas mass
        Public kg_part As Single
        Public kg_CO As Single
        Public Vis_Ref As Single
        Public Vis_Emit As Single
        Public Plu_mass As Single
        Public Plu_Temp_Av As Single
        Public Plu_Axial_Av As Single
        Public kW_m2_Rad As Single
        Public SmkVented As Single
        Public NumExtractPoints As Single
    End Structure
    Public smk() As SmokeData
    Public smk_t As SmokeData
    Public LowestLayerDepth As Single = Single.MaxValue
    ' Smoke handed over by other zones' vents, taken into the layer on this zone's next step.
    Private SmkIn_kg, SmkIn_kJ, SmkIn_Part, SmkIn_CO As Single

    Private Const g As Single = 9.81
    Private Const Km As Single = 7600 'Mass extinction coefficient of smoke (m2/kg)
    Private Const VisMax As Single = 100

    Public Sub s_LayerCalc(ByVal t As Integer)
        Dim dt As Single = Options.Analysis.TimeStepSmk
        Dim Ta As Single = Options.Smoke.T_amb + 273
        Dim cp As Single = Options.Smoke.Cp_smk
        Dim A As Single = Area_Nett
        If A <= 0 Then A = Length * Width
        If t = 1 Then
            ' Step 0: clear air at ambient, the interface at the ceiling.
            smk(0) = New SmokeData
            smk(0).K = Ta : smk(0).m = Height : smk(0).Vis_Ref = VisMax : smk(0).Vis_Emit = VisMax
            smk(0).Plu_Temp_Av = Options.Smoke.T_amb : smk(0).Plu_Axial_Av = Options.Smoke.T_amb
            smk_t = smk(0)
            LowestLayerDepth = Height
        End If
        Dim s As SmokeData = smk(t - 1)
        s.Plu_mass = 0 : s.Plu_Temp_Av = Options.Smoke.T_amb : s.Plu_Axial_Av = Options.Smoke.T_amb
        s.SmkVented = 0 : s.NumExtractPoints = 0
        If A <= 0 Or Height <= 0 Then smk(t) = s : smk_t = s : Exit Sub
        Dim rho_a As Single = Rho(Ta)

        'FIRE AND PLUME ENTRAINMENT (Heskestad) AT THE INTERFACE
        Dim Qc, m_fuel, part, CO As Single
        If Not MyHRR Is Nothing Then
            With MyHRR
                ' A fire set off by temperature or visibility is tested again each step until it
                ' starts.
                If .UserData And .ActivationType <> HRRS.When_.Time And .DelayedActivationTime_Sec = 1000000 Then .GrowFire(t, 0)
                If Not .Fire(t) Is Nothing Then
                    Dim F As HRRS.FireData = .Fire(t)
                    Qc = F.Qp
                    If .kJ_kg > 0 Then m_fuel = F.Q / .kJ_kg
                    part = F.m_smk_Part : CO = F.m_smk_CO
                    If Qc > 0 And s.m > 0 Then
                        Dim z0 As Single = 0.083 * F.Q ^ 0.4 - 1.02 * F.Dia
                        Dim z As Single = s.m
                        If z > F.m_height And z > z0 Then
                            s.Plu_mass = 0.071 * Qc ^ (1 / 3) * (z - z0) ^ (5 / 3) + 0.0018 * Qc
                            s.Plu_Axial_Av = Min(9.1 * (Ta / (g * cp * cp * rho_a * rho_a)) ^ (1 / 3) * Qc ^ (2 / 3) * (z - z0) ^ (-5 / 3), 900) + Options.Smoke.T_amb
                        Else
                            s.Plu_mass = 0.0056 * Qc * z / Max(F.m_height, z)
                            s.Plu_Axial_Av = 900 + Options.Smoke.T_amb
                        End If
                        s.Plu_Temp_Av = Min(Options.Smoke.T_amb + Qc / (s.Plu_mass * cp), s.Plu_Axial_Av)
                    End If
                End If
            End With
        End If

        'VENTS: OPEN BY THEIR RULE, THEN WHAT THEY TAKE FROM THE LAYER
        Dim M As Single = s.kg_smoke
        Dim E As Single = M * cp * s.K
        Dim Depth As Single = Height - s.m
        Dim rho_l As Single = Rho(s.K)
        Dim th As Single = s.K - Ta
        Dim m_out, air_in As Single
        Dim Sent As New List(Of KeyValuePair(Of Vents, Single))
        For Each v In MyVents
            With v
                If .myLandE.myExit Is Nothing Then
                    If Not .IsVenting And ((.Nat.IsAvailable AndAlso VentOpens(.Nat.ActivationType, .Nat.ActivationValue, t)) Or (.Mech.IsAvailable AndAlso VentOpens(.Mech.ActivationType, .Mech.ActivationValue, t))) Then
                        .IsVenting = True
                        If Not .MyReciprocalVent Is Nothing Then .MyReciprocalVent.IsVenting = True
                    End If
                    .VentOnOff_Log(t) = .IsVenting
                End If
                If Not .IsVenting Or M <= 0 Or th <= 0 Then Continue For
                Dim mv As Single = 0
                If .Nat.IsAvailable And .Nat.m_Height > 0 And .Nat.Window Then
                    ' Wall opening: the neutral plane N balances smoke out above it with air in
                    ' below it (found by halving, Maxit times).
                    Dim hs As Single = .Nat.m_Soffit, hb As Single = .Nat.m_Soffit - .Nat.m_Height
                    Dim zl As Single = Max(s.m, hb)
                    If s.m < hs Then
                        Dim W As Single = .Nat.m2_vent / .Nat.m_Height
                        Dim Cout As Single = .Nat.Coefficient * W * Sqrt(2 * rho_l * g * (rho_a - rho_l))
                        Dim Cin As Single = .Nat.Coefficient * W * Sqrt(2 * rho_a * g * (rho_a - rho_l))
                        Dim N, lo As Single, hi As Single = hs
                        lo = zl
                        For i As Integer = 1 To Options.Smoke.Maxit
                            N = (lo + hi) / 2
                            If Cout * (2 / 3) * (hs - N) ^ 1.5 > Cin * ((2 / 3) * (N - zl) ^ 1.5 + (N - zl) ^ 0.5 * (zl - hb)) Then lo = N Else hi = N
                        Next
                        mv = Cout * (2 / 3) * (hs - N) ^ 1.5
                        Dim inL As Single = Cin * (2 / 3) * (N - zl) ^ 1.5
                        If Options.Smoke.HorizontalEntrainment Then air_in += inL
                        .Nat.NPP(t) = N - hb
                        SetFlow(.Nat.VentFlow, 0, t, hs - N, N - hb, mv / (rho_l * W * (hs - N) + 0.000001))
                        SetFlow(.Nat.VentFlow, 1, t, N - zl, zl - hb, -inL / (rho_a * W * (N - zl) + 0.000001))
                        SetFlow(.Nat.VentFlow, 2, t, zl - hb, 0, -Cin * (N - zl) ^ 0.5 / (rho_a * W))
                    End If
                ElseIf .Nat.IsAvailable Then
                    ' Roof vent: buoyant outflow through the vent against the inlet area.
                    Dim d As Single = If(.Nat.m_Soffit > 0, .Nat.m_Soffit, Height) - s.m
                    Dim r2 As Single = 0
                    If .Nat.m2_Inlet > 0 Then r2 = (.Nat.m2_vent / .Nat.m2_Inlet) ^ 2
                    If d > 0 Then mv = rho_a * .Nat.Coefficient * .Nat.m2_vent * Sqrt(2 * g * d * th * Ta) / Sqrt(s.K * (s.K + r2 * Ta))
                End If
                If .Mech.IsAvailable Then
                    ' Extract: each point takes at most 4.16 d^5/2 (dT/Ta)^1/2 m3/s of smoke before
                    ' it draws air up through the layer (plugholing).
                    Dim d As Single = If(.Mech.m_Height > 0, .Mech.m_Height, Height) - s.m
                    If d > 0 Then
                        Dim Vmax As Single = 4.16 * d ^ 2.5 * Sqrt(th / Ta)
                        s.NumExtractPoints += Ceiling(.Mech.m3s_vent / Vmax)
                        Dim V_smk As Single = .Mech.m3s_vent
                        If .Mech.NumperOfExtractPoints > 0 Then V_smk = Min(V_smk, .Mech.NumperOfExtractPoints * Vmax)
                        s.SmkVented += V_smk * rho_l
                        m_out += V_smk * rho_l
                        .MassVented += V_smk * rho_l * dt
                    End If
                End If
                If mv > 0 Then
                    s.SmkVented += mv : m_out += mv
                    Sent.Add(New KeyValuePair(Of Vents, Single)(v, mv))
                End If
            End With
        Next
        ' No more can leave in a step than the layer holds.
        Dim fr As Single = 1
        If m_out * dt > M Then fr = M / (m_out * dt)
        s.SmkVented *= fr

        'LAYER MASS, ENERGY, SMOKE AND CO
        Dim Vent_Frac As Single = 0
        If M > 0 Then Vent_Frac = Min(m_out * fr * dt / M, 1)
        For Each kv In Sent
            Dim mv As Single = kv.Value * fr
            kv.Key.MassVented += mv * dt
            If Not kv.Key.VentTo Is Nothing AndAlso Not kv.Key.VentTo.isOutside Then
                kv.Key.VentTo.s_ReceiveSmoke(kv.Key, mv, s, Ta, dt, Vent_Frac * kv.Value / m_out)
            End If
        Next
        Dim Q_rad As Single
        If Options.Smoke.RadLoss Then Q_rad = s.kW_m2_Rad * (2 * A + 2 * (Length + Width) * Depth)
        M += (s.Plu_mass + m_fuel + air_in - m_out * fr) * dt + SmkIn_kg
        E += (s.Plu_mass * cp * Ta + Qc + air_in * cp * Ta - m_out * fr * cp * s.K - Q_rad) * dt + SmkIn_kJ
        s.kg_part = s.kg_part * (1 - Vent_Frac) + part + SmkIn_Part
        s.kg_CO = s.kg_CO * (1 - Vent_Frac) + CO + SmkIn_CO
        SmkIn_kg = 0 : SmkIn_kJ = 0 : SmkIn_Part = 0 : SmkIn_CO = 0
        If M <= 0 Or E <= 0 Then
            M = 0 : s.K = Ta : s.kg_part = 0 : s.kg_CO = 0
        Else
            s.K = Max(E / (M * cp), Ta)
        End If
        If Not MyHRR Is Nothing Then
            With MyHRR.Spk
                ' Once the sprinklers are on: smoke held at C_smk and the layer dragged down to
                ' 80% of the height.
                If .Availible And .Activated And t * dt >= .SpkActivationTime And M > 0 Then
                    If .LimitSmkTemp And s.K > .C_smk + 273 Then s.K = Max(.C_smk + 273, Ta)
                    If .DropLayer And Not .LayerHasDroped Then
                        Dim E2 As Single = cp * rho_a * Ta * 0.8 * A * Height
                        If E2 > M * cp * s.K Then
                            M += (E2 - M * cp * s.K) / (cp * Ta)
                            s.K = E2 / (M * cp)
                        End If
                        .LayerHasDroped = True
                    End If
                End If
            End With
        End If
        ' Ideal gas at the ambient pressure; a layer that fills the zone spills the excess.
        s.m3 = M / Rho(s.K)
        If s.m3 > A * Height Then
            Dim k As Single = A * Height / s.m3
            M *= k : s.kg_part *= k : s.kg_CO *= k
            s.m3 = A * Height
        End If
        s.kg_smoke = M
        s.m = Height - s.m3 / A

        'VISIBILITY (3 m or 8 m over the extinction coefficient) AND RADIATION
        Dim Kext As Single = 0
        If s.m3 > 0 Then Kext = Km * s.kg_part / s.m3
        If Kext > 0 Then
            s.Vis_Ref = Min(3 / Kext, VisMax) : s.Vis_Emit = Min(8 / Kext, VisMax)
        Else
            s.Vis_Ref = VisMax : s.Vis_Emit = VisMax
        End If
        s.kW_m2_Rad = (1 - Exp(-Kext * (Height - s.m))) * 0.0000000567 * (s.K ^ 4 - Ta ^ 4) / 1000

        smk(t) = s
        smk_t = s
        If s.m < LowestLayerDepth Then LowestLayerDepth = s.m
        If Not MyHRR Is Nothing Then
            If Not MyHRR.FlashedOver Then MyHRR.CalcFlashOver(t, Me)
        End If
    End Sub

    ''' <summary>
    ''' Takes smoke vented from another zone. Through a window it rises as a spill plume to this
    ''' layer, entraining air on the way (Nat.PlumeType picks the correlation).
    ''' </summary>
    Private Sub s_ReceiveSmoke(ByVal v As Vents, ByVal mv As Single, ByVal From As SmokeData, ByVal Ta As Single, ByVal dt As Single, ByVal Frac As Single)
        Dim cp As Single = Options.Smoke.Cp_smk
        Dim Mt As Single = mv
        With v.Nat
            ' Rise from the spill edge to this zone's interface (the ceiling before its first step).
            Dim z As Single = Position.Z + If(smk_t.K = 0, Height, smk_t.m) - (v.Position.Z + .m_Height)
            If .Window And z > 0 Then
                Dim Q As Single = mv * cp * (From.K - Ta)
                Dim H As Single = If(.BalHeight > 0, .BalHeight, .m_Soffit)
                Select Case .PlumeType
                    Case 3
                        Dim aw As Single = 2.4 * .m2_vent ^ 0.4 * .m_Height ^ 0.2 - 2.1 * .m_Height
                        Mt = 0.68 * (.m2_vent * .m_Height ^ 0.5) ^ (1 / 3) * Max(z + aw, 0) ^ (5 / 3) + 1.59 * .m2_vent * .m_Height ^ 0.5
                    Case 4
                        Mt = 0.36 * (Q * If(.ChannellingScreenWidth > 0, .ChannellingScreenWidth, v.Width) ^ 2) ^ (1 / 3) * (z + 0.25 * H)
                    Case Else
                        Mt = 0.36 * (Q * (v.Width + .BalDepth) ^ 2) ^ (1 / 3) * (z + 0.25 * H)
                End Select
                If .Adherred Then Mt = mv + (Mt - mv) / 2
                Mt = Max(Mt, mv)
            End If
        End With
        SmkIn_kg += Mt * dt
        SmkIn_kJ += (mv * cp * From.K + (Mt - mv) * cp * Ta) * dt
        SmkIn_Part += From.kg_part * Frac
        SmkIn_CO += From.kg_CO * Frac
    End Sub

    Private Function VentOpens(ByVal Type As Vents.When_, ByVal Value As Single, ByVal t As Integer) As Boolean
        Select Case Type
            Case Vents.When_.Time : Return t * Options.Analysis.TimeStepSmk >= Value
            Case Vents.When_.Temperature : Return smk_t.K >= Value + 273
            Case Vents.When_.Visibility : Return smk_t.K > 0 And smk_t.Vis_Ref <= Value
            Case Vents.When_.Sprinkers : Return Not MyHRR Is Nothing AndAlso MyHRR.Spk.Activated And t * Options.Analysis.TimeStepSmk >= MyHRR.Spk.SpkActivationTime
        End Select
    End Function

    Private Sub SetFlow(ByVal Flow(,) As Vents.NaturalVents.aventFlow, ByVal i As Integer, ByVal t As Integer, ByVal Depth As Single, ByVal Bottom As Single, ByVal Vel As Single)
        Flow(i, t).Depth = Depth : Flow(i, t).Bottom = Bottom : Flow(i, t).Length = Vel
    End Sub

    ''' <summary>Gas density (kg/m3) at K kelvin and the ambient pressure.</summary>
    Private Function Rho(ByVal K As Single) As Single
        With Options.Smoke
            Return .P * .MW_smk / (1000 * .Rg * K)
        End With
    End Function

    ''' <summary>
    ''' Adds the egress interval's CO dose (Purser FED, K_Incap ppm^1.036 min / 30) to each person
    ''' whose head is in the layer, and marks who is incapacitated, killed or in thick smoke.
    ''' </summary>
    Public Sub t_AddDose(ByVal t As Integer)
        Dim te As Integer = Options.Analysis.TimeStepEgressInteger
        Dim s As SmokeData = smk(t)
        For Each p In Population
            With p
                Dim FED As Single = 0
                If t - te >= 0 Then FED = .t(t - te).Hazard.CO_FED
                If s.m3 > 0 And s.m < .General.Height Then
                    Dim ppm As Single = s.kg_CO / s.m3 / Rho(s.K) * Options.Smoke.MW_smk / 28 * 1000000.0
                    FED += Options.Tenability.K_Incap * ppm ^ 1.036 * te * Options.Analysis.TimeStepSmk / 60 / 30
                    If s.K > Options.Tenability.MaxSmkTemp + 273 Then .Tenability.Incapacitated = True
                    If s.Vis_Ref < Options.Tenability.MinimumVisibityInjury Then .Tenability.WalkedThroughLowVisSmk = True
                End If
                If s.kW_m2_Rad > Options.Tenability.MaxRadiationFlux Then .Tenability.Incapacitated = True
                If .Tenability.FED_max > 0 And FED >= .Tenability.FED_max Then .Tenability.Incapacitated = True
                If .Tenability.FED_max > 0 And FED >= .Tenability.FED_max * Options.Tenability.FED_Lethal Then .Tenability.Fatal = True
                .t(t).Hazard.CO_FED = FED
                .t(t).Hazard.Rad = s.kW_m2_Rad
                .t(t).Incapcitated = .Tenability.Incapacitated
            End With
        Next
    End Sub

End Class
