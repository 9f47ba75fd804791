' Builds triangle-list geometry for Direct3D by filling D3DVERTEX entries of a caller-supplied
' array from a given start index. Every shape is split into quads of two triangles: six vertices,
' with the first and third corners repeated. The ball also adds separate triangles. Each vertex
' gets a position, a normal and a texture coordinate through CreateD3DVertex. The axis-aligned
' rectangle and box routines take fixed normals chosen by the Ausricht flag, while MakeRechteck
' derives normals with ComputeNormal, and MakeKugel is built entirely from MakeRechteck and
' MakeDreieck calls. The caller must size the array so that Start plus the shape's vertex count
' fits, and must advance Start itself between shapes.
Option Strict Off
Option Explicit On

Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports System.Math
Partial Public Class cDRANOVIO

    ''' <summary>
    ''' Turns an arbitrary quad P1..P4 into the triangles (P1,P2,P3) and (P1,P3,P4), handed to slots
    ''' Start through Start+5. Texture coordinates are fixed by corner: P1 (0,1), P2 (0,0), P3
    ''' (1,0), P4 (1,1), so the texture spans the quad once whatever its size. Each triangle gets
    ''' one flat normal shared by its three vertices, so if the four points are not coplanar the two
    ''' halves carry different normals.
    ''' </summary>
    Public Sub MakeRechteck(ByVal X1 As Single, ByVal Y1 As Single, ByVal Z1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal Z2 As Single, ByVal X3 As Single, ByVal Y3 As Single, ByVal Z3 As Single, ByVal X4 As Single, ByVal Y4 As Single, ByVal Z4 As Single, ByRef Vertex As D3DVERTEX(), ByVal Start As Integer)
        Dim P As Vector3
        Dim V1 As Vector3
        Dim V2 As Vector3
        Dim tv1 As Vector3
        Dim tv2 As Vector3

        tv1.X = X1 : tv1.Y = Y1 : tv1.Z = Z1
        tv2.X = X2 : tv2.Y = Y2 : tv2.Z = Z2
        V1.X = X3 : V1.Y = Y3 : V1.Z = Z3
        P = ComputeNormal(tv1, tv2, V1)
        CreateD3DVertex(X1, Y1, Z1, P.X, P.Y, P.Z, 0, 1, Vertex(Start + 0))
        CreateD3DVertex(X2, Y2, Z2, P.X, P.Y, P.Z, 0, 0, Vertex(Start + 1))
        CreateD3DVertex(X3, Y3, Z3, P.X, P.Y, P.Z, 1, 0, Vertex(Start + 2))
        ' The second triangle reuses P1 and P3 as the shared diagonal, so slots Start+3 and
        ' Start+4 repeat the positions and texture coordinates of Start+0 and Start+2 but may
        ' carry a different normal.
        tv1.X = X1 : tv1.Y = Y1 : tv1.Z = Z1
        tv2.X = X3 : tv2.Y = Y3 : tv2.Z = Z3
        V2.X = X4 : V2.Y = Y4 : V2.Z = Z4
        P = ComputeNormal(tv1, tv2, V2)
        CreateD3DVertex(X1, Y1, Z1, P.X, P.Y, P.Z, 0, 1, Vertex(Start + 3))
        CreateD3DVertex(X3, Y3, Z3, P.X, P.Y, P.Z, 1, 0, Vertex(Start + 4))
        CreateD3DVertex(X4, Y4, Z4, P.X, P.Y, P.Z, 1, 1, Vertex(Start + 5))
    End Sub
    ''' <summary>
    ''' Horizontal rectangle in the plane at height Y, from X to X+Länge and from Z to Z+Breite, in
    ''' six slots from Start. Corner order and texture mapping match MakeRechteck with P1=(X,Z),
    ''' P2=(X,Z+Breite), P3=(X+Länge,Z+Breite), P4=(X+Länge,Z). Example: X=0, Z=0, Länge=4, Breite=2
    ''' gives the triangles (0,0)-(0,2)-(4,2) and (0,0)-(4,2)-(4,0) in XZ.
    ''' </summary>
    Public Sub MakePlattformRechteck(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal Länge As Single, ByVal Breite As Single, ByRef Vertex As D3DVERTEX(), ByVal Start As Integer, ByVal Ausricht As Boolean)
        ' Ausricht only selects the normal, +Y when False and -Y when True. Positions, vertex
        ' order and texture coordinates are identical in both branches, so the triangle winding
        ' does not change with it.
        If Ausricht = False Then
            CreateD3DVertex(X, Y, Z, 0, 1, 0, 0, 1, Vertex(Start + 0))
            CreateD3DVertex(X, Y, Z + Breite, 0, 1, 0, 0, 0, Vertex(Start + 1))
            CreateD3DVertex(X + Länge, Y, Z + Breite, 0, 1, 0, 1, 0, Vertex(Start + 2))
            CreateD3DVertex(X, Y, Z, 0, 1, 0, 0, 1, Vertex(Start + 3))
            CreateD3DVertex(X + Länge, Y, Z + Breite, 0, 1, 0, 1, 0, Vertex(Start + 4))
            CreateD3DVertex(X + Länge, Y, Z, 0, 1, 0, 1, 1, Vertex(Start + 5))
        Else
            CreateD3DVertex(X, Y, Z, 0, -1, 0, 0, 1, Vertex(Start + 0))
            CreateD3DVertex(X, Y, Z + Breite, 0, -1, 0, 0, 0, Vertex(Start + 1))
            CreateD3DVertex(X + Länge, Y, Z + Breite, 0, -1, 0, 1, 0, Vertex(Start + 2))
            CreateD3DVertex(X, Y, Z, 0, -1, 0, 0, 1, Vertex(Start + 3))
            CreateD3DVertex(X + Länge, Y, Z + Breite, 0, -1, 0, 1, 0, Vertex(Start + 4))
            CreateD3DVertex(X + Länge, Y, Z, 0, -1, 0, 1, 1, Vertex(Start + 5))
        End If
    End Sub
    ''' <summary>
    ''' Vertical rectangle in the plane at X, spanning Y to Y+Höhe and Z to Z+Breite, with the same
    ''' two-triangle layout and texture corners as the other rectangle routines.
    ''' </summary>
    Public Sub MakeSeitenRechteck(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal Breite As Single, ByVal Höhe As Single, ByRef Vertex As D3DVERTEX(), ByVal Start As Integer, ByVal Ausricht As Boolean)
        ' The normal is +X when Ausricht is False and -X when True; nothing else differs between
        ' the branches.
        If Ausricht = False Then
            CreateD3DVertex(X, Y, Z, 1, 0, 0, 0, 1, Vertex(Start + 0))
            CreateD3DVertex(X, Y + Höhe, Z, 1, 0, 0, 0, 0, Vertex(Start + 1))
            CreateD3DVertex(X, Y + Höhe, Z + Breite, 1, 0, 0, 1, 0, Vertex(Start + 2))
            CreateD3DVertex(X, Y, Z, 1, 0, 0, 0, 1, Vertex(Start + 3))
            CreateD3DVertex(X, Y + Höhe, Z + Breite, 1, 0, 0, 1, 0, Vertex(Start + 4))
            CreateD3DVertex(X, Y, Z + Breite, 1, 0, 0, 1, 1, Vertex(Start + 5))
        Else
            CreateD3DVertex(X, Y, Z, -1, 0, 0, 0, 1, Vertex(Start + 0))
            CreateD3DVertex(X, Y + Höhe, Z, -1, 0, 0, 0, 0, Vertex(Start + 1))
            CreateD3DVertex(X, Y + Höhe, Z + Breite, -1, 0, 0, 1, 0, Vertex(Start + 2))
            CreateD3DVertex(X, Y, Z, -1, 0, 0, 0, 1, Vertex(Start + 3))
            CreateD3DVertex(X, Y + Höhe, Z + Breite, -1, 0, 0, 1, 0, Vertex(Start + 4))
            CreateD3DVertex(X, Y, Z + Breite, -1, 0, 0, 1, 1, Vertex(Start + 5))
        End If

    End Sub
    ''' <summary>
    ''' Vertical rectangle in the plane at Z, spanning X to X+Länge and Y to Y+Höhe. Texture (0,0)
    ''' lands on (X, Y+Höhe) and (1,1) on (X+Länge, Y).
    ''' </summary>
    Public Sub MakeBeschlagRechteck(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal Länge As Single, ByVal Höhe As Single, ByRef Vertex As D3DVERTEX(), ByVal Start As Integer, ByVal Ausricht As Boolean)
        ' The normal is +Z for False and -Z for True; the positions are the same in both branches.
        If Ausricht = False Then
            CreateD3DVertex(X, Y, Z, 0, 0, 1, 0, 1, Vertex(Start + 0))
            CreateD3DVertex(X, Y + Höhe, Z, 0, 0, 1, 0, 0, Vertex(Start + 1))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, 1, 1, 0, Vertex(Start + 2))
            CreateD3DVertex(X, Y, Z, 0, 0, 1, 0, 1, Vertex(Start + 3))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, 1, 1, 0, Vertex(Start + 4))
            CreateD3DVertex(X + Länge, Y, Z, 0, 0, 1, 1, 1, Vertex(Start + 5))
        Else
            CreateD3DVertex(X, Y, Z, 0, 0, -1, 0, 1, Vertex(Start + 0))
            CreateD3DVertex(X, Y + Höhe, Z, 0, 0, -1, 0, 0, Vertex(Start + 1))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, -1, 1, 0, Vertex(Start + 2))
            CreateD3DVertex(X, Y, Z, 0, 0, -1, 0, 1, Vertex(Start + 3))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, -1, 1, 0, Vertex(Start + 4))
            CreateD3DVertex(X + Länge, Y, Z, 0, 0, -1, 1, 1, Vertex(Start + 5))
        End If
    End Sub
    ''' <summary>
    ''' Axis-aligned box from (X,Y,Z) to (X+Länge, Y+Höhe, Z+Tiefe), built as six faces of six
    ''' vertices in slots Start through Start+35. Each face uses the vertex layout of a
    ''' single-rectangle routine. The Z faces follow MakeBeschlagRechteck, the X faces follow
    ''' MakeSeitenRechteck with Tiefe as width, and the Y faces follow MakePlattformRechteck with
    ''' Tiefe as width.
    ''' </summary>
    Public Sub MakeWürfel(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal Länge As Single, ByVal Höhe As Single, ByVal Tiefe As Single, ByRef Vertex As D3DVERTEX(), ByVal Start As Integer, ByVal Ausricht As Boolean)
        ' With Ausricht False, each face normal points toward the opposite face, which is into the
        ' box when the sizes are positive: the face at Z gets +Z and the face at Z+Tiefe gets -Z.
        ' With True every normal is negated. Only the normals change between the branches.
        If Ausricht = False Then
            CreateD3DVertex(X, Y, Z, 0, 0, 1, 0, 1, Vertex(Start + 0))
            CreateD3DVertex(X, Y + Höhe, Z, 0, 0, 1, 0, 0, Vertex(Start + 1))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, 1, 1, 0, Vertex(Start + 2))
            CreateD3DVertex(X, Y, Z, 0, 0, 1, 0, 1, Vertex(Start + 3))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, 1, 1, 0, Vertex(Start + 4))
            CreateD3DVertex(X + Länge, Y, Z, 0, 0, 1, 1, 1, Vertex(Start + 5))

            ' Face at Z+Tiefe, slots 6 to 11, the same rectangle as slots 0 to 5 shifted by Tiefe.
            CreateD3DVertex(X, Y, Z + Tiefe, 0, 0, -1, 0, 1, Vertex(Start + 6))
            CreateD3DVertex(X, Y + Höhe, Z + Tiefe, 0, 0, -1, 0, 0, Vertex(Start + 7))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 0, -1, 1, 0, Vertex(Start + 8))
            CreateD3DVertex(X, Y, Z + Tiefe, 0, 0, -1, 0, 1, Vertex(Start + 9))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 0, -1, 1, 0, Vertex(Start + 10))
            CreateD3DVertex(X + Länge, Y, Z + Tiefe, 0, 0, -1, 1, 1, Vertex(Start + 11))

            ' Face at X in slots 12 to 17, then the face at X+Länge in slots 18 to 23.
            CreateD3DVertex(X, Y, Z, 1, 0, 0, 0, 1, Vertex(Start + 12))
            CreateD3DVertex(X, Y + Höhe, Z, 1, 0, 0, 0, 0, Vertex(Start + 13))
            CreateD3DVertex(X, Y + Höhe, Z + Tiefe, 1, 0, 0, 1, 0, Vertex(Start + 14))
            CreateD3DVertex(X, Y, Z, 1, 0, 0, 0, 1, Vertex(Start + 15))
            CreateD3DVertex(X, Y + Höhe, Z + Tiefe, 1, 0, 0, 1, 0, Vertex(Start + 16))
            CreateD3DVertex(X, Y, Z + Tiefe, 1, 0, 0, 1, 1, Vertex(Start + 17))

            CreateD3DVertex(X + Länge, Y, Z, -1, 0, 0, 0, 1, Vertex(Start + 18))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, -1, 0, 0, 0, 0, Vertex(Start + 19))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, -1, 0, 0, 1, 0, Vertex(Start + 20))
            CreateD3DVertex(X + Länge, Y, Z, -1, 0, 0, 0, 1, Vertex(Start + 21))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, -1, 0, 0, 1, 0, Vertex(Start + 22))
            CreateD3DVertex(X + Länge, Y, Z + Tiefe, -1, 0, 0, 1, 1, Vertex(Start + 23))

            ' Face at Y in slots 24 to 29, then the face at Y+Höhe in slots 30 to 35.
            CreateD3DVertex(X, Y, Z, 0, 1, 0, 0, 1, Vertex(Start + 24))
            CreateD3DVertex(X, Y, Z + Tiefe, 0, 1, 0, 0, 0, Vertex(Start + 25))
            CreateD3DVertex(X + Länge, Y, Z + Tiefe, 0, 1, 0, 1, 0, Vertex(Start + 26))
            CreateD3DVertex(X, Y, Z, 0, 1, 0, 0, 1, Vertex(Start + 27))
            CreateD3DVertex(X + Länge, Y, Z + Tiefe, 0, 1, 0, 1, 0, Vertex(Start + 28))
            CreateD3DVertex(X + Länge, Y, Z, 0, 1, 0, 1, 1, Vertex(Start + 29))

            CreateD3DVertex(X, Y + Höhe, Z, 0, -1, 0, 0, 1, Vertex(Start + 30))
            CreateD3DVertex(X, Y + Höhe, Z + Tiefe, 0, -1, 0, 0, 0, Vertex(Start + 31))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, -1, 0, 1, 0, Vertex(Start + 32))
            CreateD3DVertex(X, Y + Höhe, Z, 0, -1, 0, 0, 1, Vertex(Start + 33))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, -1, 0, 1, 0, Vertex(Start + 34))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, -1, 0, 1, 1, Vertex(Start + 35))
        Else
            ' The same six faces in the same slot order, with every normal reversed.
            CreateD3DVertex(X, Y, Z, 0, 0, -1, 0, 1, Vertex(Start + 0))
            CreateD3DVertex(X, Y + Höhe, Z, 0, 0, -1, 0, 0, Vertex(Start + 1))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, -1, 1, 0, Vertex(Start + 2))
            CreateD3DVertex(X, Y, Z, 0, 0, -1, 0, 1, Vertex(Start + 3))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, -1, 1, 0, Vertex(Start + 4))
            CreateD3DVertex(X + Länge, Y, Z, 0, 0, -1, 1, 1, Vertex(Start + 5))

            CreateD3DVertex(X, Y, Z + Tiefe, 0, 0, 1, 0, 1, Vertex(Start + 6))
            CreateD3DVertex(X, Y + Höhe, Z + Tiefe, 0, 0, 1, 0, 0, Vertex(Start + 7))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 0, 1, 1, 0, Vertex(Start + 8))
            CreateD3DVertex(X, Y, Z + Tiefe, 0, 0, 1, 0, 1, Vertex(Start + 9))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 0, 1, 1, 0, Vertex(Start + 10))
            CreateD3DVertex(X + Länge, Y, Z + Tiefe, 0, 0, 1, 1, 1, Vertex(Start + 11))

            CreateD3DVertex(X, Y, Z, -1, 0, 0, 0, 1, Vertex(Start + 12))
            CreateD3DVertex(X, Y + Höhe, Z, -1, 0, 0, 0, 0, Vertex(Start + 13))
            CreateD3DVertex(X, Y + Höhe, Z + Tiefe, -1, 0, 0, 1, 0, Vertex(Start + 14))
            CreateD3DVertex(X, Y, Z, -1, 0, 0, 0, 1, Vertex(Start + 15))
            CreateD3DVertex(X, Y + Höhe, Z + Tiefe, -1, 0, 0, 1, 0, Vertex(Start + 16))
            CreateD3DVertex(X, Y, Z + Tiefe, -1, 0, 0, 1, 1, Vertex(Start + 17))

            CreateD3DVertex(X + Länge, Y, Z, 1, 0, 0, 0, 1, Vertex(Start + 18))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 1, 0, 0, 0, 0, Vertex(Start + 19))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 1, 0, 0, 1, 0, Vertex(Start + 20))
            CreateD3DVertex(X + Länge, Y, Z, 1, 0, 0, 0, 1, Vertex(Start + 21))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 1, 0, 0, 1, 0, Vertex(Start + 22))
            CreateD3DVertex(X + Länge, Y, Z + Tiefe, 1, 0, 0, 1, 1, Vertex(Start + 23))

            CreateD3DVertex(X, Y, Z, 0, -1, 0, 0, 1, Vertex(Start + 24))
            CreateD3DVertex(X, Y, Z + Tiefe, 0, -1, 0, 0, 0, Vertex(Start + 25))
            CreateD3DVertex(X + Länge, Y, Z + Tiefe, 0, -1, 0, 1, 0, Vertex(Start + 26))
            CreateD3DVertex(X, Y, Z, 0, -1, 0, 0, 1, Vertex(Start + 27))
            CreateD3DVertex(X + Länge, Y, Z + Tiefe, 0, -1, 0, 1, 0, Vertex(Start + 28))
            CreateD3DVertex(X + Länge, Y, Z, 0, -1, 0, 1, 1, Vertex(Start + 29))

            CreateD3DVertex(X, Y + Höhe, Z, 0, 1, 0, 0, 1, Vertex(Start + 30))
            CreateD3DVertex(X, Y + Höhe, Z + Tiefe, 0, 1, 0, 0, 0, Vertex(Start + 31))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 1, 0, 1, 0, Vertex(Start + 32))
            CreateD3DVertex(X, Y + Höhe, Z, 0, 1, 0, 0, 1, Vertex(Start + 33))
            CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 1, 0, 1, 0, Vertex(Start + 34))
            CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 1, 0, 1, 1, Vertex(Start + 35))
        End If
    End Sub
    ''' <summary>
    ''' Approximates a ball with a polyhedron of 18 quads and 8 triangles inside the cube from
    ''' (X,Y,Z) to (X+D,Y+D,Z+D). The cube is cut into thirds of size HD. Each of the six cube faces
    ''' keeps only its middle square, the twelve edges become slanted quads, and the eight corners
    ''' become triangles. Quads fill Start to Start+107, and the triangles start at Start+108 with
    ''' offsets three apart. Normals come from ComputeNormal through MakeRechteck, so they follow
    ''' each call's corner order.
    ''' </summary>
    Public Sub MakeKugel(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal D As Single, ByRef Vertex As D3DVERTEX(), ByVal Start As Integer)
        Dim HD As Single
        ' Example: D=3 gives HD=1, and with X=Y=Z=0 every coordinate below is 0, 1, 2 or 3.
        HD = D / 3
        ' The recurring Y + HD - HD evaluates to Y, up to rounding. The first eight quads form a
        ' ring around the Z axis in the band Z+HD to Z+2*HD, giving an octagonal cross-section.
        ' The ring holds the square at Y, its slanted neighbours, the squares at X and X+D, and
        ' the square at Y+D. In the example this first square has corners (1,0,1), (1,0,2),
        ' (2,0,2), (2,0,1).
        MakeRechteck(X + HD, Y + HD - HD, Z + HD, X + HD, Y + HD - HD, Z + HD + HD, X + HD + HD, Y + HD - HD, Z + HD + HD, X + HD + HD, Y + HD - HD, Z + HD, Vertex, Start + 0)
        MakeRechteck(X + HD, Y + HD - HD, Z + HD, X + HD - HD, Y + HD - HD + HD, Z + HD, X + HD - HD, Y + HD - HD + HD, Z + HD + HD, X + HD, Y + HD - HD, Z + HD + HD, Vertex, Start + 6)
        MakeRechteck(X + HD - HD, Y + HD - HD + HD, Z + HD, X + HD - HD, Y + HD - HD + 2 * HD, Z + HD, X + HD - HD, Y + HD - HD + 2 * HD, Z + HD + HD, X + HD - HD, Y + HD - HD + HD, Z + HD + HD, Vertex, Start + 12)
        MakeRechteck(X + HD - HD, Y + HD - HD + 2 * HD, Z + HD, X + HD, Y + HD - HD + 3 * HD, Z + HD, X + HD, Y + HD - HD + 3 * HD, Z + HD + HD, X + HD - HD, Y + HD - HD + 2 * HD, Z + HD + HD, Vertex, Start + 18)
        MakeRechteck(X + HD, Y + HD - HD + 3 * HD, Z + HD, X + HD, Y + HD - HD + 3 * HD, Z + HD + HD, X + HD + HD, Y + HD - HD + 3 * HD, Z + HD + HD, X + HD + HD, Y + HD - HD + 3 * HD, Z + HD, Vertex, Start + 24)
        MakeRechteck(X + HD + HD, Y + HD - HD, Z + HD, X + HD + 2 * HD, Y + HD - HD + HD, Z + HD, X + HD + 2 * HD, Y + HD - HD + HD, Z + HD + HD, X + HD + HD, Y + HD - HD, Z + HD + HD, Vertex, Start + 30)
        MakeRechteck(X + HD + 2 * HD, Y + HD - HD + HD, Z + HD, X + HD + 2 * HD, Y + HD - HD + 2 * HD, Z + HD, X + HD + 2 * HD, Y + HD - HD + 2 * HD, Z + HD + HD, X + HD + 2 * HD, Y + HD - HD + HD, Z + HD + HD, Vertex, Start + 36)
        MakeRechteck(X + HD + 2 * HD, Y + HD - HD + 2 * HD, Z + HD, X + HD + HD, Y + HD - HD + 3 * HD, Z + HD, X + HD + HD, Y + HD - HD + 3 * HD, Z + HD + HD, X + HD + 2 * HD, Y + HD - HD + 2 * HD, Z + HD + HD, Vertex, Start + 42)

        ' Five quads close the side at Z+D. Four slanted quads join the ring's front edges to the
        ' middle square at Z+3*HD, which is in slot Start+54.
        MakeRechteck(X + HD, Y + HD - HD, Z + HD + HD, X + HD, Y + HD - HD + 1 * HD, Z + HD + 2 * HD, X + HD + HD, Y + HD - HD + HD, Z + HD + 2 * HD, X + HD + HD, Y + HD - HD, Z + HD + HD, Vertex, Start + 48)
        MakeRechteck(X + HD, Y + HD - HD + HD, Z + HD + 2 * HD, X + HD, Y + HD - HD + 2 * HD, Z + HD + 2 * HD, X + HD + HD, Y + HD - HD + 2 * HD, Z + HD + 2 * HD, X + HD + HD, Y + HD - HD + HD, Z + HD + 2 * HD, Vertex, Start + 54)
        MakeRechteck(X + HD, Y + HD - HD + 2 * HD, Z + HD + 2 * HD, X + HD, Y + HD - HD + 3 * HD, Z + HD + HD, X + HD + HD, Y + HD - HD + 3 * HD, Z + HD + HD, X + HD + HD, Y + HD - HD + 2 * HD, Z + HD + 2 * HD, Vertex, Start + 60)
        MakeRechteck(X + HD - HD, Y + HD - HD + HD, Z + HD + HD, X + HD - HD, Y + HD - HD + 2 * HD, Z + HD + HD, X + HD, Y + HD - HD + 2 * HD, Z + HD + 2 * HD, X + HD, Y + HD - HD + HD, Z + HD + 2 * HD, Vertex, Start + 66)
        MakeRechteck(X + HD + HD, Y + HD - HD + HD, Z + HD + 2 * HD, X + HD + HD, Y + HD - HD + 2 * HD, Z + HD + 2 * HD, X + HD + 2 * HD, Y + HD - HD + 2 * HD, Z + HD + HD, X + HD + 2 * HD, Y + HD - HD + HD, Z + HD + HD, Vertex, Start + 72)

        ' Mirror set of five for the side at Z: the middle square there in slot Start+78, and four
        ' slanted quads joining it to the ring.
        MakeRechteck(X + HD, Y + HD - HD + HD, Z + HD - HD, X + HD, Y + HD - HD + 2 * HD, Z + HD - HD, X + HD + HD, Y + HD - HD + 2 * HD, Z + HD - HD, X + HD + HD, Y + HD - HD + HD, Z + HD - HD, Vertex, Start + 78)
        MakeRechteck(X + HD, Y + HD - HD, Z + HD, X + HD, Y + HD - HD + HD, Z + HD - HD, X + HD + HD, Y + HD - HD + HD, Z + HD - HD, X + HD + HD, Y + HD - HD, Z + HD, Vertex, Start + 84)
        MakeRechteck(X + HD, Y + HD - HD + 2 * HD, Z + HD - HD, X + HD, Y + HD - HD + 3 * HD, Z + HD, X + HD + HD, Y + HD - HD + 3 * HD, Z + HD, X + HD + HD, Y + HD - HD + 2 * HD, Z + HD - HD, Vertex, Start + 90)
        MakeRechteck(X + HD - HD, Y + HD - HD + HD, Z + HD, X + HD - HD, Y + HD - HD + 2 * HD, Z + HD, X + HD, Y + HD - HD + 2 * HD, Z + HD - HD, X + HD, Y + HD - HD + HD, Z + HD - HD, Vertex, Start + 96)
        MakeRechteck(X + HD + HD, Y + HD - HD + HD, Z + HD - HD, X + HD + HD, Y + HD - HD + 2 * HD, Z + HD - HD, X + HD + 2 * HD, Y + HD - HD + 2 * HD, Z + HD, X + HD + 2 * HD, Y + HD - HD + HD, Z + HD, Vertex, Start + 102)

        ' Corner triangles in pairs: lower corners at Z+D, upper at Z+D, lower at Z, upper at Z.
        ' In the example the first has corners (1,0,2), (0,1,2), (1,1,3), filling the gap where
        ' three slanted quads meet.
        MakeDreieck(X + HD, Y + HD - HD, Z + HD + HD, X + HD - HD, Y + HD - HD + HD, Z + HD + HD, X + HD, Y + HD - HD + HD, Z + HD + 2 * HD, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 0)
        MakeDreieck(X + HD + HD, Y + HD - HD, Z + HD + HD, X + HD + HD, Y + HD - HD + HD, Z + HD + 2 * HD, X + HD + 2 * HD, Y + HD - HD + HD, Z + HD + HD, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 3)

        ' Upper corners pass a different AUSSCHNIT pattern (Ohne, MitteEnde, Ohne, twice) than the
        ' lower ones (MitteEnde, MitteEnde, Ohne, twice). The values go to MakeDreieck unchanged.
        MakeDreieck(X + HD - HD, Y + HD - HD + 2 * HD, Z + HD + HD, X + HD, Y + HD - HD + 3 * HD, Z + HD + HD, X + HD, Y + HD - HD + 2 * HD, Z + HD + 2 * HD, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 6)
        MakeDreieck(X + HD + HD, Y + HD - HD + 2 * HD, Z + HD + 2 * HD, X + HD + HD, Y + HD - HD + 3 * HD, Z + HD + HD, X + HD + 2 * HD, Y + HD - HD + 2 * HD, Z + HD + HD, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 9)

        ' The corners at Z mirror those at Z+D, using Z+HD-HD where those use Z+2*HD. The last
        ' triangle starts at Start+129.
        MakeDreieck(X + HD, Y + HD - HD, Z + HD, X + HD - HD, Y + HD - HD + HD, Z + HD, X + HD, Y + HD - HD + HD, Z + HD - HD, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 12)
        MakeDreieck(X + HD + HD, Y + HD - HD, Z + HD, X + HD + HD, Y + HD - HD + HD, Z + HD - HD, X + HD + 2 * HD, Y + HD - HD + HD, Z + HD, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 15)

        MakeDreieck(X + HD - HD, Y + HD - HD + 2 * HD, Z + HD, X + HD, Y + HD - HD + 3 * HD, Z + HD, X + HD, Y + HD - HD + 2 * HD, Z + HD - HD, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 18)
        MakeDreieck(X + HD + HD, Y + HD - HD + 2 * HD, Z + HD - HD, X + HD + HD, Y + HD - HD + 3 * HD, Z + HD, X + HD + 2 * HD, Y + HD - HD + 2 * HD, Z + HD, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 21)


    End Sub

End Class
