' Draws slanted and corner-shaped pieces that each fit inside the unit cell from (X, Y, Z) to
' (X+1, Y+1, Z+1), using drawing helpers of the class. Every method first fills a local vertex
' array, three vertices per triangle, through MakePolygon, a rectangle helper or CreateD3DVertex.
' It then runs the same fixed sequence on vertex buffer slot 255: create, load, rotate about the
' cell centre around X, then Y, then Z, set the texture, render and free. Each method creates and
' frees slot 255 itself, so a finished call leaves the slot free for the next one. Option Strict
' Off lets Double sums such as X + 0.5 go where Single is expected.
Option Strict Off
Option Explicit On
Imports System
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Partial Public Class cDRANOVIO

    ''' <summary>
    ''' Draws two rectangles crossing through the cell. The first pair of triangles lies in the
    ''' plane x = z, with corners (0,0,0) and (1,1,1) relative to X, Y, Z. The second pair lies in
    ''' the plane x + z = 1. The two planes meet along the vertical line through the cell centre,
    ''' where x = z = 0.5.
    ''' </summary>
    Public Sub DrawKreuz(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)

        Dim p1, p2, p3 As D3DVECTOR
        ' V(12) gives indexes 0 to 12. The MakePolygon calls get start indexes 0, 3, 6 and 9,
        ' three apart, so entries 0 to 11 are filled and the count of 12 passed below leaves index
        ' 12 out.
        Dim V(12) As D3DVERTEX

        p1 = MakeVector(X + 0, Y + 0, Z + 0)
        p2 = MakeVector(X + 0, Y + 1, Z + 0)
        p3 = MakeVector(X + 1, Y + 1, Z + 1)
        ' The nine AUSRICHTUNGC values are one triplet repeated three times, and the six AUSSCHNIT
        ' values are the Ohne, MitteEnde, Ohne pattern twice. The partner triangle below gets the
        ' swapped pattern, so the two halves of the rectangle take opposite values on each side of
        ' their shared edge (0,0,0)-(1,1,1).
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, V, 0)

        p1 = MakeVector(X + 1, Y + 1, Z + 1)
        p2 = MakeVector(X + 1, Y + 0, Z + 1)
        p3 = MakeVector(X + 0, Y + 0, Z + 0)
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, V, 3)

        p1 = MakeVector(X + 0, Y + 0, Z + 1)
        p2 = MakeVector(X + 0, Y + 1, Z + 1)
        p3 = MakeVector(X + 1, Y + 1, Z + 0)
        ' The second rectangle, in the plane x + z = 1, follows the same layout as the first, with
        ' its halves sharing the edge (0,0,1)-(1,1,0). It receives the same AUSRICHTUNGC triplet
        ' as the first rectangle.
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, V, 6)


        p1 = MakeVector(X + 1, Y + 1, Z + 0)
        p2 = MakeVector(X + 1, Y + 0, Z + 0)
        p3 = MakeVector(X + 0, Y + 0, Z + 1)
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, V, 9)


        ' Slot 255 is sized for exactly the 12 filled vertices. The create, load, rotate, render,
        ' free order must hold, since rendering reads the buffer after the rotations, and the free
        ' at the end releases the slot that every draw method here reuses.
        ErstelleVertexBuffer(255, 12)
        ÜbergabeDrawPrimitive(V, 0, 12, 255)
        ' The pivot is the cell centre, so a turn keeps the piece inside its own cell; with X = 2
        ' the pivot's x is 2.5, midway between the faces at 2 and 3. Turns about different axes
        ' generally do not commute, so reordering these X, Y, Z calls changes the result when more
        ' than one of XR, YR, ZR is nonzero.
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 12, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 12, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 12, 255)
        ' T narrows to Byte, so T outside 0 to 255 throws an OverflowException.
        SetzeTextur(T)
        ' The last argument counts triangles: 12 vertices / 3 = 4.
        RenderPolygon(255, 0, 4)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Draws one rectangle in the plane x = y, running diagonally from the vertical edge at x = y =
    ''' 0 to the one at x = y = 1. Its two triangles share the edge (0,0,0)-(1,1,1) and take swapped
    ''' AUSSCHNIT patterns: MitteEnde three times then Ohne three times, and the reverse.
    ''' </summary>
    Public Sub DrawTriagonal(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim p1, p2, p3 As D3DVECTOR
        ' V(6) has indexes 0 to 5 filled by the calls at start indexes 0 and 3. Index 6 stays
        ' unused, because only 6 vertices are loaded.
        Dim V(6) As D3DVERTEX

        p1 = MakeVector(X + 0, Y + 0, Z + 0)
        p2 = MakeVector(X + 1, Y + 1, Z + 0)
        p3 = MakeVector(X + 1, Y + 1, Z + 1)
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, V, 0)


        p1 = MakeVector(X + 1, Y + 1, Z + 1)
        p2 = MakeVector(X + 0, Y + 0, Z + 1)
        p3 = MakeVector(X + 0, Y + 0, Z + 0)
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, V, 3)


        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(V, 0, 6, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 6, 255)
        SetzeTextur(T)
        ' This gives 2 triangles from 6 vertices.
        RenderPolygon(255, 0, 2)
        FreigabeVertexBuffer(255)
    End Sub


    ''' <summary>
    ''' Mirror of DrawTriagonal: the rectangle lies in the plane x + y = 1, joining the vertical
    ''' edges at (1,0) and (0,1) in x and y. Its halves share the edge (1,0,0)-(0,1,1). The
    ''' AUSRICHTUNGC and AUSSCHNIT arguments are identical to DrawTriagonal's.
    ''' </summary>
    Public Sub DrawOtherTriagonal(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim p1, p2, p3 As D3DVECTOR
        Dim V(6) As D3DVERTEX

        p1 = MakeVector(X + 1, Y + 0, Z + 0)
        p2 = MakeVector(X + 0, Y + 1, Z + 0)
        p3 = MakeVector(X + 0, Y + 1, Z + 1)
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, V, 0)


        p1 = MakeVector(X + 0, Y + 1, Z + 1)
        p2 = MakeVector(X + 1, Y + 0, Z + 1)
        p3 = MakeVector(X + 1, Y + 0, Z + 0)
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, V, 3)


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
    ''' Draws a ramp in the plane y = z, rising from the bottom edge at y = z = 0 to the top edge at
    ''' y = z = 1. Its two halves share the edge (0,0,0)-(1,1,1).
    ''' </summary>
    Public Sub DrawSchräge(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim p1, p2, p3 As D3DVECTOR
        Dim V(6) As D3DVERTEX

        p1 = MakeVector(X + 0, Y + 0, Z + 0)
        p2 = MakeVector(X + 0, Y + 1, Z + 1)
        p3 = MakeVector(X + 1, Y + 1, Z + 1)
        ' Here the triplet is Keine, Minus, Plus. The AUSSCHNIT pattern matches the first triangle
        ' of DrawKreuz, and the next call swaps it.
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, V, 0)

        p1 = MakeVector(X + 1, Y + 1, Z + 1)
        p2 = MakeVector(X + 1, Y + 0, Z + 0)
        p3 = MakeVector(X + 0, Y + 0, Z + 0)
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, V, 3)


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
    ''' Mirror ramp in the plane y + z = 1, running from the top edge at z = 0 down to the bottom
    ''' edge at z = 1. Its halves share the edge (0,0,1)-(1,1,0) and get the same AUSRICHTUNGC and
    ''' AUSSCHNIT arguments as DrawSchräge.
    ''' </summary>
    Public Sub DrawOtherSchräge(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim p1, p2, p3 As D3DVECTOR
        Dim V(6) As D3DVERTEX

        p1 = MakeVector(X + 0, Y + 0, Z + 1)
        p2 = MakeVector(X + 0, Y + 1, Z + 0)
        p3 = MakeVector(X + 1, Y + 1, Z + 0)
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, V, 0)

        p1 = MakeVector(X + 1, Y + 1, Z + 0)
        p2 = MakeVector(X + 1, Y + 0, Z + 1)
        p3 = MakeVector(X + 0, Y + 0, Z + 1)
        MakePolygon(p1, p2, p3, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSRICHTUNGC.Keine, mDRANOVIO.AUSRICHTUNGC.Minus, mDRANOVIO.AUSRICHTUNGC.Plus, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.MitteEnde, mDRANOVIO.AUSSCHNIT.Ohne, mDRANOVIO.AUSSCHNIT.MitteEnde, V, 3)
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
    ''' Draws two parallel rectangles through MakeBeschlagRechteck, anchored at Z + 1 and Z + 0.
    ''' Each one takes six entries of V, from start indexes 0 and 6, so 12 vertices become 4
    ''' triangles.
    ''' </summary>
    Public Sub DrawVorneHinten(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(12) As D3DVERTEX


        ' The rectangle at Z + 1 gets Minus and the one at Z + 0 gets Plus, so the two take
        ' opposite AUSRICHTUNGC values.
        MakeBeschlagRechteck(X + 0, Y + 0, Z + 1, mDRANOVIO.AUSRICHTUNGC.Minus, 1, 1, V, 0)
        MakeBeschlagRechteck(X + 0, Y + 0, Z + 0, mDRANOVIO.AUSRICHTUNGC.Plus, 1, 1, V, 6)

        ErstelleVertexBuffer(255, 12)
        ÜbergabeDrawPrimitive(V, 0, 12, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 12, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 12, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 12, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 4)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Same layout as DrawVorneHinten, but with MakeSeitenRechteck anchored at X + 0 with Plus and
    ''' at X + 1 with Minus.
    ''' </summary>
    Public Sub DrawLinkeRechte(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(12) As D3DVERTEX


        MakeSeitenRechteck(X + 0, Y + 0, Z + 0, mDRANOVIO.AUSRICHTUNGC.Plus, 1, 1, V, 0)
        MakeSeitenRechteck(X + 1, Y + 0, Z + 0, mDRANOVIO.AUSRICHTUNGC.Minus, 1, 1, V, 6)

        ErstelleVertexBuffer(255, 12)
        ÜbergabeDrawPrimitive(V, 0, 12, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 12, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 12, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 12, 255)
        SetzeTextur(T)
        RenderPolygon(255, 0, 4)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Builds its two triangles directly with CreateD3DVertex. The triangle (0,0,0), (1,1,0),
    ''' (0,0,1) lies in the plane x = y, and (0,0,1), (1,0,1), (1,1,0) lies in the plane y + z = 1.
    ''' They meet along the edge (0,0,1)-(1,1,0), giving a bent two-face piece.
    ''' </summary>
    Public Sub DrawLOECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(6) As D3DVERTEX


        ' Within each triangle, the three values after the position are the same for every vertex:
        ' (1,0,0) here and (0,0,-1) below. The final value depends on y: a vertex at Y + 1 gets 0
        ' and one at Y + 0 gets 1, here V(1) against V(0) and V(2).
        CreateD3DVertex(X + 0, Y + 0, Z + 0, 1, 0, 0, 0, 1, V(0))
        CreateD3DVertex(X + 1, Y + 1, Z + 0, 1, 0, 0, 0, 0, V(1))
        CreateD3DVertex(X + 0, Y + 0, Z + 1, 1, 0, 0, 1, 1, V(2))

        CreateD3DVertex(X + 0, Y + 0, Z + 1, 0, 0, -1, 0, 1, V(3))
        CreateD3DVertex(X + 1, Y + 0, Z + 1, 0, 0, -1, 1, 1, V(4))
        CreateD3DVertex(X + 1, Y + 1, Z + 0, 0, 0, -1, 1, 0, V(5))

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
    ''' Two triangles meet along the main diagonal (0,0,0)-(1,1,1). The first, with the per-vertex
    ''' values (0,0,-1), lies in the plane y = z, and the second, with (1,0,0), lies in the plane x
    ''' = y.
    ''' </summary>
    Public Sub DrawLUECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(6) As D3DVERTEX


        CreateD3DVertex(X + 0, Y + 0, Z + 0, 0, 0, -1, 0, 1, V(0))
        CreateD3DVertex(X + 1, Y + 0, Z + 0, 0, 0, -1, 1, 1, V(1))
        CreateD3DVertex(X + 1, Y + 1, Z + 1, 0, 0, -1, 1, 0, V(2))
        CreateD3DVertex(X + 0, Y + 0, Z + 0, 1, 0, 0, 0, 1, V(3))
        CreateD3DVertex(X + 0, Y + 0, Z + 1, 1, 0, 0, 1, 1, V(4))
        CreateD3DVertex(X + 1, Y + 1, Z + 1, 1, 0, 0, 1, 0, V(5))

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
    ''' Two triangles meet along the edge (0,1,0)-(1,0,1). The first, with the values (0,0,-1), lies
    ''' in the plane y + z = 1, and the second, with (-1,0,0), lies in the plane x + y = 1.
    ''' </summary>
    Public Sub DrawROECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim V(6) As D3DVERTEX


        CreateD3DVertex(X + 0, Y + 0, Z + 1, 0, 0, -1, 0, 1, V(0))
        CreateD3DVertex(X + 0, Y + 1, Z + 0, 0, 0, -1, 0, 0, V(1))
        CreateD3DVertex(X + 1, Y + 0, Z + 1, 0, 0, -1, 1, 1, V(2))
        CreateD3DVertex(X + 1, Y + 0, Z + 1, -1, 0, 0, 1, 1, V(3))
        CreateD3DVertex(X + 1, Y + 0, Z + 0, -1, 0, 0, 0, 1, V(4))
        CreateD3DVertex(X + 0, Y + 1, Z + 0, -1, 0, 0, 0, 0, V(5))

        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(V, 0, 6, 255)
        DreheVertexBuffer(ROTATEMODE.X, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 6, 255)
        DreheVertexBuffer(ROTATEMODE.Z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 6, 255)
        SetzeTextur(T)
        ' As in every method here, the triangle count is the vertex count divided by three.
        ' Changing V's layout means updating the vertex count passed to buffer creation, loading
        ' and each rotation, together with this triangle count.
        RenderPolygon(255, 0, 2)
        FreigabeVertexBuffer(255)
    End Sub


End Class
