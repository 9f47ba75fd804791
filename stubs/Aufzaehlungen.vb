' Stand-in for the enumerations of Managed DirectX 9 (see README.md): only the names EVTEBEX uses.
Namespace Microsoft.DirectX.Direct3D

    ''' <summary>
    ''' Each enum here holds only the members listed, far fewer than Direct3D's, so any other member
    ''' name fails to compile against this stub; the values given match the native Direct3D 9
    ''' constants.
    ''' </summary>
    Public Enum DeviceType
        Hardware = 1
    End Enum

    <Flags> Public Enum CreateFlags
        SoftwareVertexProcessing = &H20
    End Enum

    Public Enum DepthFormat
        D16 = 80
    End Enum

    Public Enum SwapEffect
        Discard = 1
    End Enum

    Public Enum Format
        A8R8G8B8 = 21
        X8R8G8B8 = 22
    End Enum

    Public Enum PresentInterval
        [Default] = 0
    End Enum

    <Flags> Public Enum PresentFlag
        LockableBackBuffer = 1
    End Enum

    Public Enum MultiSampleType
        None = 0
    End Enum

    Public Enum TextureFilter
        Linear = 2
    End Enum

    <Flags> Public Enum Filter
        None = 1
        Linear = 3
    End Enum

    Public Enum Blend
        One = 2
        SourceAlpha = 5
        InvSourceAlpha = 6
    End Enum

    Public Enum Cull
        None = 1
    End Enum

    Public Enum ShadeMode
        Gouraud = 2
    End Enum

    Public Enum FogMode
        None = 0
        Exp2 = 2
    End Enum

    Public Enum TransformType
        View = 2
        Projection = 3
        World = 256
    End Enum

    Public Enum PrimitiveType
        PointList = 1
        LineList = 2
        TriangleList = 4
        TriangleStrip = 5
    End Enum

    <Flags> Public Enum Usage
        None = 0
    End Enum

    Public Enum Pool
        [Default] = 0
    End Enum

    <Flags> Public Enum LockFlags
        None = 0
        [ReadOnly] = &H10
    End Enum

    <Flags> Public Enum ClearFlags
        Target = 1
        ZBuffer = 2
    End Enum

    Public Enum BackBufferType
        Mono = 0
    End Enum

    Public Enum LightType
        Point = 1
        Spot = 2
        Directional = 3
    End Enum

    Public Enum TextureOperation
        Disable = 1
        Modulate = 4
        BlendFactorAlpha = 14
        Lerp = 26
    End Enum

    Public Enum TextureArgument
        Diffuse = 0
        Current = 1
        TextureColor = 2
    End Enum

    <Flags> Public Enum VertexFormats
        Position = 2
        Normal = &H10
        Texture1 = &H100
        Texture2 = &H200
    End Enum

    <Flags> Public Enum SpriteFlags
        AlphaBlend = 16
    End Enum

    <Flags> Public Enum MeshFlags
        Managed = &H220
    End Enum

End Namespace
