' Builds vertex lists for the shaped pieces of one unit grid cell whose minimum corner is (X, Y,
' Z), and includes a helper that places the viewer from two angles. Each CompileDraw function
' allocates its own D3DVERTEX array and fills it in one of two ways: through class helpers that
' write from a given start slot (MakePolygon, MakeBeschlagRechteck, MakeSeitenRechteck,
' MakeWürfel, MakeZylinder, MakeKugel), or vertex by vertex with CreateD3DVertex. Only after
' filling does it pass the array to DreheVertexBuffer, together with the cell centre (X + 0.5, Y +
' 0.5, Z + 0.5), XR, YR, ZR and a vertex count, and then return it. No array is shared between
' calls, so each result belongs to its caller alone. SetzeBetrachterView stands apart and writes
' only the three ViewPosition fields.
Option Strict Off
Option Explicit On 
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports Microsoft.DirectX.Direct3DX

Partial Public Class cDRANOVIO

 '========================================================================================
    ' Ausrichtung und neue Punkte des vektors bestimmen ...
    '========================================================================================

    '========================================================================================
    ' kreuz Zeichnen
    '========================================================================================
    Public Function CompileDrawKreuz(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' V1 to V3 are reassigned before every MakePolygon call, so at any moment they hold the
        ' three corners of just one triangle.
        Dim V1 As D3DVECTOR                 ' Vector part1 links
        Dim V2 As D3DVECTOR                 ' vector mitte
        Dim V3 As D3DVECTOR                 ' vector part1 rechts
        ' A VB bound of 12 gives slots 0 through 12. The four triangle calls below start at slots
        ' 0, 3, 6 and 9, one step of three per triangle of three corner vectors.
        Dim KreuzObjekt(12) As D3DVERTEX    ' neuer vertexbuffer

        ' vorne rechts

        ' seite rechts    
        V1 = MakeVector(X, Y, Z)
        ' With V1 at the cell's origin corner, this triangle runs up the edge at x = X, z = Z and
        ' then to the opposite top corner (X + 1, Y + 1, Z + 1).
        V2 = MakeVector(X, Y + 1, Z)
        V3 = MakeVector(X + 1, Y + 1, Z + 1)
        ' Start slot 0. The AUSRICHTUNGC triple Plus, Keine, Minus is repeated for all three
        ' corners, and the AUSSCHNIT values are Ohne, MitteEnde, Ohne twice.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, KreuzObjekt, 0)

        ' seite rechts    
        V1 = MakeVector(X + 1, Y + 1, Z + 1)
        ' Reuses the corners (X + 1, Y + 1, Z + 1) and (X, Y, Z), so the two triangles share that
        ' diagonal. Together they close a vertical rectangle through (X, Z) and (X + 1, Z + 1)
        ' that spans the full cell height.
        V2 = MakeVector(X + 1, Y, Z + 1)
        V3 = MakeVector(X, Y, Z)
        ' Start slot 3 follows the first triangle. The AUSSCHNIT list is the exact complement of
        ' the first call, with each Ohne swapped for MitteEnde and each MitteEnde for Ohne.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, KreuzObjekt, 3)

        ' vorne links

        ' seite links    
        V1 = MakeVector(X, Y, Z + 1)
        ' The second rectangle runs along the other floor diagonal, from (X, Z + 1) to (X + 1, Z).
        ' It crosses the first rectangle on the vertical line through the cell centre; for X = 0,
        ' Z = 0 that line is at x = 0.5, z = 0.5.
        V2 = MakeVector(X, Y + 1, Z + 1)
        V3 = MakeVector(X + 1, Y + 1, Z)
        ' Start slot 6, with the same argument pattern as the first triangle.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, KreuzObjekt, 6)

        ' seite links    
        V1 = MakeVector(X + 1, Y + 1, Z)
        ' Shares (X + 1, Y + 1, Z) and (X, Y, Z + 1) with the previous triangle, which completes
        ' the second rectangle.
        V2 = MakeVector(X + 1, Y, Z)
        V3 = MakeVector(X, Y, Z + 1)
        ' Start slot 9 is the last triangle, so 4 × 3 = 12 is the count later handed to
        ' DreheVertexBuffer. The turn has to come after all four calls so that every written slot
        ' is moved about the same cell centre; for X = 3, Y = 0, Z = -2 that centre is (3.5, 0.5,
        ' -1.5).
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, KreuzObjekt, 9)

        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 12, KreuzObjekt)

        ' Buffer werfen 
        CompileDrawKreuz = KreuzObjekt

    End Function
    '========================================================================================
    ' Triagonal Zeichnen
    '========================================================================================
    Public Function CompileDrawTriagonal(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' Same reuse scheme as in CompileDrawKreuz: two triangles, each taking the current three
        ' vectors.
        Dim V1 As D3DVECTOR                         ' Vector part1 oben
        Dim V2 As D3DVECTOR                         ' vector Diagonal
        Dim V3 As D3DVECTOR                         ' vector part1 unten
        ' Slots 0 through 6 are declared. The two triangles start at 0 and 3, and 6 is the count
        ' passed on for turning.
        Dim TriagonalObjekt(6) As D3DVERTEX         ' neuer vertexbuffer 

        ' seite unten
        V1 = MakeVector(X, Y, Z)
        ' The first triangle goes from the bottom edge at x = X, y = Y to the top edge at x = X +
        ' 1, y = Y + 1.
        V2 = MakeVector(X + 1, Y + 1, Z)
        V3 = MakeVector(X + 1, Y + 1, Z + 1)
        ' The AUSRICHTUNGC triple here is Minus, Plus, Keine for every corner, and the AUSSCHNIT
        ' list is three MitteEnde followed by three Ohne.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, TriagonalObjekt, 0)

        ' seite oben    
        V1 = MakeVector(X + 1, Y + 1, Z + 1)
        ' Shares the corners (X + 1, Y + 1, Z + 1) and (X, Y, Z) with the first triangle. The
        ' resulting rectangle lies in the plane y − Y = x − X across the full depth in Z; for X =
        ' Y = 0 that is every point with y = x.
        V2 = MakeVector(X, Y, Z + 1)
        V3 = MakeVector(X, Y, Z)
        ' Start slot 3. The AUSSCHNIT list is again the complement of the first call: three Ohne,
        ' then three MitteEnde.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, TriagonalObjekt, 3)

        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, TriagonalObjekt)

        ' Buffer werfen 
        CompileDrawTriagonal = TriagonalObjekt

    End Function
    '========================================================================================
    ' OtherTriagonal Zeichnen
    '========================================================================================
    Public Function CompileDrawOtherTriagonal(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()


        Dim V1 As D3DVECTOR                         ' Vector part1 oben
        Dim V2 As D3DVECTOR                         ' vector Diagonal
        Dim V3 As D3DVECTOR                         ' vector part1 unten
        ' Same layout as CompileDrawTriagonal: two triangles at slots 0 and 3, with a count of 6.
        Dim OtherTriagonalObjekt(6) As D3DVERTEX    ' neuer vertexbuffer 


        ' seite unten    
        V1 = MakeVector(X + 1, Y, Z)
        ' This is the mirror image of the Triagonal ramp across x. It falls from the top edge at x
        ' = X to the bottom edge at x = X + 1, in the plane x + y = X + Y + 1; for X = Y = 0 that
        ' is x + y = 1.
        V2 = MakeVector(X, Y + 1, Z)
        V3 = MakeVector(X, Y + 1, Z + 1)
        ' The enumeration arguments match the first call of CompileDrawTriagonal exactly; only the
        ' corner positions differ.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, OtherTriagonalObjekt, 0)

        ' seite oben    
        V1 = MakeVector(X, Y + 1, Z + 1)
        ' Shares (X, Y + 1, Z + 1) and (X + 1, Y, Z) with the first triangle, which closes the
        ' rectangle.
        V2 = MakeVector(X + 1, Y, Z + 1)
        V3 = MakeVector(X + 1, Y, Z)
        ' Start slot 3, with the same complemented AUSSCHNIT list as the second Triagonal call.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, OtherTriagonalObjekt, 3)

        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, OtherTriagonalObjekt)

        ' Buffer werfen 
        CompileDrawOtherTriagonal = OtherTriagonalObjekt

    End Function
    '========================================================================================
    ' Schräge zeichnen
    '========================================================================================
    Public Function CompileDrawSchräge(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' The labels describe the first assignment only, since all three vectors are overwritten
        ' before the second MakePolygon call.
        Dim V1 As D3DVECTOR                         ' Vector part1 oben (links)
        Dim V2 As D3DVECTOR                         ' vector unten vorne
        Dim V3 As D3DVECTOR                         ' vector unten hinten
        ' Two triangles at slots 0 and 3; 6 is passed on as the count.
        Dim SchrägeObjekt(6) As D3DVERTEX           ' neuer vertexbuffer


        ' seite unten    
        V1 = MakeVector(X, Y, Z)
        ' This slope climbs in the YZ plane from the bottom edge at z = Z to the top edge at z = Z
        ' + 1, in the plane y − Y = z − Z, across the full width in X.
        V2 = MakeVector(X, Y + 1, Z + 1)
        V3 = MakeVector(X + 1, Y + 1, Z + 1)
        ' The AUSRICHTUNGC triple is Keine, Minus, Plus here. Across the three diagonal builders,
        ' the same three values appear rotated one place per shape.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, SchrägeObjekt, 0)

        ' seite oben    
        V1 = MakeVector(X + 1, Y + 1, Z + 1)
        ' Shares (X + 1, Y + 1, Z + 1) and (X, Y, Z) with the first triangle; the remaining corner
        ' (X + 1, Y, Z) completes the quad.
        V2 = MakeVector(X + 1, Y, Z)
        V3 = MakeVector(X, Y, Z)
        ' Start slot 3, with the AUSSCHNIT list complementing the first call, as in
        ' CompileDrawKreuz.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, SchrägeObjekt, 3)

        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, SchrägeObjekt)

        ' Buffer werfen 
        CompileDrawSchräge = SchrägeObjekt

    End Function
    '========================================================================================
    ' OtherSchräge zeichnen
    '========================================================================================
    Public Function CompileDrawOtherSchräge(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        Dim V1 As D3DVECTOR                             ' Vector part1 oben (links)
        Dim V2 As D3DVECTOR                             ' vector unten vorne
        Dim V3 As D3DVECTOR                             ' vector unten hinten
        ' Same two-triangle layout, with a count of 6.
        Dim OtherSchrägeObjekt(6) As D3DVERTEX          ' neuer vertexbuffer

        ' seite unten    
        V1 = MakeVector(X, Y, Z + 1)
        ' This is the Schräge slope mirrored in Z. It climbs from the bottom edge at z = Z + 1 to
        ' the top edge at z = Z, so y − Y = (Z + 1) − z; for Y = Z = 0 the point (x, 0.5, 0.5)
        ' lies on it.
        V2 = MakeVector(X, Y + 1, Z)
        V3 = MakeVector(X + 1, Y + 1, Z)
        ' Every enumeration argument is identical to the first call of CompileDrawSchräge.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, OtherSchrägeObjekt, 0)

        ' seite oben    
        V1 = MakeVector(X + 1, Y + 1, Z)
        ' Shares (X + 1, Y + 1, Z) and (X, Y, Z + 1) with the first triangle.
        V2 = MakeVector(X + 1, Y, Z + 1)
        V3 = MakeVector(X, Y, Z + 1)
        ' Start slot 3, the second half of the quad.
        Call MakePolygon(V1, V2, V3, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, OtherSchrägeObjekt, 3)


        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, OtherSchrägeObjekt)

        ' Buffer werfen 
        CompileDrawOtherSchräge = OtherSchrägeObjekt

    End Function

    '========================================================================================
    ' Vorne Hinten zeichnen
    '========================================================================================
    Public Function CompileDrawVorneHinten(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' Two faces are placed on opposite cell walls, at z = Z + 1 and z = Z, with opposite
        ' AUSRICHTUNGC values. Because they start at slots 0 and 6 and the count passed on is 12,
        ' each face is expected to fill six slots.
        Dim VorneHintenObjekt(12) As D3DVERTEX             ' neuer vertexbuffer

        ' vorne    
        Call MakeBeschlagRechteck(X, Y, Z + 1, AUSRICHTUNGC.Minus, 1, 1, VorneHintenObjekt, 0)

        ' hinten   
        Call MakeBeschlagRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, VorneHintenObjekt, 6)

        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 12, VorneHintenObjekt)

        ' Buffer werfen 
        CompileDrawVorneHinten = VorneHintenObjekt

    End Function
    '========================================================================================
    ' Linke rechte Seite zeichnen
    '========================================================================================
    Public Function CompileDrawLinkeRechte(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' This is the same scheme as CompileDrawVorneHinten turned to the x walls: one face at x =
        ' X with Plus and one at x = X + 1 with Minus, at slots 0 and 6, with a count of 12.
        Dim LinkeRechteObjekt(12) As D3DVERTEX             ' neuer vertexbuffer


        ' links 
        Call MakeSeitenRechteck(X, Y, Z, AUSRICHTUNGC.Plus, 1, 1, LinkeRechteObjekt, 0)

        ' rechts
        Call MakeSeitenRechteck(X + 1, Y, Z, AUSRICHTUNGC.Minus, 1, 1, LinkeRechteObjekt, 6)

        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 12, LinkeRechteObjekt)

        ' Buffer werfen 
        CompileDrawLinkeRechte = LinkeRechteObjekt

    End Function
    '========================================================================================
    ' LOECK zeichnen 
    '========================================================================================
    Public Function CompileDrawLOECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' alle seiten im vertexbuffer
        Dim LOECKObjekt(6) As D3DVERTEX             ' neuer vertexbuffer


        ' seite unten
        Call CreateD3DVertex(X, Y, Z, 1, 0, 0, 0, 1, LOECKObjekt(0))
        ' The three values after each position are the same unit axis vector (1, 0, 0) for all
        ' corners of this triangle, and the last two are 0/1 pairs placing the corners at corners
        ' of a unit square.
        Call CreateD3DVertex(X + 1, Y + 1, Z, 1, 0, 0, 0, 0, LOECKObjekt(1))
        ' This corner and (X + 1, Y + 1, Z) also appear in the second triangle, so the two
        ' triangles are hinged on the edge between them.
        Call CreateD3DVertex(X, Y, Z + 1, 1, 0, 0, 1, 1, LOECKObjekt(2))

        ' rechts vorne
        Call CreateD3DVertex(X, Y, Z + 1, 0, 0, -1, 0, 1, LOECKObjekt(3))
        ' The second triangle switches to the axis vector (0, 0, -1) and lies entirely on the wall
        ' z = Z + 1, apart from its far corner at z = Z.
        Call CreateD3DVertex(X + 1, Y, Z + 1, 0, 0, -1, 1, 1, LOECKObjekt(4))
        ' Slots 3 to 5 complete the six written vertices, matching the count of 6 passed for
        ' turning.
        Call CreateD3DVertex(X + 1, Y + 1, Z, 0, 0, -1, 1, 0, LOECKObjekt(5))

        ' zurück drehen 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, LOECKObjekt)

        ' Buffer werfen 
        CompileDrawLOECK = LOECKObjekt


    End Function
    '========================================================================================
    ' LUECK zeichnen (das Loeckklappenstuck unten)
    '========================================================================================
    Public Function CompileDrawLUECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' alle seiten im vertexbuffer
        Dim LUECKObjekt(6) As D3DVERTEX             ' neuer vertexbuffer

        ' unten  
        Call CreateD3DVertex(X, Y, Z, 0, 0, -1, 0, 1, LUECKObjekt(0))
        ' The first triangle carries the axis vector (0, 0, -1). Its corners (X, Y, Z) and (X + 1,
        ' Y + 1, Z + 1) are the two ends of the cell's main diagonal.
        Call CreateD3DVertex(X + 1, Y, Z, 0, 0, -1, 1, 1, LUECKObjekt(1))
        ' The pairs (0, 1), (1, 1), (1, 0) match those of the second triangle, so both triangles
        ' use the same three corners of the unit square.
        Call CreateD3DVertex(X + 1, Y + 1, Z + 1, 0, 0, -1, 1, 0, LUECKObjekt(2))

        ' rechts vorne    
        Call CreateD3DVertex(X, Y, Z, 1, 0, 0, 0, 1, LUECKObjekt(3))
        ' The second triangle uses the axis vector (1, 0, 0) and hinges on the same main diagonal
        ' from (X, Y, Z) to (X + 1, Y + 1, Z + 1).
        Call CreateD3DVertex(X, Y, Z + 1, 1, 0, 0, 1, 1, LUECKObjekt(4))
        ' All six slots are written directly, so no helper start offset is involved here.
        Call CreateD3DVertex(X + 1, Y + 1, Z + 1, 1, 0, 0, 1, 0, LUECKObjekt(5))

        ' zurück drehen 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, LUECKObjekt)

        ' Buffer werfen 
        CompileDrawLUECK = LUECKObjekt

    End Function
    '========================================================================================
    ' ROECK zeichnen
    '========================================================================================
    Public Function CompileDrawROECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' alle seiten im vertexbuffer
        Dim ROECKObjekt(6) As D3DVERTEX             ' neuer vertexbuffer

        ' links
        Call CreateD3DVertex(X, Y, Z + 1, 0, 0, -1, 0, 1, ROECKObjekt(0))
        ' The hinge edge of this piece runs from (X + 1, Y, Z + 1) to (X, Y + 1, Z). Both
        ' triangles contain those two corners.
        Call CreateD3DVertex(X, Y + 1, Z, 0, 0, -1, 0, 0, ROECKObjekt(1))
        ' The first triangle carries the axis vector (0, 0, -1) for all three corners.
        Call CreateD3DVertex(X + 1, Y, Z + 1, 0, 0, -1, 1, 1, ROECKObjekt(2))

        ' unten    
        Call CreateD3DVertex(X + 1, Y, Z + 1, -1, 0, 0, 1, 1, ROECKObjekt(3))
        ' The second triangle uses the axis vector (-1, 0, 0). Its first corner repeats slot 2
        ' with the same pair (1, 1).
        Call CreateD3DVertex(X + 1, Y, Z, -1, 0, 0, 0, 1, ROECKObjekt(4))
        ' This corner repeats slot 1, (X, Y + 1, Z), again with the pair (0, 0), so the texture
        ' corners agree along the hinge.
        Call CreateD3DVertex(X, Y + 1, Z, -1, 0, 0, 0, 0, ROECKObjekt(5))

        ' zurück drehen 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, ROECKObjekt)

        ' Buffer werfen 
        CompileDrawROECK = ROECKObjekt


    End Function
    '========================================================================================
    ' RUECK zeichnen
    '========================================================================================
    Public Function CompileDrawRUECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' alle seiten im vertexbuffer
        Dim RUECKObjekt(6) As D3DVERTEX             ' neuer vertexbuffer

        ' rechts    
        Call CreateD3DVertex(X, Y, Z, 0, 0, 1, 0, 1, RUECKObjekt(0))
        ' The first triangle carries the axis vector (0, 0, 1). The hinge edge shared with the
        ' second triangle runs from (X + 1, Y, Z) to (X, Y + 1, Z + 1).
        Call CreateD3DVertex(X + 1, Y, Z, 0, 0, 1, 1, 1, RUECKObjekt(1))
        ' The apex sits at the top of the wall x = X, on the far side in Z.
        Call CreateD3DVertex(X, Y + 1, Z + 1, 0, 0, 1, 0, 0, RUECKObjekt(2))

        ' unten    
        Call CreateD3DVertex(X + 1, Y, Z + 1, -1, 0, 0, 1, 1, RUECKObjekt(3))
        ' The second triangle uses the axis vector (-1, 0, 0) and reuses slot 1's position with
        ' the pair (0, 1) instead of (1, 1).
        Call CreateD3DVertex(X + 1, Y, Z, -1, 0, 0, 0, 1, RUECKObjekt(4))
        ' The same position as slot 2, but with the pair (1, 0) instead of (0, 0).
        Call CreateD3DVertex(X, Y + 1, Z + 1, -1, 0, 0, 1, 0, RUECKObjekt(5))

        ' zurück drehen 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, RUECKObjekt)

        ' Buffer werfen 
        CompileDrawRUECK = RUECKObjekt


    End Function
    '========================================================================================
    ' OtherLOECK zeichnen 
    '========================================================================================
    Public Function CompileDrawOtherLOECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' alle seiten im vertexbuffer
        Dim OtherLOECKObjekt(6) As D3DVERTEX        ' neuer vertexbuffer

        ' seite unten
        Call CreateD3DVertex(X, Y + 1, Z, 1, 0, 0, 0, 1, OtherLOECKObjekt(0))
        ' Every position is CompileDrawLOECK's position with Y and Y + 1 swapped, i.e. mirrored
        ' through the cell's middle height. For Y = 0, the corner (X, 0, Z) becomes (X, 1, Z).
        Call CreateD3DVertex(X + 1, Y, Z, 1, 0, 0, 0, 0, OtherLOECKObjekt(1))
        ' The axis vectors and 0/1 pairs are copied unchanged from CompileDrawLOECK; only the
        ' positions are mirrored.
        Call CreateD3DVertex(X, Y + 1, Z + 1, 1, 0, 0, 1, 1, OtherLOECKObjekt(2))

        ' rechts vorne    
        Call CreateD3DVertex(X, Y + 1, Z + 1, 0, 0, -1, 0, 1, OtherLOECKObjekt(3))
        ' The mirrored hinge now runs from (X, Y + 1, Z + 1) to (X + 1, Y, Z).
        Call CreateD3DVertex(X + 1, Y + 1, Z + 1, 0, 0, -1, 1, 1, OtherLOECKObjekt(4))
        ' Slot 5 completes the six vertices that are turned below.
        Call CreateD3DVertex(X + 1, Y, Z, 0, 0, -1, 1, 0, OtherLOECKObjekt(5))

        ' zurück drehen 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, OtherLOECKObjekt)

        ' Buffer werfen 
        CompileDrawOtherLOECK = OtherLOECKObjekt

    End Function
    '========================================================================================
    ' OtherLUECK zeichnen (das Loeckklappenstuck unten)
    '========================================================================================
    Public Function CompileDrawOtherLUECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' alle seiten im vertexbuffer
        Dim OtherLUECKObjekt(6) As D3DVERTEX            ' neuer vertexbuffer

        ' unten    
        Call CreateD3DVertex(X, Y + 1, Z, 0, 0, -1, 0, 1, OtherLUECKObjekt(0))
        ' This is CompileDrawLUECK mirrored in Y: Y and Y + 1 are swapped in every position, while
        ' the axis vectors and pairs stay the same.
        Call CreateD3DVertex(X + 1, Y + 1, Z, 0, 0, -1, 1, 1, OtherLUECKObjekt(1))
        ' The hinge becomes the diagonal from (X, Y + 1, Z) to (X + 1, Y, Z + 1).
        Call CreateD3DVertex(X + 1, Y, Z + 1, 0, 0, -1, 1, 0, OtherLUECKObjekt(2))

        ' rechts vorne    
        Call CreateD3DVertex(X, Y + 1, Z, 1, 0, 0, 0, 1, OtherLUECKObjekt(3))
        ' The second triangle keeps the axis vector (1, 0, 0) from CompileDrawLUECK.
        Call CreateD3DVertex(X, Y + 1, Z + 1, 1, 0, 0, 1, 1, OtherLUECKObjekt(4))
        ' This corner, also present in slot 2, closes the mirrored hinge.
        Call CreateD3DVertex(X + 1, Y, Z + 1, 1, 0, 0, 1, 0, OtherLUECKObjekt(5))

        ' zurück drehen 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, OtherLUECKObjekt)

        ' Buffer werfen 
        CompileDrawOtherLUECK = OtherLUECKObjekt

    End Function
    '========================================================================================
    ' OtherROECK zeichnen
    '========================================================================================
    Public Function CompileDrawOtherROECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' alle seiten im vertexbuffer
        Dim OtherROECKObjekt(6) As D3DVERTEX            ' neuer vertexbuffer

        ' links
        Call CreateD3DVertex(X, Y + 1, Z + 1, 0, 0, -1, 0, 1, OtherROECKObjekt(0))
        ' This is CompileDrawROECK mirrored in Y; for example, its (X, Y + 1, Z) becomes (X, Y, Z)
        ' here.
        Call CreateD3DVertex(X, Y, Z, 0, 0, -1, 0, 0, OtherROECKObjekt(1))
        ' The hinge now runs from (X + 1, Y + 1, Z + 1) to (X, Y, Z), and both triangles contain
        ' those corners.
        Call CreateD3DVertex(X + 1, Y + 1, Z + 1, 0, 0, -1, 1, 1, OtherROECKObjekt(2))

        ' unten    
        Call CreateD3DVertex(X + 1, Y + 1, Z + 1, -1, 0, 0, 1, 1, OtherROECKObjekt(3))
        ' The second triangle keeps the axis vector (-1, 0, 0) and the pairs of CompileDrawROECK.
        Call CreateD3DVertex(X + 1, Y + 1, Z, -1, 0, 0, 0, 1, OtherROECKObjekt(4))
        ' This repeats slot 1's position and pair (0, 0).
        Call CreateD3DVertex(X, Y, Z, -1, 0, 0, 0, 0, OtherROECKObjekt(5))

        ' zurück drehen 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, OtherROECKObjekt)

        ' Buffer werfen 
        CompileDrawOtherROECK = OtherROECKObjekt


    End Function
    '========================================================================================
    ' OtherRUECK zeichnen
    '========================================================================================
    Public Function CompileDrawOtherRUECK(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' alle seiten im vertexbuffer
        Dim OtherRUECKObjekt(6) As D3DVERTEX            ' neuer vertexbuffer

        ' rechts    
        Call CreateD3DVertex(X, Y + 1, Z, 0, 0, 1, 0, 1, OtherRUECKObjekt(0))
        ' This is CompileDrawRUECK mirrored in Y, with the axis vector (0, 0, 1) kept for the
        ' first triangle.
        Call CreateD3DVertex(X + 1, Y + 1, Z, 0, 0, 1, 1, 1, OtherRUECKObjekt(1))
        ' The apex drops to the bottom of the far wall, (X, Y, Z + 1), where the unmirrored piece
        ' had (X, Y + 1, Z + 1).
        Call CreateD3DVertex(X, Y, Z + 1, 0, 0, 1, 0, 0, OtherRUECKObjekt(2))

        ' unten    
        Call CreateD3DVertex(X + 1, Y + 1, Z + 1, -1, 0, 0, 1, 1, OtherRUECKObjekt(3))
        ' The hinge runs from (X + 1, Y + 1, Z) to (X, Y, Z + 1), and both triangles hold those
        ' two corners.
        Call CreateD3DVertex(X + 1, Y + 1, Z, -1, 0, 0, 0, 1, OtherRUECKObjekt(4))
        ' This is the same position as slot 2 but with the pair (1, 0), as in CompileDrawRUECK.
        Call CreateD3DVertex(X, Y, Z + 1, -1, 0, 0, 1, 0, OtherRUECKObjekt(5))

        ' zurück drehen 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 6, OtherRUECKObjekt)

        ' Buffer werfen 
        CompileDrawOtherRUECK = OtherRUECKObjekt


    End Function
    '=================================================================
    ' Wuerfel (oben) zeichnen
    '=================================================================
    Public Function CompileDrawWürfelOben(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' Slots 0 through 36 are declared, and 36 is passed as the count. The only difference from
        ' CompileDrawWürfelUnten is the origin Y + 0.5 instead of Y. Both versions are still
        ' turned about the full cell centre Y + 0.5, not about the piece's own middle.
        Dim WürfelObjekt(36) As D3DVERTEX                       ' neuer vertexbuffer

        ' Vorderseite
        Call MakeWürfel(X, Y + 0.5, Z, 1, 0.5, 1, WürfelObjekt, 0)

        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 36, WürfelObjekt)

        ' Buffer werfen 
        CompileDrawWürfelOben = WürfelObjekt

    End Function
    '=================================================================
    ' Wuerfel (unten) zeichnen
    '=================================================================
    Public Function CompileDrawWürfelUnten(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' Same size values 1, 0.5, 1 and count 36 as CompileDrawWürfelOben, but starting at Y.
        ' Turning about Y + 0.5 keeps the two pieces in the same frame.
        Dim WürfelObjekt(36) As D3DVERTEX                               ' neuer vertexbuffer

        ' Vorderseite
        Call MakeWürfel(X, Y, Z, 1, 0.5, 1, WürfelObjekt, 0)


        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 36, WürfelObjekt)

        ' Buffer werfen 
        CompileDrawWürfelUnten = WürfelObjekt

    End Function
    '=================================================================
    ' Zylinder zeichnen
    '=================================================================
    Public Function CompileDrawZylinder(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' Slots 0 through 132 are declared, and the count passed on is 132. MakeZylinder writes
        ' from slot 0 with the origin and the values 1 and 1.
        Dim ZylinderObjekt(132) As D3DVERTEX                               ' neuer vertexbuffer

        ' Vorderseite
        Call MakeZylinder(X, Y, Z, 1, 1, ZylinderObjekt, 0)


        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 132, ZylinderObjekt)

        ' Buffer werfen 
        CompileDrawZylinder = ZylinderObjekt

    End Function
    '=================================================================
    ' Kugel zeichnen
    '=================================================================
    Public Function CompileDrawKugel(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Integer, ByVal YR As Integer, ByVal ZR As Integer, ByVal T As Integer) As D3DVERTEX()

        ' Uses the same buffer size and count, 132, as CompileDrawZylinder. MakeKugel gets the
        ' origin and a single value of 1 and writes from slot 0.
        Dim KugelObjekt(132) As D3DVERTEX                               ' neuer vertexbuffer

        ' Vorderseite
        Call MakeKugel(X, Y, Z, 1, KugelObjekt, 0)


        ' zurück 
        Call DreheVertexBuffer(MakeVector(X + 0.5, Y + 0.5, Z + 0.5), XR, YR, ZR, 132, KugelObjekt)

        ' Buffer werfen 
        CompileDrawKugel = KugelObjekt

    End Function
    '=================================================================================
    '  Betrachterposition aus winkeln bestimmen (winkel in grad)
    '=================================================================================
    Private Sub SetzeBetrachterView(ByVal RollX As Short, ByVal RollY As Short)

        ' Winkel in rad umrechnen (Grad / 57.29577951308232)
        ViewPositionY = 100 * Math.Cos(RollY / 57.29577951308232)

        ' The divisor 57.29577951308232 is 180 / π, which converts degrees to radians. X and Z
        ' trace a circle of radius 100 in the XZ plane driven by RollX alone, while Y depends only
        ' on RollY. For example, RollX = 90 gives X ≈ 0 and Z = 100, and RollY = 60 gives Y = 50.
        ViewPositionX = 100 * Math.Cos(RollX / 57.29577951308232)
        ' Pairing Sin with the Cos of the line above keeps X² + Z² = 100² for every RollX; RollX =
        ' 0 gives X = 100, Z = 0.
        ViewPositionZ = 100 * Math.Sin(RollX / 57.29577951308232)

    End Sub


End Class 'Class cDRANOVIO
