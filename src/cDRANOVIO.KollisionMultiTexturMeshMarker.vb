' Adds ray-against-triangle hit tests, two-texture vertex buffers with their blend-stage setup,
' vertex rotation about a centre point, simple mesh wrappers, small helpers, two marker shapes and
' accessors for camera and hit state to the engine class. The hit tests lock a VertexBuffer slot
' and read it three vertices per triangle. Results leave either as a Boolean or through the
' mCollision* fields that the col* properties return. Multi-texture drawing runs in a set order:
' create a VertexBufferMulti slot, fill it, call SetzeMultiTextur, then PolygoneRedernMulti, which
' switches stage 1 off again afterwards. The markers use VertexBuffer slot 2 only for the length
' of one call and set material 0 again when they finish.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Partial Public Class cDRANOVIO

#Region "Globale Variablen"

    'Haupt-3D-Device und Die Hauptmatritzen

    'Array für die Texturen

    'Vertexbuffer erstellen (Buffer für die Punkte im 3D Raum) 

    'Dreher für die Kamera 


#End Region

#Region "Vertex gespiegelte Strahl-Collision Cam Vektor"

    'Gespiegelte Strahl-Collision für die First View Camera
    Public Function VertexStrahlCollisionCam(ByVal ThePosition As Vector3, ByVal TheView As Vector3, ByVal NummerVertexBuffer As Byte, ByVal AnzahlPolygone As Integer) As Boolean
        ' Zaehler is the index of the current triangle's first vertex and steps by 3, so the slot
        ' must be laid out as a triangle list with at least 3 × AnzahlPolygone vertices. Each
        ' triangle is tested against eight rays from ThePosition. The first is TheView. The others
        ' are directions set by SetzeBetrachterView: the current yaw with pitch 0, 180 and 90,
        ' then Neigung with yaw 0, 90, 180 and 270.
        Dim Zaehler As Integer = 0
        Dim TempInfo(AnzahlPolygone) As IntersectInformation

        Dim Check As Boolean
        Dim Kollision As Boolean = False
        Dim I As Integer
        Dim Temp1 As CustomVertex.PositionNormalTextured
        Dim Temp2 As CustomVertex.PositionNormalTextured
        Dim Temp3 As CustomVertex.PositionNormalTextured
        ' The view vector and both angles are saved because each probe call changes the camera.
        ' After each call, the probe direction is read back from ViewPositionX, ViewPositionY and
        ' ViewPositionZ.
        Dim ViewPositionXBackup As Single = ViewPositionX
        Dim ViewPositionYBackup As Single = ViewPositionY
        Dim ViewPositionZBackup As Single = ViewPositionZ
        Dim KameraBlickLeftRight As Integer = Gierung
        Dim KameraBlickUpDown As Integer = Neigung
        ' Buffer sperren (haben ja genug Zeit) und Vertex-Array anfordern 

        Dim meshVertexes As CustomVertex.PositionNormalTextured() = DirectCast(VertexBuffer(NummerVertexBuffer).Lock(0, LockFlags.ReadOnly), CustomVertex.PositionNormalTextured())
        ' Dreiecke durchlaufen 
        For I = 0 To AnzahlPolygone - 1
            ' Daten des ersten Vertexes holen 
            Temp1 = meshVertexes(Zaehler)
            ' Daten des zweiten Vertexes holen 
            Temp2 = meshVertexes(Zaehler + 1)
            ' Daten des dritten Vertexes holen 
            Temp3 = meshVertexes(Zaehler + 2)
            ' Kollision holen 
            Check = Geometry.IntersectTri(Temp1.GetPosition(), Temp2.GetPosition(), Temp3.GetPosition(), ThePosition, TheView, TempInfo(I))
            ' If wirklich eine Kollision aufgetreten ist. 
            If (Check = True) Then
                ' A hit counts only if U > 0, V > 0 and 0 < Dist < 0.0005. The factors 100 and
                ' 1000 leave the signs unchanged, and Dist × 1000 < 0.5 is the same as Dist <
                ' 0.0005. Example: Dist 0.0004 gives 0.4 and counts, while Dist 0.001 gives 1 and
                ' does not. A hit lying exactly on the U = 0 or V = 0 edge is rejected.
                If TempInfo(I).U * 100 > 0 Then
                    If TempInfo(I).V * 100 > 0 Then
                        If TempInfo(I).Dist * 1000 > 0 Then
                            If TempInfo(I).Dist * 1000 < 0.5 Then
                                ' Once set, Kollision stays True. The loop does not stop early; it
                                ' still runs every probe on every remaining triangle.
                                Kollision = True
                            End If
                        End If
                    End If
                End If
            End If
            ' Second probe: current yaw with pitch 0. Each probe overwrites TempInfo(I), so only
            ' the Kollision flag carries a result out of the loop.
            SetzeBetrachterView(Gierung, 0)
            ' If wirklich eine Kollision aufgetreten ist. 
            Check = Geometry.IntersectTri(Temp1.GetPosition(), Temp2.GetPosition(), Temp3.GetPosition(), ThePosition, New Vector3(ViewPositionX, ViewPositionY, ViewPositionZ), TempInfo(I))
            If (Check = True) Then
                If TempInfo(I).U * 100 > 0 Then
                    If TempInfo(I).V * 100 > 0 Then
                        If TempInfo(I).Dist * 1000 > 0 Then
                            If TempInfo(I).Dist * 1000 < 0.5 Then
                                Kollision = True
                            End If
                        End If
                    End If
                End If
            End If

            ' This probe and the next one use the same acceptance test with pitch 180, then pitch
            ' 90.
            SetzeBetrachterView(Gierung, 180)
            ' If wirklich eine Kollision aufgetreten ist. 
            Check = Geometry.IntersectTri(Temp1.GetPosition(), Temp2.GetPosition(), Temp3.GetPosition(), ThePosition, New Vector3(ViewPositionX, ViewPositionY, ViewPositionZ), TempInfo(I))
            If (Check = True) Then
                If TempInfo(I).U * 100 > 0 Then
                    If TempInfo(I).V * 100 > 0 Then
                        If TempInfo(I).Dist * 1000 > 0 Then
                            If TempInfo(I).Dist * 1000 < 0.5 Then
                                Kollision = True
                            End If
                        End If
                    End If
                End If
            End If
            SetzeBetrachterView(Gierung, 90)
            ' If wirklich eine Kollision aufgetreten ist. 
            Check = Geometry.IntersectTri(Temp1.GetPosition(), Temp2.GetPosition(), Temp3.GetPosition(), ThePosition, New Vector3(ViewPositionX, ViewPositionY, ViewPositionZ), TempInfo(I))
            If (Check = True) Then
                If TempInfo(I).U * 100 > 0 Then
                    If TempInfo(I).V * 100 > 0 Then
                        If TempInfo(I).Dist * 1000 > 0 Then
                            If TempInfo(I).Dist * 1000 < 0.5 Then
                                Kollision = True
                            End If
                        End If
                    End If
                End If
            End If

            ' These four probes pass Neigung as the pitch and vary the yaw through 0, 90, 180 and
            ' 270.
            SetzeBetrachterView(0, Neigung)

            ' If wirklich eine Kollision aufgetreten ist. 
            Check = Geometry.IntersectTri(Temp1.GetPosition(), Temp2.GetPosition(), Temp3.GetPosition(), ThePosition, New Vector3(ViewPositionX, ViewPositionY, ViewPositionZ), TempInfo(I))
            If (Check = True) Then
                If TempInfo(I).U * 100 > 0 Then
                    If TempInfo(I).V * 100 > 0 Then
                        If TempInfo(I).Dist * 1000 > 0 Then
                            If TempInfo(I).Dist * 1000 < 0.5 Then
                                Kollision = True
                            End If
                        End If
                    End If
                End If
            End If
            SetzeBetrachterView(90, Neigung)
            ' If wirklich eine Kollision aufgetreten ist. 
            Check = Geometry.IntersectTri(Temp1.GetPosition(), Temp2.GetPosition(), Temp3.GetPosition(), ThePosition, New Vector3(ViewPositionX, ViewPositionY, ViewPositionZ), TempInfo(I))
            If (Check = True) Then
                If TempInfo(I).U * 100 > 0 Then
                    If TempInfo(I).V * 100 > 0 Then
                        If TempInfo(I).Dist * 1000 > 0 Then
                            If TempInfo(I).Dist * 1000 < 0.5 Then
                                Kollision = True
                            End If
                        End If
                    End If
                End If
            End If
            SetzeBetrachterView(180, Neigung)
            ' If wirklich eine Kollision aufgetreten ist. 
            Check = Geometry.IntersectTri(Temp1.GetPosition(), Temp2.GetPosition(), Temp3.GetPosition(), ThePosition, New Vector3(ViewPositionX, ViewPositionY, ViewPositionZ), TempInfo(I))
            If (Check = True) Then
                If TempInfo(I).U * 100 > 0 Then
                    If TempInfo(I).V * 100 > 0 Then
                        If TempInfo(I).Dist * 1000 > 0 Then
                            If TempInfo(I).Dist * 1000 < 0.5 Then
                                Kollision = True
                            End If
                        End If
                    End If
                End If
            End If
            SetzeBetrachterView(270, Neigung)
            ' If wirklich eine Kollision aufgetreten ist. 
            Check = Geometry.IntersectTri(Temp1.GetPosition(), Temp2.GetPosition(), Temp3.GetPosition(), ThePosition, New Vector3(ViewPositionX, ViewPositionY, ViewPositionZ), TempInfo(I))
            If (Check = True) Then
                If TempInfo(I).U * 100 > 0 Then
                    If TempInfo(I).V * 100 > 0 Then
                        If TempInfo(I).Dist * 1000 > 0 Then
                            If TempInfo(I).Dist * 1000 < 0.5 Then
                                Kollision = True
                            End If
                        End If
                    End If
                End If
            End If
            ' Sorg dafür das die Kamera wieder richtig steht!!!
            ViewPositionX = ViewPositionXBackup
            ViewPositionY = ViewPositionYBackup
            ViewPositionZ = ViewPositionZBackup
            Gierung = KameraBlickLeftRight
            Neigung = KameraBlickUpDown
            ' Restoring inside the loop means every triangle's probes start from the caller's
            ' Gierung and Neigung, not from the last probe angle.
            ' zum nächsten Polygon 
            Zaehler += 3
        Next

        ' Vertex-Buffer entsperren 
        VertexBuffer(NummerVertexBuffer).Unlock()
        meshVertexes = Nothing
        ' True if any probe hit any triangle inside the distance window. The mCollision* fields
        ' are not written here.
        VertexStrahlCollisionCam = (Kollision)
    End Function

    'Einfache Strahl-Collision für jedes Objekt
    Public Function VertexBufferStrahlCollision(ByVal NummerVertexBuffer As Byte, ByVal ThePosition As Vector3, ByVal TheView As Vector3, ByVal AnzahlPolygone As Integer) As Boolean
        ' Casts the single ray from ThePosition along TheView against each triangle of the slot,
        ' again reading three vertices per triangle. Unlike VertexStrahlCollisionCam, it applies
        ' no distance or barycentric filter of its own.
        Dim I As Integer
        Dim Collision As Boolean = False
        Dim Zaehler As Integer = 0
        Dim Check As Boolean = False
        Dim TempInfo(AnzahlPolygone) As IntersectInformation
        Dim Temp1 As CustomVertex.PositionNormalTextured
        Dim Temp2 As CustomVertex.PositionNormalTextured
        Dim Temp3 As CustomVertex.PositionNormalTextured
        Dim meshVertexes As CustomVertex.PositionNormalTextured() = DirectCast(VertexBuffer(NummerVertexBuffer).Lock(0, LockFlags.ReadOnly), CustomVertex.PositionNormalTextured())
        ' Dreiecke durchlaufen 
        For I = 0 To AnzahlPolygone - 1
            ' Daten des ersten Vertexes holen 
            Temp1 = meshVertexes(Zaehler)
            ' Daten des zweiten Vertexes holen 
            Temp2 = meshVertexes(Zaehler + 1)
            ' Daten des dritten Vertexes holen 
            Temp3 = meshVertexes(Zaehler + 2)
            ' Kollision holen 
            Check = Geometry.IntersectTri(Temp1.GetPosition(), Temp2.GetPosition(), Temp3.GetPosition(), ThePosition, TheView, TempInfo(I))
            ' If wirklich eine Kollision aufgetreten ist. 
            If (Check = True) Then
                ' Each hit overwrites the mCollision* fields, so after the loop they describe the
                ' last triangle hit in buffer order, not the nearest one. When nothing is hit, the
                ' fields keep the values from an earlier call.
                Collision = True
                mCollisionDistanz = TempInfo(I).Dist
                mCollisionU = TempInfo(I).U
                mCollisionV = TempInfo(I).V
                mCollisionFaceIndex = TempInfo(I).FaceIndex
            End If

            ' zum nächsten Polygon 
            Zaehler += 3
        Next

        ' Vertex-Buffer entsperren 
        VertexBuffer(NummerVertexBuffer).Unlock()
        meshVertexes = Nothing
        VertexBufferStrahlCollision = (Collision)
    End Function


