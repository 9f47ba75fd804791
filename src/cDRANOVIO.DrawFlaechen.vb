' Draws single unit-cell surfaces with Direct3D: one face of a cell, a full cube, two- or
' four-wall groups, and two diagonal planes, each placed at cell origin (X, Y, Z). Every method
' runs the same sequence. It builds vertices into a local D3DVERTEX array with the Make helpers
' and copies them into the buffer in slot 255. It then turns them about a pivot around x, then y,
' then z by XR, YR and ZR, selects texture T, renders, and frees slot 255. Each call creates and
' releases that one shared slot itself, so one draw must finish before the next begins.
Imports System.Windows.Forms '(needs System.Windows.Forms.dll reference)
Imports Microsoft.DirectX '(needs Microsoft.DirectX.dll reference)
Imports Microsoft.DirectX.Direct3D '(needs Microsoft.DirectX.Direct3D.dll reference)
Imports Microsoft.DirectX.Direct3DX '(needs Microsoft.DirectX.Direct3DX.dll reference)
Partial Public Class cDRANOVIO


    ''' <summary>
    ''' Draws one side face in the plane x = X + 1, facing Plus, and turns it about that face's own
    ''' center, so for X = 2, Y = 0, Z = 5 the pivot is (3, 0.5, 5.5).
    ''' </summary>
    Public Sub DrawLinke(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                            ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        ' An upper bound of 6 gives seven elements in VB; only indices 0 to 5 are filled and
        ' passed on, which are the six vertices of the rectangle.
        Dim Objekt(6) As D3DVERTEX
        MakeSeitenRechteck(X + 1, Y, Z, AUSRICHTUNGC.Plus, 1, 1, Objekt)
        ' Slot 255 is sized for exactly the six vertices handed over next; the same count goes to
        ' ÜbergabeDrawPrimitive and each DreheVertexBuffer call.
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(Objekt, 0, 6)
        ' DreheVertexBuffer gets no vertex array, so it acts on the data already handed over and
        ' has to run after ÜbergabeDrawPrimitive; the x, y, z order matters, because swapping
        ' rotations changes the result when more than one angle is nonzero.
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 1, Y + 0.5, Z + 0.5), XR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 1, Y + 0.5, Z + 0.5), YR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 1, Y + 0.5, Z + 0.5), ZR, 6)
        SetzeTextur(T)
        ' The last argument is one third of the vertex count in every method here: 6 vertices give
        ' 2.
        RenderPolygon(255, , 2)
        ' Freeing slot 255 here leaves nothing behind, because the next draw call creates the slot
        ' anew.
        FreigabeVertexBuffer(255)

    End Sub


    ''' <summary>
    ''' Mirrors DrawLinke: the face lies in the plane x = X, faces Minus, and pivots at its center
    ''' (X, Y + 0.5, Z + 0.5).
    ''' </summary>
    Public Sub DrawRechte(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                            ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(6) As D3DVERTEX
        MakeSeitenRechteck(X, Y, Z, AUSRICHTUNGC.Minus, 1, 1, Objekt)
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(Objekt, 0, 6)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X, Y + 0.5, Z + 0.5), XR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X, Y + 0.5, Z + 0.5), YR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X, Y + 0.5, Z + 0.5), ZR, 6)
        SetzeTextur(T)
        RenderPolygon(255, , 2)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Uses MakeBeschlagRechteck for a face in the plane z = Z facing Minus; the pivot is that
    ''' face's center, half a unit in from the origin in x and y.
    ''' </summary>
    Public Sub DrawVorne(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                            ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(6) As D3DVERTEX
        MakeBeschlagRechteck(X, Y, Z, AUSRICHTUNGC.Minus, 1, 1, Objekt)
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(Objekt, 0, 6)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z), XR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z), YR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z), ZR, 6)
        SetzeTextur(T)
        RenderPolygon(255, , 2)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Places the face in the plane z = Z + 1 facing Plus; the pivot moves with it, so a cell at Z
    ''' = 4 pivots at z = 5.
    ''' </summary>
    Public Sub DrawHinten(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                            ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(6) As D3DVERTEX
        MakeBeschlagRechteck(X, Y, Z + 1, AUSRICHTUNGC.Plus, 1, 1, Objekt)
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(Objekt, 0, 6)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z + 1), XR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z + 1), YR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z + 1), ZR, 6)
        SetzeTextur(T)
        RenderPolygon(255, , 2)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Builds a horizontal face with MakePlattformRechteck at y = Y + 1 facing Plus, turning about
    ''' its center at height Y + 1.
    ''' </summary>
    Public Sub DrawBoden(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                            ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(6) As D3DVERTEX
        MakePlattformRechteck(X, Y + 1, Z, AUSRICHTUNGC.Plus, 1, 1, Objekt)
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(Objekt, 0, 6)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 1, Z + 0.5), XR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 1, Z + 0.5), YR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 1, Z + 0.5), ZR, 6)
        SetzeTextur(T)
        RenderPolygon(255, , 2)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Builds a horizontal face at y = Y facing Minus; together with DrawBoden this covers both
    ''' horizontal faces of the cell.
    ''' </summary>
    Public Sub DrawDecke(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                            ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(6) As D3DVERTEX
        MakePlattformRechteck(X, Y, Z, AUSRICHTUNGC.Minus, 1, 1, Objekt)
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(Objekt, 0, 6)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y, Z + 0.5), XR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y, Z + 0.5), YR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y, Z + 0.5), ZR, 6)
        SetzeTextur(T)
        RenderPolygon(255, , 2)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Draws the whole unit cube at once: 36 vertices are six faces of six vertices each, turned
    ''' about the cube center (X + 0.5, Y + 0.5, Z + 0.5).
    ''' </summary>
    Public Sub DrawWürfel(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                            ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(36) As D3DVERTEX
        MakeWürfel(X, Y, Z, 1, 1, 1, Objekt)
        ErstelleVertexBuffer(255, 36)
        ÜbergabeDrawPrimitive(Objekt, 0, 36)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 36)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 36)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 36)
        SetzeTextur(T)
        ' 36 vertices render with a count of 12, again one third.
        RenderPolygon(255, , 12)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Combines two perpendicular walls: a side face at x = X facing Plus and a face at z = Z + 1
    ''' facing Minus. Corner pieces pivot about the cell center rather than a face center, so both
    ''' walls turn together as one piece.
    ''' </summary>
    Public Sub DrawEckLinkeVorne(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                             ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(12) As D3DVERTEX
        MakeSeitenRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, Objekt)
        ' The trailing 6 is the start index in Objekt, so this rectangle fills indices 6 to 11
        ' after the first filled 0 to 5; a smaller offset would overwrite the first face.
        MakeBeschlagRechteck(X, Y, Z + 1, AUSRICHTUNGC.Minus, 1, 1, Objekt, 6)
        ErstelleVertexBuffer(255, 12)
        ÜbergabeDrawPrimitive(Objekt, 0, 12)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 12)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 12)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 12)
        SetzeTextur(T)
        RenderPolygon(255, , 4)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Moves the side face to x = X + 1 facing Minus, while the face at z = Z + 1 stays as in
    ''' DrawEckLinkeVorne.
    ''' </summary>
    Public Sub DrawEckVorneRechte(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                             ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(12) As D3DVERTEX
        MakeSeitenRechteck(X + 1, Y, Z, AUSRICHTUNGC.Minus, 1, 1, Objekt)
        MakeBeschlagRechteck(X, Y, Z + 1, AUSRICHTUNGC.Minus, 1, 1, Objekt, 6)
        ErstelleVertexBuffer(255, 12)
        ÜbergabeDrawPrimitive(Objekt, 0, 12)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 12)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 12)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 12)
        SetzeTextur(T)
        RenderPolygon(255, , 4)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Keeps the side face at x = X facing Plus and moves the second face to z = Z facing Plus.
    ''' </summary>
    Public Sub DrawEckLinkeHinten(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                             ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(12) As D3DVERTEX
        MakeSeitenRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, Objekt)
        MakeBeschlagRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, Objekt, 6)
        ErstelleVertexBuffer(255, 12)
        ÜbergabeDrawPrimitive(Objekt, 0, 12)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 12)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 12)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 12)
        SetzeTextur(T)
        RenderPolygon(255, , 4)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Pairs a side face at x = X + 1 facing Minus with a face at z = Z facing Plus; 12 vertices
    ''' render with a count of 4.
    ''' </summary>
    Public Sub DrawEckHintenRechte(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                             ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(12) As D3DVERTEX
        MakeSeitenRechteck(X + 1, Y, Z, AUSRICHTUNGC.Minus, 1, 1, Objekt)
        MakeBeschlagRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, Objekt, 6)
        ErstelleVertexBuffer(255, 12)
        ÜbergabeDrawPrimitive(Objekt, 0, 12)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 12)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 12)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 12)
        SetzeTextur(T)
        RenderPolygon(255, , 4)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Builds four vertical walls with no floor or ceiling. Offsets 0, 6, 12 and 18 give each
    ''' rectangle its own six-vertex block of the 24 used. The z walls face the same way as in the
    ''' corner methods, while the x walls face the opposite way.
    ''' </summary>
    Public Sub DrawViereck(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                             ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim Objekt(24) As D3DVERTEX
        MakeSeitenRechteck(X, Y, Z, AUSRICHTUNGC.Minus, 1, 1, Objekt)
        MakeBeschlagRechteck(X, Y, Z + 1, AUSRICHTUNGC.Minus, 1, 1, Objekt, 6)
        MakeSeitenRechteck(X + 1, Y, Z, AUSRICHTUNGC.Plus, 1, 1, Objekt, 12)
        MakeBeschlagRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, Objekt, 18)
        ErstelleVertexBuffer(255, 24)
        ÜbergabeDrawPrimitive(Objekt, 0, 24)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 24)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 24)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 24)
        SetzeTextur(T)
        RenderPolygon(255, , 8)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Builds one vertical quad across the cell, from the edge at (X, Z) to the edge at (X + 1, Z +
    ''' 1), as two triangles sharing the diagonal from (X, Y, Z) to (X + 1, Y + 1, Z + 1).
    ''' </summary>
    Public Sub DrawDiagonal(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                            ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim v1, v2, v3 As D3DVECTOR
        Dim Objekt(6) As D3DVERTEX
        v1 = MakeVector(X, Y, Z)
        v2 = MakeVector(X, Y + 1, Z)
        v3 = MakeVector(X + 1, Y + 1, Z + 1)
        ' All three vertices get the same AUSRICHTUNGC triple Plus, Keine, Minus; only the
        ' AUSSCHNIT arguments differ between the two triangles, with Ohne and MitteEnde swapped in
        ' the second call.
        MakePolygon(v1, v2, v3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, _
                    AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Objekt)
        ' This triangle starts at the corner where the first one ended and ends where it began, so
        ' the two share the diagonal edge and close the quad.
        v1 = MakeVector(X + 1, Y + 1, Z + 1)
        v2 = MakeVector(X + 1, Y, Z + 1)
        v3 = MakeVector(X, Y, Z)
        ' The trailing 3 writes this triangle to indices 3 to 5, after the first at 0 to 2.
        MakePolygon(v1, v2, v3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, _
                    AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, Objekt, 3)
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(Objekt, 0, 6)
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 6)
        SetzeTextur(T)
        RenderPolygon(255, , 2)
        FreigabeVertexBuffer(255)
    End Sub

    ''' <summary>
    ''' Uses the same construction as DrawDiagonal with the z coordinates swapped, so the quad runs
    ''' from the edge at (X, Z + 1) to the edge at (X + 1, Z) and crosses the first diagonal when
    ''' both are drawn in one cell.
    ''' </summary>
    Public Sub DrawOtherDiagonal(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                        ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer)
        Dim v1, v2, v3 As D3DVECTOR
        Dim Objekt(6) As D3DVERTEX
        v1 = MakeVector(X, Y, Z + 1)
        v2 = MakeVector(X, Y + 1, Z + 1)
        v3 = MakeVector(X + 1, Y + 1, Z)
        MakePolygon(v1, v2, v3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, _
                    AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Objekt)
        ' Starts at (X + 1, Y + 1, Z) and ends at (X, Y, Z + 1), which gives it the edge the first
        ' triangle spans and completes the quad.
        v1 = MakeVector(X + 1, Y + 1, Z)
        v2 = MakeVector(X + 1, Y, Z)
        v3 = MakeVector(X, Y, Z + 1)
        MakePolygon(v1, v2, v3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, _
                    AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, _
                    AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, Objekt, 3)
        ErstelleVertexBuffer(255, 6)
        ÜbergabeDrawPrimitive(Objekt, 0, 6)
        ' The cell center lies in both diagonal planes: for x − X = z − Z and for x − X = 1 − (z −
        ' Z), 0.5 satisfies each. Either diagonal therefore turns about a point on itself.
        Me.DreheVertexBuffer(ROTATEMODE.x, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), XR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.y, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), YR, 6)
        Me.DreheVertexBuffer(ROTATEMODE.z, New Vector3(X + 0.5, Y + 0.5, Z + 0.5), ZR, 6)
        SetzeTextur(T)
        RenderPolygon(255, , 2)
        FreigabeVertexBuffer(255)
    End Sub

End Class
