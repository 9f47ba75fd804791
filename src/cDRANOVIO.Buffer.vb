' Holds Direct3D textures, materials, vertex buffers, lights, simple meshes and texture-animation
' counters for each instance; the constructor seeds Rnd and then calls InitFont.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Partial Public Class cDRANOVIO

#Region "private Variablen Buffer / Font"
    ''' <summary>
    ''' Bounds are last indices, so TexturBuffer has 64 slots (0 to 63).
    ''' </summary>
    Private TexturBuffer(63) As Texture, TexturMaterial(1) As Material
    Private VertexBuffer(255) As VertexBuffer, VertexBufferMulti(0) As VertexBuffer
    Private LightBuffer(2) As Light
    Private XFontHohl(40) As Integer, YFontHohl(40) As Integer
    ''' <summary>
    ''' Five parallel arrays sharing one index, currently just 0.
    ''' </summary>
    Private TexturAnimationBuffer(0) As Integer, TexturAnimationPause(0) As Integer, TexturAnimationStart(0) As Integer, TexturAnimationEnde(0) As Integer, TexturAnimationZaehler(0) As Integer
    Private SimpleMeshBuffer(0 To 31) As cMKSIMPLEMESH
#End Region

    Public Sub New()
        Randomize()
        InitFont()
    End Sub
End Class
