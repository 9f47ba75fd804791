' Stand-in for the Direct3D device of Managed DirectX 9 (see README.md). It draws nothing: its
' states are plain members that keep what they are set to, and it keeps a record of what it was
' asked to draw, for the example to print and the tests to read.
Namespace Microsoft.DirectX.Direct3D

    Public Class PresentParameters
        Public Windowed, EnableAutoDepthStencil As Boolean
        Public AutoDepthStencilFormat As DepthFormat
        Public SwapEffect As SwapEffect
        Public BackBufferCount, BackBufferWidth, BackBufferHeight As Integer
        Public BackBufferFormat As Format
        Public PresentationInterval As PresentInterval
        Public PresentFlag As PresentFlag
        Public MultiSample As MultiSampleType
        Public DeviceWindow As Control
        Public DeviceWindowHandle As IntPtr
    End Class

    Public Structure Viewport
        Public X, Y, Width, Height As Integer
        Public MinZ, MaxZ As Single
    End Structure

    Public Structure Material
        Public Ambient, Emissive, Diffuse, Specular As Color
        Public SpecularSharpness As Single
    End Structure

    Public Class Light
        Public Type As LightType
        Public Ambient, Diffuse, Specular As Color
        Public Attenuation0, Attenuation1, Attenuation2, Range, Falloff, OuterConeAngle, InnerConeAngle As Single
        Public XPosition, YPosition, ZPosition, XDirection, YDirection, ZDirection As Single
        Public Enabled, Committed As Boolean

        ''' <summary>
        ''' Commit only sets this flag. On the real Light it hands the light's settings to the
        ''' device.
        ''' </summary>
        Public Sub Commit()
            Committed = True
        End Sub
    End Class

    Public Class RenderStates
        Public ZBufferEnable, AlphaBlendEnable, Lighting, SpecularEnable, DitherEnable, FogEnable As Boolean
        Public SourceBlend, DestinationBlend As Blend
        Public CullMode As Cull
        Public ShadeMode As ShadeMode
        Public Ambient, FogColor As Color
        Public FogTableMode, FogVertexMode As FogMode
        Public FogDensity As Single
        Public TextureFactor As Integer
    End Class

    Public Class SamplerStates
        Public MinFilter, MagFilter As TextureFilter
    End Class

    Public Class TextureStates
        Public ColorOperation As TextureOperation
        Public ColorArgument0, ColorArgument1, ColorArgument2 As TextureArgument
        Public TextureCoordinateIndex As Integer
    End Class

    Public Structure Caps
        Public MaxActiveLights As Integer
    End Structure

    Public NotInheritable Class Manager
        ''' <summary>
        ''' The adapter and device type are ignored and MaxActiveLights is always 8. The real
        ''' GetDeviceCaps reports what the installed adapter supports.
        ''' </summary>
        Public Shared Function GetDeviceCaps(ByVal Adapter As Integer, ByVal Type As DeviceType) As Caps
            Dim Werte As Caps
            Werte.MaxActiveLights = Device.AnzahlLichter
            Return Werte
        End Function
    End Class

    ''' <summary>One DrawPrimitives call, with a copy of the vertices it covers.</summary>
    Public Class DrawCall
        Public Type As PrimitiveType
        Public Start, Count As Integer
        Public Vertices As Array
        Public Texture As Texture
        Public Material As Material
    End Class

    Public Class StretchCall
        Public Source, Target As Rectangle
    End Class

    Public Class SpriteCall
        Public Texture As Texture
        Public Source As Rectangle
        Public Center, Position As Vector2
        Public Rotation As Single
    End Class

    Public Class MeshCall
        Public Subset As Integer
        Public World As Matrix
        Public Texture As Texture
        Public Material As Material
    End Class

    Public Class Device
        Friend Const AnzahlLichter As Integer = 8

        ''' <summary>The device made last, for a host program or test to read the record of.</summary>
        Public Shared Latest As Device

        Public ReadOnly Parameters As PresentParameters
        Public ReadOnly RenderState As New RenderStates
        Public ReadOnly SamplerState() As SamplerStates = {New SamplerStates, New SamplerStates}
        Public ReadOnly TextureState() As TextureStates = {New TextureStates, New TextureStates}
        Public ReadOnly Lights As New List(Of Light)
        Public ReadOnly Textures(1) As Texture
        Public ReadOnly Transforms As New Dictionary(Of TransformType, Matrix)
        Public Viewport As Viewport
        Public Material As Material
        Public VertexFormat As VertexFormats
        Public StreamSource As VertexBuffer
        Public Disposed As Boolean

        ' The record: frame events in order, and every draw.
        Public ReadOnly Events As New List(Of String)
        Public ReadOnly Draws As New List(Of DrawCall)
        Public ReadOnly Stretches As New List(Of StretchCall)
        Public ReadOnly SpriteDraws As New List(Of SpriteCall)
        Public ReadOnly MeshDraws As New List(Of MeshCall)

        ''' <summary>
        ''' Adapter, device type, window and flags are ignored and nothing is checked. The real
        ''' constructor fails when no device can be made.
        ''' </summary>
        Public Sub New(ByVal Adapter As Integer, ByVal Type As DeviceType, ByVal Fenster As Control, ByVal Flags As CreateFlags, ByVal Parameter As PresentParameters)
            Parameters = Parameter
            For I As Integer = 1 To AnzahlLichter
                Lights.Add(New Light)
            Next
            Latest = Me
        End Sub

        ''' <summary>
        ''' Only stages 0 and 1 exist here, so a higher stage throws IndexOutOfRangeException. A
        ''' real device accepts stages up to its caps.
        ''' </summary>
        Public Sub SetTexture(ByVal Stufe As Integer, ByVal Textur As Texture)
            Textures(Stufe) = Textur
        End Sub

        Public Sub SetTransform(ByVal Art As TransformType, ByVal Wert As Matrix)
            Transforms(Art) = Wert
        End Sub

        ''' <summary>
        ''' The stream number and offset are ignored; only the buffer is kept.
        ''' </summary>
        Public Sub SetStreamSource(ByVal Strom As Integer, ByVal Puffer As VertexBuffer, ByVal Versatz As Integer)
            StreamSource = Puffer
        End Sub

        Public Sub DrawPrimitives(ByVal Type As PrimitiveType, ByVal Start As Integer, ByVal Count As Integer)
            Dim Anzahl As Integer = Count
            Select Case Type
                Case PrimitiveType.TriangleList : Anzahl = 3 * Count
                Case PrimitiveType.LineList : Anzahl = 2 * Count
                Case PrimitiveType.TriangleStrip : Anzahl = Count + 2
            End Select
            Dim Kopie As Array = Array.CreateInstance(StreamSource.Data.GetType().GetElementType(), Anzahl)
            Array.Copy(StreamSource.Data, Start, Kopie, 0, Anzahl)
            Draws.Add(New DrawCall With {.Type = Type, .Start = Start, .Count = Count, .Vertices = Kopie, .Texture = Textures(0), .Material = Material})
        End Sub

        Public Sub Clear(ByVal Flags As ClearFlags, ByVal Farbe As Color, ByVal Z As Single, ByVal Stencil As Integer)
            Events.Add("Clear")
        End Sub

        Public Sub BeginScene()
            Events.Add("BeginScene")
        End Sub

        Public Sub EndScene()
            Events.Add("EndScene")
        End Sub

        Public Sub Present()
            Events.Add("Present")
        End Sub

        ''' <summary>
        ''' Chain, index and type are ignored, and each call gives a new surface with the back
        ''' buffer's size.
        ''' </summary>
        Public Function GetBackBuffer(ByVal Kette As Integer, ByVal Nummer As Integer, ByVal Art As BackBufferType) As Surface
            Return New Surface(Parameters.BackBufferWidth, Parameters.BackBufferHeight)
        End Function

        Public Sub StretchRectangle(ByVal Quelle As Surface, ByVal QuellRechteck As Rectangle, ByVal Ziel As Surface, ByVal ZielRechteck As Rectangle, ByVal Filter As TextureFilter)
            If Quelle Is Nothing Then Throw New ArgumentNullException("Quelle")
            Stretches.Add(New StretchCall With {.Source = QuellRechteck, .Target = ZielRechteck})
        End Sub

        Public Sub Dispose()
            Disposed = True
        End Sub
    End Class

End Namespace
