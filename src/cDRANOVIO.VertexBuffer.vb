' Builds triangle-list geometry into arrays of D3DVERTEX and moves vertex data into Direct3D
' vertex buffers. Each Make helper writes a fixed number of vertices starting at a caller-given
' index through CreateD3DVertex: a triangle takes three, a quad six (two triangles), a box 36 and
' the prism from MakeZylinder 132. ÜbergabeDrawPrimitive copies an index range from such an array
' into a locked vertex buffer, and DreheVertexBuffer can later rotate the first vertices of a
' buffer in place through DreheVertex. Callers must size the arrays and choose non-overlapping
' start indices themselves, because none of the helpers checks bounds.
Option Strict On
Imports System
Imports System.Windows.Forms
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D


Partial Public Class cDRANOVIO


#Region "Vertex Buffer direkt verarbeiten"
  'this buffer will contain vertex data.
  ' Full 3d Support


  Public Sub MakeZylinder(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal H As Single, ByVal D As Single, ByRef Vertex() As D3DVERTEX, ByVal Start As Integer)
    ' B is one third of the footprint width D, so X and Z coordinates lie on the grid lines X,
    ' X+B, X+2B and X+3B (and the same for Z). For D = 3 at the origin, B = 1 and the shape spans
    ' 0..3 in X and Z. Y + B - B is the base level and Y + B - B + H is the top.
    Dim B As Single
    B = D / 3
    ' Eighteen quads of six vertices each fill Start..Start+107. They form flat caps over the
    ' middle grid cells at the base and top, straight walls on the four outer grid lines, and four
    ' slanted walls that cut each corner cell diagonally, for example from (X, Z+B) to (X+B, Z).
    ' Together they make an eight-sided prism of height H.
    MakeRechteck(X + B, Y + B - B, Z + B, X + B, Y + B - B, Z + B + B, X + B + B, Y + B - B, Z + B + B, X + B + B, Y + B - B, Z + B, Vertex, Start + 0)
    MakeRechteck(X + B, Y + B - B, Z + B, X + B - B, Y + B - B, Z + B, X + B - B, Y + B - B, Z + B + B, X + B, Y + B - B, Z + B + B, Vertex, Start + 6)
    MakeRechteck(X + B - B, Y + B - B, Z + B, X + B - B, Y + B - B + H, Z + B, X + B - B, Y + B - B + H, Z + B + B, X + B - B, Y + B - B, Z + B + B, Vertex, Start + 12)
    MakeRechteck(X + B - B, Y + B - B + H, Z + B, X + B, Y + B - B + H, Z + B, X + B, Y + B - B + H, Z + B + B, X + B - B, Y + B - B + H, Z + B + B, Vertex, Start + 18)
    MakeRechteck(X + B, Y + B - B + H, Z + B, X + B, Y + B - B + H, Z + B + B, X + B + B, Y + B - B + H, Z + B + B, X + B + B, Y + B - B + H, Z + B, Vertex, Start + 24)
    MakeRechteck(X + B + B, Y + B - B, Z + B, X + B + 2 * B, Y + B - B, Z + B, X + B + 2 * B, Y + B - B, Z + B + B, X + B + B, Y + B - B, Z + B + B, Vertex, Start + 30)
    MakeRechteck(X + B + 2 * B, Y + B - B, Z + B, X + B + 2 * B, Y + B - B + H, Z + B, X + B + 2 * B, Y + B - B + H, Z + B + B, X + B + 2 * B, Y + B - B, Z + B + B, Vertex, Start + 36)
    MakeRechteck(X + B + 2 * B, Y + B - B + H, Z + B, X + B + B, Y + B - B + H, Z + B, X + B + B, Y + B - B + H, Z + B + B, X + B + 2 * B, Y + B - B + H, Z + B + B, Vertex, Start + 42)
    MakeRechteck(X + B, Y + B - B, Z + B + B, X + B, Y + B - B, Z + B + 2 * B, X + B + B, Y + B - B, Z + B + 2 * B, X + B + B, Y + B - B, Z + B + B, Vertex, Start + 48)
    MakeRechteck(X + B, Y + B - B, Z + B + 2 * B, X + B, Y + B - B + H, Z + B + 2 * B, X + B + B, Y + B - B + H, Z + B + 2 * B, X + B + B, Y + B - B, Z + B + 2 * B, Vertex, Start + 54)
    MakeRechteck(X + B, Y + B - B + H, Z + B + 2 * B, X + B, Y + B - B + H, Z + B + B, X + B + B, Y + B - B + H, Z + B + B, X + B + B, Y + B - B + H, Z + B + 2 * B, Vertex, Start + 60)
    MakeRechteck(X + B - B, Y + B - B, Z + B + B, X + B - B, Y + B - B + H, Z + B + B, X + B, Y + B - B + H, Z + B + 2 * B, X + B, Y + B - B, Z + B + 2 * B, Vertex, Start + 66)
    MakeRechteck(X + B + B, Y + B - B, Z + B + 2 * B, X + B + B, Y + B - B + H, Z + B + 2 * B, X + B + 2 * B, Y + B - B + H, Z + B + B, X + B + 2 * B, Y + B - B, Z + B + B, Vertex, Start + 72)
    MakeRechteck(X + B, Y + B - B, Z + B - B, X + B, Y + B - B + H, Z + B - B, X + B + B, Y + B - B + H, Z + B - B, X + B + B, Y + B - B, Z + B - B, Vertex, Start + 78)
    MakeRechteck(X + B, Y + B - B, Z + B, X + B, Y + B - B, Z + B - B, X + B + B, Y + B - B, Z + B - B, X + B + B, Y + B - B, Z + B, Vertex, Start + 84)
    MakeRechteck(X + B, Y + B - B + H, Z + B - B, X + B, Y + B - B + H, Z + B, X + B + B, Y + B - B + H, Z + B, X + B + B, Y + B - B + H, Z + B - B, Vertex, Start + 90)
    MakeRechteck(X + B - B, Y + B - B, Z + B, X + B - B, Y + B - B + H, Z + B, X + B, Y + B - B + H, Z + B - B, X + B, Y + B - B, Z + B - B, Vertex, Start + 96)
    MakeRechteck(X + B + B, Y + B - B, Z + B - B, X + B + B, Y + B - B + H, Z + B - B, X + B + 2 * B, Y + B - B + H, Z + B, X + B + 2 * B, Y + B - B, Z + B, Vertex, Start + 102)


    ' Eight triangles of three vertices each fill Start+108..Start+131 and close the base and top
    ' caps over the half-cut corner cells. The array therefore needs at least Start + 132
    ' elements.
    MakeDreieck(X + B, Y + B - B, Z + B + B, X + B - B, Y + B - B, Z + B + B, X + B, Y + B - B, Z + B + 2 * B, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 0)
    MakeDreieck(X + B + B, Y + B - B, Z + B + B, X + B + B, Y + B - B, Z + B + 2 * B, X + B + 2 * B, Y + B - B, Z + B + B, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 3)
    MakeDreieck(X + B - B, Y + B - B + H, Z + B + B, X + B, Y + B - B + H, Z + B + B, X + B, Y + B - B + H, Z + B + 2 * B, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 6)
    MakeDreieck(X + B + B, Y + B - B + H, Z + B + 2 * B, X + B + B, Y + B - B + H, Z + B + B, X + B + 2 * B, Y + B - B + H, Z + B + B, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 9)

    MakeDreieck(X + B, Y + B - B, Z + B, X + B - B, Y + B - B, Z + B, X + B, Y + B - B, Z + B - B, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 12)
    MakeDreieck(X + B + B, Y + B - B, Z + B, X + B + B, Y + B - B, Z + B - B, X + B + 2 * B, Y + B - B, Z + B, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 15)
    MakeDreieck(X + B - B, Y + B - B + H, Z + B, X + B, Y + B - B + H, Z + B, X + B, Y + B - B + H, Z + B - B, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 18)
    MakeDreieck(X + B + B, Y + B - B + H, Z + B - B, X + B + B, Y + B - B + H, Z + B, X + B + 2 * B, Y + B - B + H, Z + B, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, AUSSCHNIT.Ohne, AUSSCHNIT.MitteEnde, AUSSCHNIT.Ohne, Vertex, Start + 108 + 21)
  End Sub


