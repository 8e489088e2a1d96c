' Stands in for the Managed Direct3D (Microsoft.DirectX.Direct3D) enums and plain value types:
' vertex formats, materials and the device's presentation settings.
Imports System.Drawing

Namespace Microsoft.DirectX.Direct3D
    Public Enum BackBufferType
        Mono
    End Enum
    Public Enum Blend
        SourceAlpha = 5
        InvSourceAlpha = 6
    End Enum
    Public Enum CleanType
        Optimization = 4
    End Enum
    <Flags()> Public Enum ClearFlags
        Target = 1
        ZBuffer = 2
    End Enum
    Public Enum CreateFlags
        SoftwareVertexProcessing = 32
    End Enum
    Public Enum Cull
        None = 1
    End Enum
    Public Enum DepthFormat
        D16 = 80
    End Enum
    Public Enum DeviceType
        Hardware = 1
    End Enum
    Public Enum FillMode
        WireFrame = 2
        Solid = 3
    End Enum
    Public Enum ImageFileFormat
        Png = 3
    End Enum
    <Flags()> Public Enum MeshFlags
        SystemMemory = &H110
        OptimizeCompact = &H1000000
        OptimizeAttributeSort = &H2000000
        OptimizeVertexCache = &H8000000
    End Enum
    Public Enum PrimitiveType
        TriangleList = 4
    End Enum
    Public Enum RenderStates
        ColorVertex = 141
    End Enum
    Public Enum SwapEffect
        Discard = 1
    End Enum
    Public Enum TextureArgument
        Diffuse = 0
    End Enum
    Public Enum TextureOperation
        BlendDiffuseAlpha = 12
        BlendTextureAlpha = 13
    End Enum
    <Flags()> Public Enum VertexFormats
        Position = 2
        Texture1 = &H100
    End Enum

    Public Class CustomVertex
        Public Structure PositionOnly
            Public X, Y, Z As Single
        End Structure
        ''' <summary>
        ''' Lacks the Tu and Tv texture coordinates of Direct3D's PositionTextured, though Format
        ''' still includes Texture1.
        ''' </summary>
        Public Structure PositionTextured
            Public X, Y, Z As Single
            Public Const Format As VertexFormats = VertexFormats.Position Or VertexFormats.Texture1
        End Structure
    End Class

    Public Structure Material
        ''' <summary>
        ''' Only Ambient and Diffuse are kept, while Direct3D's Material also has Specular, Emissive
        ''' and SpecularSharpness.
        ''' </summary>
        Public Ambient, Diffuse As Color
    End Structure

    Public Structure ExtendedMaterial
        Public Material3D As Material
    End Structure

    Public Structure AttributeRange
        Public AttributeId As Integer
    End Structure

    ''' <summary>A value type here, so a field of it can be set without New.</summary>
    Public Structure PresentParameters
        Public Windowed, EnableAutoDepthStencil As Boolean
        Public SwapEffect As SwapEffect
        Public AutoDepthStencilFormat As DepthFormat
    End Structure

    Public Class Transforms
        Public World, View, Projection As Matrix
    End Class

    ''' <summary>Kept settings; only FillMode and AlphaBlendEnable change what is drawn.</summary>
    Public Class RenderStateManager
        Public ZBufferEnable, AlphaBlendEnable, Lighting As Boolean
        Public Ambient As Color
        Public CullMode As Cull
        Public FillMode As FillMode = FillMode.Solid
        Public SourceBlend, DestinationBlend As Blend
    End Class

    Public Class TextureStateManager
        Public AlphaArgument0, AlphaArgument1, AlphaArgument2 As TextureArgument
        Public AlphaOperation As TextureOperation
    End Class
End Namespace