#End Region

#Region "Multi-Texturing Routinen"
    'Erzeuge MultiVertexBuffer
    Public Sub ErstelleMultiVertexBuffer(ByVal Nummer As Byte, ByVal AnzahlVertexe As Integer)

        ' Usage and pool are both 0. A buffer already in this slot is disposed before it is
        ' replaced.
        If Not VertexBufferMulti(Nummer) Is Nothing Then VertexBufferMulti(Nummer).Dispose()
        ' The buffer holds AnzahlVertexe elements of D3DVERTEXMULTI, described by the format
        ' mVertex. PolygoneRedernMulti sets the same format on the device before drawing.
        VertexBufferMulti(Nummer) = _
            New VertexBuffer(GetType(D3DVERTEXMULTI), AnzahlVertexe, MYDEVICE, _
            0, mVertex, 0)

    End Sub

    'Vernichten aus dem Speicher
    Public Sub FreigabeMultiVertexBuffer(ByVal Nummer As Byte)
        ' The slot must hold a buffer. Setting it to Nothing lets a later
        ' ErstelleMultiVertexBuffer skip its dispose step for this slot.
        VertexBufferMulti(Nummer).Dispose()
        VertexBufferMulti(Nummer) = Nothing
    End Sub

    'Übergabe des Vertex in den VertexBufferMulti
    Public Sub ErstelleVertexMulti(ByVal BufferNummer As Byte, ByVal Nummer As Integer, ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal NX As Single, ByVal NY As Single, ByVal NZ As Single, ByVal TU1 As Single, ByVal TV1 As Single, ByVal TU2 As Single, ByVal TV2 As Single)

        ' The whole buffer is locked to write a single vertex, and Nummer must be below the
        ' vertex count used at creation. ÜbergabeDrawPrimitiveMulti fills many vertices with
        ' one lock.
        ' Buffer sperren und Vertex-Array anfordern
        Dim verts As D3DVERTEXMULTI() = _
            DirectCast(VertexBufferMulti(BufferNummer).Lock(0, LockFlags.None), _
                              D3DVERTEXMULTI())

        'Übergabe der Parameter in das Arrayfeld
        verts(Nummer).X = X
        verts(Nummer).Y = Y
        verts(Nummer).Z = Z
        verts(Nummer).Nx = NX
        verts(Nummer).Ny = NY
        verts(Nummer).Nz = NZ
        ' TU1 and TV1 go into the first coordinate set, used by stage 0. TU2 and TV2 go into the
        ' second set, which SetzeMultiTextur assigns to stage 1.
        verts(Nummer).Tu0 = TU1
        verts(Nummer).Tv0 = TV1
        verts(Nummer).Tu1 = TU2
        verts(Nummer).Tv1 = TV2

        ' Vertex-Buffer entsperren 
        VertexBufferMulti(BufferNummer).Unlock()

        verts = Nothing

    End Sub

    'Übergabe eines Array mit Daten an den VertexBuffer
    Public Sub ÜbergabeDrawPrimitiveMulti(ByVal StartVertex() As D3DVERTEXMULTI, ByVal startCount As Integer, ByVal primitiveCount As Integer, ByVal BufferNummer As Byte)
        ' Copies entries from the caller's array into the buffer at the same indices.
        ' primitiveCount acts as an exclusive end index, not a count: startCount 4 with
        ' primitiveCount 10 copies indices 4 to 9, which is six vertices. Both the array and the
        ' buffer need at least primitiveCount entries, and startCount >= primitiveCount copies
        ' nothing.
        Dim I As Integer

        ' Buffer sperren und Vertex-Array anfordern 
        Dim verts As D3DVERTEXMULTI() = _
            DirectCast(VertexBufferMulti(BufferNummer).Lock(0, LockFlags.None), _
                              D3DVERTEXMULTI())
        For I = startCount To primitiveCount - 1 Step 1
            verts(I).X = StartVertex(I).X
            verts(I).Y = StartVertex(I).Y
            verts(I).Z = StartVertex(I).Z
            verts(I).Nx = StartVertex(I).Nx
            verts(I).Ny = StartVertex(I).Ny
            verts(I).Nz = StartVertex(I).Nz
            verts(I).Tu0 = StartVertex(I).Tu0
            verts(I).Tv0 = StartVertex(I).Tv0
            verts(I).Tu1 = StartVertex(I).Tu1
            verts(I).Tv1 = StartVertex(I).Tv1
        Next
        ' Vertex-Buffer entsperren 
        VertexBufferMulti(BufferNummer).Unlock()

        verts = Nothing

    End Sub


    'Multi-Polygone rendern
    Public Sub PolygoneRedernMulti(ByVal Nummer As Byte, ByVal StartVertex As Integer, ByVal AnzahlPolygone As Integer)

        'stream 0 wird zugewiesen
        MYDEVICE.SetStreamSource(0, VertexBufferMulti(Nummer), 0)

        'Vertex Format zuweisen und Punkte 3 rendern
        MYDEVICE.VertexFormat = mVertex

        ' Rendern des VertexBuffer in den Backbuffer
        MYDEVICE.DrawPrimitives(PrimitiveType.TriangleStrip, StartVertex, AnzahlPolygone)

        ' The draw above is a triangle strip, so AnzahlPolygone triangles use AnzahlPolygone + 2
        ' vertices starting at StartVertex; for example, 2 triangles use 4 vertices. Stage 1 is
        ' switched off and stage 0's coordinate index reset afterwards so the blend from
        ' SetzeMultiTextur does not carry over to later single-texture draws.
        MYDEVICE.TextureState(1).ColorOperation = TextureOperation.Disable

        MYDEVICE.TextureState(0).TextureCoordinateIndex = 0

    End Sub

    'Setzt Multi-Texturen ein
    Public Sub SetzeMultiTextur(ByVal TexturA As Byte, ByVal TexturB As Byte, ByVal Wert As Byte, ByVal Mode As Boolean)

        ' Stage 1 samples the second coordinate set (Tu1, Tv1) of each D3DVERTEXMULTI.
        MYDEVICE.TextureState(1).TextureCoordinateIndex = 1

        If Mode = False Then

            ' Wert selects the stage 1 colour operation. 0 shows texture A alone, 1 multiplies
            ' texture B with the stage 0 result, and 2 blends the two weighted by the vertex
            ' diffuse colour. Any other Wert leaves stage 1's operation as it was.
            Select Case Wert
                Case 0

                    MYDEVICE.TextureState(1).ColorOperation = TextureOperation.Disable

                Case 1

                    MYDEVICE.TextureState(1).ColorOperation = TextureOperation.Modulate
                    MYDEVICE.TextureState(1).ColorArgument1 = TextureArgument.TextureColor
                    MYDEVICE.TextureState(1).ColorArgument2 = TextureArgument.Current

                Case 2

                    ' Lerp computes Diffuse × TextureColor + (1 − Diffuse) × Current. A white
                    ' diffuse therefore shows texture B fully, and black shows only the stage 0
                    ' result.
                    MYDEVICE.TextureState(1).ColorOperation = TextureOperation.Lerp
                    MYDEVICE.TextureState(1).ColorArgument0 = TextureArgument.Diffuse
                    MYDEVICE.TextureState(1).ColorArgument1 = TextureArgument.TextureColor
                    MYDEVICE.TextureState(1).ColorArgument2 = TextureArgument.Current

            End Select

        Else

            ' Wert becomes the alpha of the texture factor, with RGB 0. BlendFactorAlpha gives
            ' Arg1 × a + Arg2 × (1 − a), where a = Wert / 255: Wert 255 yields Arg1 only and 0
            ' yields Arg2 only. This branch does not set the colour arguments, so they keep
            ' whatever an earlier call assigned.
            MYDEVICE.RenderState.TextureFactor = System.Drawing.Color.FromArgb(Wert, 0, 0, 0).ToArgb


            MYDEVICE.TextureState(1).ColorOperation = TextureOperation.BlendFactorAlpha

        End If

        ' TexturA and TexturB index TexturBuffer for stages 0 and 1. Both textures are bound in
        ' every mode, even when stage 1 is disabled.
        MYDEVICE.SetTexture(0, TexturBuffer(TexturA))
        MYDEVICE.SetTexture(1, TexturBuffer(TexturB))

    End Sub

