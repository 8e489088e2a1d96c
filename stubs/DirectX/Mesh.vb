' Stands in for Managed Direct3D meshes and buffers (Microsoft.DirectX.Direct3D.Mesh, VertexBuffer,
' IndexBuffer): a vertex list and a triangle list that DrawSubset hands to the device. Box and
' Cylinder build the shapes as D3DX does (centred on the origin, the cylinder along Z from
' radius1 at -length/2 to radius2 at +length/2); TextFromFont keeps the flattened outlines of the
' text, one unit to the em, baseline on y = 0.
Imports System.Drawing
Imports N = System.Numerics

Namespace Microsoft.DirectX.Direct3D
    Public Class VertexBuffer
        Friend Data() As N.Vector3 = {}
        ''' <summary>Takes the X, Y, Z of each vertex in the array.</summary>
        Public Sub SetData(ByVal data As Object, ByVal lockAtOffset As Integer, ByVal flags As Integer)
            ' lockAtOffset and flags are ignored and Data is replaced by the whole array, unlike
            ' Direct3D, which writes into the existing buffer starting at lockAtOffset.
            Dim v As New List(Of N.Vector3)
            For Each o As Object In CType(data, Array)
                v.Add(New N.Vector3(o.X, o.Y, o.Z))
            Next
            Me.Data = v.ToArray
        End Sub
    End Class

    Public Class IndexBuffer
        Friend Data() As Integer = {}
        Public Sub SetData(ByVal data As Object, ByVal lockAtOffset As Integer, ByVal flags As Integer)
            Dim i As New List(Of Integer)
            For Each o As Object In CType(data, Array)
                i.Add(CInt(o))
            Next
            Me.Data = i.ToArray
        End Sub
    End Class

    Public Class Mesh
        Implements IDisposable
        Public ReadOnly VertexBuffer As New VertexBuffer
        Public ReadOnly IndexBuffer As New IndexBuffer
        Private ReadOnly Device As Device
        Private Outlines As List(Of N.Vector3())

        ''' <summary>
        ''' The counts, options and vertex format are ignored and the buffers start empty, whereas
        ''' Direct3D allocates buffers sized for numFaces and numVertices.
        ''' </summary>
        Public Sub New(ByVal numFaces As Integer, ByVal numVertices As Integer, ByVal options As MeshFlags, ByVal vertexFormat As VertexFormats, ByVal device As Device)
            Me.Device = device
        End Sub

        Public Shared Function Box(ByVal device As Device, ByVal width As Single, ByVal height As Single, ByVal depth As Single) As Mesh
            Dim m As New Mesh(12, 8, 0, VertexFormats.Position, device)
            Dim v(7) As N.Vector3
            For i As Integer = 0 To 7
                v(i) = New N.Vector3(If((i And 1) = 0, -width, width) / 2, If((i And 2) = 0, -height, height) / 2, If((i And 4) = 0, -depth, depth) / 2)
            Next
            m.VertexBuffer.Data = v
            m.IndexBuffer.Data = New Integer() {0, 1, 3, 0, 3, 2, 4, 6, 7, 4, 7, 5, 0, 4, 5, 0, 5, 1, 2, 3, 7, 2, 7, 6, 0, 2, 6, 0, 6, 4, 1, 5, 7, 1, 7, 3}
            Return m
        End Function

        Public Shared Function Cylinder(ByVal device As Device, ByVal radius1 As Single, ByVal radius2 As Single, ByVal length As Single, ByVal slices As Integer, ByVal stacks As Integer) As Mesh
            Dim m As New Mesh(0, 0, 0, VertexFormats.Position, device)
            Dim v As New List(Of N.Vector3), idx As New List(Of Integer)
            For s As Integer = 0 To stacks
                Dim r As Single = radius1 + (radius2 - radius1) * s / stacks
                For i As Integer = 0 To slices - 1
                    Dim a As Double = 2 * Math.PI * i / slices
                    v.Add(New N.Vector3(r * Math.Sin(a), r * Math.Cos(a), length * s / stacks - length / 2))
                    If s > 0 Then
                        Dim j As Integer = (i + 1) Mod slices
                        idx.AddRange(New Integer() {(s - 1) * slices + i, s * slices + i, s * slices + j, (s - 1) * slices + i, s * slices + j, (s - 1) * slices + j})
                    End If
                Next
            Next
            ' End caps as fans round their centres.
            For Each s As Integer In New Integer() {0, stacks}
                v.Add(New N.Vector3(0, 0, length * s / stacks - length / 2))
                For i As Integer = 0 To slices - 1
                    idx.AddRange(New Integer() {v.Count - 1, s * slices + i, s * slices + (i + 1) Mod slices})
                Next
            Next
            m.VertexBuffer.Data = v.ToArray
            m.IndexBuffer.Data = idx.ToArray
            Return m
        End Function

        Public Shared Function TextFromFont(ByVal device As Device, ByVal font As System.Drawing.Font, ByVal text As String, ByVal deviation As Single, ByVal extrusion As Single) As Mesh
            ' deviation and extrusion are ignored and no triangles are made, only flat outlines,
            ' whereas D3DX builds a solid mesh extruded along Z.
            Dim m As New Mesh(0, 0, 0, VertexFormats.Position, device)
            m.Outlines = New List(Of N.Vector3())
            Using path As New Drawing2D.GraphicsPath
                path.AddString(text, font.FontFamily, font.Style, 100, PointF.Empty, StringFormat.GenericTypographic)
                path.Flatten()
                Dim ascent As Single = font.FontFamily.GetCellAscent(font.Style) / font.FontFamily.GetEmHeight(font.Style)
                Dim outline As New List(Of N.Vector3), pts() As PointF = path.PathPoints, types() As Byte = path.PathTypes
                For i As Integer = 0 To pts.Length - 1
                    outline.Add(New N.Vector3(pts(i).X / 100, ascent - pts(i).Y / 100, 0))
                    If (types(i) And &H80) <> 0 Or i = pts.Length - 1 Then
                        m.Outlines.Add(outline.ToArray)
                        outline.Clear()
                    End If
                Next
            End Using
            Return m
        End Function

        ''' <summary>Loading .x files is not part of this stand-in.</summary>
        Public Shared Function FromFile(ByVal filename As String, ByVal options As MeshFlags, ByVal device As Device, ByRef adjacency As GraphicsStream, ByRef materials() As ExtendedMaterial) As Mesh
            Throw New DirectXException("Mesh.FromFile is not available: " & filename)
        End Function

        Public Shared Function Clean(ByVal cleanType As CleanType, ByVal mesh As Mesh, ByVal adjacency As GraphicsStream, ByVal adjacencyOut As GraphicsStream) As Mesh
            ' Returns the same mesh untouched, where D3DX returns a new, cleaned mesh.
            Return mesh
        End Function

        Public Sub OptimizeInPlace(ByVal flags As MeshFlags, ByVal adjacencyIn As GraphicsStream)
        End Sub

        Public Function GetAttributeTable() As AttributeRange()
            Return New AttributeRange(0) {}
        End Function

        ''' <summary>Every face is in subset 0.</summary>
        Public Sub DrawSubset(ByVal attributeID As Integer)
            If attributeID <> 0 Then Return
            If Outlines IsNot Nothing Then
                Device.DrawOutlines(Outlines)
            Else
                Device.DrawTriangles(VertexBuffer.Data, IndexBuffer.Data)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
