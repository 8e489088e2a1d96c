' Holds one person's egress state, tenability flags and per-step records, drawing its random
' values from a FastRandom passed in at construction. SetExitPosition projects the current
' position onto the exit being approached to get a fraction along its width, stored in
' ExitPosition. PersonOverLap pushes this person and each near neighbour apart to a separation set
' by a maximum density and undoes any push that leaves someone outside the current zone. Both use
' the private Distance helper.
Imports System.Math
Imports BuildingQRARandom.SharpNeatLib.Maths

<System.Serializable()> Public Class Person
    Public Index As Integer
    <System.Serializable()> Structure Struc_General
        Public Height As Single 'Meters
        Public TrouserColour As Single
    End Structure
    <System.Serializable()> Structure Struc_Egress
        Public TimeInZone As Single
        Public TD As Single
        Public ExitTowards As Exits
        Public Direction_deg As Single
        Public CurrentExitCell As ExitCell
        Public PreviousExitCell As ExitCell
        Public x_rnd As Single
        Public y_rnd As Single
        Public WalkingSpeed As Single
        Public WalkingSpeedOrginal As String 'used by file output
        Public t_pre As Single
        Public Position As Point_
        Public PositionLastSet As Point_
        Public Jiggles As Integer
        Public MoveBackCounter As Integer
        Public ExitsChoosen As Integer
        Public FromFloor As Boolean
        Public RadsComplete As Single
        Public MaxLiftWaitingTime As Single
        ''' <summary>
        ''' Checked pair by pair in PersonOverLap; the list may include this person, who is skipped
        ''' by the reference test there.
        ''' </summary>
        Public NearPeople As List(Of Person)
        Public CurrentZone As Zones
        Public LocalDensity As Single
        Public Moved As Boolean
        Public ExitPosition As Single 'Relitive position to exit (in meters) that the person is heading for
        Public ExitType As String
        Public ExitTypeInt As Integer
        Public TravelSpeed As Single
        Public isOutside As Boolean
        Public inLift As Boolean
        Public Stop_ As Boolean
    End Structure
    Public General As Struc_General
    Public Egress As Struc_Egress
    <Serializable()> Structure Interval
        Public Outside As Boolean
        Public FloorType As Zones.ZoneType
        Public ExitTowardsType As Integer
        Public Position As Point_
        Public Direction As Single
        Public ZoneType As Zones.ZoneType
        <Serializable()> Structure Stru_Hazard
            Public CO_FED As Single
            Public Rad As Single
        End Structure
        Public Hazard As Stru_Hazard
        Public Incapcitated As Boolean
    End Structure
    <Serializable()> Structure Point_
        Public X As Single
        Public Y As Single
        Public Z As Single
    End Structure
    <Serializable()> Structure Struc_Tenability
        Public CanWalkBackwards As Boolean
        Public WalkingBackwards As Boolean
        Public Stuborn As Boolean
        Public FED_max As Single
        Public Incapacitated As Boolean
        Public Fatal As Boolean
        Public WalkedThroughLowVisSmk As Boolean
    End Structure
    Public Tenability As Struc_Tenability
    Public Direction As New List(Of Single)
    Public t() As Interval
    ''' <summary>
    ''' Not serialized, and assigned only in New, so a deserialized Person has no generator for the
    ''' jitter in PersonOverLap.
    ''' </summary>
    <NonSerialized()> Dim aRnd As FastRandom
    ''' <summary>
    ''' Draws from rnd in a fixed order (exit position, X, Y, x_rnd, y_rnd, turn-back, then
    ''' continue), so one seeded generator reproduces the same people.
    ''' </summary>
    Public Sub New(ByVal i As Integer, ByVal Options As TTAMdataCls_00.cls_Options, ByVal rnd As FastRandom)
        aRnd = rnd
        Me.Egress.Position = Nothing
        Me.Egress.TD = 10000
        Me.Egress.ExitPosition = aRnd.NextDouble
        Me.Egress.Position.X = aRnd.NextDouble
        Me.Egress.Position.Y = aRnd.NextDouble
        Me.Egress.NearPeople = New List(Of Person)
        Me.Egress.x_rnd = aRnd.NextDouble
        Me.Egress.y_rnd = aRnd.NextDouble

        If aRnd.NextDouble < Options.Tenability.ProbTurnBack Then Me.Tenability.CanWalkBackwards = True
        Me.Index = i
        ' Stuborn is drawn only for people who cannot walk backwards; the rest keep False.
        If Me.Tenability.CanWalkBackwards = False Then 'Do random number generator now
            If aRnd.NextDouble <= Options.Tenability.ProbContinue Then
                Me.Tenability.Stuborn = True
            Else
                Me.Tenability.Stuborn = False
            End If
        End If
        Me.Egress.ExitType = ""
    End Sub

    ''' <summary>
    ''' Distance from the last set position to the current one.
    ''' </summary>
    Public Function DistanceBetweenPoints() As Single
        Return Distance(Egress.Position.X, Egress.PositionLastSet.X, Egress.Position.Y, Egress.PositionLastSet.Y)
    End Function


    ''' <summary>
    ''' Does nothing without a target exit or on a ramp, so ExitPosition keeps its earlier value.
    ''' </summary>
    Public Sub SetExitPosition()
        If Egress.ExitTowards Is Nothing = False Then
            If Egress.CurrentZone.Type = Zones.ZoneType.Ramp Then Exit Sub

            Dim Dist_C As Single = Distance(Egress.Position.X, Egress.ExitTowards.Position.x, Egress.Position.Y, Egress.ExitTowards.Position.y)
            Dim Dist_A As Single = Distance(Egress.Position.X,
                                            Egress.ExitTowards.Position.x + Math.Sin(Egress.ExitTowards.Orintation) * Egress.ExitTowards.Width,
                                            Egress.Position.Y,
                                            Egress.ExitTowards.Position.y + Math.Cos(Egress.ExitTowards.Orintation) * Egress.ExitTowards.Width)
            ' Distance from the exit's origin point to the person.
            Dim Dist_B As Single = Distance(Egress.ExitTowards.Position.x,
                                            Egress.Position.X,
                                            Egress.ExitTowards.Position.y,
                                            Egress.Position.Y)
            ' Distance from the exit origin. It is projected uncapped; E is capped below.

            Dim Theta As Single = Math.Atan2(Egress.Position.X - Egress.ExitTowards.Position.x, Egress.Position.Y - Egress.ExitTowards.Position.y)
            ' Theta is the angle between the exit's direction and the line to the person. H is the
            ' perpendicular distance and E the distance along the exit. With the exit at (0,0),
            ' Orintation 0, width 2, and the person at (1,1.5), H is 1, E is 1.5 and ExitPosition
            ' is 0.75.
            Theta = Egress.ExitTowards.Orintation - Theta
            Dim H As Single = Abs(Dist_B * Math.Sin(Theta))

            Dim E As Single = (Dist_B ^ 2 - H ^ 2) ^ 0.5
            If E < 0 Then E = 0
            ' E is a square root and never negative, so positions behind the origin count as
            ' positive; beyond the far end it is capped at the width.
            If E > Egress.ExitTowards.Width Then E = Egress.ExitTowards.Width
            Dim Exit_Position As Single = E / Egress.ExitTowards.Width
            ' A fraction of exactly 0 or 1, including anyone past the far end, sends the person to
            ' the middle instead.
            If Exit_Position >= 1 Then
                Exit_Position = 0.5
            ElseIf Exit_Position <= 0 Then
                Exit_Position = 0.5
            End If

            Me.Egress.ExitPosition = Exit_Position
        End If
    End Sub
    ''' <summary>
    ''' Arguments are ordered X0, X1, Y0, Y1, not as two (x, y) points.
    ''' </summary>
    Private Function Distance(ByVal X0 As Single, ByVal X1 As Single, ByVal Y0 As Single, ByVal Y1 As Single) As Single
        Return ((X0 - X1) ^ 2 + (Y0 - Y1) ^ 2) ^ 0.5
    End Function
    Public Sub PersonOverLap(ByVal t As Integer, ByVal MaxDensity As Single, ByVal Options As TTAMdataCls_00.cls_Options)
        Dim [continue] As Boolean = True
        ' People new to the zone (under 1 s) and people outside are not separated.
        If Me.Egress.TimeInZone < 1 Then Exit Sub
        Try
            Dim MinSeparation As Single = 0.6
            Dim Radius As Single = 1
            Dim TD As Single = Min(1.5, Me.Egress.TD / 20)

            ' Diameter of a circle whose area is 1 / MaxDensity: 4 per m2 gives area 0.25 and
            ' 0.564 m.
            MinSeparation = ((1 / MaxDensity / PI) ^ 0.5) * 2
            ' Moving people take more room: ExitPosition 0.5 adds 0.05 m, and travelling at full
            ' walking speed adds 0.5^1.5 = 0.354 m.
            If Options.Egress.IncreaseSizeWhenMoving Then
                MinSeparation += Me.Egress.ExitPosition / 10
                MinSeparation += ((Me.Egress.TravelSpeed / Me.Egress.WalkingSpeed / 2) ^ (3 / 2))
            End If

            ' Extra distance added when a push is undone, so the person ends 0.1 m back past their
            ' start.
            Dim adjust As Single = 0.1

            If Me.Egress.isOutside Then Exit Sub

            [continue] = True
            For Each aPerson In Me.Egress.NearPeople

                ' With IgnoreOverlap False every neighbour is tested; otherwise only neighbours
                ' with ExitTypeInt 0 or the same ExitTypeInt.
                If aPerson.Egress.ExitTypeInt = 0 Or aPerson.Egress.ExitTypeInt = Egress.ExitTypeInt Or Options.Egress.IgnoreOverlap = False Then

                    Dim Dist As Single = Distance(Me.Egress.Position.X, aPerson.Egress.Position.X, Me.Egress.Position.Y, aPerson.Egress.Position.Y)

                    If Dist < MinSeparation AndAlso Me IsNot aPerson Then

                        Dim aRadius As Single = MinSeparation
                        Dim aMyRadius As Single = MinSeparation
                        [continue] = False
                        ' The tiny random offset keeps R above zero when two people share a point.
                        Dim x_ As Single = Me.Egress.Position.X - aPerson.Egress.Position.X + (Me.aRnd.NextDouble * 0.0001)
                        Dim y_ As Single = Me.Egress.Position.Y - aPerson.Egress.Position.Y + (Me.aRnd.NextDouble * 0.0001)
                        Dim R As Single = (x_ ^ 2 + y_ ^ 2) ^ 0.5
                        Dim Theta_x As Single = Math.Asin(x_ / R)
                        Dim Theta_y As Single = Math.Acos(y_ / R)

                        ' Sin(Asin(x/R)) and Cos(Acos(y/R)) are the unit vector, so each moves
                        ' (MinSeparation - Dist) / 2. For example, at Dist 0.4 and MinSeparation 0.564, each moves
                        ' 0.082 m.
                        Me.Egress.Position.X = Me.Egress.Position.X + ((aRadius - Dist) / 2) * Math.Sin(Theta_x)
                        Me.Egress.Position.Y = Me.Egress.Position.Y + ((aRadius - Dist) / 2) * Math.Cos(Theta_y)


                        ' A push that leaves this person outside the zone is reversed by the same
                        ' amount plus adjust.
                        If Me.Egress.CurrentZone.e_ChkOutside(Me) Then

                            Me.Egress.Position.X = Me.Egress.Position.X - (((aRadius - Dist) / 2) + adjust) * Math.Sin(Theta_x)
                            Me.Egress.Position.Y = Me.Egress.Position.Y - (((aRadius - Dist) / 2) + adjust) * Math.Cos(Theta_y)
                        End If

                        If aPerson.Egress.isOutside = False Then

                            aPerson.Egress.Position.X = aPerson.Egress.Position.X - ((aMyRadius - Dist) / 2) * Math.Sin(Theta_x)
                            aPerson.Egress.Position.Y = aPerson.Egress.Position.Y - ((aMyRadius - Dist) / 2) * Math.Cos(Theta_y)

                            ' The neighbour is tested against this person's current zone, not its
                            ' own.
                            If Me.Egress.CurrentZone.e_ChkOutside(aPerson) Then

                                aPerson.Egress.Position.X = aPerson.Egress.Position.X + (((aMyRadius - Dist) / 2) + adjust) * Math.Sin(Theta_x)
                                aPerson.Egress.Position.Y = aPerson.Egress.Position.Y + (((aMyRadius - Dist) / 2) + adjust) * Math.Cos(Theta_y)
                            End If

                            ' Only the neighbour's step record is updated here; this person's own
                            ' record is not.
                            aPerson.t(t).Position = aPerson.Egress.Position
                        End If

                    End If
                End If
            Next
        Catch : End Try
    End Sub

End Class