#End Region

#Region "Multipassing und Drehung"
    'Formatierung für den D3DVertexMulti
    Public Sub CreateD3DVertexMulti(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal Nx As Single, ByVal Ny As Single, ByVal Nz As Single, ByVal Tu0 As Single, ByVal Tv0 As Single, ByVal Tu1 As Single, ByVal Tv1 As Single, ByRef v As D3DVERTEXMULTI)
        ' Writes all ten fields into the caller's vertex through ByRef and touches no other state.
        v.X = X
        v.Y = Y
        v.Z = Z
        v.Nx = Nx
        v.Ny = Ny
        v.Nz = Nz
        v.Tu0 = Tu0
        v.Tv0 = Tv0
        v.Tu1 = Tu1
        v.Tv1 = Tv1
    End Sub

    'Rechnung für die Drehung des Vektors
    Private Function DreheVertexMulti(ByVal MODE As ROTATEMODE, ByVal Mittelpunkt As D3DVECTOR, _
                                      ByVal Winkel As Integer, ByVal VertexIn As D3DVERTEXMULTI) As D3DVERTEXMULTI
        ' Rotates only the position of one vertex by Winkel degrees about the line through
        ' Mittelpunkt parallel to the chosen axis. Normals and texture coordinates come back
        ' unchanged. The class matrices RMAT, PMAT and DMAT serve as scratch space and keep this
        ' rotation's values after the call.
        DreheVertexMulti = VertexIn
        Dim TempVertex As D3DVERTEXMULTI = VertexIn

        RMAT = Matrix.Identity
        PMAT = Matrix.Identity
        DMAT = Matrix.Identity

        If MODE = ROTATEMODE.ROTATE_X Then
            ' Degrees are converted to radians as Winkel / (180 / π), so 90 gives about 1.5708. If
            ' MODE matches none of the three axes, RMAT stays the identity and the vertex keeps
            ' its position.
            RMAT = Matrix.RotationX(Winkel / (180 / Math.PI))
        End If
        If MODE = ROTATEMODE.ROTATE_Y Then
            RMAT = Matrix.RotationY(Winkel / (180 / Math.PI))
        End If
        If MODE = ROTATEMODE.ROTATE_Z Then
            RMAT = Matrix.RotationZ(Winkel / (180 / Math.PI))
        End If

        ' PMAT carries the offset from Mittelpunkt in its translation row, and RMAT gets
        ' Mittelpunkt as its translation. With row vectors, the bottom row of PMAT × RMAT is
        ' offset × rotation + Mittelpunkt, which is the rotated point. Example: vertex (2, 0, 0),
        ' centre (1, 0, 0), 90° about Z; the offset (1, 0, 0) turns into (0, 1, 0), giving (1, 1,
        ' 0).
        PMAT.M41 = VertexIn.X - Mittelpunkt.X
        PMAT.M42 = VertexIn.Y - Mittelpunkt.Y
        PMAT.M43 = VertexIn.Z - Mittelpunkt.Z
        RMAT.M41 = Mittelpunkt.X
        RMAT.M42 = Mittelpunkt.Y
        RMAT.M43 = Mittelpunkt.Z
        DMAT = Matrix.Multiply(PMAT, RMAT)

        TempVertex.X = DMAT.M41
        TempVertex.Y = DMAT.M42
        TempVertex.Z = DMAT.M43
        DreheVertexMulti = TempVertex
        TempVertex = Nothing

    End Function

    ''' <summary>
    ''' Rotates the first Anzahl entries of the caller's array in place. X is applied first, then Y,
    ''' then Z, each to the result of the step before. Only positive angles are applied, so 0 or a
    ''' negative value skips that axis; WinkelX 0 with WinkelY 90 rotates about Y alone. Anzahl must
    ''' not exceed the array length.
    ''' </summary>
    Public Sub DreheVertexBufferMulti(ByVal Mittelpunkt As D3DVECTOR, ByVal WinkelX As Integer, ByVal WinkelY As Integer, ByVal WinkelZ As Integer, ByVal Anzahl As Integer, ByRef ArrayBuffer() As D3DVERTEXMULTI)
        Dim Zaehler As Integer
        Dim Temp As D3DVERTEXMULTI
        For Zaehler = 0 To Anzahl - 1 Step 1
            Temp = ArrayBuffer(Zaehler)
            If WinkelX > 0 Then
                Temp = DreheVertexMulti(ROTATEMODE.ROTATE_X, Mittelpunkt, WinkelX, ArrayBuffer(Zaehler))
                ArrayBuffer(Zaehler) = Temp
            End If
            If WinkelY > 0 Then
                Temp = DreheVertexMulti(ROTATEMODE.ROTATE_Y, Mittelpunkt, WinkelY, ArrayBuffer(Zaehler))
                ArrayBuffer(Zaehler) = Temp
            End If
            If WinkelZ > 0 Then
                Temp = DreheVertexMulti(ROTATEMODE.ROTATE_Z, Mittelpunkt, WinkelZ, ArrayBuffer(Zaehler))
                ArrayBuffer(Zaehler) = Temp
            End If
            ArrayBuffer(Zaehler) = Temp
        Next
    End Sub

