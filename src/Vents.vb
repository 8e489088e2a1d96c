' Models one vent between two zones: its natural and mechanical settings, per-time-step logs sized
' from the analysis options, and a computed placement made of Position, Width, Vertical,
' Orintation and Flip. SetVentLocation builds that placement for natural window vents in layers.
' It first makes a rough point from the direction settings, then applies stair, lift and shaft
' overrides and clamps the point to the from-zone's rectangle. Next it snaps the point to the
' nearest edge of the from-zone's polygon, and ramp zones override last. The snap sorts edge
' crossings with SortNearest, which reads the seed stored in VentLocation, so that field must be
' written before the sort.
Imports System.Math
<Serializable()> Public Class Vents

    ''' <summary>
    ''' Candidate point for placing a vent: A is where a scan line crosses a polygon edge and B is
    ''' that edge's end vertex.
    ''' </summary>
    Public Structure PointPairs

        Public A As Areas.Coordinate
        Public B As Areas.Coordinate
        Public AvOffset As Single
        Public Keep As Boolean
        Public Sub New(ByVal NewA As Areas.Coordinate, ByVal NewB As Areas.Coordinate, ByVal VentPosition As Areas.Coordinate)
            A = NewA
            B = NewB
            ' Example: VentPosition (0,0), A (3,4) and B (6,8) give alen 5 and Blen 10, so
            ' AvOffset is 7.5.
            Dim alen As Double = (((VentPosition.X - A.X) ^ 2) + ((VentPosition.Y - A.Y) ^ 2)) ^ 0.5
            Dim Blen As Double = (((VentPosition.X - B.X) ^ 2) + ((VentPosition.Y - B.Y) ^ 2)) ^ 0.5
            AvOffset = (alen + Blen) / 2
        End Sub
    End Structure
    Private Options As TTAMdataCls_00.cls_Options
    Public Sub New(ByVal Options_ As TTAMdataCls_00.cls_Options, ByVal ManuallyCreated As Boolean)
        Options = Options_
        ' The upper bound is AnalysisTime divided by TimeStepSmk, so the array holds one entry per
        ' step plus index 0; for example 600 / 5 gives indices 0 to 120.
        ReDim VentOnOff_Log(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
        ' Nat is a structure field, so these ReDims size the arrays inside the stored field
        ' itself; VentFlow gets three rows (0 to 2) per time step.
        ReDim Nat.VentFlow(2, Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
        ReDim Nat.NPP(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
        Manual = ManuallyCreated
    End Sub


    ''' <summary>
    ''' Taken from the constructor's ManuallyCreated argument.
    ''' </summary>
    Public Manual As Boolean
    Public Name As String
    Public Nat As NaturalVents
    Public Mech As MechanicalVents
    Public MyReciprocalVent As Vents
    Public IsVenting As Boolean
    ''' <summary>
    ''' One on/off flag per smoke time step, sized in the constructor.
    ''' </summary>
    Public VentOnOff_Log() As Boolean
    ''' <summary>
    ''' Seed point for the polygon snap in SetVentLocation; after that call it holds the nudged
    ''' seed, not the final Position.
    ''' </summary>
    Public VentLocation As Areas.Coordinate
    ''' <summary>
    ''' Radians, taken either from Atan2 of the chosen edge or from the ramp angle Theta.
    ''' </summary>
    Public Orintation As Single
    Public Flip As Boolean
    Public Reciprocal As Boolean
    ''' <summary>
    ''' Must be filled before SetVentLocation runs; as a structure its defaults are Offset 0 and
    ''' Direction Automatic, the first enum member.
    ''' </summary>
    Public myLandE As VentLocation_Data
    Public MassVented As Single

    ''' <summary>
    ''' Trigger kinds stored in the ActivationType fields of both vent structures.
    ''' </summary>
    <Serializable()> Public Enum When_
        Time
        Sprinkers
        Temperature
        Visibility
    End Enum


    ''' <summary>
    ''' Only an available window vent gets wall placement; any other vent ends in the Else branch at
    ''' the centre of V_F. Each later block may overwrite Position and Vertical, so the last block
    ''' that applies wins.
    ''' </summary>
    Public Sub SetVentLocation(ByVal V_F As Zones, ByVal V_T As Zones)
        Dim Fromcoord, Tocoord As Areas.Coordinate
        If Nat.IsAvailable And Nat.Window Then
            ' Opening width comes from area over height, so 2 m2 over 0.5 m gives 4 m; a zero
            ' height yields infinity in Single division rather than an exception.
            Width = Nat.m2_vent / Nat.m_Height
            ' Bottom of the opening: with a soffit of 3 and a height of 1, the vent starts 2 above
            ' the zone base.
            Position.Z = V_F.Position.Z + Nat.m_Soffit - Nat.m_Height


            ' A square zone, where Length equals Width, counts as not long side.
            If V_F.Length > V_F.Width Then
                Nat.LongSide = True
            Else
                Nat.LongSide = False
            End If

            Select Case myLandE.Direction
                ' The side is picked by where V_T lies outside V_F's rectangle, testing east,
                ' west, north, then south; if the rectangles overlap, no branch matches and
                ' Position keeps its previous value.
                Case VentLocation_Data.OutsideDirection.Automatic
                    'east
                    If V_T.Position.X >= (V_F.Position.X + V_F.Length) Then
                        Vertical = True
                        Position.X = (V_F.Position.X + V_F.Length)
                        If myLandE.Offset >= 0 Then
                            Position.Y = V_F.Position.Y + myLandE.Offset
                        Else
                            ' A negative Offset centres the vent on V_T's span; for example, V_T.Y
                            ' 10, V_T.Width 6 and Width 2 give Y = 10 + 3 - 1 = 12.
                            Position.Y = V_T.Position.Y + ((V_T.Width / 2) - (Width / 2))
                        End If

                        'west
                    ElseIf (V_T.Position.X + V_T.Length) <= V_F.Position.X Then
                        Vertical = True
                        Position.X = V_F.Position.X
                        If myLandE.Offset >= 0 Then
                            Position.Y = V_F.Position.Y + myLandE.Offset
                        Else
                            Position.Y = V_T.Position.Y + ((V_T.Width / 2) - (Width / 2))
                        End If
                    ElseIf V_T.Position.Y >= (V_F.Position.Y + V_F.Width) Then
                        Vertical = False
                        If myLandE.Offset >= 0 Then
                            Position.X = V_F.Position.X + myLandE.Offset
                        Else
                            Position.X = V_T.Position.X + ((V_T.Length / 2) - (Width / 2))
                        End If
                        Position.Y = V_F.Position.Y + V_F.Width
                    ElseIf (V_T.Position.Y + V_T.Width) <= V_F.Position.Y Then
                        Vertical = False
                        If myLandE.Offset >= 0 Then
                            Position.X = V_F.Position.X + myLandE.Offset
                        Else
                            Position.X = V_T.Position.X + ((V_T.Length / 2) - (Width / 2))
                        End If
                        Position.Y = V_F.Position.Y
                    End If
                Case VentLocation_Data.OutsideDirection.North
                    Vertical = False
                    Position.X = V_F.Position.X + myLandE.Offset
                    Position.Y = V_F.Position.Y + (V_F.Width * (7 / 8))
                Case VentLocation_Data.OutsideDirection.East
                    Vertical = True
                    Position.X = V_F.Position.X + (V_F.Length * (7 / 8))
                    Position.Y = V_F.Position.Y + myLandE.Offset
                Case VentLocation_Data.OutsideDirection.South
                    Vertical = False
                    Position.X = V_F.Position.X + myLandE.Offset
                    Position.Y = V_F.Position.Y + (V_F.Width * (1 / 8))
                Case VentLocation_Data.OutsideDirection.West
                    Vertical = True
                    Position.X = V_F.Position.X + (V_F.Length * (1 / 8))
                    Position.Y = V_F.Position.Y + myLandE.Offset
            End Select
            ' A floor-to-stair or floor-to-lift vent is recentred on the face of V_T named by
            ' ExitToStairLiftDirection and set at floor height; any other direction keeps the
            ' earlier placement.
            If V_F.Type = Zones.ZoneType.Floor And (V_T.Type = Zones.ZoneType.Stair Or V_T.Type = Zones.ZoneType.Lift) Then
                Select Case V_T.ExitToStairLiftDirection
                    Case Zones.Direction.East
                        Position.X = V_T.Position.X + V_T.Length
                        Position.Y = (V_T.Position.Y + (V_T.Width / 2)) - (Width / 2)
                        Vertical = True
                    Case Zones.Direction.North
                        Position.X = V_T.Position.X + (V_T.Length / 2) - (Width / 2)
                        Position.Y = V_T.Position.Y + V_T.Width
                        Vertical = False
                    Case Zones.Direction.South
                        Position.X = V_T.Position.X + (V_T.Length / 2) - (Width / 2)
                        Position.Y = V_T.Position.Y
                        Vertical = False
                    Case Zones.Direction.West
                        Position.X = V_T.Position.X
                        Position.Y = (V_T.Position.Y + (V_T.Width / 2)) - (Width / 2)
                        Vertical = True
                    Case Else
                End Select
                Position.Z = V_F.Position.Z
            End If
            ' Here V_F is the lift, and the face to use is found by probing V_T's polygon outside
            ' each face of V_F; the height is taken from V_T.
            If V_F.Type = Zones.ZoneType.Lift Or V_F.Type = Zones.ZoneType.LiftShaft Then


                Select Case GetDirectionFromLift(V_T.MyArea, V_T, V_F)
                    Case Zones.Direction.East
                        Position.X = V_F.Position.X + V_F.Length
                        Position.Y = (V_F.Position.Y + (V_F.Width / 2)) - (Width / 2)
                        Vertical = True
                    Case Zones.Direction.North
                        Position.X = V_F.Position.X + (V_F.Length / 2) - (Width / 2)
                        Position.Y = V_F.Position.Y + V_F.Width
                        Vertical = False
                    Case Zones.Direction.South
                        Position.X = V_F.Position.X + (V_F.Length / 2) - (Width / 2)
                        Position.Y = V_F.Position.Y
                        Vertical = False
                    Case Zones.Direction.West
                        Position.X = V_F.Position.X
                        Position.Y = (V_F.Position.Y + (V_F.Width / 2)) - (Width / 2)
                        Vertical = True
                    Case Else
                End Select
                Position.Z = V_T.Position.Z
            End If
            ' Same probing with the roles swapped: the shaft V_T is probed against the floor V_F's
            ' polygon.
            If V_F.Type = Zones.ZoneType.Floor And V_T.Type = Zones.ZoneType.LiftShaft Then
                Select Case GetDirectionFromLift(V_F.MyArea, V_F, V_T)
                    Case Zones.Direction.East
                        Position.X = V_T.Position.X + V_T.Length
                        Position.Y = (V_T.Position.Y + (V_T.Width / 2)) - (Width / 2)
                        Vertical = True
                    Case Zones.Direction.North
                        Position.X = V_T.Position.X + (V_T.Length / 2) - (Width / 2)
                        Position.Y = V_T.Position.Y + V_T.Width
                        Vertical = False
                    Case Zones.Direction.South
                        Position.X = V_T.Position.X + (V_T.Length / 2) - (Width / 2)
                        Position.Y = V_T.Position.Y
                        Vertical = False
                    Case Zones.Direction.West
                        Position.X = V_T.Position.X
                        Position.Y = (V_T.Position.Y + (V_T.Width / 2)) - (Width / 2)
                        Vertical = True
                End Select
                Position.Z = V_F.Position.Z
            End If
            ' Clamping to V_F's bounding rectangle keeps the seed inside the range covered by the
            ' polygon edges before the scan.
            If Position.Y > V_F.Position.Y + V_F.Width Then Position.Y = V_F.Position.Y + V_F.Width
            If Position.Y < V_F.Position.Y Then Position.Y = V_F.Position.Y
            If Position.X > V_F.Position.X + V_F.Length Then Position.X = V_F.Position.X + V_F.Length
            If Position.X < V_F.Position.X Then Position.X = V_F.Position.X
            ' Without an area polygon, the rectangle-based Position is final and Orintation and
            ' Flip are left unchanged.
            If V_F.MyArea Is Nothing Then Exit Sub
            ' Polygon coordinates are relative to the zone, so V_F's position is added to make
            ' them absolute like Position.
            Dim PointsCopy As New List(Of Areas.Coordinate)
            For Each item In V_F.MyArea.Coordinates
                PointsCopy.Add(New Areas.Coordinate((item.X + V_F.Position.X), item.Y + V_F.Position.Y))
            Next
            ' SortNearest measures from VentLocation, so it has to hold the seed before either
            ' sort below.
            VentLocation.X = Position.X
            VentLocation.Y = Position.Y
            Dim NextPointInPoly As Integer
            Dim TempVentLocation As Single
            If Vertical Then
                ' A vertical vent sits on a wall running along Y, so a horizontal line at Y is
                ' scanned. The 0.01 nudge makes a horizontal edge lying exactly at a clamped Y
                ' fail the range test.
                VentLocation.Y = VentLocation.Y + 0.01
                Dim ValidPaths As New List(Of PointPairs)
                For i = 0 To PointsCopy.Count - 1
                    NextPointInPoly = i + 1
                    If NextPointInPoly > PointsCopy.Count - 1 Then NextPointInPoly = 0
                    ' Inclusive test: the edge spans the scan line's Y, so the wrap from the last
                    ' vertex to vertex 0 closes the polygon.
                    If VentLocation.Y >= Min(PointsCopy(i).Y, PointsCopy(NextPointInPoly).Y) And VentLocation.Y <= Max(PointsCopy(i).Y, PointsCopy(NextPointInPoly).Y) Then
                        Fromcoord.X = PointsCopy(i).X
                        Tocoord.X = PointsCopy(NextPointInPoly).X
                        Fromcoord.Y = PointsCopy(i).Y
                        Tocoord.Y = PointsCopy(NextPointInPoly).Y
                        ' Linear interpolation of X along the edge; for example, edge (0,0) to
                        ' (10,10) at Y 4 gives X 4. A horizontal edge that passes the test gives
                        ' 0/0, which is NaN.
                        TempVentLocation = Fromcoord.X + ((VentLocation.Y - Fromcoord.Y) / (Tocoord.Y - Fromcoord.Y)) * (Tocoord.X - Fromcoord.X)
                        If Single.IsNaN(TempVentLocation) Then TempVentLocation = Tocoord.X
                        ' A crossing that lands exactly on the edge's start vertex is skipped, so
                        ' that vertex is only reached through the edge ending there.
                        If TempVentLocation = PointsCopy(i).X And VentLocation.Y = PointsCopy(i).Y Then
                            Continue For
                        End If
                        ' VentPosition (0,0) only affects AvOffset, which SortNearest does not
                        ' use.
                        ValidPaths.Add(New PointPairs(New Areas.Coordinate(TempVentLocation, VentLocation.Y), PointsCopy(NextPointInPoly), New Areas.Coordinate(0, 0)))
                    End If
                Next
                ' Ascending distance from the seed; for example, seed (10, 5.01) with crossings at
                ' X 0 and X 12 picks X 12, at distance 2 against 10.
                ValidPaths.Sort(AddressOf SortNearest)
                If ValidPaths.Count > 0 Then
                    Position.X = ValidPaths(0).A.X
                    Position.Y = ValidPaths(0).A.Y
                    ' The arguments are (dX, dY), so the angle is measured from the +Y axis toward
                    ' +X. For example, A (12, 5.01) and B (12, 10) give Atan2(0, -4.99), which is
                    ' PI.
                    Orintation = Atan2(Position.X - ValidPaths(0).B.X, Position.Y - ValidPaths(0).B.Y)
                    ' Flip is only ever set True here and never cleared, so a True from an earlier
                    ' call persists.
                    If ValidPaths(0).A.Y < ValidPaths(0).B.Y Then Flip = True
                End If
            Else
                ' A horizontal vent sits on a wall running along X, so this mirrors the branch
                ' above with a vertical scan line at X.
                VentLocation.X = VentLocation.X + 0.01
                Dim ValidPaths As New List(Of PointPairs)
                For i = 0 To PointsCopy.Count - 1
                    NextPointInPoly = i + 1
                    If NextPointInPoly > PointsCopy.Count - 1 Then NextPointInPoly = 0
                    If VentLocation.X >= Min(PointsCopy(i).X, PointsCopy(NextPointInPoly).X) And VentLocation.X <= Max(PointsCopy(i).X, PointsCopy(NextPointInPoly).X) Then
                        Fromcoord.X = PointsCopy(i).X
                        Tocoord.X = PointsCopy(NextPointInPoly).X
                        Fromcoord.Y = PointsCopy(i).Y
                        Tocoord.Y = PointsCopy(NextPointInPoly).Y
                        ' Interpolates Y at the scan X; for example, edge (0,2) to (10,12) at X 5
                        ' gives Y 7.
                        TempVentLocation = Fromcoord.Y + ((VentLocation.X - Fromcoord.X) / (Tocoord.X - Fromcoord.X)) * (Tocoord.Y - Fromcoord.Y)
                        If Single.IsNaN(TempVentLocation) Then TempVentLocation = Tocoord.Y
                        If TempVentLocation = PointsCopy(i).Y And VentLocation.X = PointsCopy(i).X Then
                            Continue For
                        End If

                        ValidPaths.Add(New PointPairs(New Areas.Coordinate(VentLocation.X, TempVentLocation), PointsCopy(NextPointInPoly), New Areas.Coordinate(0, 0)))
                    End If
                Next
                ValidPaths.Sort(AddressOf SortNearest)
                If ValidPaths.Count > 0 Then
                    Position.X = ValidPaths(0).A.X
                    Position.Y = ValidPaths(0).A.Y
                    Orintation = Atan2(Position.X - ValidPaths(0).B.X, Position.Y - ValidPaths(0).B.Y)

                    If ValidPaths(0).A.X < ValidPaths(0).B.X Then Flip = True
                End If
            End If
            ' A ramp target overrides every placement above; a non-zero Loops value means a
            ' helical ramp, and zero means a straight one.
            If V_T.Type = Zones.ZoneType.Ramp Then
                Dim StartSpinHorz, StartSpinVert As Single
                Dim EndSpinHorz, EndSpinVert As Single
                StartSpinHorz = PI2 * (V_T.SpinHorz / 360)
                StartSpinVert = PI2 * (V_T.SpinVert / 360)
                If Math.Abs(V_T.Loops) > 0 Then
                    Dim Theta As Single
                    Dim EndLength As Single
                    Dim horzdistance As Single
                    Dim loopradius As Single
                    Dim HRDX As Single
                    Dim HRDY As Single
                    Dim HH As Single
                    ' Final angle: Loops whole turns of PI2 added to the start angle, both in the
                    ' same PI2-based units as the angle conversion above.
                    Theta = (PI2 * V_T.Loops) + (StartSpinHorz)
                    EndSpinVert = PI2 * (V_T.SpinVert / 360)
                    EndLength = V_T.Length
                    horzdistance = EndLength * Cos(EndSpinVert)
                    ' Horizontal run divided by Loops and by 2 times Math.PI; for example, a run
                    ' of 62.83 with one loop gives a radius of about 10.
                    loopradius = horzdistance / V_T.Loops / PI / 2
                    HRDX = Sin(Theta) * (loopradius + (V_T.Width / 2) - (Width / 2))
                    ' The circle is centred at (0, -loopradius) from the ramp origin, so at Theta
                    ' 0 the offset is (0, V_T.Width/2 - Width/2); the radius is pushed out to the
                    ' ramp's centreline less half the vent.
                    HRDY = Cos(Theta) * (loopradius + (V_T.Width / 2) - (Width / 2)) - loopradius
                    ' StartSpinVert and EndSpinVert both come from SpinVert, so the rise uses the
                    ' same slope as the run.
                    HH = Sin(StartSpinVert) * V_T.Length
                    Position.X = V_T.Position.X + HRDX
                    Position.Y = V_T.Position.Y + HRDY
                    Position.Z = V_T.Position.Z + HH
                    Orintation = Theta
                Else
                    Position.X = V_T.Position.X
                    Position.Y = V_T.Position.Y
                    Position.Z = V_T.Position.Z
                    ' Select Case takes the first matching range, so exactly 45 falls in 0 To 45
                    ' and exactly 135 in 45 To 135. Values above 360 match nothing and leave
                    ' Vertical and Orintation unchanged; for example, SpinHorz -90 gives 90, which
                    ' is horizontal, with X shifted back by half the width.
                    Select Case Abs(V_T.SpinHorz)
                        Case 0 To 45
                            Vertical = True
                            Orintation = 0
                        Case 45 To 135
                            Vertical = False
                            Orintation = PI2 / 4
                            Position.X = Position.X - (Width / 2)
                        Case 135 To 225
                            Vertical = True
                            Orintation = 0
                        Case 225 To 315
                            Vertical = False
                            Orintation = PI2 / 4
                            Position.X = Position.X - (Width / 2)
                        Case 315 To 360
                            Vertical = True
                            Orintation = 0
                    End Select
                End If
            End If
            ' A ramp source places the vent at the far end of V_F, applied after every earlier
            ' block and the V_T ramp block.
            If V_F.Type = Zones.ZoneType.Ramp Then
                Dim StartSpinHorz, StartSpinVert As Single
                StartSpinHorz = PI2 * (V_F.SpinHorz / 360)
                StartSpinVert = PI2 * (V_F.SpinVert / 360)
                If Math.Abs(V_F.Loops) > 0 Then
                    Dim Theta As Single
                    Dim EndLength As Single
                    Dim horzdistance As Single
                    Dim loopradius As Single
                    Dim HRDX As Single
                    Dim HRDY As Single
                    Dim HH As Single
                    Dim EndSpinVert As Single

                    Theta = (PI2 * V_F.Loops) + (StartSpinHorz)
                    EndSpinVert = PI2 * (V_F.SpinVert / 360)
                    EndLength = V_F.Length
                    horzdistance = EndLength * Cos(EndSpinVert)
                    loopradius = horzdistance / V_F.Loops / PI / 2
                    HRDX = Sin(Theta) * (loopradius + (V_F.Width / 2) - (Width / 2))
                    HRDY = Cos(Theta) * (loopradius + (V_F.Width / 2) - (Width / 2)) - loopradius
                    HH = Sin(StartSpinVert) * V_F.Length
                    Position.X = V_F.Position.X + HRDX
                    Position.Y = V_F.Position.Y + HRDY
                    Position.Z = V_F.Position.Z + HH
                    Orintation = Theta
                Else
                    ' Each quadrant case offsets the ramp origin by V_F.Length along
                    ' StartSpinHorz; a negative angle matches no case and keeps the earlier X and
                    ' Y.
                    Select Case StartSpinHorz
                        Case 0 To PI2 / 4
                            Position.X = V_F.Position.X + (Cos(StartSpinHorz) * V_F.Length)
                            Position.Y = V_F.Position.Y + (Sin(StartSpinHorz) * V_F.Length)
                        Case PI2 / 4 To PI2 / 2
                            Position.X = V_F.Position.X - (Cos(StartSpinHorz - (PI2 / 2)) * V_F.Length)
                            Position.Y = V_F.Position.Y - (Sin(StartSpinHorz - (PI2 / 2)) * V_F.Length)
                        Case PI2 / 2 To PI2 / 4 * 3
                            Position.X = V_F.Position.X + Sin(StartSpinHorz - (PI2 / 4 * 3)) * V_F.Length
                            Position.Y = V_F.Position.Y - Cos(StartSpinHorz - (PI2 / 4 * 3)) * V_F.Length
                        Case PI2 / 4 * 3 To PI2
                            Position.X = V_F.Position.X + Cos(StartSpinHorz - (PI2 * 1)) * V_F.Length
                            Position.Y = V_F.Position.Y + Sin(StartSpinHorz - (PI2 * 1)) * V_F.Length
                    End Select
                    Select Case Abs(V_F.SpinHorz)
                        Case 0 To 45
                            Vertical = True
                            Orintation = 0
                        Case 45 To 135
                            Vertical = False
                            Position.X = Position.X - (Width / 2)
                            Orintation = PI2 / 4
                        Case 135 To 225
                            Vertical = True
                            Orintation = 0
                        Case 225 To 315
                            Vertical = False
                            Position.X = Position.X - (Width / 2)
                            Orintation = PI2 / 4
                        Case 315 To 360
                            Vertical = True
                            Orintation = 0
                    End Select
                    ' The rise is tan(slope) times Length; the rescale below then brings the 3D
                    ' offset back to a length of exactly V_F.Length. For example, offset (4,0)
                    ' with a rise of 3 gives Hyp 5, and L 4 scales it to (3.2, 0, 2.4).
                    Position.Z = V_F.Position.Z + (Tan(StartSpinVert) * V_F.Length)
                    Dim Hyp As Single
                    Hyp = (((Position.Z - V_F.Position.Z) ^ 2 + (Position.Y - V_F.Position.Y) ^ 2 + (Position.X - V_F.Position.X) ^ 2) ^ 0.5)
                    Position.X = V_F.Position.X + ((Position.X - V_F.Position.X) * (V_F.Length / Hyp))
                    Position.Y = V_F.Position.Y + ((Position.Y - V_F.Position.Y) * (V_F.Length / Hyp))
                    Position.Z = V_F.Position.Z + ((Position.Z - V_F.Position.Z) * (V_F.Length / Hyp))

                End If


            End If
        Else
            ' Any vent that is not an available window vent is placed at the centre of V_F's
            ' rectangle at soffit height.
            Position.X = V_F.Position.X + (V_F.Length / 2)
            Position.Y = V_F.Position.Y + (V_F.Width / 2)
            Position.Z = V_F.Position.Z + Nat.m_Soffit
        End If
    End Sub

    ''' <summary>
    ''' Starts from E_F's ExitToStairLiftDirection and probes a point 1 unit outside the middle of
    ''' that face, converted into E_T's local coordinates. The first probe that falls inside E_T's
    ''' blocked polygon fixes the direction; otherwise it steps East, North, South, West, then back
    ''' to East.
    ''' </summary>
    Private Function GetDirectionFromLift(ByVal anArea As Areas, ByVal E_T As Zones, ByVal E_F As Zones) As Zones.Direction
        Dim tempDirection As Zones.Direction
        tempDirection = E_F.ExitToStairLiftDirection
        Dim Inc As Single
        Dim X, Y As Single
        Inc = 1
        Try
            ' At most four probes; if all fail, the cycle returns to the starting direction. A
            ' start value outside the four cases matches nothing and is returned as it is.
            For i = 0 To 3
                Select Case tempDirection
                    Case Zones.Direction.East
                        X = E_F.Position.X + E_F.Length - E_T.Position.X + Inc
                        Y = E_F.Position.Y + (E_F.Width / 2) - E_T.Position.Y
                        If Areas.IsPointInsidePolygon(E_T.AreaPolygonWithBlockages, X, Y) Then
                            Exit For
                        Else
                            tempDirection = Zones.Direction.North
                        End If
                    Case Zones.Direction.North
                        X = E_F.Position.X + E_F.Length / 2 - E_T.Position.X
                        Y = E_F.Position.Y + E_F.Width - E_T.Position.Y + Inc
                        If Areas.IsPointInsidePolygon(E_T.AreaPolygonWithBlockages, X, Y) Then
                            Exit For
                        Else
                            tempDirection = Zones.Direction.South
                        End If
                    Case Zones.Direction.South
                        X = E_F.Position.X + E_F.Length / 2 - E_T.Position.X
                        Y = E_F.Position.Y - E_T.Position.Y - Inc
                        If Areas.IsPointInsidePolygon(E_T.AreaPolygonWithBlockages, X, Y) Then
                            Exit For
                        Else
                            tempDirection = Zones.Direction.West
                        End If
                    Case Zones.Direction.West
                        X = E_F.Position.X - E_T.Position.X - Inc
                        Y = E_F.Position.Y + (E_F.Width / 2) - E_T.Position.Y
                        If Areas.IsPointInsidePolygon(E_T.AreaPolygonWithBlockages, X, Y) Then
                            Exit For
                        Else
                            tempDirection = Zones.Direction.East
                        End If
                End Select
            Next

        Catch ex As Exception

        End Try
        Return tempDirection
    End Function

#Region "Revert back to Zones Declarations"
    Public VentTo As Zones

    <Serializable()> Public Structure Point_
        Public X As Single
        Public Y As Single
        Public Z As Single
    End Structure

    ''' <summary>
    ''' Absolute vent placement written by SetVentLocation.
    ''' </summary>
    Public Position As Point_
    Public Width As Single
    ''' <summary>
    ''' True means the vent lies on a wall running along Y, on the east or west side.
    ''' </summary>
    Public Vertical As Boolean

    ''' <summary>
    ''' Orders ascending by AvOffset; a NaN compares false on every branch, so the function falls
    ''' through and returns the default 0.
    ''' </summary>
    Public Function SortDistance(ByVal A As PointPairs, ByVal B As PointPairs) As Integer
        If A.AvOffset > B.AvOffset Then
            Return 1
        ElseIf A.AvOffset < B.AvOffset Then
            Return -1
        ElseIf A.AvOffset = B.AvOffset Then
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Orders ascending by the distance of A from the current VentLocation, so VentLocation must
    ''' already hold the seed; NaN distances fall through to 0 as in SortDistance.
    ''' </summary>
    Private Function SortNearest(ByVal First As PointPairs, ByVal Second As PointPairs) As Integer
        Dim FirstDistance As Single = (((First.A.X - VentLocation.X) ^ 2) + ((First.A.Y - VentLocation.Y) ^ 2)) ^ 0.5
        Dim SecondDistance As Single = (((Second.A.X - VentLocation.X) ^ 2) + ((Second.A.Y - VentLocation.Y) ^ 2)) ^ 0.5
        If FirstDistance = SecondDistance Then
            Return 0
        ElseIf FirstDistance > SecondDistance Then
            Return 1
        ElseIf FirstDistance < SecondDistance Then
            Return -1
        End If

    End Function
    ' Mech Vents
    <Serializable()> Public Structure MechanicalVents
        Public IsAvailable As Boolean
        Public m3s_vent As Single
        Public m_Height As Single
        Public ActivationType As Vents.When_
        Public ActivationValue As Single
        Public NumperOfExtractPoints As Integer
    End Structure
    'Natural Vents

    <Serializable()> Public Structure NaturalVents
        'Vent
        Public IsAvailable As Boolean
        Public m2_vent As Single
        Public m2_Inlet As Single
        Public Coefficient As Single
        Public Window As Boolean
        Public m_Height As Single
        Public m_Soffit As Single
        Public Adherred As Boolean
        Public ChannellingScreenWidth As Single
        Public BalHeight As Single
        Public BalDepth As Single
        Public PlumeType As Integer
        Public LongSide As Boolean
        ''' <summary>
        ''' Per-time-step values, sized in the constructor alongside VentFlow.
        ''' </summary>
        Public NPP() As Single
        Public ActivationType As Vents.When_
        Public ActivationValue As Single
        ''' <summary>
        ''' Three rows by one column per time step, sized in the constructor.
        ''' </summary>
        Public VentFlow(,) As aventFlow
        <Serializable()> Public Structure aventFlow
            Public Depth As Single
            Public Length As Single
            Public Bottom As Single
        End Structure
        <Serializable()> Public Enum aDirection
            NotSet
            Up
            Down
            Left
            Right
        End Enum
    End Structure
    <Serializable()> Public Structure VentLocation_Data
        Public VentName As String
        Public ZoneToVentName As String
        ''' <summary>
        ''' Distance from the from-zone origin along the wall; in Automatic mode a negative value
        ''' instead centres the vent on the target zone.
        ''' </summary>
        Public Offset As Single
        Public Direction As VentLocation_Data.OutsideDirection
        Public myExit As Exits
        Public Enum OutsideDirection
            Automatic
            North
            South
            East
            West
        End Enum
    End Structure

#End Region
End Class
