''' <summary>
''' Builds a grid of cells, each linked to a zone cell and holding a random value drawn once at
''' construction. AddCellNeighbours_2 walks a 2D array of these cells and links each one to its
''' adjacent cells: up to eight, and fewer at the array border or where a neighbour is empty or
''' blocked. AddNearNeighbours then searches that neighbour graph recursively to gather cells near a
''' given origin cell. The Sort* functions are comparison delegates for List.Sort. Blocked must be
''' set before neighbours are built, and TD must be set before the near-cell search or a TD sort.
''' </summary>
<Serializable()> _
Public Class ExitCell

    Public Sub New(ByVal newX As Single, ByVal newY As Single, _
                        ByVal newXInt As Single, ByVal newYInt As Single, ByVal newZoneCell As ZoneCell, _
                        ByVal rnd As BuildingQRARandom.SharpNeatLib.Maths.FastRandom, ByVal Options As TTAMdataCls_00.cls_Options)

        Me.myZoneCell = newZoneCell
        Me.X = newX
        ' CInt rounds the Single to the nearest integer, with halves going to the even value, so
        ' 2.5 becomes 2 and 3.5 becomes 4.
        Me.X_Int = CInt(newXInt)
        Me.Y = newY
        Me.Y_Int = CInt(newYInt)
        ' The value is fixed for the cell's lifetime, so SortNeighboursByRnd gives the same order
        ' every time it runs on the same cells.
        Me.rndValue = CSng(rnd.NextDouble)
    End Sub

    ''' <summary>
    ''' Each non-null slot is linked by position: 3 candidates at a corner, 5 on an edge and 8
    ''' inside. Links are appended to the existing NeighbouringCells, so a second call on the same
    ''' grid adds duplicates.
    ''' </summary>
    Public Shared Sub AddCellNeighbours_2(ByVal Cells As ExitCell(,), ByVal FewNeighbourCells As List(Of ExitCell))

        For APos As Integer = 0 To UBound(Cells, 1)
            For BPos As Integer = 0 To UBound(Cells, 2)
                If Not Cells(APos, BPos) Is Nothing Then
                    ' The corner and edge branches index 1 and UBound-1, so each array dimension
                    ' needs at least two slots or these lines go out of range.
                    If APos = 0 And BPos = 0 Then


                        Cells(APos, BPos).NeighbouringCells.Add(Cells(0, 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(1, 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(1, 0))
                    ElseIf APos = 0 And BPos = UBound(Cells, 2) Then
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(1, BPos))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(1, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(0, BPos - 1))

                    ElseIf APos = UBound(Cells, 1) And BPos = 0 Then
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, 0))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos, 1))
                    ElseIf APos = UBound(Cells, 1) And BPos = UBound(Cells, 2) Then
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos, BPos - 1))
                    ElseIf APos = 0 Then
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(0, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(1, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(1, BPos))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(1, BPos + 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(0, BPos + 1))
                    ElseIf APos = UBound(Cells, 1) Then
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos + 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos, BPos + 1))
                    ElseIf BPos = 0 Then
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, 0))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos, 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos + 1, 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos + 1, 0))
                    ElseIf BPos = UBound(Cells, 2) Then
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos + 1, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos + 1, BPos))
                    Else
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos, BPos + 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos + 1, BPos + 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos + 1, BPos))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos + 1, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos - 1))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos))
                        Cells(APos, BPos).NeighbouringCells.Add(Cells(APos - 1, BPos + 1))
                    End If

                    ' Null entries must be removed first, because RemoveBlockedNeighbours reads
                    ' Blocked and would throw on Nothing.
                    Cells(APos, BPos).NeighbouringCells.RemoveAll(AddressOf ExitCell.RemoveEmptyNeighbours)
                    Cells(APos, BPos).NeighbouringCells.RemoveAll(AddressOf ExitCell.RemoveBlockedNeighbours)

                    ' A count under eight marks a cell on the array border or next to an empty or
                    ' blocked slot. For example, an interior cell with one blocked neighbour keeps
                    ' 7 and is listed.
                    If Cells(APos, BPos).NeighbouringCells.Count < 8 Then
                        FewNeighbourCells.Add(Cells(APos, BPos))
                    End If

                End If
            Next
        Next

    End Sub

    Public Shared Function RemoveEmptyNeighbours(ByVal aCell As ExitCell) As Boolean
        If aCell Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Used as a RemoveAll predicate after null entries are gone.
    ''' </summary>
    Public Shared Function RemoveBlockedNeighbours(ByVal aCell As ExitCell) As Boolean
        If aCell.Blocked Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Depth-first search from this cell's neighbours. A cell is added and recursed into when it is
    ''' not yet listed, lies closer than MaxDistance to aCell_org, has a nonzero TD below
    ''' aCell_org.TD + 1.5, and is not aCell_org itself. Counter is ByRef and shared by the whole
    ''' recursion, so it caps the total number of calls, not the depth.
    ''' </summary>
    Public Sub AddNearNeighbours(ByRef CurrentNearCells As List(Of ExitCell), ByVal aCell_org As ExitCell, ByVal MaxDistance As Single, ByRef Counter As Integer)
        Counter += 1
        ' If the caller starts Counter at 0, calls 1 to 30 do work and the 31st and any later
        ' calls return at once.
        If Counter > 30 Then Exit Sub

        For Each aCell As ExitCell In Me.NeighbouringCells
            If Not CurrentNearCells.Contains(aCell) Then
                If Distance(aCell_org.X, aCell.X, aCell_org.Y, aCell.Y) < MaxDistance Then
                    ' With an origin TD of 4, a neighbour with TD 5.4 passes this test and one
                    ' with TD 5.5 does not.
                    If aCell.TD < aCell_org.TD + 1.5 Then
                        ' Cells whose TD is exactly 0 are never gathered or searched through.
                        If Not aCell.TD = 0 Then
                            If Not aCell Is aCell_org Then
                                CurrentNearCells.Add(aCell)
                                aCell.AddNearNeighbours(CurrentNearCells, aCell_org, MaxDistance, Counter)
                            End If
                        End If
                    End If
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Euclidean distance; note the argument order is X0, X1, Y0, Y1. For example, (0,0) to (3,4)
    ''' gives 5.
    ''' </summary>
    Private Function Distance(ByVal X0 As Single, ByVal X1 As Single, ByVal Y0 As Single, ByVal Y1 As Single) As Single
        Return CSng(((X0 - X1) ^ 2 + (Y0 - Y1) ^ 2) ^ 0.5)
    End Function


    Public Function chkAngle(ByVal aCell As ExitCell) As Single
        ' Atan2 takes dx first, so the angle in degrees is measured from the +Y axis towards +X. A
        ' cell directly at +Y gives 0, one at +X gives 90, and results range from -180 to 180.
        Return CSng((Math.Atan2((aCell.X - X), (aCell.Y - Y))) / (Math.PI / 180))
    End Function

    ''' <summary>
    ''' List.Sort comparison that puts lower TD first.
    ''' </summary>
    Public Function SortNeighboursByTD(ByVal A As ExitCell, ByVal B As ExitCell) As Integer
        If B.TD = A.TD Then
            Return 0
        ElseIf B.TD < A.TD Then
            Return 1
        ElseIf B.TD > A.TD Then
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Sorts by the people count of each linked zone cell, fewest first. Both myZoneCell and its
    ''' People list must be non-null; ZoneCell creates People only for zone cells.
    ''' </summary>
    Public Function SortNeighboursByPopulation(ByVal A As ExitCell, ByVal B As ExitCell) As Integer
        If B.myZoneCell.People.Count = A.myZoneCell.People.Count Then
            Return 0
        ElseIf B.myZoneCell.People.Count < A.myZoneCell.People.Count Then
            Return 1
        ElseIf B.myZoneCell.People.Count > A.myZoneCell.People.Count Then
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Produces a shuffled order that repeats across sorts, since rndValue is set once in the
    ''' constructor.
    ''' </summary>
    Public Function SortNeighboursByRnd(ByVal A As ExitCell, ByVal B As ExitCell) As Integer
        If B.rndValue = A.rndValue Then
            Return 0
        ElseIf B.rndValue < A.rndValue Then
            Return 1
        ElseIf B.rndValue > A.rndValue Then
            Return -1
        End If
    End Function

    Public X, Y As Single
    Public X_Int, Y_Int As Integer
    Public myZoneCell As ZoneCell
    Public Direction As Single
    Public AverageDirection As Single
    Public DirectionSet As Boolean
    Public rndValue As Single
    Public RemoveEdge As Boolean
    Public RemoveClose As Boolean
    ''' <summary>
    ''' Read by AddCellNeighbours_2 when the links are built; changing it afterwards does not remove
    ''' existing links.
    ''' </summary>
    Public Blocked As Boolean
    Public DirectionChosenLst As New List(Of Single)
    Public DirectionChosen As Single
    ''' <summary>
    ''' Filled by AddCellNeighbours_2 and walked by AddNearNeighbours.
    ''' </summary>
    Public NeighbouringCells As New List(Of ExitCell)
    Public ExitTowardsCells As New List(Of ExitCell)
    Public Parent As ExitCell
    ''' <summary>
    ''' Read by AddNearNeighbours, where a value of 0 excludes the cell, and by SortNeighboursByTD.
    ''' </summary>
    Public TD As Single
End Class