#End Region

#Region "einfache Mesh-Routinen"
    Public Sub LeseMeshSimple(ByVal MeshNummer As Byte, ByVal DateiName As String, ByVal TexturName As String)
        ' The slot always receives a new cMKSIMPLEMESH before loading. That object then loads
        ' DateiName and TexturName on MYDEVICE, with LightGray passed as the colour.
        SimpleMeshBuffer(MeshNummer) = New cMKSIMPLEMESH
        SimpleMeshBuffer(MeshNummer).LeseMesh(DateiName, TexturName, Color.LightGray, MYDEVICE)
    End Sub

    Public Sub LöscheMeshSimple(ByVal MeshNummer As Byte)
        ' The slot must be filled. Afterwards it holds Nothing, so RenderMeshSimple on that number
        ' fails until LeseMeshSimple fills it again.
        SimpleMeshBuffer(MeshNummer).LöscheMesh()
        SimpleMeshBuffer(MeshNummer) = Nothing
    End Sub

    Public Sub RenderMeshSimple(ByVal MeshNummer As Byte, ByVal Position As Vector3, ByVal Scale As Short, ByVal RotateX As Single, ByVal RotateY As Single, ByVal RotateZ As Single)
        Dim Skalierung As New Vector3
        ' Scale is a percentage applied equally to all three axes: 100 gives 1.0 and 50 gives 0.5.
        ' CInt rounds the rotations to whole numbers before MaleMesh receives them, so 45.6
        ' becomes 46.
        Skalierung.X = Scale * 0.01
        Skalierung.Y = Scale * 0.01
        Skalierung.Z = Scale * 0.01
        SimpleMeshBuffer(MeshNummer).MaleMesh(Position, Skalierung, CInt(RotateX), CInt(RotateY), CInt(RotateZ), MYDEVICE)
        Skalierung = Nothing
    End Sub

