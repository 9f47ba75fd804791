' Builds the vertex geometry for one unit grid cell at (X, Y, Z), either drawing it at once or
' returning it for later use. The Draw methods share one work pipeline on vertex-buffer slot 255:
' create the slot, upload the local vertices, rotate about the cell center, bind texture T,
' render, then release the slot. The Compile methods never touch that slot. They fill a plain
' D3DVERTEX array with the Make helpers, rotate it in place with the array overload of
' DreheVertexBuffer, and return it for the caller to collect. Because every Draw method reuses
' slot 255, each one must finish its release before the next Draw call creates the slot again.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Partial Public Class cDRANOVIO


    ''' <summary>
    ''' Draws two triangles inside the cell that share the edge from (X+1, Y, Z) to (X, Y+1, Z+1),
    ''' then rotates them by XR, YR and ZR about the cell center and renders them with texture T.
    ''' </summary>
    Public Sub DrawRUECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(6) As D3DVERTEX
        ' All three vertices of this triangle carry the same normal (0,0,1), so the triangle is
        ' lit as one flat face; texture coordinates use only 0 and 1, mapping the whole texture
        ' onto the triangle.
        CreateD3DVertex(X, Y, Z, 0, 0, 1, 0, 1, V(0))
        CreateD3DVertex(X + 1, Y, Z, 0, 0, 1, 1, 1, V(1))
        CreateD3DVertex(X, Y + 1, Z + 1, 0, 0, 1, 0, 0, V(2))

        ' The second triangle reuses the shared edge's two end points but takes its own normal
        ' (-1,0,0), so the two halves shade differently rather than as one smooth surface.
        CreateD3DVertex(X + 1, Y, Z + 1, -1, 0, 0, 1, 1, V(3))
        CreateD3DVertex(X + 1, Y, Z, -1, 0, 0, 0, 1, V(4))
        CreateD3DVertex(X, Y + 1, Z + 1, -1, 0, 0, 1, 0, V(5))
        ' Slot 255 is sized for exactly the six vertices that are uploaded next; the count passed
        ' here, the upload and the rotations must all agree.
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(V, 0, 6, 255)
        ' The rotations act on the uploaded buffer, so they must follow the upload; they are
        ' applied X, then Y, then Z, and since rotations do not commute, changing that order
        ' changes the final pose.
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 6, 255)
        SetzeTextur(T)
        ' The primitive count is one third of the vertex count: 6 vertices give 2 here, as 36 give
        ' 12 and 132 give 44 in the methods below.
        RenderPolygon(255, 0, 2)
        ' Releasing slot 255 here leaves it free for the next Draw call, which creates it again
        ' from scratch.
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Same pipeline as DrawRUECK with a different triangle pair: here the shared edge runs from
    ''' (X+1, Y, Z) to (X, Y+1, Z+1) again, but the first triangle faces +X and the second -Z.
    ''' </summary>
    Public Sub DrawOtherLOECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(6) As D3DVERTEX
        CreateD3DVertex(X, Y + 1, Z, 1, 0, 0, 0, 1, V(0))
        CreateD3DVertex(X + 1, Y, Z, 1, 0, 0, 0, 0, V(1))
        CreateD3DVertex(X, Y + 1, Z + 1, 1, 0, 0, 1, 1, V(2))
        CreateD3DVertex(X, Y + 1, Z + 1, 0, 0, -1, 0, 1, V(3))
        CreateD3DVertex(X + 1, Y + 1, Z + 1, 0, 0, -1, 1, 1, V(4))
        CreateD3DVertex(X + 1, Y, Z, 0, 0, -1, 1, 0, V(5))
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(V, 0, 6, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 6, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 2)
        FreigabeVertexBuffer(255)
    End Sub
    ''' <summary>
    ''' Another two-triangle variant; both triangles contain (X, Y+1, Z) and (X+1, Y, Z+1), joining
    ''' along that edge, with normals -Z and +X.
    ''' </summary>
    Public Sub DrawOtherLUECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(6) As D3DVERTEX
        CreateD3DVertex(X, Y + 1, Z, 0, 0, -1, 0, 1, V(0))
        CreateD3DVertex(X + 1, Y + 1, Z, 0, 0, -1, 1, 1, V(1))
        CreateD3DVertex(X + 1, Y, Z + 1, 0, 0, -1, 1, 0, V(2))
        CreateD3DVertex(X, Y + 1, Z, 1, 0, 0, 0, 1, V(3))
        CreateD3DVertex(X, Y + 1, Z + 1, 1, 0, 0, 1, 1, V(4))
        CreateD3DVertex(X + 1, Y, Z + 1, 1, 0, 0, 1, 0, V(5))

        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(V, 0, 6, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 6, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 2)
        FreigabeVertexBuffer(255)
    End Sub
    ''' <summary>
    ''' Two-triangle variant joined along the edge from (X, Y, Z) to (X+1, Y+1, Z+1), with normals
    ''' -Z and -X.
    ''' </summary>
    Public Sub DrawOtherROECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(6) As D3DVERTEX

        CreateD3DVertex(X, Y + 1, Z + 1, 0, 0, -1, 0, 1, V(0))
        CreateD3DVertex(X, Y, Z, 0, 0, -1, 0, 0, V(1))
        CreateD3DVertex(X + 1, Y + 1, Z + 1, 0, 0, -1, 1, 1, V(2))
        CreateD3DVertex(X + 1, Y + 1, Z + 1, -1, 0, 0, 1, 1, V(3))
        CreateD3DVertex(X + 1, Y + 1, Z, -1, 0, 0, 0, 1, V(4))
        CreateD3DVertex(X, Y, Z, -1, 0, 0, 0, 0, V(5))
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(V, 0, 6, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 6, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 2)
        FreigabeVertexBuffer(255)
    End Sub
    ''' <summary>
    ''' Two-triangle variant joined along the edge from (X+1, Y+1, Z) to (X, Y, Z+1), with normals
    ''' +Z and -X.
    ''' </summary>
    Public Sub DrawOtherRUECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(6) As D3DVERTEX
        CreateD3DVertex(X, Y + 1, Z, 0, 0, 1, 0, 1, V(0))
        CreateD3DVertex(X + 1, Y + 1, Z, 0, 0, 1, 1, 1, V(1))
        CreateD3DVertex(X, Y, Z + 1, 0, 0, 1, 0, 0, V(2))

        CreateD3DVertex(X + 1, Y + 1, Z + 1, -1, 0, 0, 1, 1, V(3))
        CreateD3DVertex(X + 1, Y + 1, Z, -1, 0, 0, 0, 1, V(4))
        CreateD3DVertex(X, Y, Z + 1, -1, 0, 0, 1, 0, V(5))
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(V, 0, 6, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 6, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 2)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Builds a box of width 1, height 0.5 and depth 1 whose Y start is raised by half a cell; for
    ''' Y = 2 the box starts at 2.5. It still rotates about Y + 0.5, the same center DrawWürfelUnten
    ''' uses, so both halves turn as parts of one cell.
    ''' </summary>
    Public Sub DrawWürfelOben(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(36) As D3DVERTEX
        ' MakeWürfel fills 36 vertices from index 0, which is why the buffer below is sized 36 and
        ' rendered as 12 primitives.
        MakeWürfel(X, Y + 1 * 0.5, Z, 1, 1 * 0.5, 1, V, 0)
        ErstelleVertexBuffer(255, 36)
        ÜbergabeDrawPrimitive(V, 0, 36, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 36, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 36, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 36, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 12)
        FreigabeVertexBuffer(255)
    End Sub
    ''' <summary>
    ''' Same half-height box as DrawWürfelOben but starting at the cell's own Y, so for Y = 2 it
    ''' begins at 2; the rotation center Y + 0.5 is then the top plane of this box, not its middle.
    ''' </summary>
    Public Sub DrawWürfelUnten(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(36) As D3DVERTEX
        MakeWürfel(X, Y, Z, 1, 1 * 0.5, 1, V, 0)
        ErstelleVertexBuffer(255, 36)
        ÜbergabeDrawPrimitive(V, 0, 36, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 36, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 36, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 36, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 12)
        FreigabeVertexBuffer(255)
    End Sub
    ''' <summary>
    ''' MakeZylinder fills 132 vertices from index 0, matching the buffer size and the 44 primitives
    ''' rendered; both size arguments are 1, a full-cell fit.
    ''' </summary>
    Public Sub DrawZylinder(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(132) As D3DVERTEX
        MakeZylinder(X, Y, Z, 1, 1, V, 0)
        ErstelleVertexBuffer(255, 132)
        ÜbergabeDrawPrimitive(V, 0, 132, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 132, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 132, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 132, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 44)
        FreigabeVertexBuffer(255)

    End Sub
    ''' <summary>
    ''' Same 132-vertex, 44-primitive layout as DrawZylinder, with MakeKugel taking a single size of
    ''' 1.
    ''' </summary>
    Public Sub DrawKugel(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(132) As D3DVERTEX
        MakeKugel(X, Y, Z, 1, V, 0)
        ErstelleVertexBuffer(255, 132)
        ÜbergabeDrawPrimitive(V, 0, 132, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 132, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 132, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 132, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 44)
        FreigabeVertexBuffer(255)
    End Sub
    ''' <summary>
    ''' Returns six vertices for one face in the X + 1 plane without drawing. The rotation center
    ''' (X+1, Y+0.5, Z+0.5) lies on that plane, so the face turns about its own middle instead of
    ''' the cell center.
    ''' </summary>
    Public Function CompileDrawLinke(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(6) As D3DVERTEX
        MakeSeitenRechteck(X + 1, Y, Z, AUSRICHTUNGC.Plus, 1, 1, V, 0)
        DreheVertexBuffer(MakeVector(X + 1, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 6, V)
        Return V
    End Function
    ''' <summary>
    ''' Mirror of CompileDrawLinke: the face sits in the X plane with orientation Minus and turns
    ''' about (X, Y+0.5, Z+0.5).
    ''' </summary>
    Public Function CompileDrawRechte(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(6) As D3DVERTEX
        MakeSeitenRechteck(X, Y, Z, AUSRICHTUNGC.Minus, 1, 1, V, 0)
        DreheVertexBuffer(MakeVector(X, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 6, V)
        Return V
    End Function
    ''' <summary>
    ''' Face built by MakeBeschlagRechteck at Z, turned about (X+0.5, Y+0.5, Z); the 0 * 0.5 term
    ''' leaves the center on the Z plane itself.
    ''' </summary>
    Public Function CompileDrawVorne(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(6) As D3DVERTEX
        MakeBeschlagRechteck(X, Y, Z, AUSRICHTUNGC.Minus, 1, 1, V, 0)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 0 * 0.5), XR, YR, ZR, 6, V)
        Return V
    End Function
    ''' <summary>
    ''' Counterpart of CompileDrawVorne one cell deeper: the face and its rotation center both sit
    ''' at Z + 1 with orientation Plus.
    ''' </summary>
    Public Function CompileDrawHinten(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(6) As D3DVERTEX
        MakeBeschlagRechteck(X, Y, Z + 1, AUSRICHTUNGC.Plus, 1, 1, V, 0)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 1), XR, YR, ZR, 6, V)
        Return V
    End Function

    ''' <summary>
    ''' Face from MakePlattformRechteck at height Y + 1 with orientation Plus, rotated about (X+0.5,
    ''' Y+1, Z+0.5) on that plane.
    ''' </summary>
    Public Function CompileDrawBoden(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(6) As D3DVERTEX
        MakePlattformRechteck(X, Y + 1, Z, AUSRICHTUNGC.Plus, 1, 1, V, 0)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1, Z + 1 * 0.5), XR, YR, ZR, 6, V)
        Return V
    End Function
    ''' <summary>
    ''' Face at height Y with orientation Minus; the center (X+0.5, Y, Z+0.5) keeps any rotation
    ''' pivoting on that plane.
    ''' </summary>
    Public Function CompileDrawDecke(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(6) As D3DVERTEX
        MakePlattformRechteck(X, Y, Z, AUSRICHTUNGC.Minus, 1, 1, V, 0)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 0, Z + 1 * 0.5), XR, YR, ZR, 6, V)
        Return V
    End Function
    ''' <summary>
    ''' Full unit box of 36 vertices; unlike the single faces, it rotates about the cell center
    ''' (X+0.5, Y+0.5, Z+0.5).
    ''' </summary>
    Public Function CompileDrawWürfel(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(36) As D3DVERTEX
        MakeWürfel(X, Y, Z, 1, 1, 1, V, 0)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 36, V)
        Return V
    End Function
    ''' <summary>
    ''' Two faces in one 12-vertex array: the last argument of each Make call is the start index, so
    ''' the first face fills 0 to 5 and the second 6 to 11. The pair rotates together about the cell
    ''' center, so the corner keeps its shape.
    ''' </summary>
    Public Function CompileDrawEckLinkeVorne(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(12) As D3DVERTEX
        MakeSeitenRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, V, 0)
        MakeBeschlagRechteck(X, Y, Z + 1, AUSRICHTUNGC.Minus, 1, 1, V, 6)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 12, V)
        Return V

    End Function

    ''' <summary>
    ''' Same 0 and 6 layout as CompileDrawEckLinkeVorne, with the side face moved to X + 1 and
    ''' turned to Minus.
    ''' </summary>
    Public Function CompileDrawEckVorneRechte(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(12) As D3DVERTEX
        MakeSeitenRechteck(X + 1, Y, Z, AUSRICHTUNGC.Minus, 1, 1, V, 0)
        MakeBeschlagRechteck(X, Y, Z + 1, AUSRICHTUNGC.Minus, 1, 1, V, 6)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 12, V)
        Return V
    End Function
    ''' <summary>
    ''' Corner pair with the side face at X and the MakeBeschlagRechteck face at Z, both with
    ''' orientation Plus.
    ''' </summary>
    Public Function CompileDrawEckLinkeHinten(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(12) As D3DVERTEX
        MakeSeitenRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, V, 0)
        MakeBeschlagRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, V, 6)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 12, V)
        Return V
    End Function
    ''' <summary>
    ''' Corner pair with the side face at X + 1 (Minus) and the MakeBeschlagRechteck face at Z
    ''' (Plus).
    ''' </summary>
    Public Function CompileDrawEckHintenRechte(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(12) As D3DVERTEX
        MakeSeitenRechteck(X + 1, Y, Z, AUSRICHTUNGC.Minus, 1, 1, V, 0)
        MakeBeschlagRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, V, 6)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 12, V)
        Return V
    End Function
    ''' <summary>
    ''' Four faces packed at start indices 0, 6, 12 and 18, for 24 vertices: faces at X, Z + 1, X +
    ''' 1 and Z. No MakePlattformRechteck face is added, and all four rotate together about the cell
    ''' center.
    ''' </summary>
    Public Function CompileDrawViereck(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V(24) As D3DVERTEX
        MakeSeitenRechteck(X, Y, Z, AUSRICHTUNGC.Minus, 1, 1, V, 0)
        MakeBeschlagRechteck(X, Y, Z + 1, AUSRICHTUNGC.Minus, 1, 1, V, 6)
        MakeSeitenRechteck(X + 1, Y, Z, AUSRICHTUNGC.Plus, 1, 1, V, 12)
        MakeBeschlagRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, V, 18)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 24, V)
        Return V
    End Function
    ''' <summary>
    ''' Builds one rectangle through the cell from two MakePolygon triangles. Both triangles lie in
    ''' the plane where the X and Z offsets are equal: the first covers (X,Y,Z), (X,Y+1,Z),
    ''' (X+1,Y+1,Z+1) and the second (X+1,Y+1,Z+1), (X+1,Y,Z+1), (X,Y,Z), sharing the diagonal
    ''' between the two corners they have in common.
    ''' </summary>
    Public Function CompileDrawDiagonal(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V1 As D3DVECTOR
        Dim V2 As D3DVECTOR
        Dim V3 As D3DVECTOR
        Dim V(6) As D3DVERTEX
        V1 = MakeVector(X, Y, Z)
        V2 = MakeVector(X, Y + 1, Z)
        V3 = MakeVector(X + 1, Y + 1, Z + 1)
        ' The first triangle goes to indices 0 to 2; the AUSRICHTUNGC triple is the same for all
        ' three corners, while the AUSSCHNIT values mark only the middle entry of each triple with
        ' MitteEnde.
        MakePolygon(V1, V2, V3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, _
                    AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, V, 0)
        V1 = MakeVector(X + 1, Y + 1, Z + 1)
        V2 = MakeVector(X + 1, Y, Z + 1)
        V3 = MakeVector(X, Y, Z)
        ' The second triangle starts at index 3; its AUSSCHNIT pattern is the first one swapped,
        ' with MitteEnde on the outer entries and Ohne in the middle.
        MakePolygon(V1, V2, V3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, _
                    AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, V, 3)
        ' Only six vertices, indices 0 to 5, are rotated, covering both triangles written above.
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 6, V)
        Return V
    End Function
    ''' <summary>
    ''' Same two-triangle rectangle as CompileDrawDiagonal on the crossing diagonal, the plane where
    ''' the X and Z offsets add to one: its corners are (X,Y,Z+1), (X,Y+1,Z+1), (X+1,Y+1,Z) and
    ''' (X+1,Y,Z), with the same AUSRICHTUNGC and AUSSCHNIT patterns and the same start indices 0
    ''' and 3.
    ''' </summary>
    Public Function CompileDrawOtherDiagonal(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()
        Dim V1 As D3DVECTOR
        Dim V2 As D3DVECTOR
        Dim V3 As D3DVECTOR
        Dim V(6) As D3DVERTEX
        V1 = MakeVector(X, Y, Z + 1)
        V2 = MakeVector(X, Y + 1, Z + 1)
        V3 = MakeVector(X + 1, Y + 1, Z)
        MakePolygon(V1, V2, V3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, _
                    AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, V, 0)
        V1 = MakeVector(X + 1, Y + 1, Z)
        V2 = MakeVector(X + 1, Y, Z)
        V3 = MakeVector(X, Y, Z + 1)
        MakePolygon(V1, V2, V3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, _
                    AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, V, 3)
        DreheVertexBuffer(MakeVector(X + 1 * 0.5, Y + 1 * 0.5, Z + 1 * 0.5), XR, YR, ZR, 6, V)
        Return V

    End Function
End Class