''' <summary>
''' Rotates only the position of one vertex about Mittelpunkt by Winkel whole degrees, around the
''' axis named by MODE. The normal and texture coordinates are copied unchanged from VertexIn.
''' </summary>
Private Function DreheVertex(MODE As ROTATEMODE, Mittelpunkt As Vector3, Winkel As Integer, VertexIn As Direct3D.CustomVertex.PositionNormalTextured) As Direct3D.CustomVertex.PositionNormalTextured
  DreheVertex = VertexIn

  Dim TmpVertex As Direct3D.CustomVertex.PositionNormalTextured = VertexIn

  ' RMAT, PMAT and DMAT are class fields, so every call overwrites them. Resetting them to
  ' identity keeps a previous call's rotation or translation from leaking into this one.
  RMAT = Matrix.Identity
  PMAT = Matrix.Identity
  DMAT = Matrix.Identity

  ' Degrees become radians as Winkel / (180/π), so 90 becomes about 1.5708. If MODE matches none
  ' of the three values, RMAT stays identity and the vertex comes back at its original position.
  If MODE = ROTATEMODE.ROTATE_X Then RMAT = Matrix.RotationX(CSng(Winkel / (180 / Math.PI)))
  If MODE = ROTATEMODE.ROTATE_Y Then RMAT = Matrix.RotationY(CSng(Winkel / (180 / Math.PI)))
  If MODE = ROTATEMODE.ROTATE_Z Then RMAT = Matrix.RotationZ(CSng(Winkel / (180 / Math.PI)))

  ' PMAT's translation row holds the vertex's offset from the centre. As the row vector (dx, dy,
  ' dz, 1), this offset is the part that gets rotated.
  PMAT.M41 = VertexIn.X - Mittelpunkt.X
  PMAT.M42 = VertexIn.Y - Mittelpunkt.Y
  PMAT.M43 = VertexIn.Z - Mittelpunkt.Z

  ' Putting the centre into RMAT's translation row lets one multiplication rotate the offset and
  ' then add the centre back.
  RMAT.M41 = Mittelpunkt.X
  RMAT.M42 = Mittelpunkt.Y
  RMAT.M43 = Mittelpunkt.Z

  ' Row four of PMAT × RMAT equals offset × rotation + centre, which is the rotated position. For
  ' example, with the centre at the origin, vertex (1, 0, 0) and ROTATE_Z by 90, the result is
  ' about (0, 1, 0).
  DMAT = Matrix.Multiply(PMAT, RMAT)
  TmpVertex.X = DMAT.M41
  TmpVertex.Y = DMAT.M42
  TmpVertex.Z = DMAT.M43
  DreheVertex = TmpVertex
  TmpVertex = Nothing