#End Region

#Region "Sonstige Routinen 2"

    Public Function APIPath() As String
        Dim tmpString As String = CurDir()
        ' Cuts the last three characters off the current directory, so D:\Game\bin becomes
        ' D:\Game\. A directory string shorter than three characters gives Mid a negative length,
        ' and Mid raises an error.
        APIPath = Mid(tmpString, 1, Len(tmpString) - 3)
    End Function

    Public Sub DoEvents()
        ' Processes the window messages waiting in the Windows Forms queue so the form keeps
        ' responding during long loops.
        Call Application.DoEvents()
    End Sub

    Public Function Random(ByVal RWert As Integer) As Integer
        ' Rnd returns a value in [0, 1), so the result runs from 1 to RWert; RWert 6 gives 1 to 6.
        ' RWert 0 always gives 1.
        Random = Int((RWert * Rnd()) + 1)
    End Function

    Public Function Taste(ByVal Key As Integer) As Boolean
        ' GetAsyncKeyState is nonzero when the key is down now, or when its low bit reports a
        ' press since an earlier query. Either case returns True.
        If GetAsyncKeyState(Key) <> 0 Then
            Taste = True
        Else
            Taste = False
        End If
    End Function

    Public Function LeseAnzahlLichter() As Integer
        Dim D3dCaps As Caps
        ' Reads the hardware device capabilities of adapter 0, the default adapter, and returns
        ' how many lights can be active at once.
        D3dCaps = Manager.GetDeviceCaps(0, Microsoft.DirectX.Direct3D.DeviceType.Hardware)
        LeseAnzahlLichter = D3dCaps.MaxActiveLights
        D3dCaps = Nothing
    End Function

