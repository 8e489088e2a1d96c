' Builds a per-time-step record of a fire in the Fire array, which the constructor sizes from
' AnalysisTime / TimeStepSmk. One of three GrowFire overloads fills it: interpolating a time/value
' file, computing steady or t-squared growth once an activation condition is met, or copying a
' supplied list. Each step then derives Qp from ConvPortion, cumulative kJ_Burnt, burning area,
' equivalent diameter, flame height (Luminous) and smoke particulate and CO mass (AddMassSmkCO).
' The parametric and list overloads also call Calc_Sprinklers, which can hold Q at its value when
' the sprinkler activated. CalcFlashOver flags flashover from the zone's smoke temperature,
' decides ventilation control and can regrow the fire from that step. Fields such as kJ_Burnt,
' FireOn, DecayPhase, Spk and InitiatedTime carry over between calls, so the order of calls
' changes results.
Imports System.Math
Imports System.IO

<System.Serializable()> Public Class HRRS
    ''' <summary>
    ''' Supplies AnalysisTime and TimeStepSmk, which size Fire and bound every time loop, plus the
    ''' smoke constants used per step.
    ''' </summary>
    Dim Options As TTAMdataCls_00.cls_Options
    Public Name As String
    Public m2_Max As Single
    ''' <summary>
    ''' Largest Fire(t).m2 reached by any growth routine; it only ever increases.
    ''' </summary>
    Public m2_MaxOverTime As Single
    Public Q_UnitArea As Single
    Public Growing As Boolean 'User picks - used with finite data records
    Public Alpha As Single
    Public Alpha_Text As String
    ''' <summary>
    ''' Stays -1 until the first step with Q &gt; 0, then holds that step's time in seconds.
    ''' </summary>
    Public InitiatedTime As Single
    Public Manual_Flashover As Boolean
    Public Manual_FlashTime_Sec As Single
    Public FlashedOver As Boolean
    Public FlashedOverTime As Single
    Public VentilationCtled As Boolean
    Public kg_m2 As Single
    Public kJ_kg As Single
    Public MaxBurnRate As Single
    <System.Serializable()> Structure Sprinklers
        Public Availible As Boolean
        Public C_activation As Single 'Activation Temperature (ambient)
        Public RTI As Single
        Public m_Vert As Single 'Meters
        Public m_Hori As Single
        Public LimitSmkTemp As Boolean 'Visibility = 5m
        Public C_smk As Single
        Public LimitHRR As Boolean
        Public Temp As Single
        Public Q_Limited As Single
        Public Activated As Boolean
        Public SpkActivationTime As Single
        Public CeilingJetTempActivationK As Single 'Temp IN KELVIN when spk activated
        Public DropLayer As Boolean 'Used to decide if any of setup should be done.
        Public LayerHasDroped As Boolean
    End Structure
    Public Spk As Sprinklers
    Public FilePath As String
    Public UserData As Boolean
    Public BuildingQRAData As Boolean
    Public dQ As List(Of Single)
    Public DiscountExitDistance As String
    Public Enum When_
        Time = 0
        Temperature = 1
        Visibility = 2
    End Enum
    ''' <summary>
    ''' Selects how ActivationValue is read: Temperature in degrees C (compared against the zone
    ''' smoke K minus 273), Time in seconds, or Visibility compared against Vis_Ref.
    ''' </summary>
    Public ActivationType As When_
    Public ActivationValue As Single
    Public MyZone As Zones
    Public kJ_Remaining As Single
    Public kJ_Burnt As Single
    ''' <summary>
    ''' Burnt energy after which DecayPhase is switched on; GrowFire replaces a zero with +Infinity
    ''' so decay never starts.
    ''' </summary>
    Public kJ_EndofSS As Single
    Public DecayPhase As Boolean
    Public FireStopTime As Single
    Public DecayDuration As Single
    Public DecayRate As Single
    <System.Serializable()> Class FireData
        Public Q As Single
        Public Qp As Single
        Public m2 As Single
        Public Dia As Single
        Public kg As Single
        Public m_height As Single
        Public kJ_Burnt As Single
        Public m_smk_Part As Single
        Public m_smk_CO As Single
        Public CeilingJetVel As Single
        Public CeilingJetTemp As Single
        Public SpkTemp As Single
    End Class
    Public UseZoneArea As Boolean
    ''' <summary>
    ''' One entry per smoke time step; index t stands for time t * TimeStepSmk.
    ''' </summary>
    Public Fire() As FireData
    <System.Serializable()> Structure FireSetupData
        Public FireName As String
        Public Automatic As Boolean
        Public RndLocation As Boolean
        Public x As Single
        Public y As Single
    End Structure
    <System.Serializable()> Structure Point_
        Public X As Single
        Public Y As Single
        Public Z As Single
    End Structure
    Public Position As Point_
    ''' <summary>
    ''' Defaults to 1000000 s so parametric growth writes no step until an activation case lowers
    ''' it.
    ''' </summary>
    Public DelayedActivationTime_Sec As Single

    Public Sub New(ByVal Options_ As TTAMdataCls_00.cls_Options, ByVal aZone As Zones)
        Options = Options_
        ' The quotient is the upper bound, so there are quotient + 1 entries; 600 s at 0.5 s gives
        ' indices 0 to 1200.
        ReDim Fire(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
        MyZone = aZone
        Me.InitiatedTime = -1
        Me.DiscountExitDistance = "0"
        Me.DelayedActivationTime_Sec = 1000000
    End Sub
    ''' <summary>
    ''' Becomes True once the activation condition is met; from then on GrowFire(t, ...) neither
    ''' clears Fire nor re-tests activation.
    ''' </summary>
    Private FireOn As Boolean
    Public Sub CalcFlashOver(ByVal t As Integer, ByVal aZone As Zones)
        With aZone
            ' 550 + 273 K is 550 degrees C, tested against the zone's current smoke state smk_t
            ' rather than a stored step.
            If .smk_t.K > 550 + 273 Then 'if flash over based on temperature.
                ' With flashover modelling off the call returns before any field changes.
                If Me.Options.Smoke.ModelFlashover = False Then
                    Exit Sub
                Else
                    Me.FlashedOver = True
                End If
                ' Rewritten on every call while the layer stays above the threshold, so it tracks
                ' the latest such step.
                Me.FlashedOverTime = t * Me.Options.Analysis.TimeStepSmk

                Dim m2_vent_total As Single
                Dim height As Single
                Dim L_divide_H As Single
                Dim L_LongSide As Boolean
                ' Only available window vents count. L_divide_H sums area / height, so
                ' m2_vent_total / L_divide_H below is an area-weighted height: vents of 2 m2 at 1
                ' m and 4 m2 at 2 m give 6 / 4 = 1.5 m. L_LongSide keeps the last qualifying
                ' vent's value.
                For Each aVent In aZone.MyVents
                    If aVent.Nat.IsAvailable And aVent.Nat.Window Then
                        m2_vent_total += aVent.Nat.m2_vent
                        L_divide_H += (aVent.Nat.m2_vent / aVent.Nat.m_Height)
                        L_LongSide = aVent.Nat.LongSide
                    End If
                Next


                'OPen area to wall total area fraction
                Dim TotalSurfaceArea As Single = 2 * (aZone.Length * aZone.Width + (aZone.Width + aZone.Length) * aZone.Height)
                ' Box surface area of the zone minus the open vent area.
                Dim WallTotal As Single = TotalSurfaceArea - m2_vent_total

                Dim W_L_R As Single
                ' The ratio is at least 1 when the vent is on the long side and at most 1
                ' otherwise; a 10 by 5 zone gives 2 or 0.5.
                If L_LongSide = True Then
                    W_L_R = Math.Max(aZone.Width / aZone.Length, aZone.Length / aZone.Width)
                Else
                    W_L_R = Math.Min(aZone.Width / aZone.Length, aZone.Length / aZone.Width)
                End If
                ' With no window vents the height falls back to 0.01, but m2_vent_total is then 0,
                ' so m_Flashover is 0.
                If L_divide_H > 0 Then
                    height = m2_vent_total / L_divide_H
                Else : height = 0.01
                End If

                Dim m_Flashover As Single = 0.02 * Math.Sqrt(WallTotal * W_L_R * m2_vent_total * (height ^ 0.5))
                Dim mf_fire As Single
                ' Fuel-controlled burn rate is total fuel mass over a burn time, 1200 s when
                ' t_FuelBedCtl is not positive: 10 m2 at 24 kg/m2 gives 240 / 1200 = 0.2 kg/s.
                If Me.Options.Smoke.t_FuelBedCtl > 0 Then
                    mf_fire = Me.m2_Max * Me.kg_m2 / Me.Options.Smoke.t_FuelBedCtl
                Else
                    mf_fire = Me.m2_Max * Me.kg_m2 / 1200
                End If
                ' Ventilation control makes AddMassSmkCO use the _Vent yields instead of the _Fuel
                ' yields.
                If m_Flashover < mf_fire Then
                    Me.VentilationCtled = True
                Else : Me.VentilationCtled = False
                End If
                Me.DecayPhase = False
                Me.DecayRate = 0.0
                ' The lesser rate becomes FlashedOverMf in GrowFire, where it is multiplied by
                ' kJ_kg and capped at m2_Max * Q_UnitArea.
                Me.MaxBurnRate = Math.Min(mf_fire, m_Flashover)
                ' Only user-data fires are regrown, from step t onward, using the parametric
                ' overload with the decay state just cleared.
                If Me.UserData And Me.DecayPhase = False Then GrowFire(t, MaxBurnRate)

            End If

        End With
    End Sub
    ''' <summary>
    ''' Builds the fire from a tab-separated file of time (s) and HRR (kW) rows. Rows without two
    ''' numeric first fields, such as headers and blank lines, are skipped.
    ''' </summary>
    Public Sub GrowFire(ByVal aFilePath As String)
        ' A missing file shows a message and leaves Fire and all totals unchanged.
        If My.Computer.FileSystem.FileExists(aFilePath) = False Then
            MsgBox("Could not find fire file - " & aFilePath, MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim StepsInSegment As Single
        Dim AllT As New List(Of Single)
        Dim AllQ As New List(Of Single)
        Dim Fields() As String
        Dim FT, FV, FTn, FVn As Single


        Using FR As New StreamReader(aFilePath)
            Do Until FR.EndOfStream
                Fields = Split(FR.ReadLine, vbTab)
                ' UBound > 0 means the row split into at least two fields.
                If UBound(Fields) > 0 AndAlso IsNumeric(Fields(0)) AndAlso IsNumeric(Fields(1)) Then
                    AllT.Add(CSng(Fields(0)))
                    AllQ.Add(CSng(Fields(1)))
                End If
            Loop
        End Using

        With Me
            ' Defaults apply only when the field is still zero, so values set beforehand are kept.
            If .kJ_kg = 0 Then .kJ_kg = 18000
            If .Q_UnitArea = 0 Then .Q_UnitArea = 500 'kW/m2
            ' Every step gets a fresh FireData, so steps past the last data point keep Q = 0.
            For i As Integer = 0 To Me.Options.Analysis.AnalysisTime / Me.Options.Analysis.TimeStepSmk
                Me.Fire(i) = New HRRS.FireData
            Next
            For t As Integer = 0 To Me.Options.Analysis.AnalysisTime / Me.Options.Analysis.TimeStepSmk
                ' The segment is always the first two remaining points; with fewer than two data
                ' rows AllT(1) throws, and this overload has no handler.
                FT = AllT(0)
                FV = AllQ(0)
                FTn = AllT(1)
                FVn = AllQ(1)

                ' Number of steps between the two points. With (0 s, 0 kW), (60 s, 1000 kW) and a
                ' 1 s step, StepsInSegment = 60 and the steps get 16.7, 33.3 … 1000 kW. A segment whose StepsInSegment
                ' rounds below 1 writes nothing.
                StepsInSegment = (FTn - FT) / Options.Analysis.TimeStepSmk

                For t_ As Integer = 1 To StepsInSegment
                    ' Stops writing once the cursor passes the last Fire index.
                    If t > Me.Options.Analysis.AnalysisTime / Me.Options.Analysis.TimeStepSmk Then Exit For
                    .Fire(t).Q = FV + (FVn - FV) * (t_ / StepsInSegment)
                    .Fire(t).Qp = .Fire(t).Q * Me.Options.Smoke.ConvPortion
                    ' Q in kW times the step in seconds gives kJ, summed into the running total.
                    .kJ_Burnt += .Fire(t).Q * Me.Options.Analysis.TimeStepSmk
                    .Fire(t).kJ_Burnt = .kJ_Burnt
                    ' 1000 kW at 500 kW/m2 gives 2 m2.
                    .Fire(t).m2 = .Fire(t).Q / .Q_UnitArea
                    If .Fire(t).m2 > .m2_MaxOverTime Then .m2_MaxOverTime = .Fire(t).m2
                    ' Diameter of a circle of that area: 2 m2 gives 2 * sqrt(2 / PI) = 1.60 m.
                    .Fire(t).Dia = ((.Fire(t).m2 / PI) ^ 0.5) * 2

                    ' Luminous needs Dia and Qp already set for this step, and AddMassSmkCO needs
                    ' Q, so both run after them.
                    Call Luminous(t)
                    Call AddMassSmkCO(t)

                    If .Fire(t).Q > 0 And .InitiatedTime = -1 Then
                        .InitiatedTime = t * Me.Options.Analysis.TimeStepSmk
                    End If
                    t += 1
                Next
                t -= 1
                AllT.RemoveAt(0)
                AllQ.RemoveAt(0)
                ' Leaves once only the final point remains; the outer loop bound ends it if the
                ' data outrun the analysis time.
                If AllT.Count < 2 Then Exit For
            Next
        End With
    End Sub
    Public Sub GrowFire(ByVal t As Integer, ByVal FlashedOverMf As Single)
        Dim rnd As New Random
        Try
            ' Until activation, each call clears every Fire entry and re-tests the activation
            ' condition at step t.
            If Me.FireOn = False Then
                For i As Integer = 0 To Me.Options.Analysis.AnalysisTime / Me.Options.Analysis.TimeStepSmk
                    Me.Fire(i) = New HRRS.FireData
                Next


                Select Case Me.ActivationType
                    Case When_.Temperature
                        ' Compares the zone's smoke temperature at step t, in K, with
                        ' ActivationValue taken as degrees C.
                        If Me.MyZone.smk(t).K >= Me.ActivationValue + 273 Then
                            Me.DelayedActivationTime_Sec = t * Options.Analysis.TimeStepSmk
                            Me.FireOn = True
                        End If
                    Case When_.Time
                        ' Time activation fires on the first call, with growth starting at
                        ' ActivationValue seconds.
                        Me.DelayedActivationTime_Sec = Me.ActivationValue
                        Me.FireOn = True
                    Case When_.Visibility
                        ' Visibility activation is skipped for the first two steps and uses the
                        ' zone's current smoke state.
                        If t > 1 Then
                            If Me.MyZone.smk_t.Vis_Ref <= Me.ActivationValue Then
                                Me.DelayedActivationTime_Sec = t * Options.Analysis.TimeStepSmk
                                Me.FireOn = True
                            End If
                        End If
                End Select

            End If

            ' Overrides m2_Max with the zone floor area, which also changes the area cap and total
            ' fuel below.
            If Me.UseZoneArea Then
                Me.m2_Max = Me.MyZone.Width * Me.MyZone.Length
            End If

            With Me
                ' Fuel mass times heat of combustion, efficiency and the flashover fraction: 240
                ' kg * 18000 * 0.8 * 0.7 = 2,419,200 kJ.
                .kJ_EndofSS = (.m2_Max * .kg_m2) * .kJ_kg * Me.Options.Smoke.CombustionEfficeny * Me.Options.Smoke.FlashoverCompletePerCent 'Total kJ needed for fire to decay.

                If .kJ_EndofSS = 0 Then .kJ_EndofSS = Single.PositiveInfinity

                If .Growing Then
                    ' A numeric text is used as Alpha directly; an unknown name gives 0, so a
                    ' growing fire stays at 0 kW unless manual flashover or flashover sets Q.
                    If IsNumeric(.Alpha_Text) Then
                        .Alpha = CSng(.Alpha_Text)
                    Else
                        Select Case UCase(.Alpha_Text)
                            Case "SLOW" : .Alpha = 0.0029
                            Case "MEDIUM" : .Alpha = 0.012
                            Case "FAST" : .Alpha = 0.0465
                            Case "ULTRA FAST", "ULTRAFAST" : .Alpha = 0.188
                            Case Else : .Alpha = 0
                        End Select
                    End If
                End If


                ' Resumes the running total from the stored step, so a regrowth after flashover
                ' continues the earlier energy.
                .kJ_Burnt = .Fire(t).kJ_Burnt
                ' Recomputes every step from t to the end on each call, overwriting earlier
                ' results for those steps.
                For t = t To Me.Options.Analysis.AnalysisTime / Me.Options.Analysis.TimeStepSmk 'Report setup time.

                    ' Steps before the activation time are left as they are.
                    If t * Me.Options.Analysis.TimeStepSmk >= Me.DelayedActivationTime_Sec Then
                        Dim ElapsedTime As Single = (t * Me.Options.Analysis.TimeStepSmk - Me.DelayedActivationTime_Sec)

                        If .Growing Then
                            ' With Alpha 0.012 and 100 s elapsed, Q = 120 kW; a 5000 kW cap (10 m2
                            ' * 500) is reached after about 645 s.
                            .Fire(t).Q = .Alpha * ElapsedTime ^ 2
                            If .Fire(t).Q > (.m2_Max * .Q_UnitArea) Then .Fire(t).Q = (.m2_Max * .Q_UnitArea)
                        Else
                            .Fire(t).Q = (.m2_Max * .Q_UnitArea)
                        End If
                        ' Manual flashover jumps straight to the area cap once ElapsedTime reaches
                        ' Manual_FlashTime_Sec.
                        If .Manual_Flashover And .Manual_FlashTime_Sec <= ElapsedTime Then
                            .Fire(t).Q = (.m2_Max * .Q_UnitArea)
                        End If
                        ' After flashover Q is burn rate times kJ_kg, 0.2 kg/s * 18000 = 3600 kW,
                        ' still capped by area.
                        If Me.FlashedOver Then
                            .Fire(t).Q = FlashedOverMf * Me.kJ_kg
                            If Fire(t).Q > .m2_Max * .Q_UnitArea Then Fire(t).Q = .m2_Max * .Q_UnitArea
                        End If

                        ' Decay is a linear ramp to zero. The rate is set once: a ramp from the
                        ' previous Q burns half of Q times its duration, so the duration is 2 *
                        ' remaining energy / Q. With 1,000,000 kJ left and 5000 kW, that is 400 s,
                        ' a fall of 12.5 kW per 1 s step. The formula reads Fire(t - 1), so t must
                        ' be at least 1.
                        If DecayPhase Then
                            If Me.DecayRate = 0 Then
                                Me.FireStopTime = ElapsedTime + 2 * ((.m2_Max * .kg_m2) * .kJ_kg * Me.Options.Smoke.CombustionEfficeny - .kJ_EndofSS) / Fire(t - 1).Q
                                Me.DecayDuration = Me.FireStopTime - ElapsedTime
                                Me.DecayRate = (.Fire(t - 1).Q * Me.Options.Analysis.TimeStepSmk) / Me.DecayDuration
                            End If
                            .Fire(t).Q = .Fire(t - 1).Q - Me.DecayRate
                            If Me.Fire(t).Q < 0 Then .Fire(t).Q = 0
                        End If

                        .Fire(t).Qp = .Fire(t).Q * Me.Options.Smoke.ConvPortion

                        ' Runs before the energy sum so that a sprinkler-held Q is what
                        ' accumulates.
                        Call Calc_Sprinklers(t)

                        .kJ_Burnt += .Fire(t).Q * Me.Options.Analysis.TimeStepSmk

                        .Fire(t).kJ_Burnt = .kJ_Burnt

                        ' The flag is read on the next step, so decay begins the step after the
                        ' threshold is crossed.
                        If .kJ_Burnt > .kJ_EndofSS Then
                            Me.DecayPhase = True
                        End If
                        .kJ_Remaining = .m2_Max * .kg_m2 * .kJ_kg * Me.Options.Smoke.CombustionEfficeny - .kJ_Burnt
                        ' Once all available energy is burnt, Q is zeroed, and the area, flame
                        ' height and smoke values below follow the zero.
                        If .kJ_Remaining < 0 Then .Fire(t).Q = 0
                        .Fire(t).m2 = .Fire(t).Q / .Q_UnitArea
                        If .Fire(t).m2 > .m2_MaxOverTime Then .m2_MaxOverTime = .Fire(t).m2
                        .Fire(t).Dia = ((.Fire(t).m2 / PI) ^ 0.5) * 2
                        Call Luminous(t)

                        Call AddMassSmkCO(t)

                        If .Fire(t).Q > 0 And .InitiatedTime = -1 Then
                            .InitiatedTime = t * Me.Options.Analysis.TimeStepSmk
                        End If
                        ' Fuel mass left, from the initial load minus burnt energy over kJ_kg.
                        .Fire(t).kg = .m2_Max * .kg_m2 - (.kJ_Burnt / .kJ_kg)
                    End If

                Next
            End With
        Catch ex As Exception
            ' Any exception shows a message and leaves the steps already written in place.
            MsgBox("Error creating fire: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' dQ must hold at least one value per Fire index; values are used as given, without activation
    ''' delay or decay.
    ''' </summary>
    Public Sub GrowFire(ByVal dQ As List(Of Single))
        If Me.kJ_kg = 0 Then Me.kJ_kg = 18000
        If Me.Q_UnitArea = 0 Then Me.Q_UnitArea = 500 'kW/m2

        Try
            With Me

                For t As Integer = 0 To Me.Options.Analysis.AnalysisTime / Me.Options.Analysis.TimeStepSmk
                    Me.Fire(t) = New HRRS.FireData
                    Fire(t).Q = dQ(t)
                    .Fire(t).Qp = .Fire(t).Q * Me.Options.Smoke.ConvPortion

                    ' Runs before the energy sum so that a sprinkler-held Q is what accumulates.
                    Call Calc_Sprinklers(t)

                    .kJ_Burnt += .Fire(t).Q * Me.Options.Analysis.TimeStepSmk

                    .Fire(t).kJ_Burnt = .kJ_Burnt
                    .Fire(t).m2 = .Fire(t).Q / .Q_UnitArea
                    If .Fire(t).m2 > .m2_MaxOverTime Then .m2_MaxOverTime = .Fire(t).m2
                    .Fire(t).Dia = ((.Fire(t).m2 / PI) ^ 0.5) * 2
                    Call Luminous(t)
                    Call AddMassSmkCO(t)

                    If .Fire(t).Q > 0 And .InitiatedTime = -1 Then
                        .InitiatedTime = t * Me.Options.Analysis.TimeStepSmk
                    End If

                Next
            End With
        Catch ex As Exception
            MsgBox("Error creating fire: " & ex.Message)
        End Try
    End Sub
    Public Sub Luminous(ByVal t As Integer)
        'Flame height calculations
        'Based on text from Principles of FSE - pg 190
        With Me
            ' A zero diameter gives zero height and skips the divisions below.
            If .Fire(t).Dia > 0 Then
                ' Chooses between two correlations by comparing Qp^0.4 with 14 * Dia. For Qp 1000
                ' kW and Dia 1.6 m, 15.85 < 22.4, so height = 3.5 / (1.6 + 1.17)^(2/3) = about
                ' 1.77 m.
                If (.Fire(t).Qp) ^ 0.4 < .Fire(t).Dia * 14 Then
                    .Fire(t).m_height = 0.035 * (.Fire(t).Qp ^ (2 / 3)) / _
                        ((.Fire(t).Dia + (0.074 * (.Fire(t).Qp ^ 0.4))) ^ (2 / 3))
                Else
                    .Fire(t).m_height = 0.2 * ((.Fire(t).Qp ^ 0.4))

                End If
            Else : .Fire(t).m_height = 0
            End If
        End With
    End Sub
    Public Sub Calc_Sprinklers(ByVal t As Integer)
        If Me.Spk.Availible Then


            ' After a limiting activation, every later step is replaced by Q_Limited; the
            ' activation step itself is not, because of the strict comparison.
            If Me.Spk.Activated And Me.Spk.LimitHRR Then
                If Me.Spk.SpkActivationTime < t * Options.Analysis.TimeStepSmk Then
                    Fire(t).Q = Spk.Q_Limited
                    Fire(t).Qp = Spk.Q_Limited * Me.Options.Smoke.ConvPortion
                    Exit Sub
                End If
            End If

            ' Once activated without limiting, no further ceiling-jet values are computed, so
            ' later steps keep zero there.
            If Me.Spk.Activated = True Then Exit Sub


            Dim Temp As Single
            ' The radius-to-height ratio picks the correlation: Q 1000 kW, height 3 m and radius 2
            ' m give 5.38 * 500^(2/3) / 3 = about 113 above T_amb.
            If (Me.Spk.m_Hori / Me.Spk.m_Vert) > 0.18 Then
                Temp = (5.38 * ((Me.Fire(t).Q / Me.Spk.m_Hori) ^ (2 / 3)) / Me.Spk.m_Vert) + Me.Options.Smoke.T_amb
            Else
                Temp = (16.9 * ((Me.Fire(t).Q ^ (2 / 3)) / (Me.Spk.m_Vert ^ (5 / 3)))) + Me.Options.Smoke.T_amb
            End If
            Dim Temp_Previous As Single
            ' Uses the previous step's fire radius as the horizontal distance; for t of 1 or less
            ' it stays 0.
            If t > 1 Then
                If (Me.Fire(t - 1).Dia / 2 / Me.Spk.m_Vert) > 0.18 Then
                    Temp_Previous = (5.38 * ((Me.Fire(t).Q / (Me.Fire(t - 1).Dia / 2)) ^ (2 / 3)) / Me.Spk.m_Vert) + Me.Options.Smoke.T_amb
                Else
                    Temp_Previous = (16.9 * ((Me.Fire(t).Q ^ (2 / 3)) / (Me.Spk.m_Vert ^ (5 / 3)))) + Me.Options.Smoke.T_amb
                End If
            End If
            Me.Fire(t).CeilingJetTemp = Temp

            Dim Vel As Single
            If (Me.Spk.m_Hori / Me.Spk.m_Vert) > 0.15 Then
                Vel = 0.195 * (Me.Fire(t).Q ^ (1 / 3)) * (Me.Spk.m_Vert ^ 0.5) / (Me.Spk.m_Hori ^ (5 / 6))
            Else
                Vel = 0.96 * ((Me.Fire(t).Q / Me.Spk.m_Vert) ^ (1 / 3))
            End If
            Me.Fire(t).CeilingJetVel = Vel


            'Do radiate heat --- the hot gas heat
            Me.Spk.Temp += (Vel ^ 0.5) * (Temp + 273 - Me.Spk.Temp) / Me.Spk.RTI * Me.Options.Analysis.TimeStepSmk
            ' Spk.Temp is held in K and reported here in degrees C.
            Me.Fire(t).SpkTemp = Me.Spk.Temp - 273
            If Me.Spk.Temp >= Me.Spk.C_activation + 273 Then
                Me.Spk.SpkActivationTime = t * Me.Options.Analysis.TimeStepSmk

                ' Stored in K; when activation happens at t of 1 or less this is just 273.
                Me.Spk.CeilingJetTempActivationK = Temp_Previous + 273
                Me.Spk.Activated = True
                If Me.Spk.LimitHRR Then

                    ' The held value is the Q of the activation step itself.
                    Me.Spk.Q_Limited = Fire(t).Q
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fuel mass burnt this step is Q * step / kJ_kg (1000 kW for 1 s at 18000 kJ/kg gives 0.0556
    ''' kg), times the particulate or CO yield picked by VentilationCtled.
    ''' </summary>
    Public Sub AddMassSmkCO(ByVal t As Integer)

        With Me.Fire(t)
            If Me.VentilationCtled Then
                .m_smk_Part = .Q * Me.Options.Analysis.TimeStepSmk / Me.kJ_kg * Me.Options.Smoke.Ys_mass_Vent
                .m_smk_CO = .Q * Me.Options.Analysis.TimeStepSmk / Me.kJ_kg * Me.Options.Smoke.Ys_CO_Vent
            Else
                .m_smk_Part = .Q * Me.Options.Analysis.TimeStepSmk / Me.kJ_kg * Me.Options.Smoke.Ys_mass_Fuel
                .m_smk_CO = .Q * Me.Options.Analysis.TimeStepSmk / Me.kJ_kg * Me.Options.Smoke.Ys_CO_Fuel
            End If
        End With
    End Sub
End Class
