Option Strict On
Option Explicit On

Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports System.Math

Partial Public Class cDRANOVIO

    Private MYDEVICE As Microsoft.DirectX.Direct3D.Device
    Private MyPresentParameters As PresentParameters
    Private MyViewPort As Viewport

    Private matWorld As Microsoft.DirectX.Matrix
    Private matView As Microsoft.DirectX.Matrix
    Private matProj As Microsoft.DirectX.Matrix
    Private RMAT As Microsoft.DirectX.Matrix
    Private PMAT As Microsoft.DirectX.Matrix
    Private DMAT As Microsoft.DirectX.Matrix

    Private Gierung, Neigung As Short
    Private WeltPositionX, WeltPositionY, WeltPositionZ, BackupWeltPositionX, BackupWeltPositionY, BackupWeltPositionZ, ViewPositionX, ViewPositionY, ViewPositionZ As Single

    Private mSchirmBreite, mSchirmHöhe As Integer
    Private HilfsViewX, HilfsViewZ As Single

    Private FontBreite, FontHöhe As Integer
    Private FontBuffer As Microsoft.DirectX.Direct3D.Texture
    Private TheSprite As Direct3D.Sprite
    Private TheSurface As Direct3D.Surface

    Private TheSkyDrehSpeed As Integer

    Private mCollisionDistanz, mCollisionU, mCollisionV As Single
    Private mCollisionFaceIndex As Single

    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Short

    Public Sub Aktiviere(ByVal JourPicture As System.Windows.Forms.PictureBox)

        ' A device that can't be made, or a missing default.bmp, throws to the caller. A missing
        ' font16.bmp or sky.bmp leaves the text or the sky out, as LeseZeichensatz and LeseSkyBild
        ' pass over their errors.

        MyPresentParameters = New PresentParameters
        MyPresentParameters.Windowed = True
        MyPresentParameters.EnableAutoDepthStencil = True
        MyPresentParameters.AutoDepthStencilFormat = DepthFormat.D16
        MyPresentParameters.SwapEffect = SwapEffect.Discard
        MyPresentParameters.BackBufferCount = 1
        MyPresentParameters.BackBufferFormat = Direct3D.Format.X8R8G8B8
        MyPresentParameters.BackBufferWidth = JourPicture.Width
        MyPresentParameters.BackBufferHeight = JourPicture.Height
        MyPresentParameters.PresentationInterval = PresentInterval.Default
        MyPresentParameters.PresentFlag = PresentFlag.LockableBackBuffer
        MyPresentParameters.MultiSample = MultiSampleType.None
        MyPresentParameters.DeviceWindow = JourPicture
        MyPresentParameters.DeviceWindowHandle = JourPicture.Handle

        ' Vertex transforms run on the CPU (SoftwareVertexProcessing). The back buffer and
        ' viewport match the picture box size at this moment.
        MYDEVICE = New Microsoft.DirectX.Direct3D.Device(0, DeviceType.Hardware, JourPicture, CreateFlags.SoftwareVertexProcessing, MyPresentParameters)
        MYDEVICE.RenderState.ZBufferEnable = True
        MYDEVICE.SamplerState(0).MinFilter = TextureFilter.Linear
        MYDEVICE.SamplerState(0).MagFilter = TextureFilter.Linear
        ' One/One gives additive blending, the same as SetzeAlphaBlendMode(False). It only takes
        ' effect once AlphaBlendEnable is switched on.
        MYDEVICE.RenderState.SourceBlend = Blend.One
        MYDEVICE.RenderState.DestinationBlend = Blend.One

        'Projektions- und Clippingbereich
        MyViewPort = New Viewport
        MyViewPort.X = 0
        MyViewPort.Y = 0
        MyViewPort.Width = JourPicture.Width
        MyViewPort.Height = JourPicture.Height
        MyViewPort.MinZ = 0
        MyViewPort.MaxZ = 1
        MYDEVICE.Viewport = MyViewPort

        'Es liegt noch eine RenderStateMagie über allem, die wir uns mal näher ansehen müssen
        'Ich werde sie in zwei Gruppen einteilen...einmal Die "Notwendigen" und die "Optimierer"
        '--------für Durchsichtigkeit (Alpha) zu aktivieren
        MYDEVICE.RenderState.AlphaBlendEnable = False
        '--------Der CullMode legt fest welche Seiten nicht sichtbar sind wenn sie vom Betrachter abgewand
        'sind (normalerweise CullMode.Ccw)
        MYDEVICE.RenderState.CullMode = Cull.None
        '--------Damit wird festgelegt ob DirectX unser Licht beim Rendern berücksichtigen soll
        MYDEVICE.RenderState.Lighting = True
        '--------Dieser hier bestimmt ob Glanzlichter berechnet werden sollen (kann auch aus sein)
        MYDEVICE.RenderState.SpecularEnable = False
        '--------Bestimmt ein bisschen wie mit ganz kleinen Pixeln umgegangen wird
        MYDEVICE.RenderState.DitherEnable = True
        '--------Bestimmt wie dein Schummer arbeiten soll...Flat, Gouraud, Phong ...
        MYDEVICE.RenderState.ShadeMode = ShadeMode.Gouraud
        '--------Damit kannst du die Standardhintergrundhelligkeit aller deiner Objekte
        'in der Szene festlegen
        MYDEVICE.RenderState.Ambient = Color.FromArgb(200, 200, 200)
        '--------Den Nebel kannst du hier an (True) oder abschalten (False)
        MYDEVICE.RenderState.FogEnable = False
        '-------Dabei ist unter 'FogColor' die Nebelfarbe einzutragen
        MYDEVICE.RenderState.FogColor = Color.Beige
        '--------Welches ist der Nebel-Renderalgorithmus
        MYDEVICE.RenderState.FogTableMode = FogMode.Exp2
        ' Exp2 fog gives a visibility factor of 1/e^((d*density)^2). With 0.6, a distance of 2
        ' gives e^-1.44, about 0.24 visible. Fog stays off until it is switched on.
        MYDEVICE.RenderState.FogDensity = 0.6
        MYDEVICE.RenderState.FogVertexMode = FogMode.None

        ' Texture slot 0 is bound to stage 0 at once, so everything drawn before SetzeTextur uses
        ' default.bmp.
        TexturBuffer(0) = Microsoft.DirectX.Direct3D.TextureLoader.FromFile(MYDEVICE, "default.bmp")
        MYDEVICE.SetTexture(0, TexturBuffer(0))

        TexturMaterial(0) = New Direct3D.Material : TexturMaterial(1) = New Direct3D.Material

        'Grießgraues Material erstellen
        TexturMaterial(0).Ambient = Color.DarkGray
        TexturMaterial(0).Emissive = Color.Black
        TexturMaterial(0).Diffuse = Color.Gray
        TexturMaterial(0).Specular = Color.LightGray
        TexturMaterial(0).SpecularSharpness = 1


        'Leuchtendes Material erstellen
        TexturMaterial(1).Ambient = Color.DarkGray
        TexturMaterial(1).Emissive = Color.White
        TexturMaterial(1).Diffuse = Color.Gray
        TexturMaterial(1).Specular = Color.LightGray
        TexturMaterial(1).SpecularSharpness = 1

        'Material bei allen Objekten verwenden
        MYDEVICE.Material = TexturMaterial(0)

        'Aufbereitung der Weltmatrix
        matWorld = New Matrix
        matProj = New Matrix
        matView = New Matrix
        matWorld = Matrix.Identity
        MYDEVICE.SetTransform(TransformType.World, matWorld)

        'Aufbereitung der Perspektivmatrix (sie wird auch für alle Objekte durchgehend sein)
        matProj = Matrix.Identity
        ' The aspect ratio is fixed at 4:3 and does not follow the picture box, so the image is
        ' undistorted only for sizes such as 640x480. Anything closer than 0.03 or farther than 30
        ' units is clipped.
        matProj = Matrix.PerspectiveFovLH(CSng(PI / 4), CSng(4 / 3), 0.03, 30)
        MYDEVICE.SetTransform(TransformType.Projection, matProj)

        '------------------
        'Nun wird noch die Aufbereitung der Viewmatrix gemacht
        matView = Matrix.Identity
        ' The camera starts at height 0.1 and looks along +Z, with +Y as up.
        matView = Matrix.LookAtLH(New Vector3(0.0F, 0.1F, 0.1F), New Vector3(0.0F, 0.1F, 10.0F), New Vector3(0.0F, 1.0F, 0.0F))
        MYDEVICE.SetTransform(TransformType.View, matView)
        '------------------


        'Damit wir wissen wie groß der Bildschirm ist setzen wir Vars und füllen Sie
        mSchirmBreite = JourPicture.Width : mSchirmHöhe = JourPicture.Height


        'Der Device ist fertig mit allen Angaben, nun können wir neue objekte erstellen
        'Den ZeichenSprite erstellen
        TheSprite = New Direct3D.Sprite(MYDEVICE)
        'Font einlesen
        LeseZeichensatz("font16.bmp", True)
        'Sky einlesen
        LeseSkyBild("sky.bmp")

    End Sub

    Public Sub DeAktiviere()

        ' Errors are ignored, so calling this twice, or before Aktiviere, does not throw. The sky,
        ' font, sprite and texture are created on MYDEVICE, so they are released before the
        ' device.
        On Error Resume Next
        LöscheSkyBild()
        LöscheZeichensatz()

        'Sprite frei machen
        TheSprite.Dispose()
        TheSprite = Nothing

        'Hier gibst du die Dinge in der Reihenfolge ihres Entstehens wieder frei ------------------------------------------------------------------------
        'Viewport frei machen
        MyViewPort = Nothing
        'Mach nun den WeltMatrix frei
        matWorld = Nothing
        'Mach nun die Projektionsmatrix frei
        matProj = Nothing
        'und mach die ViewMatrix frei
        matView = Nothing
        'hier sind die Materialien
        TexturMaterial(0) = Nothing
        TexturMaterial(1) = Nothing
        'Mach nun die Textur wieder frei
        TexturBuffer(0).Dispose()
        TexturBuffer(0) = Nothing

        'Jetzt kommt der Device als Object dran
        MyPresentParameters = Nothing
        ' The device goes last because the resources above belong to it.
        MYDEVICE.Dispose()
        MYDEVICE = Nothing

    End Sub

    Public Sub RenderPolygon(ByVal NummerVertexBuffer As Byte, Optional ByVal StartVertex As Integer = 0, Optional ByVal AnzahlPolygone As Integer = 0)
        On Error Resume Next
        ' The stream and vertex format are set again on every call, because another draw may have
        ' changed them. AnzahlPolygone triangles take up 3 * AnzahlPolygone vertices starting at
        ' StartVertex.
        MYDEVICE.SetStreamSource(0, VertexBuffer(NummerVertexBuffer), 0)
        MYDEVICE.VertexFormat = CustomVertex.PositionNormalTextured.Format
        MYDEVICE.DrawPrimitives(PrimitiveType.TriangleList, StartVertex, AnzahlPolygone)
    End Sub

    Public Sub RenderLine(ByVal NummerVertexBuffer As Byte, ByVal StartVertex As Integer, ByVal AnzahlLine As Integer)
        On Error Resume Next
        MYDEVICE.SetStreamSource(0, VertexBuffer(NummerVertexBuffer), 0)
        MYDEVICE.VertexFormat = CustomVertex.PositionNormalTextured.Format
        ' A line list takes two vertices for each line.
        MYDEVICE.DrawPrimitives(PrimitiveType.LineList, StartVertex, AnzahlLine)
    End Sub

    Public Sub RenderPoint(ByVal NummerVertexBuffer As Byte, ByVal StartVertex As Integer, ByVal AnzahlPoints As Integer)
        On Error Resume Next
        MYDEVICE.SetStreamSource(0, VertexBuffer(NummerVertexBuffer), 0)
        MYDEVICE.VertexFormat = CustomVertex.PositionNormalTextured.Format
        MYDEVICE.DrawPrimitives(PrimitiveType.PointList, StartVertex, AnzahlPoints)
    End Sub

    Public Sub ErstelleVertexBuffer(ByVal Nummer As Byte, ByVal Anzahl As Integer)
        ' Slots are indexed by Byte, so there are at most 256 of them (0 to 255). An existing
        ' buffer in the slot is disposed before the new one takes its place.
        If Not VertexBuffer(Nummer) Is Nothing Then VertexBuffer(Nummer).Dispose()
        VertexBuffer(Nummer) = New Microsoft.DirectX.Direct3D.VertexBuffer(GetType(CustomVertex.PositionNormalTextured), Anzahl, MYDEVICE, Usage.None, CustomVertex.PositionNormalTextured.Format, Pool.Default)
    End Sub

    Public Sub FreigabeVertexBuffer(ByVal Nummer As Byte)
        ' A slot that is already empty throws here, because there is no On Error in this sub.
        VertexBuffer(Nummer).Dispose()
        VertexBuffer(Nummer) = Nothing
    End Sub

    Public Function ComputeNormal(ByVal v1 As Vector3, ByVal v2 As Vector3, ByVal v3 As Vector3) As Vector3
        Dim edge1 As Vector3 = Vector3.Subtract(v2, v1)
        Dim edge2 As Vector3 = Vector3.Subtract(v3, v1)
        ' The normal's direction follows the vertex order. For v1 (0,0,0), v2 (1,0,0) and v3
        ' (0,1,0), the edges (1,0,0) and (0,1,0) give (0,0,1). Swapping v2 and v3 gives (0,0,-1)
        ' and changes how the light falls. Collinear or repeated points give a zero cross product,
        ' so there is no meaningful normal.
        Dim cross As Vector3 = Vector3.Cross(edge1, edge2)
        Return Vector3.Normalize(cross)
    End Function

    Public Sub ErstellePolygon(ByVal BufferNummer As Byte, ByVal Nummer As Integer, ByVal X1 As Single, ByVal Y1 As Single, ByVal Z1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal Z2 As Single, ByVal X3 As Single, ByVal Y3 As Single, ByVal Z3 As Single, ByVal TU1 As Single, ByVal TV1 As Single, ByVal TU2 As Single, ByVal TV2 As Single, ByVal TU3 As Single, ByVal TV3 As Single)

        Dim v1 As New Vector3(X1, Y1, Z1)
        Dim v2 As New Vector3(X2, Y2, Z2)
        Dim v3 As New Vector3(X3, Y3, Z3)

        Dim mynormal As Vector3 = ComputeNormal(v1, v2, v3)
        ' The whole buffer is locked and the vertices Nummer to Nummer + 2 are written. The buffer
        ' therefore needs at least Nummer + 3 vertices. All three vertices share one face normal,
        ' so the triangle is lit evenly even with Gouraud shading.
        Dim verts() As CustomVertex.PositionNormalTextured = CType(VertexBuffer(BufferNummer).Lock(0, LockFlags.None), CustomVertex.PositionNormalTextured())
        verts(Nummer).SetPosition(v1)
        verts(Nummer).SetNormal(mynormal)
        verts(Nummer).Tu = TU1
        verts(Nummer).Tv = TV1
        verts(Nummer + 1).SetPosition(v2)
        verts(Nummer + 1).SetNormal(mynormal)
        verts(Nummer + 1).Tu = TU2
        verts(Nummer + 1).Tv = TV2
        verts(Nummer + 2).SetPosition(v3)
        verts(Nummer + 2).SetNormal(mynormal)
        verts(Nummer + 2).Tu = TU3
        verts(Nummer + 2).Tv = TV3
        VertexBuffer(BufferNummer).Unlock()

        verts = Nothing
        v1 = Nothing : v2 = Nothing : v3 = Nothing

    End Sub


    Public Sub CreateD3DVertex(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, _
                               ByVal Nx As Single, ByVal Ny As Single, ByVal Nz As Single, _
                               ByVal Tu As Single, ByVal Tv As Single, ByRef v As D3DVERTEX)

        v.X = X
        v.Y = Y
        v.Z = Z
        v.Nx = Nx
        v.Ny = Ny
        v.Nz = Nz
        v.Tu = Tu
        v.Tv = Tv
    End Sub

    Public Function MakeVector(ByVal X As Single, ByVal Y As Single, ByVal Z As Single) As D3DVECTOR
        Dim TheVector As D3DVECTOR
        TheVector.X = X
        TheVector.Y = Y
        TheVector.Z = Z
        MakeVector = TheVector
    End Function

    Public Sub ÜbergabeDrawPrimitive(ByVal BufferNummer As Byte, ByVal StartVertex() As D3DVERTEX, ByVal startCount As Int32, ByVal primitiveCount As Int32)
        Dim verts() As CustomVertex.PositionNormalTextured = CType(VertexBuffer(BufferNummer).Lock(0, LockFlags.None), CustomVertex.PositionNormalTextured())
        ' The loop runs from startCount up to primitiveCount - 1, so primitiveCount is an end
        ' index, not a count. For example, startCount 3 and primitiveCount 9 copy vertices 3 to 8
        ' (six vertices). StartVertex and the buffer use the same index, so the buffer must hold
        ' at least primitiveCount vertices.
        For i As Int32 = startCount To primitiveCount - 1
            verts(i).X = StartVertex(i).X
            verts(i).Y = StartVertex(i).Y
            verts(i).Z = StartVertex(i).Z
            verts(i).Nx = StartVertex(i).Nx
            verts(i).Ny = StartVertex(i).Ny
            verts(i).Nz = StartVertex(i).Nz
            verts(i).Tu = StartVertex(i).Tu
            verts(i).Tv = StartVertex(i).Tv
        Next
        VertexBuffer(BufferNummer).Unlock()
    End Sub

    Public Sub LeseTextur(ByVal Nummer As Byte, ByVal DateiName As String, ByVal BreiteTextur As Integer, ByVal HöheTextur As Integer, ByVal Modus As Boolean)

        On Error Resume Next
        If Modus = False Then
            ' Without Modus the file keeps its own size and format, and BreiteTextur and
            ' HöheTextur are ignored.
            TexturBuffer(Nummer) = TextureLoader.FromFile(MYDEVICE, DateiName)
            Exit Sub
        End If
        ' A mip count of 0 builds a full mip chain. Pixels whose ARGB value equals (128,0,0,0)
        ' become transparent black. If the load fails, the error is ignored and the slot keeps its
        ' previous texture.
        TexturBuffer(Nummer) = Microsoft.DirectX.Direct3D.TextureLoader.FromFile(MYDEVICE, DateiName, BreiteTextur, HöheTextur, 0, Usage.None, Direct3D.Format.A8R8G8B8, Pool.Default, Filter.Linear, Filter.None, Color.FromArgb(128, 0, 0, 0).ToArgb)
    End Sub

    Public Sub LöscheTextur(ByVal Nummer As Byte)
        On Error Resume Next
        TexturBuffer(Nummer).Dispose()
        TexturBuffer(Nummer) = Nothing
    End Sub

    Public Sub SetzeTextur(ByVal Nummer As Byte)
        MYDEVICE.SetTexture(0, TexturBuffer(Nummer))
    End Sub

    Public Sub ErstelleMaterial(ByVal Nummer As Byte, ByVal AbientFarbe As Color, ByVal EmissiveFarbe As Color, ByVal DiffuseFarbe As Color, ByVal SpecularFarbe As Color, ByVal SpecularSharpnessWert As Single)
        TexturMaterial(Nummer) = New Direct3D.Material
        TexturMaterial(Nummer).Ambient = AbientFarbe
        TexturMaterial(Nummer).Emissive = EmissiveFarbe
        TexturMaterial(Nummer).Diffuse = DiffuseFarbe
        TexturMaterial(Nummer).Specular = SpecularFarbe
        TexturMaterial(Nummer).SpecularSharpness = SpecularSharpnessWert
        ' Creating a material also makes it the current one, so a later SetzeMaterial is needed to
        ' go back to another.
        MYDEVICE.Material = TexturMaterial(Nummer)
    End Sub

    Public Sub FreigabeMaterial(ByVal Nummer As Byte)
        TexturMaterial(Nummer) = Nothing
    End Sub

    Public Sub SetzeMaterial(ByVal Nummer As Byte)
        MYDEVICE.Material = TexturMaterial(Nummer)
    End Sub

    Public Sub SetzeAllgemeinesLicht(ByVal AmbientFarbe As Color)
        MYDEVICE.RenderState.Ambient = AmbientFarbe
    End Sub

    Public Sub ErstelleDurationLicht(ByVal Nummer As Byte, ByVal XR As Single, ByVal YR As Single, ByVal ZR As Single, ByVal Farbe As Color)

        LightBuffer(Nummer) = New Light
        LightBuffer(Nummer).Type = LightType.Directional
        LightBuffer(Nummer).Ambient = Farbe
        LightBuffer(Nummer).Diffuse = Farbe
        LightBuffer(Nummer).Specular = Farbe
        ' For a directional light, XR, YR and ZR are used directly as the direction vector. A new
        ' light has no effect until SetzeLicht copies it into a device slot.
        LightBuffer(Nummer).XDirection = XR
        LightBuffer(Nummer).YDirection = YR
        LightBuffer(Nummer).ZDirection = ZR

    End Sub

    Public Sub ErstellePointLicht(ByVal Nummer As Byte, ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal Farbe As Color, ByVal Weite As Single)
        LightBuffer(Nummer) = New Light
        LightBuffer(Nummer).Type = LightType.Point
        LightBuffer(Nummer).Ambient = Farbe
        LightBuffer(Nummer).Diffuse = Farbe
        LightBuffer(Nummer).Specular = Farbe
        ' With attenuation 0, 1, 0 the light falls off as 1/d, so at a distance of 4 it has a
        ' quarter of its strength. Beyond Weite it has no effect. The spot light uses 0, 2, 0,
        ' which gives 1/(2d).
        LightBuffer(Nummer).Attenuation0 = 0
        LightBuffer(Nummer).Attenuation1 = 1
        LightBuffer(Nummer).Attenuation2 = 0
        LightBuffer(Nummer).Range = Weite
        LightBuffer(Nummer).XPosition = X
        LightBuffer(Nummer).YPosition = Y
        LightBuffer(Nummer).ZPosition = Z
    End Sub

    Public Sub ErstelleSpotLicht(ByVal Nummer As Byte, ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal XR As Short, ByVal YR As Single, ByVal KA As Integer, ByVal KI As Integer, ByVal Farbe As Color, ByVal Weite As Single)

        Dim RelX As Double = 100 * Math.Cos(Geometry.DegreeToRadian(XR))
        Dim RelY As Double = 100 * Math.Sin(Geometry.DegreeToRadian(XR))
        LightBuffer(Nummer) = New Light
        LightBuffer(Nummer).Type = LightType.Spot
        LightBuffer(Nummer).Ambient = Farbe
        LightBuffer(Nummer).Diffuse = Farbe
        LightBuffer(Nummer).Specular = Farbe
        LightBuffer(Nummer).Attenuation0 = 0
        LightBuffer(Nummer).Attenuation1 = 2
        LightBuffer(Nummer).Attenuation2 = 0
        LightBuffer(Nummer).Range = Weite
        LightBuffer(Nummer).XPosition = X
        LightBuffer(Nummer).YPosition = Y
        LightBuffer(Nummer).ZPosition = Z
        ' The spot direction comes from the angle XR in degrees: X = -100*cos(XR) and Z =
        ' 100*sin(XR), with YR used as it is. For example, XR 0 points along (-100, YR, 0) and XR
        ' 90 along (0, YR, 100).
        LightBuffer(Nummer).XDirection = CType(-RelX, Single)
        LightBuffer(Nummer).YDirection = YR
        LightBuffer(Nummer).ZDirection = CType(RelY, Single)
        ' Degrees are turned into radians with 57.296 degrees per radian, so KA 45 gives about
        ' 0.785.
        LightBuffer(Nummer).OuterConeAngle = CType(KA / 57.296, Single)
        LightBuffer(Nummer).InnerConeAngle = CType(KI / 57.296, Single)
        LightBuffer(Nummer).Falloff = 1

    End Sub

    Public Sub SetzeLicht(ByVal LichtNummer As Integer, ByVal LichtBuffer As Byte)
        MYDEVICE.Lights.Item(LichtNummer).Type = LightBuffer(LichtBuffer).Type
        MYDEVICE.Lights.Item(LichtNummer).Ambient = LightBuffer(LichtBuffer).Ambient
        MYDEVICE.Lights.Item(LichtNummer).Diffuse = LightBuffer(LichtBuffer).Diffuse
        MYDEVICE.Lights.Item(LichtNummer).Specular = LightBuffer(LichtBuffer).Specular
        MYDEVICE.Lights.Item(LichtNummer).Attenuation0 = LightBuffer(LichtBuffer).Attenuation0
        MYDEVICE.Lights.Item(LichtNummer).Attenuation1 = LightBuffer(LichtBuffer).Attenuation1
        MYDEVICE.Lights.Item(LichtNummer).Attenuation2 = LightBuffer(LichtBuffer).Attenuation2
        MYDEVICE.Lights.Item(LichtNummer).XPosition = LightBuffer(LichtBuffer).XPosition
        MYDEVICE.Lights.Item(LichtNummer).YPosition = LightBuffer(LichtBuffer).YPosition
        MYDEVICE.Lights.Item(LichtNummer).ZPosition = LightBuffer(LichtBuffer).ZPosition
        MYDEVICE.Lights.Item(LichtNummer).XDirection = LightBuffer(LichtBuffer).XDirection
        MYDEVICE.Lights.Item(LichtNummer).YDirection = LightBuffer(LichtBuffer).YDirection
        MYDEVICE.Lights.Item(LichtNummer).ZDirection = LightBuffer(LichtBuffer).ZDirection
        MYDEVICE.Lights.Item(LichtNummer).Range = LightBuffer(LichtBuffer).Range
        MYDEVICE.Lights.Item(LichtNummer).OuterConeAngle = LightBuffer(LichtBuffer).OuterConeAngle
        MYDEVICE.Lights.Item(LichtNummer).InnerConeAngle = LightBuffer(LichtBuffer).InnerConeAngle
        MYDEVICE.Lights.Item(LichtNummer).Falloff = LightBuffer(LichtBuffer).Falloff
        ' Commit sends the copied values to the device before the light is enabled. LichtNummer is
        ' the device light index, while LichtBuffer is the slot in LightBuffer.
        MYDEVICE.Lights.Item(LichtNummer).Commit()
        MYDEVICE.Lights.Item(LichtNummer).Enabled = True
    End Sub

    Public Sub FreigabeLicht(ByVal Nummer As Byte)
        LightBuffer(Nummer) = Nothing
    End Sub

    Public Sub SetzeLichtSchalter(ByVal LichtNummer As Integer, ByVal Schalter As Boolean)
        MYDEVICE.Lights.Item(LichtNummer).Enabled = Schalter
    End Sub

    Public Sub SetzeSpecularSchalter(ByVal Schalter As Boolean)
        MYDEVICE.RenderState.SpecularEnable = Schalter
    End Sub

    'Nebel kannst du in Deinem Programm oder auch direkt in DRANOVIO anschalten (Erleichtert das anschalten
    'in den einzelnen Programmen, da der Kode schon steht
    Public Sub SetzeNebelSchalter(ByVal Schalter As Boolean)
        MYDEVICE.RenderState.FogEnable = Schalter
    End Sub

    Public Sub SetzeNebel(ByVal NebelFarbe As Color, ByVal Dichte As Single)
        MYDEVICE.RenderState.FogColor = NebelFarbe
        MYDEVICE.RenderState.FogTableMode = FogMode.Exp2
        MYDEVICE.RenderState.FogVertexMode = FogMode.None
        MYDEVICE.RenderState.FogDensity = Dichte
        ' Unlike SetzeNebelSchalter, this also switches fog on.
        MYDEVICE.RenderState.FogEnable = True
    End Sub


    Public Sub SetzeAlphaBlendMode(ByVal Modus As Boolean)
        'False ist die Alpha-Blending Methode 1 -  True ist die Nummer 2
        If Modus = True Then
            ' SourceAlpha/InvSourceAlpha mixes by the texture's alpha, so 128 lets half of the
            ' background show through.
            MYDEVICE.RenderState.SourceBlend = Blend.SourceAlpha
            MYDEVICE.RenderState.DestinationBlend = Blend.InvSourceAlpha
        Else
            MYDEVICE.RenderState.SourceBlend = Blend.One
            MYDEVICE.RenderState.DestinationBlend = Blend.One
        End If
    End Sub

    Public Sub SetzeAlphaBlendModeSchalter(ByVal Schalter As Boolean)
        MYDEVICE.RenderState.AlphaBlendEnable = Schalter
    End Sub

    Public Sub SchaueCam(ByVal SpeedM As Single, ByVal SpeedR As Short)

        ' Man schaut nach links oder rechts 
        If Taste(Keys.NumPad4) Or Taste(Keys.Left) Then
            Gierung += SpeedR
            ' Yaw wraps within one turn. With SpeedR 5, turning left from 355 gives 360, which is
            ' above 355, so Gierung becomes 5. Turning right from 5 gives 0, which is below 5, so
            ' Gierung becomes 360.
            If Gierung > 360 - SpeedR Then Gierung = SpeedR
        End If
        '
        If Taste(Keys.NumPad6) Or Taste(Keys.Right) Then
            Gierung -= SpeedR
            If Gierung < SpeedR Then Gierung = 360
        End If
        '
        ' Man schaut nach oben oder unten 
        If Taste(Keys.NumPad7) Or Taste(Keys.PageUp) Then
            ' Pitch stays between 0 and 180 only while Neigung is a multiple of SpeedR, because the
            ' check is made before the step.
            If Neigung > 0 Then Neigung -= SpeedR
        End If
        '
        If Taste(Keys.NumPad1) Or Taste(Keys.PageDown) Then
            If Neigung < 180 Then Neigung += SpeedR
        End If

        ' NumPad5 or C sets the pitch back to 90, the middle of the 0 to 180 range.
        If Taste(Keys.NumPad5) Or Taste(Keys.C) Then Neigung = 90

        SetzeViewCam(Gierung, Neigung)

        ' 
        ' Man bewegt sich nach oben oder unten 
        '
        If Taste(Keys.NumPad9) Or Taste(Keys.A) Then SpielerHoch(SpeedM)
        ' Movement runs after SetzeViewCam, so it uses the yaw already changed in this call.
        If Taste(Keys.NumPad3) Or Taste(Keys.Y) Then SpielerRunter(SpeedM)
        '
        ' Man geht nach vorne oder hinten 
        '
        If Taste(Keys.NumPad8) Or Taste(Keys.Up) Then SpielerVorwärts(Gierung, SpeedM)
        If Taste(Keys.NumPad2) Or Taste(Keys.Down) Then SpielerRückwärts(Gierung, SpeedM)

    End Sub


End Class