#End Region

#Region "Marker Routinen Weltkoordinaten fixiert"

    Public Sub MarkerBox(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal B As Single, ByVal H As Single, ByVal T As Single, ByVal Tex As Byte)

        ' The box is centred on (X, Y, Z), and B, H and T are half extents, so it spans 2B × 2H ×
        ' 2T. Index 0 is the centre point. Indices 1 to 24 form 12 vertex pairs, one per edge: 1–8
        ' run along X, 9–16 along Y and 17–24 along Z. All normals and texture coordinates are
        ' zero.
        Dim meshVertexes(24) As D3DVERTEX

        CreateD3DVertex(X, Y, Z, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(0))

        CreateD3DVertex(X - B, Y - H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(1))
        CreateD3DVertex(X + B, Y - H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(2))
        CreateD3DVertex(X - B, Y + H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(3))
        CreateD3DVertex(X + B, Y + H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(4))

        CreateD3DVertex(X - B, Y - H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(5))
        CreateD3DVertex(X + B, Y - H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(6))
        CreateD3DVertex(X - B, Y + H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(7))
        CreateD3DVertex(X + B, Y + H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(8))

        CreateD3DVertex(X - B, Y - H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(9))
        CreateD3DVertex(X - B, Y + H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(10))
        CreateD3DVertex(X + B, Y - H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(11))
        CreateD3DVertex(X + B, Y + H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(12))
        CreateD3DVertex(X - B, Y - H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(13))
        CreateD3DVertex(X - B, Y + H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(14))
        CreateD3DVertex(X + B, Y - H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(15))
        CreateD3DVertex(X + B, Y + H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(16))

        CreateD3DVertex(X - B, Y + H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(17))
        CreateD3DVertex(X - B, Y + H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(18))
        CreateD3DVertex(X - B, Y - H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(19))
        CreateD3DVertex(X - B, Y - H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(20))
        CreateD3DVertex(X + B, Y + H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(21))
        CreateD3DVertex(X + B, Y + H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(22))
        CreateD3DVertex(X + B, Y - H, Z - T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(23))
        CreateD3DVertex(X + B, Y - H, Z + T, 0.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(24))

        ' VertexBuffer slot 2 is built, filled and freed inside this call, so it cannot keep other
        ' data across a marker draw. Material 1 is used for the marker, and material 0 is set
        ' again at the end.
        ErstelleVertexBuffer(2, 25)
        ÜbergabeDrawPrimitive(2, meshVertexes, 0, 25)
        SetzeMaterial(1)

        MYDEVICE.SetTexture(0, TexturBuffer(Tex))
        MYDEVICE.SetStreamSource(0, VertexBuffer(2), 0)
        MYDEVICE.VertexFormat = CustomVertex.PositionNormalTextured.Format
        ' A LineList starting at vertex 1 with 12 primitives reads vertices 1 to 24 as the 12
        ' edges. The PointList draw that follows uses only vertex 0, the centre.
        MYDEVICE.DrawPrimitives(PrimitiveType.LineList, 1, 12)

        MYDEVICE.SetStreamSource(0, VertexBuffer(2), 0)
        MYDEVICE.VertexFormat = CustomVertex.PositionNormalTextured.Format
        MYDEVICE.DrawPrimitives(PrimitiveType.PointList, 0, 1)

        SetzeMaterial(0)
        FreigabeVertexBuffer(2)

    End Sub

    ''Erstellen des 3D-Pfeils zur Orientierung
    Public Sub MarkerPfeil(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal T1 As Integer, ByVal T2 As Integer)

        ' The arrow's tip sits at (X, Y, Z), and its base lies 0.1 units toward +X, 0.05 tall and
        ' 0.06 deep. Vertices 0 to 11 form four side triangles, each running from the tip to two
        ' base corners with a normal facing out of that side. Vertices 12 to 17 form two triangles
        ' that close the base at X + 0.1, with normals along +X.
        Dim meshVertexes(17) As D3DVERTEX

        CreateD3DVertex(X, Y, Z, 0.0F, 0.0F, -1.0F, 0.0F, 0.5F, meshVertexes(0))

        CreateD3DVertex(X + 0.1, Y - 0.025, Z - 0.03, 0.0F, 0.0F, -1.0F, 1.0F, 0.0F, meshVertexes(1))
        CreateD3DVertex(X + 0.1, Y + 0.025, Z - 0.03, 0.0F, 0.0F, -1.0F, 1.0F, 1.0F, meshVertexes(2))

        CreateD3DVertex(X, Y, Z, 0.0F, 0.0F, 1.0F, 0.0F, 0.5F, meshVertexes(3))

        CreateD3DVertex(X + 0.1, Y - 0.025, Z + 0.03, 0.0F, 0.0F, 1.0F, 1.0F, 0.0F, meshVertexes(4))
        CreateD3DVertex(X + 0.1, Y + 0.025, Z + 0.03, 0.0F, 0.0F, 1.0F, 1.0F, 1.0F, meshVertexes(5))

        CreateD3DVertex(X, Y, Z, 0.0F, -1.0F, 0.0F, 0.5F, 0.0F, meshVertexes(6))

        CreateD3DVertex(X + 0.1, Y - 0.025, Z - 0.03, 0.0F, -1.0F, 0.0F, 1.0F, 0.0F, meshVertexes(7))
        CreateD3DVertex(X + 0.1, Y - 0.025, Z + 0.03, 0.0F, -1.0F, 0.0F, 1.0F, 1.0F, meshVertexes(8))

        CreateD3DVertex(X, Y, Z, 0.0F, 1.0F, 0.0F, 0.5F, 0.0F, meshVertexes(9))

        CreateD3DVertex(X + 0.1, Y + 0.025, Z - 0.03, 0.0F, 1.0F, 0.0F, 1.0F, 0.0F, meshVertexes(10))
        CreateD3DVertex(X + 0.1, Y + 0.025, Z + 0.03, 0.0F, 1.0F, 0.0F, 1.0F, 1.0F, meshVertexes(11))

        CreateD3DVertex(X + 0.1, Y - 0.025, Z - 0.03, 1.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(12))
        CreateD3DVertex(X + 0.1, Y + 0.025, Z - 0.03, 1.0F, 0.0F, 0.0F, 0.0F, 1.0F, meshVertexes(13))
        CreateD3DVertex(X + 0.1, Y + 0.025, Z + 0.03, 1.0F, 0.0F, 0.0F, 1.0F, 1.0F, meshVertexes(14))

        CreateD3DVertex(X + 0.1, Y + 0.025, Z + 0.03, 1.0F, 0.0F, 0.0F, 1.0F, 1.0F, meshVertexes(15))
        CreateD3DVertex(X + 0.1, Y - 0.025, Z + 0.03, 1.0F, 0.0F, 0.0F, 1.0F, 0.0F, meshVertexes(16))
        CreateD3DVertex(X + 0.1, Y - 0.025, Z - 0.03, 1.0F, 0.0F, 0.0F, 0.0F, 0.0F, meshVertexes(17))

        ' This uses the same VertexBuffer slot 2 as MarkerBox, built here and freed at the end.
        ErstelleVertexBuffer(2, 18)
        ÜbergabeDrawPrimitive(2, meshVertexes, 0, 18)
        SetzeMaterial(1)

        MYDEVICE.SetTexture(0, TexturBuffer(T1))
        MYDEVICE.SetStreamSource(0, VertexBuffer(2), 0)
        MYDEVICE.VertexFormat = CustomVertex.PositionNormalTextured.Format
        ' The four side triangles from vertices 0 to 11 use texture T1. The two base triangles,
        ' starting at vertex 12, use T2. Both T1 and T2 index TexturBuffer.
        MYDEVICE.DrawPrimitives(PrimitiveType.TriangleList, 0, 4)

        MYDEVICE.SetTexture(0, TexturBuffer(T2))
        MYDEVICE.SetStreamSource(0, VertexBuffer(2), 0)
        MYDEVICE.VertexFormat = CustomVertex.PositionNormalTextured.Format
        MYDEVICE.DrawPrimitives(PrimitiveType.TriangleList, 12, 2)
        SetzeMaterial(0)

        FreigabeVertexBuffer(2)

    End Sub

