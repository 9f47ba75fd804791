' Builds low-polygon vertex data for a ball and a cylinder by writing 18 quads (MakeRechteck) and
' 8 triangles (MakeDreieck) into a caller-supplied D3DVERTEX array, starting at the index Count.
' Quads take offsets 0 to 102 in steps of 6 and triangles take 108 to 129 in steps of 3, so each
' shape fills the block Count to Count + 131. The caller must size the array for that and must
' give different shapes different Count values, or their vertices overwrite each other.
' MakePolygon writes one triangle from three vectors through CreateD3DVertex, at Count, Count + 1
' and Count + 2.
Option Strict Off
Option Explicit On
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Partial Public Class cDRANOVIO

#Region "Mesh functions"
    ' Kugel
    Private Sub MakeKugel(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal D As Single, ByRef Vertex() As D3DVERTEX, ByVal Count As Long)
        ' D = Durchmesser
        ' unten entlang
        Dim Radius As Single = D / 3
        ' Radius is a third of D, not half, so every coordinate lies on a 4×4×4 grid spanning
        ' X..X+D, Y..Y+D and Z..Z+D; terms like Y + Radius - Radius reduce to Y. With D = 3 at the
        ' origin, the first eight quads form an octagonal ring between z = 1 and z = 2 through
        ' (1,0), (2,0), (3,1), (3,2), (2,3), (1,3), (0,2) and (0,1) in x,y. Ten more quads close
        ' the front (z up to 3) and back (z down to 0), and eight corner triangles fill the gaps,
        ' giving a cube with bevelled edges and corners. Each face gets per-axis Minus/Keine/Plus
        ' normal signs matching its outward direction.
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius, X + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, Vertex, Count + 0)
        ' links vorn
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius + Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius + Radius, Z + Radius + Radius, X + Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, Vertex, Count + 6)
        ' links
        MakeRechteck(X + Radius - Radius, Y + Radius - Radius + Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius + 2 * Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + Radius, X + Radius - Radius, Y + Radius - Radius + Radius, Z + Radius + Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Keine, Vertex, Count + 12)
        ' links hinten
        MakeRechteck(X + Radius - Radius, Y + Radius - Radius + 2 * Radius, Z + Radius, X + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius, X + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius + Radius, X + Radius - Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, Vertex, Count + 18)
        ' hinten
        MakeRechteck(X + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius, X + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, Vertex, Count + 24)
        ' rechts hinten
        MakeRechteck(X + Radius + Radius, Y + Radius - Radius, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + Radius, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, Vertex, Count + 30)
        ' rechts
        MakeRechteck(X + Radius + 2 * Radius, Y + Radius - Radius + Radius, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + 2 * Radius, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Keine, Vertex, Count + 36)
        ' rechts vorn
        MakeRechteck(X + Radius + 2 * Radius, Y + Radius - Radius + 2 * Radius, Z + Radius, X + Radius + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius, X + Radius + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, Vertex, Count + 42)

        ' unten vorne
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius, Y + Radius - Radius + 1 * Radius, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius + Radius, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, Vertex, Count + 48)
        ' vorn
        MakeRechteck(X + Radius, Y + Radius - Radius + Radius, Z + Radius + 2 * Radius, X + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius + Radius, Z + Radius + 2 * Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, Vertex, Count + 54)
        ' oben vorn
        MakeRechteck(X + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + 2 * Radius, X + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + 2 * Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Plus, Vertex, Count + 60)
        ' vorn links
        MakeRechteck(X + Radius - Radius, Y + Radius - Radius + Radius, Z + Radius + Radius, X + Radius - Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + Radius, X + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + 2 * Radius, X + Radius, Y + Radius - Radius + Radius, Z + Radius + 2 * Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, Vertex, Count + 66)
        ' vorne rechts 
        MakeRechteck(X + Radius + Radius, Y + Radius - Radius + Radius, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + 2 * Radius, X + Radius + 2 * Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, Vertex, Count + 72)
        ' hinten oben
        MakeRechteck(X + Radius, Y + Radius - Radius + Radius, Z + Radius - Radius, X + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius + Radius, Z + Radius - Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, Vertex, Count + 78)
        ' hinten unten
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius, X + Radius, Y + Radius - Radius + Radius, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius + Radius, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Minus, Vertex, Count + 84)
        ' hinten
        MakeRechteck(X + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius - Radius, X + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius, X + Radius + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius, X + Radius + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius - Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, Vertex, Count + 90)
        ' hinten links
        MakeRechteck(X + Radius - Radius, Y + Radius - Radius + Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius + 2 * Radius, Z + Radius, X + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius - Radius, X + Radius, Y + Radius - Radius + Radius, Z + Radius - Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, Vertex, Count + 96)
        ' hinten rechts
        MakeRechteck(X + Radius + Radius, Y + Radius - Radius + Radius, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius - Radius, X + Radius + 2 * Radius, Y + Radius - Radius + 2 * Radius, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + Radius, Z + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, Vertex, Count + 102)

        ' unten vorn
        MakeDreieck(X + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius - Radius, Y + Radius - Radius + Radius, Z + Radius + Radius, X + Radius, Y + Radius - Radius + Radius, Z + Radius + 2 * Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Minus, AUSRICHTUNG.PlusAusrichtung, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 0)
        ' unten rechts
        MakeDreieck(X + Radius + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius + Radius, Z + Radius + 2 * Radius, X + Radius + 2 * Radius, Y + Radius - Radius + Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Minus, AUSRICHTUNG.PlusAusrichtung, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 3)
        ' oben vorn
        MakeDreieck(X + Radius - Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + Radius, X + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius + Radius, X + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + 2 * Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNG.PlusAusrichtung, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 6)
        ' oben rechts
        MakeDreieck(X + Radius + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + 2 * Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Plus, AUSRICHTUNG.PlusAusrichtung, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 9)

        ' hinten unten
        MakeDreieck(X + Radius, Y + Radius - Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius + Radius, Z + Radius, X + Radius, Y + Radius - Radius + Radius, Z + Radius - Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Minus, AUSRICHTUNG.MinusAusrichtung, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 12)
        ' hinten unten
        MakeDreieck(X + Radius + Radius, Y + Radius - Radius, Z + Radius, X + Radius + Radius, Y + Radius - Radius + Radius, Z + Radius - Radius, X + Radius + 2 * Radius, Y + Radius - Radius + Radius, Z + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Minus, AUSRICHTUNG.MinusAusrichtung, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 15)
        ' hinten
        MakeDreieck(X + Radius - Radius, Y + Radius - Radius + 2 * Radius, Z + Radius, X + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius, X + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius - Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNG.MinusAusrichtung, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 18)
        ' hinten oben
        MakeDreieck(X + Radius + Radius, Y + Radius - Radius + 2 * Radius, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius + 3 * Radius, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + 2 * Radius, Z + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Plus, AUSRICHTUNG.MinusAusrichtung, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 21)
    End Sub
    ' Zylinder
    Private Sub MakeZylinder(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal H As Single, ByVal D As Single, ByRef Vertex() As D3DVERTEX, ByVal Count As Long)
        ' D = Durchmesser
        ' unten entlang
        Dim Radius As Single = D / 3
        ' Uses the same D/3 grid as MakeKugel, but the octagon lies in the x,z plane and is
        ' extruded along Y from Y to Y + H, so the height does not depend on D. With D = 3, H = 5
        ' at the origin, eight quads form the walls at x = 0, x = 3, z = 0, z = 3 and the four
        ' diagonals, each running from y = 0 to y = 5. Each cap at y = 0 and y = 5 is a centre
        ' square, four edge strips and four corner triangles. Triangles with PlusAusrichtung lie
        ' on the z = 2..3 side, and those with MinusAusrichtung lie on the z = 0..1 side.
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius, X + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, Vertex, Count + 0)
        ' links
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, Vertex, Count + 6)

        ' links
        MakeRechteck(X + Radius - Radius, Y + Radius - Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius + H, Z + Radius, X + Radius - Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius - Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Keine, Vertex, Count + 12)
        ' oben
        MakeRechteck(X + Radius - Radius, Y + Radius - Radius + H, Z + Radius, X + Radius, Y + Radius - Radius + H, Z + Radius, X + Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius - Radius, Y + Radius - Radius + H, Z + Radius + Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, Vertex, Count + 18)
        ' rechts
        MakeRechteck(X + Radius, Y + Radius - Radius + H, Z + Radius, X + Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, Vertex, Count + 24)

        ' rechts
        MakeRechteck(X + Radius + Radius, Y + Radius - Radius, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, Vertex, Count + 30)
        ' rechts
        MakeRechteck(X + Radius + 2 * Radius, Y + Radius - Radius, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + H, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius + 2 * Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Keine, Vertex, Count + 36)
        ' rechts
        MakeRechteck(X + Radius + 2 * Radius, Y + Radius - Radius + H, Z + Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + H, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, Vertex, Count + 42)

        ' unten
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius, Y + Radius - Radius, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, Vertex, Count + 48)
        ' vorn
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius + 2 * Radius, X + Radius, Y + Radius - Radius + H, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius + 2 * Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, Vertex, Count + 54)
        ' oben vorn
        MakeRechteck(X + Radius, Y + Radius - Radius + H, Z + Radius + 2 * Radius, X + Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius + 2 * Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Plus, Vertex, Count + 60)
        ' vorn links
        MakeRechteck(X + Radius - Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius - Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius, Y + Radius - Radius + H, Z + Radius + 2 * Radius, X + Radius, Y + Radius - Radius, Z + Radius + 2 * Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, Vertex, Count + 66)
        ' vorne rechts 
        MakeRechteck(X + Radius + Radius, Y + Radius - Radius, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius + 2 * Radius, X + Radius + 2 * Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius + 2 * Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, Vertex, Count + 72)
        ' hinten oben
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius - Radius, X + Radius, Y + Radius - Radius + H, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius - Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, Vertex, Count + 78)
        ' hinten unten
        MakeRechteck(X + Radius, Y + Radius - Radius, Z + Radius, X + Radius, Y + Radius - Radius, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Minus, Vertex, Count + 84)
        ' hinten
        MakeRechteck(X + Radius, Y + Radius - Radius + H, Z + Radius - Radius, X + Radius, Y + Radius - Radius + H, Z + Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius - Radius, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, Vertex, Count + 90)
        ' hinten links
        MakeRechteck(X + Radius - Radius, Y + Radius - Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius + H, Z + Radius, X + Radius, Y + Radius - Radius + H, Z + Radius - Radius, X + Radius, Y + Radius - Radius, Z + Radius - Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, Vertex, Count + 96)
        ' hinten rechts
        MakeRechteck(X + Radius + Radius, Y + Radius - Radius, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius - Radius, X + Radius + 2 * Radius, Y + Radius - Radius + H, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius, Z + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Keine, AUSRICHTUNGC.Minus, Vertex, Count + 102)

        ' unten vorn
        MakeDreieck(X + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius - Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius, Y + Radius - Radius, Z + Radius + 2 * Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Minus, AUSRICHTUNG.PlusAusrichtung, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 0)
        ' unten rechts
        MakeDreieck(X + Radius + Radius, Y + Radius - Radius, Z + Radius + Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius + 2 * Radius, X + Radius + 2 * Radius, Y + Radius - Radius, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Minus, AUSRICHTUNG.PlusAusrichtung, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 3)
        ' oben vorn
        MakeDreieck(X + Radius - Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius, Y + Radius - Radius + H, Z + Radius + 2 * Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNG.PlusAusrichtung, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 6)
        ' oben rechts
        MakeDreieck(X + Radius + Radius, Y + Radius - Radius + H, Z + Radius + 2 * Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + H, Z + Radius + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Plus, AUSRICHTUNG.PlusAusrichtung, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 9)

        ' hinten unten
        MakeDreieck(X + Radius, Y + Radius - Radius, Z + Radius, X + Radius - Radius, Y + Radius - Radius, Z + Radius, X + Radius, Y + Radius - Radius, Z + Radius - Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Minus, AUSRICHTUNG.MinusAusrichtung, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 12)
        ' hinten unten
        MakeDreieck(X + Radius + Radius, Y + Radius - Radius, Z + Radius, X + Radius + Radius, Y + Radius - Radius, Z + Radius - Radius, X + Radius + 2 * Radius, Y + Radius - Radius, Z + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Minus, AUSRICHTUNG.MinusAusrichtung, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 15)
        ' hinten
        MakeDreieck(X + Radius - Radius, Y + Radius - Radius + H, Z + Radius, X + Radius, Y + Radius - Radius + H, Z + Radius, X + Radius, Y + Radius - Radius + H, Z + Radius - Radius, AUSRICHTUNGC.Minus, AUSRICHTUNGC.Plus, AUSRICHTUNG.MinusAusrichtung, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 18)
        ' hinten oben
        MakeDreieck(X + Radius + Radius, Y + Radius - Radius + H, Z + Radius - Radius, X + Radius + Radius, Y + Radius - Radius + H, Z + Radius, X + Radius + 2 * Radius, Y + Radius - Radius + H, Z + Radius, AUSRICHTUNGC.Plus, AUSRICHTUNGC.Plus, AUSRICHTUNG.MinusAusrichtung, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Count + 108 + 21)
    End Sub
    ' Polygon
    Private Sub MakePolygon(ByVal V1 As D3DVECTOR, ByVal V2 As D3DVECTOR, ByVal V3 As D3DVECTOR, ByVal V1NX As AUSRICHTUNGC, ByVal V1NY As AUSRICHTUNGC, ByVal V1NZ As AUSRICHTUNGC, ByVal V2NX As AUSRICHTUNGC, ByVal V2NY As AUSRICHTUNGC, ByVal V2NZ As AUSRICHTUNGC, ByVal V3NX As AUSRICHTUNGC, ByVal V3NY As AUSRICHTUNGC, ByVal V3NZ As AUSRICHTUNGC, ByVal V1TU As AUSSCHNIT, ByVal V1TV As AUSSCHNIT, ByVal V2TU As AUSSCHNIT, ByVal V2TV As AUSSCHNIT, ByVal V3TU As AUSSCHNIT, ByVal V3TV As AUSSCHNIT, ByRef Vertex() As D3DVERTEX, Optional ByVal Count As Long = 0)
        ' Vertex 1
        CreateD3DVertex(V1.X, V1.Y, V1.Z, V1NX, V1NY, V1NZ, V1TU, V1TV, Vertex(Count + 0))
        ' Vertex 2
        CreateD3DVertex(V2.X, V2.Y, V2.Z, V2NX, V2NY, V2NZ, V2TU, V2TV, Vertex(Count + 1))
        ' Vertex 3
        CreateD3DVertex(V3.X, V3.Y, V3.Z, V3NX, V3NY, V3NZ, V3TU, V3TV, Vertex(Count + 2))
    End Sub
#End Region


End Class
