Partial Module mod_TTAMRun

    ''' <summary>
    ''' Puts a person whose own cell cannot be used on the nearest open cell of their exit's guidance
    ''' grid, and counts them in that cell as e_CalcCountCellPopulation does.
    ''' </summary>
    Private Sub e_CalcGetClosetWaypoint(ByVal aPerson As Person, ByVal t As Integer)
        With aPerson.Egress
            If .ExitTowards Is Nothing Then Exit Sub
            ' Waypoint cells are in zone-local coordinates.
            Dim x As Single = .Position.X - .CurrentZone.Position.X
            Dim y As Single = .Position.Y - .CurrentZone.Position.Y
            TTAMAnalysis.CurrentWayPointDist = Single.MaxValue
            For Each aCell As ExitCell In .ExitTowards.Waypoint.AllCells
                If Not aCell.Blocked AndAlso Distance(aCell.X, x, aCell.Y, y, 0, 0) < TTAMAnalysis.CurrentWayPointDist Then
                    TTAMAnalysis.CurrentWayPointDist = Distance(aCell.X, x, aCell.Y, y, 0, 0)
                    .CurrentExitCell = aCell
                End If
            Next
            If .CurrentExitCell Is Nothing Then Exit Sub
            .CurrentExitCell.myZoneCell.People.Add(aPerson)
            If .CurrentExitCell.myZoneCell.InMainLoop = False Then
                .CurrentExitCell.myZoneCell.ParentZone.AllCellsInMainLoop.Add(.CurrentExitCell.myZoneCell)
                .CurrentExitCell.myZoneCell.InMainLoop = True
            End If
        End With
    End Sub

End Module