#End Region

#Region "Cam Wert Übergabe"

    ''' <summary>
    ''' The camWelt* properties read and write the world position fields directly, with no range
    ''' check and no further update in the setter.
    ''' </summary>
    Public Property camWeltPositionX() As Single
        Get
            camWeltPositionX = WeltPositionX
        End Get
        Set(ByVal Value As Single)
            WeltPositionX = Value
        End Set
    End Property

    Public Property camWeltPositionY() As Single
        Get
            camWeltPositionY = WeltPositionY
        End Get
        Set(ByVal Value As Single)
            WeltPositionY = Value
        End Set
    End Property

    Public Property camWeltPositionZ() As Single
        Get
            camWeltPositionZ = WeltPositionZ
        End Get
        Set(ByVal Value As Single)
            WeltPositionZ = Value
        End Set
    End Property

    ''' <summary>
    ''' The backup position fields are only stored and returned here.
    ''' </summary>
    Public Property camWeltPositionXBackup() As Single
        Get
            camWeltPositionXBackup = BackupWeltPositionX
        End Get
        Set(ByVal Value As Single)
            BackupWeltPositionX = Value
        End Set
    End Property

    Public Property camWeltPositionYBackup() As Single
        Get
            camWeltPositionYBackup = BackupWeltPositionY
        End Get
        Set(ByVal Value As Single)
            BackupWeltPositionY = Value
        End Set
    End Property

    Public Property camWeltPositionZBackup() As Single
        Get
            camWeltPositionZBackup = BackupWeltPositionZ
        End Get
        Set(ByVal Value As Single)
            BackupWeltPositionZ = Value
        End Set
    End Property

    ''' <summary>
    ''' Gierung is exposed as a Short, and camRotatedY does the same for Neigung. These are the
    ''' angles VertexStrahlCollisionCam saves and restores around its probes.
    ''' </summary>
    Public Property camRotatedX() As Short
        Get
            camRotatedX = Gierung
        End Get
        Set(ByVal Value As Short)
            Gierung = Value
        End Set
    End Property

    Public Property camRotatedY() As Short
        Get
            camRotatedY = Neigung
        End Get
        Set(ByVal Value As Short)
            Neigung = Value
        End Set
    End Property

    ''' <summary>
    ''' The view vector is read-only here. VertexStrahlCollisionCam overwrites these fields during
    ''' its probes and restores them after each triangle.
    ''' </summary>
    Public ReadOnly Property camViewX() As Single
        Get
            camViewX = ViewPositionX
        End Get
    End Property

    Public ReadOnly Property camViewY() As Single
        Get
            camViewY = ViewPositionY
        End Get
    End Property

    Public ReadOnly Property camViewZ() As Single
        Get
            camViewZ = ViewPositionZ
        End Get
    End Property

    Public ReadOnly Property scrBreite() As Single
        Get
            scrBreite = mSchirmBreite
        End Get
    End Property

    Public ReadOnly Property scrHöhe() As Single
        Get
            scrHöhe = mSchirmHöhe
        End Get
    End Property

    ''' <summary>
    ''' These are read-only results of the last hit recorded by VertexBufferStrahlCollision.
    ''' VertexStrahlCollisionCam does not write them.
    ''' </summary>
    Public ReadOnly Property colDis() As Single
        Get
            colDis = mCollisionDistanz
        End Get
    End Property

    Public ReadOnly Property colU() As Single
        Get
            colU = mCollisionU
        End Get
    End Property

    Public ReadOnly Property colV() As Single
        Get
            colV = mCollisionV
        End Get
    End Property

    ''' <summary>
    ''' The face index is returned as a Single, not an integer.
    ''' </summary>
    Public ReadOnly Property colFaceIndex() As Single
        Get
            colFaceIndex = mCollisionFaceIndex
        End Get
    End Property

#End Region


End Class