End Function

''' <summary>
''' Locks the whole buffer chosen by BufferNummer (255 if omitted), rotates its first Anzahl
''' vertices with DreheVertex, and then unlocks. Anzahl must not exceed the length of the locked
''' array. With Anzahl of zero or less, the method only locks and unlocks.
''' </summary>
Public Sub DreheVertexBuffer(MODE As ROTATEMODE, Mittelpunkt As Vector3, Winkel As Integer, Anzahl As Integer, Optional BufferNummer As Byte = 255)
  'https://msdn.microsoft.com/de-de/library/windows/desktop/bb205921(v=vs.85).aspx
  'http://directxmathjapan.cvs.sourceforge.net/viewvc/directxmathjapan/JP/An_Implementation_of_Matrices.htm?revision=1.5&view=markup

  Dim SrcVertices() As Direct3D.CustomVertex.PositionNormalTextured = DirectCast(VertexBuffer(BufferNummer).Lock(0, LockFlags.None), CustomVertex.PositionNormalTextured())
  'https://msdn.microsoft.com/en-us/library/y472y8zk%28v=vs.71%29.aspx
  For i As Integer = 0 To Anzahl - 1
    ' Each DreheVertex call rebuilds the same matrices, so all Anzahl vertices get the same
    ' rotation. Calling the method again rotates them further from their current positions.
    SrcVertices(i) = DreheVertex(MODE, Mittelpunkt, Winkel, SrcVertices(i))
  Next

  ' Unlock comes only after every write to SrcVertices has finished.
  VertexBuffer(BufferNummer).Unlock()

  SrcVertices = Nothing 'auch wenn kein Destroy anzusehen...

End Sub


''' <summary>
''' Copies position, normal and texture coordinates from StartVertex into the locked buffer for
''' indices startCount through primitiveCount - 1, using the same index on both sides.
''' primitiveCount therefore works as an exclusive end index, not a count: startCount 6 and
''' primitiveCount 12 copy elements 6..11. If primitiveCount is not greater than startCount, nothing
''' is copied, but the buffer is still locked and unlocked.
''' </summary>
Private Sub ÜbergabeDrawPrimitive(StartVertex() As D3DVERTEX, startCount As Integer, primitiveCount As Integer, Optional BufferNummer As Byte = 255)
  Dim Vertices() As Direct3D.CustomVertex.PositionNormalTextured = DirectCast(VertexBuffer(BufferNummer).Lock(0, LockFlags.None), Direct3D.CustomVertex.PositionNormalTextured())
  For i As Integer = startCount To primitiveCount - 1
    Vertices(i).X = StartVertex(i).X
    Vertices(i).Y = StartVertex(i).Y
    Vertices(i).Z = StartVertex(i).Z
    Vertices(i).Nx = StartVertex(i).Nx
    Vertices(i).Ny = StartVertex(i).Ny
    Vertices(i).Nz = StartVertex(i).Nz
    Vertices(i).Tu = StartVertex(i).Tu
    Vertices(i).Tv = StartVertex(i).Tv
  Next
  VertexBuffer(BufferNummer).Unlock()
