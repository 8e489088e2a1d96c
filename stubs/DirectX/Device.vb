' Stands in for the Managed Direct3D device (Microsoft.DirectX.Direct3D.Device): a back-buffer
' bitmap the size of the control it was made on. Each triangle is projected through
' World x View x Projection and filled (or outlined in wire frame) flat in the current material's
' colour, the farthest first within each draw; Present shows the bitmap in the control.
Imports System.Drawing
Imports System.Windows.Forms
Imports N = System.Numerics

Namespace Microsoft.DirectX.Direct3D
    Public Class Device
        Public Event DeviceReset As EventHandler
        Public Event DeviceResizing As System.ComponentModel.CancelEventHandler

        Public ReadOnly Transform As New Transforms
        Public ReadOnly RenderState As New RenderStateManager
        Public Material As Material
        Public VertexFormat As VertexFormats
        Friend BackBuffer As Bitmap
        Friend Canvas As Graphics
        Private RenderWindow As Control
        Private StreamSource As VertexBuffer
        Private ReadOnly TextureStage As New TextureStateManager

        ''' <summary>
        ''' Adapter, device type, creation flags and presentation parameters are ignored here,
        ''' unlike Direct3D, which uses them to create the device.
        ''' </summary>
        Public Sub New(ByVal adapter As Integer, ByVal deviceType As DeviceType, ByVal renderWindow As Control, ByVal behaviorFlags As CreateFlags, ByVal presentationParameters As PresentParameters)
            Me.RenderWindow = renderWindow
            MakeBackBuffer()
            AddHandler renderWindow.Resize, AddressOf RenderWindow_Resize
        End Sub

        Private Sub MakeBackBuffer()
            If Canvas IsNot Nothing Then Canvas.Dispose()
            If BackBuffer IsNot Nothing Then BackBuffer.Dispose()
            BackBuffer = New Bitmap(Math.Max(RenderWindow.Width, 1), Math.Max(RenderWindow.Height, 1))
            Canvas = Graphics.FromImage(BackBuffer)
        End Sub

        ''' <summary>A resize that DeviceResizing does not cancel resets the device to the new size.</summary>
        Private Sub RenderWindow_Resize(ByVal sender As Object, ByVal e As EventArgs)
            Dim ev As New System.ComponentModel.CancelEventArgs
            RaiseEvent DeviceResizing(Me, ev)
            If ev.Cancel Then Return
            MakeBackBuffer()
            RaiseEvent DeviceReset(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property TextureState(ByVal stage As Integer) As TextureStateManager
            Get
                Return TextureStage
            End Get
        End Property

        Public Sub Clear(ByVal flags As ClearFlags, ByVal color As Color, ByVal zdepth As Single, ByVal stencil As Integer)
            ' Only the colour target is cleared; zdepth and stencil are ignored, as this stub
            ' keeps no depth or stencil buffer.
            If (flags And ClearFlags.Target) <> 0 Then Canvas.Clear(color)
        End Sub
        ''' <summary>
        ''' BeginScene and EndScene do nothing here, unlike Direct3D, where drawing calls must come
        ''' between them.
        ''' </summary>
        Public Sub BeginScene()
        End Sub
        Public Sub EndScene()
        End Sub
        Public Sub SetRenderState(ByVal state As RenderStates, ByVal value As Boolean)
        End Sub
        Public Sub SetTexture(ByVal stage As Integer, ByVal texture As Texture)
        End Sub
        Public Sub SetStreamSource(ByVal streamNumber As Integer, ByVal streamData As VertexBuffer, ByVal offsetInBytes As Integer)
            StreamSource = streamData
        End Sub

        ''' <summary>
        ''' primitiveType is ignored and every draw is read as a triangle list, unlike Direct3D,
        ''' which also draws strips, fans and lines.
        ''' </summary>
        Public Sub DrawPrimitives(ByVal primitiveType As PrimitiveType, ByVal startVertex As Integer, ByVal primitiveCount As Integer)
            Dim Indices(primitiveCount * 3 - 1) As Integer
            For i As Integer = 0 To Indices.Length - 1
                Indices(i) = startVertex + i
            Next
            DrawTriangles(StreamSource.Data, Indices)
        End Sub

        Public Function GetBackBuffer(ByVal swapChain As Integer, ByVal backBuffer As Integer, ByVal backBufferType As BackBufferType) As Surface
            Return New Surface(Me.BackBuffer)
        End Function

        Public Sub Present()
            Dim pic As PictureBox = TryCast(RenderWindow, PictureBox)
            If pic Is Nothing Then Return
            Dim old As Image = pic.Image
            pic.Image = CType(BackBuffer.Clone, Image)
            If old IsNot Nothing Then old.Dispose()
        End Sub

        ''' <summary>Screen point of a model point; False when it lies behind the near plane.</summary>
        Private Function Project(ByVal p As N.Vector3, ByVal m As N.Matrix4x4, ByRef pt As PointF, ByRef depth As Single) As Boolean
            Dim c As N.Vector4 = N.Vector4.Transform(New N.Vector4(p, 1), m)
            If c.W <= 0.000001 Or c.Z < 0 Then Return False
            pt = New PointF((c.X / c.W + 1) / 2 * BackBuffer.Width, (1 - c.Y / c.W) / 2 * BackBuffer.Height)
            depth = c.W
            Return True
        End Function

        Private Function CurrentColour() As Color
            If RenderState.AlphaBlendEnable Then Return Material.Diffuse
            Return Color.FromArgb(255, Material.Diffuse)
        End Function

        ''' <summary>Draws a triangle list (three indices a triangle) from the vertices, the farthest first.</summary>
        Friend Sub DrawTriangles(ByVal vertices() As N.Vector3, ByVal indices() As Integer)
            Dim m As N.Matrix4x4 = Transform.World.M * Transform.View.M * Transform.Projection.M
            Dim Tris As New List(Of KeyValuePair(Of Single, PointF()))
            For i As Integer = 0 To indices.Length - 3 Step 3
                Dim pts(2) As PointF, d As Single, Sum As Single = 0, Seen As Boolean = True
                For k As Integer = 0 To 2
                    Seen = Seen And Project(vertices(indices(i + k)), m, pts(k), d)
                    Sum += d
                Next
                ' A triangle with any vertex behind the near plane is dropped whole, where
                ' Direct3D would clip it.
                If Seen Then Tris.Add(New KeyValuePair(Of Single, PointF())(Sum, pts))
            Next
            Tris.Sort(Function(a, b) b.Key.CompareTo(a.Key))
            Using br As New SolidBrush(CurrentColour()), pn As New Pen(CurrentColour())
                For Each t As KeyValuePair(Of Single, PointF()) In Tris
                    If RenderState.FillMode = FillMode.WireFrame Then
                        Canvas.DrawPolygon(pn, t.Value)
                    Else
                        Canvas.FillPolygon(br, t.Value)
                    End If
                Next
            End Using
        End Sub

        ''' <summary>Fills closed outlines as one shape, so inner outlines (the hole of an "o") stay open.</summary>
        Friend Sub DrawOutlines(ByVal outlines As List(Of N.Vector3()))
            Dim m As N.Matrix4x4 = Transform.World.M * Transform.View.M * Transform.Projection.M
            Using path As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Alternate), br As New SolidBrush(CurrentColour())
                For Each o As N.Vector3() In outlines
                    Dim pts(o.Length - 1) As PointF, d As Single
                    For k As Integer = 0 To o.Length - 1
                        If Not Project(o(k), m, pts(k), d) Then Return
                    Next
                    path.AddPolygon(pts)
                Next
                Canvas.FillPath(br, path)
            End Using
        End Sub
    End Class
End Namespace
