Imports Microsoft.DirectX.Direct3D

''' <summary>
''' The vertex and vector types and the enumerations that every part of cDRANOVIO uses.
''' </summary>
Public Module mDRANOVIO

    Public Structure D3DVECTOR
        Public X, Y, Z As Single
    End Structure

    Public Structure D3DVERTEX
        Public X, Y, Z, Nx, Ny, Nz, Tu, Tv As Single
    End Structure

    ''' <summary>
    ''' A vertex with two texture-coordinate sets, in the layout of mVertex.
    ''' </summary>
    Public Structure D3DVERTEXMULTI
        Public X, Y, Z, Nx, Ny, Nz, Tu0, Tv0, Tu1, Tv1 As Single
    End Structure

    Public Const mVertex As VertexFormats = VertexFormats.Position Or VertexFormats.Normal Or VertexFormats.Texture2

    ''' <summary>
    ''' One component of a normal: 0, 1 or -1.
    ''' </summary>
    Public Enum AUSRICHTUNGC
        Keine = 0
        Plus = 1
        Minus = -1
    End Enum

    Public Enum AUSRICHTUNG
        PlusAusrichtung = 1
        MinusAusrichtung = -1
    End Enum

    ''' <summary>
    ''' A texture coordinate: 0 or 1.
    ''' </summary>
    Public Enum AUSSCHNIT
        Ohne = 0
        MitteEnde = 1
    End Enum

    Public Enum ROTATEMODE
        ROTATE_X = 1
        ROTATE_Y = 2
        ROTATE_Z = 3
        X = ROTATE_X
        Y = ROTATE_Y
        Z = ROTATE_Z
    End Enum

    ''' <summary>
    ''' The pause in milliseconds that EndeSynchronisation sleeps after each frame.
    ''' </summary>
    Public Enum FRAMES
        Ohne = 0
        FPS30 = 33
    End Enum

End Module
