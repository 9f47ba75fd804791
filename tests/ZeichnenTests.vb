Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Checks the vertex builders and draw calls of cDRANOVIO: Make and Create calls that fill
''' D3DVERTEX arrays from a given start index, vertex-buffer slots that are created, filled, turned,
''' drawn and freed, and the block pieces drawn through slot 255. Builder tests run on a bare
''' cDRANOVIO and inspect the array; draw tests start the engine and read the draws the device from
''' Geraet() records. The block-piece test pairs each CompileDraw function with its Draw method by
''' name, so Stücke must list every piece with its triangle count.
''' </summary>
Public Class ZeichnenTests

    ''' <summary>
    ''' Only the position is set; normal and texture coordinates stay zero.
    ''' </summary>
    Private Shared Function Ecke(ByVal X As Single, ByVal Y As Single, ByVal Z As Single) As D3DVERTEX
        Dim V As D3DVERTEX
        V.X = X : V.Y = Y : V.Z = Z
        Return V
    End Function

    <Fact>
    Public Sub VertexPufferWerdenGefülltGezeichnetUndFreigegeben()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.ErstelleVertexBuffer(3, 9)
        Engine.ErstellePolygon(3, 0, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 1, 1, 1, 0, 0)
        Dim Quelle(8) As D3DVERTEX
        For I As Integer = 0 To 8
            Quelle(I) = Ecke(I, 2 * I, 3 * I)
        Next
        ' Start 3 and end 9 copy Quelle(3) to Quelle(8) into the same buffer indices, so the
        ' triangle from ErstellePolygon in 0 to 2 survives and index 8 holds (8, 16, 24).
        Engine.ÜbergabeDrawPrimitive(3, Quelle, 3, 9)
        ' Three triangles from index 0 read all nine vertices.
        Engine.RenderPolygon(3, 0, 3)
        ' Two lines from index 2 read four vertices as a line list.
        Engine.RenderLine(3, 2, 2)
        Engine.RenderPoint(3, 8, 1)

        Dim Dreiecke As DrawCall = Geraet().Draws(0)
        Assert.Equal(PrimitiveType.TriangleList, Dreiecke.Type)
        ' ErstellePolygon wrote 0 to 2 with one face normal; the copy began at 3.
        GleicheVektor(1, 0, 0, Position(Dreiecke, 1))
        Dim Erster = CType(Dreiecke.Vertices.GetValue(0), CustomVertex.PositionNormalTextured)
        Assert.Equal(1.0F, Erster.Nz)
        GleicheVektor(8, 16, 24, Position(Dreiecke, 8))
        Assert.Equal({PrimitiveType.LineList, PrimitiveType.PointList}, {Geraet().Draws(1).Type, Geraet().Draws(2).Type})
        Assert.Equal(4, Geraet().Draws(1).Vertices.Length)
        GleicheVektor(8, 16, 24, Position(Geraet().Draws(2), 0))

        Dim Puffer As VertexBuffer = Geraet().StreamSource
        Engine.FreigabeVertexBuffer(3)
        Assert.True(Puffer.Disposed)
        ' An empty slot has nothing to free.
        Assert.Throws(Of NullReferenceException)(Sub() Engine.FreigabeVertexBuffer(3))
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub BauerSchreibenIhreEcken()
        Dim Engine As New cDRANOVIO
        Dim V(35) As D3DVERTEX
        ' From corner 1 the edges (0, 1, 0) and (1, 1, 0) give the cross product (0, 0, -1), the
        ' normal checked below.
        Engine.MakeRechteck(0, 0, 0, 0, 1, 0, 1, 1, 0, 1, 0, 0, V, 0)
        ' Triangles 1-2-3 and 1-3-4, texture corners (0,1), (0,0), (1,0), (1,1).
        Assert.Equal({0.0F, 0, 1, 0, 1, 1}, {V(0).X, V(1).X, V(2).X, V(3).X, V(4).X, V(5).X})
        Assert.Equal({0.0F, 0, 1, 0, 1, 1}, {V(0).Tu, V(1).Tu, V(2).Tu, V(3).Tu, V(4).Tu, V(5).Tu})
        Assert.Equal({1.0F, 0, 0, 1, 0, 1}, {V(0).Tv, V(1).Tv, V(2).Tv, V(3).Tv, V(4).Tv, V(5).Tv})
        Assert.Equal(-1.0F, V(0).Nz)

        ' Written from index 6; the normal (0, 0, 1) follows the corner order, and the texture
        ' coordinates come from the six AUSSCHNIT arguments.
        Engine.MakeDreieck(0, 0, 0, 1, 0, 0, 0, 1, 0, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, V, 6)
        Assert.Equal({1.0F, 1, 1}, {V(6).Nz, V(7).Nz, V(8).Nz})
        Assert.Equal({1.0F, 1}, {V(6).Tv, V(7).Tu})

        ' A cube from (1, 2, 3) with size 1 keeps all 36 corners inside 1 to 2, 2 to 3 and 3 to 4.
        Engine.MakeWürfel(1, 2, 3, 1, 1, 1, V, 0, False)
        For I As Integer = 0 To 35
            Assert.InRange(V(I).X, 1.0F, 2.0F) : Assert.InRange(V(I).Y, 2.0F, 3.0F) : Assert.InRange(V(I).Z, 3.0F, 4.0F)
        Next

        Dim P As D3DVECTOR = Engine.MakeVector(1, 2, 3)
        ' The arguments run position, normal, then Tu and Tv.
        Engine.CreateD3DVertex(P.X, P.Y, P.Z, 0, 1, 0, 0.5, 1, V(0))
        Assert.Equal({1.0F, 2, 3, 1, 0.5, 1}, {V(0).X, V(0).Y, V(0).Z, V(0).Ny, V(0).Tu, V(0).Tv})
    End Sub

    <Fact>
    Public Sub NormaleFolgtDerReihenfolgeUndAusrichtDrehtSieUm()
        Dim Engine As New cDRANOVIO
        GleicheVektor(0, 0, 1, Engine.ComputeNormal(New Vector3(0, 0, 0), New Vector3(1, 0, 0), New Vector3(0, 1, 0)))
        ' Swapping two corners reverses the order and so flips the normal.
        GleicheVektor(0, 0, -1, Engine.ComputeNormal(New Vector3(0, 0, 0), New Vector3(0, 1, 0), New Vector3(1, 0, 0)))

        Dim V(5) As D3DVERTEX, W(5) As D3DVERTEX
        ' The Boolean flips the normal's sign; Plattform gives a Y normal, Seiten an X normal and
        ' Beschlag a Z normal.
        Engine.MakePlattformRechteck(0, 0, 0, 1, 1, V, 0, False) : Engine.MakePlattformRechteck(0, 0, 0, 1, 1, W, 0, True)
        Assert.Equal({1.0F, -1}, {V(5).Ny, W(5).Ny})
        Engine.MakeSeitenRechteck(0, 0, 0, 1, 1, V, 0, False) : Engine.MakeSeitenRechteck(0, 0, 0, 1, 1, W, 0, True)
        Assert.Equal({1.0F, -1}, {V(5).Nx, W(5).Nx})
        Engine.MakeBeschlagRechteck(0, 0, 0, 1, 1, V, 0, False) : Engine.MakeBeschlagRechteck(0, 0, 0, 1, 1, W, 0, True)
        Assert.Equal({1.0F, -1}, {V(5).Nz, W(5).Nz})
        ' Flipping changes the normal only: the corners stay where they were.
        Assert.Equal(V(2).X, W(2).X)
    End Sub

    <Fact>
    Public Sub KugelUndZylinderFüllen132EckenAbStart()
        Dim Engine As New cDRANOVIO
        For Each Zylinder As Boolean In {False, True}
            Dim V(133) As D3DVERTEX
            ' Values of -9 at both ends show that the builders write only indices 1 to 132, 44
            ' triangles, the count listed for Kugel and Zylinder.
            V(0) = Ecke(-9, -9, -9) : V(133) = Ecke(-9, -9, -9)
            If Zylinder Then Engine.MakeZylinder(0, 0, 0, 3, 3, V, 1) Else Engine.MakeKugel(0, 0, 0, 3, V, 1)
            Assert.Equal(-9.0F, V(0).X)
            Assert.Equal(-9.0F, V(133).X)
            For I As Integer = 1 To 132
                ' Both shapes stay inside the box from the start point with side 3.
                Assert.InRange(V(I).X, 0.0F, 3.0F) : Assert.InRange(V(I).Y, 0.0F, 3.0F) : Assert.InRange(V(I).Z, 0.0F, 3.0F)
            Next
            ' The last triangle fills a corner at the top: its first corner lies at height 2 or 3.
            Assert.Equal(If(Zylinder, 3.0F, 2.0F), V(130).Y)
        Next
    End Sub

    <Fact>
    Public Sub DrehungUmEinenMittelpunkt()
        Dim Engine As cDRANOVIO = StarteEngine()
        Dim Mitte As D3DVECTOR = Engine.MakeVector(1, 0, 0)
        Dim V() As D3DVERTEX = {Ecke(2, 0, 0), Ecke(2, 0, 0), Ecke(2, 0, 0), Ecke(1, 1, 0), Ecke(2, 0, 0)}
        ' Offset (1, 0, 0) from the centre turned 90 degrees about Y becomes (0, 0, -1); only V(0)
        ' turns, since Anzahl is 1.
        Engine.DreheVertexBuffer(Mitte, 0, 90, 0, 1, V)
        GleicheVektor(1, 0, -1, New Vector3(V(0).X, V(0).Y, V(0).Z))
        ' V(1)'s offset (1, 0, 0) turned 90 degrees about Z becomes (0, 1, 0), so it lands at (1,
        ' 1, 0).
        Engine.DreheVertexBuffer(Mitte, 0, 0, 90, 2, V)
        GleicheVektor(1, 1, 0, New Vector3(V(1).X, V(1).Y, V(1).Z))
        ' Zero and negative angles are left out; only the first Anzahl vertices turn.
        Engine.DreheVertexBuffer(Mitte, 0, -90, 0, 5, V)
        GleicheVektor(2, 0, 0, New Vector3(V(2).X, V(2).Y, V(2).Z))
        GleicheVektor(2, 0, 0, New Vector3(V(4).X, V(4).Y, V(4).Z))
        ' X first, then Y: the offset (0,1,0) goes to (0,0,1), then to (1,0,0).
        Engine.DreheVertexBuffer(Mitte, 90, 90, 0, 4, V)
        GleicheVektor(2, 0, 0, New Vector3(V(3).X, V(3).Y, V(3).Z))

        ' On a slot: one axis, the first Anzahl vertices.
        Engine.ErstelleVertexBuffer(4, 3)
        Engine.ÜbergabeDrawPrimitive(4, {Ecke(2, 0, 0), Ecke(2, 0, 0), Ecke(2, 0, 0)}, 0, 3)
        Engine.DreheVertexBuffer(ROTATEMODE.ROTATE_Z, New Vector3(1, 0, 0), 90, 2, 4)
        ' One triangle reads the turned corners 0 and 1 and the untouched corner 2.
        Engine.RenderPolygon(4, 0, 1)
        GleicheVektor(1, 1, 0, Position(Geraet().Draws(0), 1))
        GleicheVektor(2, 0, 0, Position(Geraet().Draws(0), 2))
        Engine.DeAktiviere()
    End Sub

    ''' <summary>
    ''' Triangle counts per block piece; a count times three is the number of corners compared, so
    ''' Würfel's 12 means 36 corners.
    ''' </summary>
    Private Shared ReadOnly Stücke As New Dictionary(Of String, Integer) From {
        {"Linke", 2}, {"Rechte", 2}, {"Vorne", 2}, {"Hinten", 2}, {"Boden", 2}, {"Decke", 2}, {"Würfel", 12},
        {"EckLinkeVorne", 4}, {"EckVorneRechte", 4}, {"EckLinkeHinten", 4}, {"EckHintenRechte", 4}, {"Viereck", 8},
        {"Diagonal", 2}, {"OtherDiagonal", 2}, {"Kreuz", 4}, {"Triagonal", 2}, {"OtherTriagonal", 2}, {"Schräge", 2},
        {"OtherSchräge", 2}, {"VorneHinten", 4}, {"LinkeRechte", 4}, {"LOECK", 2}, {"LUECK", 2}, {"ROECK", 2},
        {"RUECK", 2}, {"OtherLOECK", 2}, {"OtherLUECK", 2}, {"OtherROECK", 2}, {"OtherRUECK", 2},
        {"WürfelOben", 12}, {"WürfelUnten", 12}, {"Zylinder", 44}, {"Kugel", 44}}

    <Fact>
    Public Sub AlleBlockstückeKommenGedrehtMitTexturAnUndGebenSlot255Frei()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.LeseTextur(5, "font16.bmp", 0, 0, False)
        For Each Stück In Stücke
            Dim Vorher As Integer = Geraet().Draws.Count
            ' Arguments are position (1, 2, 3), angles 90, 180 and 270 and texture slot 5; the
            ' compiled version only returns the vertices and draws nothing.
            Dim Erwartet() As D3DVERTEX = CType(CallByName(Engine, "CompileDraw" & Stück.Key, CallType.Method, 1, 2, 3, 90, 180, 270, 5), D3DVERTEX())
            Assert.Equal(Vorher, Geraet().Draws.Count)
            CallByName(Engine, "Draw" & Stück.Key, CallType.Method, 1, 2, 3, 90, 180, 270, 5)

            Dim Zug As DrawCall = Geraet().Draws(Vorher)
            Assert.Equal(Stück.Value, Zug.Count)
            Assert.Equal(320, Zug.Texture.Width)
            ' After each Draw the buffer bound as stream source, slot 255, has been disposed.
            Assert.True(Geraet().StreamSource.Disposed, Stück.Key)
            ' The compiled piece turns the array with all three angles at once, the drawn one turns
            ' slot 255 one axis at a time: both end in the same place.
            For I As Integer = 0 To 3 * Stück.Value - 1
                GleicheVektor(Erwartet(I).X, Erwartet(I).Y, Erwartet(I).Z, Position(Zug, I))
            Next
        Next
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub CompileDrawGibtGedrehteEckenZurück()
        Dim Engine As New cDRANOVIO
        Dim V() As D3DVERTEX = Engine.CompileDrawBoden(0, 0, 0, 90, 0, 0, 0)
        ' The floor at height 1 turned about X around (0.5, 1, 0.5) stands upright at z = 0.5.
        For I As Integer = 0 To 5
            ' Every corner of the turned floor shares z 0.5, and Y now runs from 1.5 down to 0.5.
            Assert.Equal(0.5F, V(I).Z, 4)
        Next
        Assert.Equal(1.5F, V(0).Y, 4)
        Assert.Equal(0.5F, V(1).Y, 4)
    End Sub

    <Fact>
    Public Sub MarkerBoxUndMarkerPfeil()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.LeseTextur(1, "font16.bmp", 0, 0, False)
        Engine.LeseTextur(2, "sky.bmp", 0, 0, False)
        ' The point at (1, 1, 1) is index 0 and the box's 12 lines start at index 1, with first
        ' corner (0.5, 0.5, 0.5).
        Engine.MarkerBox(1, 1, 1, 0.5, 0.5, 0.5, 1)
        Dim Linien As DrawCall = Geraet().Draws(0), Punkt As DrawCall = Geraet().Draws(1)
        Assert.Equal({PrimitiveType.LineList, PrimitiveType.PointList}, {Linien.Type, Punkt.Type})
        Assert.Equal({1, 12, 0, 1}, {Linien.Start, Linien.Count, Punkt.Start, Punkt.Count})
        GleicheVektor(0.5, 0.5, 0.5, Position(Linien, 0))
        GleicheVektor(1, 1, 1, Position(Punkt, 0))
        Assert.Equal(Color.White.ToArgb, Linien.Material.Emissive.ToArgb)
        ' The lines are drawn with white emissive, and the material goes back to black emissive
        ' afterwards.
        Assert.Equal(Color.Black.ToArgb, Geraet().Material.Emissive.ToArgb)

        Engine.MarkerPfeil(0, 0, 0, 1, 2)
        Dim Seiten As DrawCall = Geraet().Draws(2), Boden As DrawCall = Geraet().Draws(3)
        ' The four side triangles use texture slot 1 and the two base triangles texture slot 2;
        ' the base starts at 12, after 4 triangles of 3 corners.
        Assert.Equal({0, 4, 12, 2}, {Seiten.Start, Seiten.Count, Boden.Start, Boden.Count})
        Assert.Equal({320, 720}, {Seiten.Texture.Width, Boden.Texture.Width})
        GleicheVektor(0, 0, 0, Position(Seiten, 0))
        Assert.Equal(0.1F, Position(Boden, 0).X, 4)
        Engine.DeAktiviere()
    End Sub

End Class
