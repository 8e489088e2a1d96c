''' <summary>
''' Holds a grid cell's position, integer indices, owning zone and a random value taken from the
''' shared TTAMdata generator, plus a people list only when the cell is a zone cell.
''' AddNearNeighbours merges this cell's direct neighbours into a caller's list without duplicates.
''' SortNearest orders cells by distance from the shared NearX/NearY point, which must be assigned
''' before each sort. Because that point is shared by all instances, sorts around different points
''' cannot run at the same time.
''' </summary>
<Serializable()> _
Public Class ZoneCell
    Public Sub New(ByVal newX As Single, ByVal newY As Single, _
                        ByVal newXInt As Single, ByVal newYInt As Single, _
                        ByVal isZone As Boolean, ByVal aZone As Zones, _
                        ByVal Options As TTAMdataCls_00.cls_Options, _
                        ByVal TTAMdata As TTAMAnalysis)


        Me.ParentZone = aZone

        ' Values come from one shared generator, so they depend on the order in which cells are
        ' constructed.
        Me.rndValue = CSng(TTAMdata.TTAM_rnd.NextDouble)

        Me.X = newX
        Me.X_Int = CInt(newXInt)
        Me.Y = newY
        Me.Y_Int = CInt(newYInt)
        ' For non-zone cells People stays Nothing, so any code that counts people must check
        ' isZone first.
        If isZone Then
            Me.People = New List(Of Person)
        End If


    End Sub

    ''' <summary>
    ''' RemoveAll predicate that selects cells flagged RemoveEdge.
    ''' </summary>
    Private Shared Function RemoveEdgeCells(ByVal aCell As ZoneCell) As Boolean
        If aCell.RemoveEdge Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function RemoveEmptyNeighbours(ByVal aCell As ZoneCell) As Boolean
        If aCell Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function



    ''' <summary>
    ''' Goes only one level out from this cell, unlike the recursive ExitCell search. Null entries
    ''' in NeighbouringCells are not filtered here.
    ''' </summary>
    Public Sub AddNearNeighbours(ByRef CurrentNearCells As List(Of ZoneCell))

        For Each aCell As ZoneCell In Me.NeighbouringCells
            If Not CurrentNearCells.Contains(aCell) Then

                CurrentNearCells.Add(aCell)

            End If

        Next

    End Sub

    ''' <summary>
    ''' With NearX=0 and NearY=0, A at (3,4) is 5 away and B at (1,1) about 1.41 away, so the result
    ''' is 1 and B sorts first.
    ''' </summary>
    Public Shared Function SortNearest(ByVal A As ZoneCell, ByVal B As ZoneCell) As Integer
        Dim MyDistA As Single = CSng(((A.X - ZoneCell.NearX) ^ 2 + (A.Y - ZoneCell.NearY) ^ 2) ^ 0.5)
        Dim MyDistB As Single = CSng(((B.X - ZoneCell.NearX) ^ 2 + (B.Y - ZoneCell.NearY) ^ 2) ^ 0.5)

        If MyDistA = MyDistB Then
            Return 0
        ElseIf MyDistA > MyDistB Then
            Return 1
        ElseIf MyDistA < MyDistB Then
            Return -1
        End If

    End Function

    Public Enum CellSizeEnum
        Cell_01 = 0
        Cell_09 = 1
        Cell_25 = 2
    End Enum

    Public X, Y As Single
    Public X_Int, Y_Int As Integer
    Public ParentZone As Zones
    Public InMainLoop As Boolean
    Public People As List(Of Person)
    Public rndValue As Single
    Public IsNearExit As Boolean

    ''' <summary>
    ''' Shared by all instances; set this reference point before calling List.Sort with SortNearest.
    ''' </summary>
    Public Shared NearX, NearY As Integer


    'check angle from x,y direction
    Public Function chkAngle(ByVal aCell As ZoneCell) As Single
        Return CSng((Math.Atan2((aCell.X - X), (aCell.Y - Y))) / (Math.PI / 180))
    End Function

    Public RemoveEdge As Boolean
    Public AverageDirection As Single
    Public AverageSpeed As Single
    Public Density As Single
    Public AverageTD As Single
    Public AverageExitChoice As Single

    Public NearCells As New List(Of ZoneCell)
    Public NeighbouringCells As New List(Of ZoneCell)
    Public IsWall As Boolean


End Class