End Sub

#End Region


  ''' <summary>
  ''' Writes one triangle into Vertex(Count)..Vertex(Count+2) through CreateD3DVertex. All three
  ''' vertices share the same normal components, and each has its own texture pair. CInt throws an
  ''' OverflowException if Count + 2 is outside the Integer range.
  ''' </summary>
  Private Sub MakeDreieck(ByVal X1 As Single, ByVal Y1 As Single, ByVal Z1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal Z2 As Single, ByVal X3 As Single, ByVal Y3 As Single, ByVal Z3 As Single, ByVal VNX As AUSRICHTUNGC, ByVal VNY As AUSRICHTUNGC, ByVal VNZ As AUSRICHTUNG, ByVal VTU1 As AUSSCHNIT, ByVal VTV1 As AUSSCHNIT, ByVal VTU2 As AUSSCHNIT, ByVal VTV2 As AUSSCHNIT, ByVal VTU3 As AUSSCHNIT, ByVal VTV3 As AUSSCHNIT, ByRef Vertex() As D3DVERTEX, ByVal Count As Long)
    CreateD3DVertex(X1, Y1, Z1, VNX, VNY, VNZ, VTU1, VTV1, Vertex(CInt(Count + 0)))
    CreateD3DVertex(X2, Y2, Z2, VNX, VNY, VNZ, VTU2, VTV2, Vertex(CInt(Count + 1)))
    CreateD3DVertex(X3, Y3, Z3, VNX, VNY, VNZ, VTU3, VTV3, Vertex(CInt(Count + 2)))
  End Sub

  ''' <summary>
  ''' Splits the quad P1–P4 into the triangles (P1, P2, P3) and (P1, P3, P4), writing six vertices
  ''' from Count, all with the given normal. The texture corners (0,1), (0,0), (1,0) and (1,1) on
  ''' P1..P4 stretch the whole texture once across the quad. The points should go in order around
  ''' the edge so the two triangles cover the quad without overlapping.
  ''' </summary>
  Private Sub MakeRechteck(ByVal X1 As Single, ByVal Y1 As Single, ByVal Z1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal Z2 As Single, ByVal X3 As Single, ByVal Y3 As Single, ByVal Z3 As Single, ByVal X4 As Single, ByVal Y4 As Single, ByVal Z4 As Single, ByVal VNX As AUSRICHTUNGC, ByVal VNY As AUSRICHTUNGC, ByVal VNZ As AUSRICHTUNGC, ByRef Vertex() As D3DVERTEX, ByVal Count As Long)
    CreateD3DVertex(X1, Y1, Z1, VNX, VNY, VNZ, 0, 1, Vertex(CInt(Count + 0)))
    CreateD3DVertex(X2, Y2, Z2, VNX, VNY, VNZ, 0, 0, Vertex(CInt(Count + 1)))
    CreateD3DVertex(X3, Y3, Z3, VNX, VNY, VNZ, 1, 0, Vertex(CInt(Count + 2)))
    CreateD3DVertex(X1, Y1, Z1, VNX, VNY, VNZ, 0, 1, Vertex(CInt(Count + 3)))
    CreateD3DVertex(X3, Y3, Z3, VNX, VNY, VNZ, 1, 0, Vertex(CInt(Count + 4)))
    CreateD3DVertex(X4, Y4, Z4, VNX, VNY, VNZ, 1, 1, Vertex(CInt(Count + 5)))
  End Sub

  ''' <summary>
  ''' Writes a horizontal quad at height Y from (X, Z) to (X+Länge, Z+Breite) with normal (0, A, 0),
  ''' split like MakeRechteck. Länge 2 and Breite 1 at the origin give the corners (0,0,0), (0,0,1),
  ''' (2,0,1) and (2,0,0). Count defaults to 0.
  ''' </summary>
  Private Sub MakePlattformRechteck(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal A As AUSRICHTUNGC, ByVal Länge As Single, ByVal Breite As Single, ByRef Vertex() As D3DVERTEX, Optional ByVal Count As Long = 0)
    CreateD3DVertex(X, Y, Z, 0, A, 0, 0, 1, Vertex(CInt(Count + 0)))
    CreateD3DVertex(X, Y, Z + Breite, 0, A, 0, 0, 0, Vertex(CInt(Count + 1)))
    CreateD3DVertex(X + Länge, Y, Z + Breite, 0, A, 0, 1, 0, Vertex(CInt(Count + 2)))
    CreateD3DVertex(X, Y, Z, 0, A, 0, 0, 1, Vertex(CInt(Count + 3)))
    CreateD3DVertex(X + Länge, Y, Z + Breite, 0, A, 0, 1, 0, Vertex(CInt(Count + 4)))
    CreateD3DVertex(X + Länge, Y, Z, 0, A, 0, 1, 1, Vertex(CInt(Count + 5)))
  End Sub

  ''' <summary>
  ''' Writes a vertical quad in the plane x = X, spanning Z..Z+Breite and Y..Y+Höhe, with normal (A,
  ''' 0, 0). It uses the same six-vertex split and texture corners as the other quads.
  ''' </summary>
  Private Sub MakeSeitenRechteck(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal A As AUSRICHTUNGC, ByVal Breite As Single, ByVal Höhe As Single, ByRef Vertex() As D3DVERTEX, Optional ByVal Count As Long = 0)
    CreateD3DVertex(X, Y, Z, A, 0, 0, 0, 1, Vertex(CInt(Count + 0)))
    CreateD3DVertex(X, Y + Höhe, Z, A, 0, 0, 0, 0, Vertex(CInt(Count + 1)))
    CreateD3DVertex(X, Y + Höhe, Z + Breite, A, 0, 0, 1, 0, Vertex(CInt(Count + 2)))
    CreateD3DVertex(X, Y, Z, A, 0, 0, 0, 1, Vertex(CInt(Count + 3)))
    CreateD3DVertex(X, Y + Höhe, Z + Breite, A, 0, 0, 1, 0, Vertex(CInt(Count + 4)))
    CreateD3DVertex(X, Y, Z + Breite, A, 0, 0, 1, 1, Vertex(CInt(Count + 5)))
  End Sub

  ''' <summary>
  ''' Writes a vertical quad in the plane z = Z, spanning X..X+Länge and Y..Y+Höhe, with normal (0,
  ''' 0, A).
  ''' </summary>
  Private Sub MakeBeschlagRechteck(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal A As AUSRICHTUNGC, ByVal Länge As Single, ByVal Höhe As Single, ByRef Vertex() As D3DVERTEX, Optional ByVal Count As Long = 0)
    CreateD3DVertex(X, Y, Z, 0, 0, A, 0, 1, Vertex(CInt(Count + 0)))
    CreateD3DVertex(X, Y + Höhe, Z, 0, 0, A, 0, 0, Vertex(CInt(Count + 1)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, A, 1, 0, Vertex(CInt(Count + 2)))
    CreateD3DVertex(X, Y, Z, 0, 0, A, 0, 1, Vertex(CInt(Count + 3)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, A, 1, 0, Vertex(CInt(Count + 4)))
    CreateD3DVertex(X + Länge, Y, Z, 0, 0, A, 1, 1, Vertex(CInt(Count + 5)))
  End Sub

  ''' <summary>
  ''' Writes an axis-aligned box from (X, Y, Z) to (X+Länge, Y+Höhe, Z+Tiefe) as 36 vertices from
  ''' Count, six per face. Each face has its own unit normal, so corner positions are repeated
  ''' rather than shared between faces.
  ''' </summary>
  Private Sub MakeWürfel(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal Länge As Single, ByVal Höhe As Single, ByVal Tiefe As Single, ByRef Vertex() As D3DVERTEX, Optional ByVal Count As Long = 0)
    ' Faces go in this order: z = Z facing -Z (0–5), z = Z+Tiefe facing +Z (6–11), x = X facing -X
    ' (12–17), x = X+Länge facing +X (18–23), y = Y facing -Y (24–29), and y = Y+Höhe facing +Y
    ' (30–35).
    CreateD3DVertex(X, Y, Z, 0, 0, -1, 0, 1, Vertex(CInt(Count + 0)))
    CreateD3DVertex(X, Y + Höhe, Z, 0, 0, -1, 0, 0, Vertex(CInt(Count + 1)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, -1, 1, 0, Vertex(CInt(Count + 2)))
    CreateD3DVertex(X, Y, Z, 0, 0, -1, 0, 1, Vertex(CInt(Count + 3)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 0, -1, 1, 0, Vertex(CInt(Count + 4)))
    CreateD3DVertex(X + Länge, Y, Z, 0, 0, -1, 1, 1, Vertex(CInt(Count + 5)))
    CreateD3DVertex(X, Y, Z + Tiefe, 0, 0, 1, 0, 1, Vertex(CInt(Count + 6)))
    CreateD3DVertex(X, Y + Höhe, Z + Tiefe, 0, 0, 1, 0, 0, Vertex(CInt(Count + 7)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 0, 1, 1, 0, Vertex(CInt(Count + 8)))
    CreateD3DVertex(X, Y, Z + Tiefe, 0, 0, 1, 0, 1, Vertex(CInt(Count + 9)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 0, 1, 1, 0, Vertex(CInt(Count + 10)))
    CreateD3DVertex(X + Länge, Y, Z + Tiefe, 0, 0, 1, 1, 1, Vertex(CInt(Count + 11)))
    CreateD3DVertex(X, Y, Z, -1, 0, 0, 0, 1, Vertex(CInt(Count + 12)))
    CreateD3DVertex(X, Y + Höhe, Z, -1, 0, 0, 0, 0, Vertex(CInt(Count + 13)))
    CreateD3DVertex(X, Y + Höhe, Z + Tiefe, -1, 0, 0, 1, 0, Vertex(CInt(Count + 14)))
    CreateD3DVertex(X, Y, Z, -1, 0, 0, 0, 1, Vertex(CInt(Count + 15)))
    CreateD3DVertex(X, Y + Höhe, Z + Tiefe, -1, 0, 0, 1, 0, Vertex(CInt(Count + 16)))
    CreateD3DVertex(X, Y, Z + Tiefe, -1, 0, 0, 1, 1, Vertex(CInt(Count + 17)))
    CreateD3DVertex(X + Länge, Y, Z, 1, 0, 0, 0, 1, Vertex(CInt(Count + 18)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z, 1, 0, 0, 0, 0, Vertex(CInt(Count + 19)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 1, 0, 0, 1, 0, Vertex(CInt(Count + 20)))
    CreateD3DVertex(X + Länge, Y, Z, 1, 0, 0, 0, 1, Vertex(CInt(Count + 21)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 1, 0, 0, 1, 0, Vertex(CInt(Count + 22)))
    CreateD3DVertex(X + Länge, Y, Z + Tiefe, 1, 0, 0, 1, 1, Vertex(CInt(Count + 23)))
    CreateD3DVertex(X, Y, Z, 0, -1, 0, 0, 1, Vertex(CInt(Count + 24)))
    CreateD3DVertex(X, Y, Z + Tiefe, 0, -1, 0, 0, 0, Vertex(CInt(Count + 25)))
    CreateD3DVertex(X + Länge, Y, Z + Tiefe, 0, -1, 0, 1, 0, Vertex(CInt(Count + 26)))
    CreateD3DVertex(X, Y, Z, 0, -1, 0, 0, 1, Vertex(CInt(Count + 27)))
    CreateD3DVertex(X + Länge, Y, Z + Tiefe, 0, -1, 0, 1, 0, Vertex(CInt(Count + 28)))
    CreateD3DVertex(X + Länge, Y, Z, 0, -1, 0, 1, 1, Vertex(CInt(Count + 29)))
    CreateD3DVertex(X, Y + Höhe, Z, 0, 1, 0, 0, 1, Vertex(CInt(Count + 30)))
    CreateD3DVertex(X, Y + Höhe, Z + Tiefe, 0, 1, 0, 0, 0, Vertex(CInt(Count + 31)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 1, 0, 1, 0, Vertex(CInt(Count + 32)))
    CreateD3DVertex(X, Y + Höhe, Z, 0, 1, 0, 0, 1, Vertex(CInt(Count + 33)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z + Tiefe, 0, 1, 0, 1, 0, Vertex(CInt(Count + 34)))
    CreateD3DVertex(X + Länge, Y + Höhe, Z, 0, 1, 0, 1, 1, Vertex(CInt(Count + 35)))
  End Sub


End Class
