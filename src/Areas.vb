''' <summary>
''' A floor plan: the outline (Coordinates), internal walls, the picture behind it and the
''' triangles the 3D view draws it with.
''' </summary>
<Serializable()> Public Class Areas

    <Serializable()> Public Structure Coordinate
        Public X As Single
        Public Y As Single
        Public Sub New(ByVal newX As Single, ByVal newY As Single)
            X = newX
            Y = newY
        End Sub
    End Structure

    <Serializable()> Public Class VerticeData
        Public X As Single
        Public Y As Single
        Public Sub New()
        End Sub
        Public Sub New(ByVal newX As Single, ByVal newY As Single)
            X = newX
            Y = newY
        End Sub
    End Class

    <Serializable()> Public Structure TriCentreType
        Public X As Single
        Public Y As Single
    End Structure

    <Serializable()> Public Structure CustomVertexPositionOnly
        Public x As Single
        Public y As Single
        Public z As Single
    End Structure

    Public Name As String = ""
    Public PicturePath As String = ""
    Public Scale As Single = 1
    Public OffsetX As Single
    Public OffsetY As Single
    Public Origin As Coordinate
    Public OffsetOrigin As Coordinate
    Public Coordinates As New List(Of Coordinate)
    Public WallCoordinates() As List(Of Coordinate)

    <NonSerialized()> Public VerticesNotserilised() As CustomVertexPositionOnly
    <NonSerialized()> Public Indices() As Short
    <NonSerialized()> Public ImageTexture As Microsoft.DirectX.Direct3D.Texture
    <NonSerialized()> Public vertexImageBuffer As Object

    ''' <summary>
    ''' Twice the signed area of the triangle; positive when the points turn anticlockwise.
    ''' </summary>
    Public Shared Function TriangleArea(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal X3 As Double, ByVal Y3 As Double) As Double
        Return (X2 - X1) * (Y3 - Y1) - (X3 - X1) * (Y2 - Y1)
    End Function

    ''' <summary>
    ''' Ray crossing test of a point against a closed polygon.
    ''' </summary>
    Public Shared Function IsPointInsidePolygon(ByVal Polygon As List(Of VerticeData), ByVal X As Single, ByVal Y As Single) As Boolean
        Dim Inside As Boolean = False
        Dim j As Integer = Polygon.Count - 1
        For i As Integer = 0 To Polygon.Count - 1
            If (Polygon(i).Y > Y) <> (Polygon(j).Y > Y) AndAlso
               X < (Polygon(j).X - Polygon(i).X) * (Y - Polygon(i).Y) / (Polygon(j).Y - Polygon(i).Y) + Polygon(i).X Then
                Inside = Not Inside
            End If
            j = i
        Next
        Return Inside
    End Function

End Class
