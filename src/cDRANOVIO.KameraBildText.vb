' Keeps a Direct3D camera, a frame loop, a sky backdrop, sprite and bitmap-font text, point
' collision tests, texture frame counters and vertex helpers for the class. Movement and view
' methods change the shared WeltPosition* and ViewPosition* fields, and BerechneCam turns them
' into the device's view transform. A frame has to start with StartSynchronisation and end with
' EndeSynchronisation, because TheSprite is begun and ended there and every sprite or text call
' draws through it in between. Text needs InitFont for the glyph tables and LeseZeichensatz for
' FontBuffer; TextAusgabe then passes each character to ZeichenAusgabe, which calls KopiereSprite.
' Angles are given in degrees and divided by 57.2957…, the number of degrees per radian.
Option Strict Off
Option Explicit On
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports System.Drawing.Text
Imports System.Drawing.Imaging

Partial Public Class cDRANOVIO

    ''' <summary>
    ''' Builds a left-handed look-at view from the world position toward that position plus the view
    ''' offset, so only the direction of ViewPosition* matters, not its length. Call it after
    ''' SetzeViewCam or any movement, or the device keeps the old view.
    ''' </summary>
    Public Sub BerechneCam()
        Dim VektorEins As New Microsoft.DirectX.Vector3
        Dim VektorZwei As New Microsoft.DirectX.Vector3
        Dim VektorUP As New Microsoft.DirectX.Vector3

        VektorEins.X = WeltPositionX
        VektorEins.Y = WeltPositionY
        VektorEins.Z = WeltPositionZ

        ' The target is relative to the eye. Example: eye (10,0,5) with view offset (100,0,0)
        ' looks at (110,0,5), which is along +X.
        VektorZwei.X = WeltPositionX + ViewPositionX
        VektorZwei.Y = WeltPositionY + ViewPositionY
        VektorZwei.Z = WeltPositionZ + ViewPositionZ

        ' World +Y is always up, so the view cannot roll around its own axis.
        VektorUP.X = 0
        VektorUP.Y = 1
        VektorUP.Z = 0

        matView = Matrix.Identity
        matView = Matrix.LookAtLH(VektorEins, VektorZwei, VektorUP)

        MYDEVICE.SetTransform(TransformType.View, matView)
        VektorEins = Nothing : VektorZwei = Nothing : VektorUP = Nothing
    End Sub

    ''' <summary>
    ''' Sets the view offset that BerechneCam reads, with both angles in degrees. RollX turns the
    ''' heading in the XZ plane on a radius of 100, and RollY sets the height on a scale of 1000.
    ''' </summary>
    Public Sub SetzeViewCam(ByVal RollX As Short, ByVal RollY As Short)
        ' The height scale is ten times the horizontal radius, so pitch dominates. RollY 0 gives Y
        ' = 1000 against a horizontal length of 100, and RollY 90 gives Y ≈ 0, a level view.
        ViewPositionY = 1000 * (Math.Cos(RollY / 57.29577951308232#))

        ' Example: RollX 0 gives (100, ·, 0), facing +X, and RollX 90 gives about (0, ·, 100),
        ' facing +Z. SpielerVorwärts uses the same cos/sin pairing, so moving with the same angle
        ' follows this heading.
        ViewPositionX = 100 * (Math.Cos(RollX / 57.29577951308232#))
        ViewPositionZ = 100 * (Math.Sin(RollX / 57.29577951308232#))
    End Sub

    ''' <summary>
    ''' The four GoViewCam methods are public entry points that only change WeltPosition*. The view
    ''' matrix changes only when BerechneCam runs next.
    ''' </summary>
    Public Sub GoViewCamF(ByVal Roll As Short, ByVal Speed As Single)
        SpielerVorwärts(Roll, Speed)
    End Sub

    Public Sub GoViewCamB(ByVal Roll As Short, ByVal Speed As Single)
        SpielerRückwärts(Roll, Speed)
    End Sub

    Public Sub GoViewCamU(ByVal Speed As Single)
        SpielerHoch(Speed)
    End Sub

    Public Sub GoViewCamD(ByVal Speed As Single)
        SpielerRunter(Speed)
    End Sub

    ''' <summary>
    ''' Moves the position in the XZ plane along heading Roll (degrees) by Speed, and leaves Y
    ''' unchanged. Example: Roll 90 and Speed 2 give cos ≈ 0 and sin = 1, so Z grows by 2.
    ''' </summary>
    Private Sub SpielerVorwärts(ByVal Roll As Short, ByVal Speed As Single)
        ' HilfsViewX/Z are shared fields that each move call overwrites. They hold only the last
        ' step.
        HilfsViewX = Speed * (Math.Cos(Roll / 57.29577951308232#))
        HilfsViewZ = Speed * (Math.Sin(Roll / 57.29577951308232#))

        WeltPositionX = WeltPositionX + HilfsViewX
        WeltPositionZ = WeltPositionZ + HilfsViewZ
    End Sub

    ''' <summary>
    ''' Mirror of SpielerVorwärts: it subtracts the same step, so a forward and a backward call with
    ''' equal Roll and Speed cancel out.
    ''' </summary>
    Private Sub SpielerRückwärts(ByVal Roll As Short, ByVal Speed As Single)
        HilfsViewX = Speed * (Math.Cos(Roll / 57.29577951308232#))
        HilfsViewZ = Speed * (Math.Sin(Roll / 57.29577951308232#))

        WeltPositionX = WeltPositionX - HilfsViewX
        WeltPositionZ = WeltPositionZ - HilfsViewZ
    End Sub

    ''' <summary>
    ''' Vertical moves add Speed straight to Y, with no angle involved and no limit.
    ''' </summary>
    Private Sub SpielerHoch(ByVal Speed As Single)
        WeltPositionY = WeltPositionY + Speed
    End Sub

    Private Sub SpielerRunter(ByVal Speed As Single)
        WeltPositionY = WeltPositionY - Speed
    End Sub

    ''' <summary>
    ''' Returns a copy of VertexIn whose position is rotated by Winkel degrees about Mittelpunkt
    ''' around one axis. Every other field of the vertex is copied from the input unchanged,
    ''' including any normal, so a normal is not rotated with the position.
    ''' </summary>
    Private Function DreheVertex(ByVal MODE As ROTATEMODE, ByVal Mittelpunkt As D3DVECTOR, ByVal Winkel As Integer, ByVal VertexIn As D3DVERTEX) As D3DVERTEX
        Dim Vertex As D3DVERTEX = VertexIn
        Dim Vertex2 As D3DVERTEX = VertexIn
        ' RMAT, PMAT and DMAT are shared fields that this call resets and overwrites.
        RMAT = Matrix.Identity
        PMAT = Matrix.Identity
        DMAT = Matrix.Identity

        ' When MODE matches none of the three axes, RMAT stays identity and the position comes
        ' back unchanged.
        If MODE = ROTATEMODE.ROTATE_X Then RMAT = Matrix.RotationX(Winkel / 57.29577951308232#)
        If MODE = ROTATEMODE.ROTATE_Y Then RMAT = Matrix.RotationY(Winkel / 57.29577951308232#)
        If MODE = ROTATEMODE.ROTATE_Z Then RMAT = Matrix.RotationZ(Winkel / 57.29577951308232#)

        ' PMAT becomes a pure translation by the vertex's offset from the center. Its bottom row
        ' is the offset, and the rest stays identity.
        PMAT.M41 = VertexIn.X - Mittelpunkt.X
        PMAT.M42 = VertexIn.Y - Mittelpunkt.Y
        PMAT.M43 = VertexIn.Z - Mittelpunkt.Z

        ' Putting the center into RMAT's translation row makes the product rotate the offset and
        ' then add the center back.
        RMAT.M41 = Mittelpunkt.X
        RMAT.M42 = Mittelpunkt.Y
        RMAT.M43 = Mittelpunkt.Z

        ' In the product PMAT × RMAT, the bottom row is offset × R + center, which is the rotated
        ' position. Example: center (0,0,0), vertex (1,0,0) and 90° about Y give about (0,0,-1).
        DMAT = Matrix.Multiply(PMAT, RMAT)
        ' Only the translation row of the product is read. The upper 3×3 part is the rotation and
        ' is not needed.
        Vertex2.X = DMAT.M41
        Vertex2.Y = DMAT.M42
        Vertex2.Z = DMAT.M43
        Vertex = Vertex2

        Vertex2 = Nothing
        Return Vertex

    End Function

    ''' <summary>
    ''' Rotates the first Anzahl vertices of ArrayBuffer in place about Mittelpunkt. Anzahl 0 or
    ''' less does nothing, and an Anzahl larger than the array raises an index error.
    ''' </summary>
    Sub DreheVertexBuffer(ByVal Mittelpunkt As D3DVECTOR, ByVal WinkelX As Integer, ByVal WinkelY As Integer, ByVal WinkelZ As Integer, ByVal Anzahl As Integer, ByRef ArrayBuffer() As D3DVERTEX)
        Dim AnzahlBuffer As Integer = 0
        Dim Buffer As D3DVERTEX
        For AnzahlBuffer = 0 To Anzahl - 1
            Buffer = ArrayBuffer(AnzahlBuffer)
            ' An angle is applied only when it is above zero, so zero or negative angles are
            ' skipped. The order is always X, then Y, then Z, each on the result of the one
            ' before, and rotations done in another order give different positions.
            If WinkelX > 0 Then
                Buffer = DreheVertex(ROTATEMODE.ROTATE_X, Mittelpunkt, WinkelX, ArrayBuffer(AnzahlBuffer))
                ArrayBuffer(AnzahlBuffer) = Buffer
            End If
            If WinkelY > 0 Then
                Buffer = DreheVertex(ROTATEMODE.ROTATE_Y, Mittelpunkt, WinkelY, ArrayBuffer(AnzahlBuffer))
                ArrayBuffer(AnzahlBuffer) = Buffer
            End If
            If WinkelZ > 0 Then
                Buffer = DreheVertex(ROTATEMODE.ROTATE_Z, Mittelpunkt, WinkelZ, ArrayBuffer(AnzahlBuffer))
                ArrayBuffer(AnzahlBuffer) = Buffer
            End If
            ' When no angle applies, Buffer still holds the original entry, so this write leaves
            ' the vertex unchanged.
            ArrayBuffer(AnzahlBuffer) = Buffer
        Next
    End Sub

    ''' <summary>
    ''' Opens a frame. It clears the color target to black and the depth buffer to 1.0, optionally
    ''' draws the sky, begins the scene, and begins TheSprite with alpha blending. Each call must be
    ''' matched by EndeSynchronisation.
    ''' </summary>
    Sub StartSynchronisation(ByVal TheMode As Boolean)
        ' Under On Error Resume Next, a failing step is skipped and the remaining steps still run,
        ' so no error reaches the caller.
        On Error Resume Next

        MYDEVICE.Clear(ClearFlags.Target + ClearFlags.ZBuffer, System.Drawing.Color.Black, 1.0, 0)
        ' The sky is copied straight into the back buffer by StretchRectangle before BeginScene,
        ' right after the clear, so geometry drawn later lands on top of it.
        If TheMode = True Then MaleSky(Gierung, Neigung)
        MYDEVICE.BeginScene()
        TheSprite.Begin(SpriteFlags.AlphaBlend)
    End Sub

    ''' <summary>
    ''' Closes the frame in the reverse order of StartSynchronisation: sprite, then scene, then
    ''' Present.
    ''' </summary>
    Sub EndeSynchronisation(ByVal TheFrame As FRAMES)
        On Error Resume Next

        TheSprite.End()
        MYDEVICE.EndScene()
        MYDEVICE.Present()
        ' DoEvents handles pending window messages so the window keeps responding during the loop.
        Application.DoEvents()
        ' The FRAMES value is passed as a delay in milliseconds and sets the frame pacing. A
        ' larger value lowers the frame rate.
        System.Threading.Thread.Sleep(TheFrame)
    End Sub

    ''' <summary>
    ''' Loads an image file into TheSurface in the default pool, which MaleSky then reads. The GDI
    ''' bitmap is only needed for the copy and is disposed straight after.
    ''' </summary>
    Sub LeseSkyBild(ByVal DateiName As String)
        On Error Resume Next

        Dim Hilfe As New System.Drawing.Bitmap(DateiName)
        TheSurface = New Direct3D.Surface(MYDEVICE, Hilfe, Pool.Default)
        Hilfe.Dispose() : Hilfe = Nothing
    End Sub

    ''' <summary>
    ''' Releases the sky surface and clears the field.
    ''' </summary>
    Sub LöscheSkyBild()
        On Error Resume Next

        TheSurface.Dispose() : TheSurface = Nothing
    End Sub

    ''' <summary>
    ''' Stretches the Von* rectangle of a surface onto the Zu* rectangle of the back buffer with
    ''' linear filtering. The TheSurface parameter hides the field of the same name inside this
    ''' method.
    ''' </summary>
    Private Sub KopiereBild(ByVal ZuX As Integer, ByVal ZuY As Integer, ByVal ZuBreite As Integer, ByVal ZuHöhe As Integer, ByVal VonX As Integer, ByVal VonY As Integer, ByVal VonBreite As Integer, ByVal VonHöhe As Integer, ByVal TheSurface As Surface)
        On Error Resume Next

        Dim Ziel As New System.Drawing.Rectangle
        Dim Quelle As New System.Drawing.Rectangle
        Ziel.X = ZuX : Ziel.Y = ZuY
        Ziel.Width = ZuBreite : Ziel.Height = ZuHöhe
        Quelle.X = VonX : Quelle.Y = VonY
        Quelle.Width = VonBreite : Quelle.Height = VonHöhe
        ' GetBackBuffer hands back a surface reference that is disposed once the copy is done.
        Dim Bildpuffer As Surface = MYDEVICE.GetBackBuffer(0, 0, BackBufferType.Mono)
        MYDEVICE.StretchRectangle(TheSurface, Quelle, Bildpuffer, Ziel, TextureFilter.Linear)
        Bildpuffer.Dispose()
        Ziel = Nothing : Quelle = Nothing
    End Sub

    ''' <summary>
    ''' Draws the sky by stretching a 360 × 180 source window onto the whole screen. The window's
    ''' left edge is 360 − V and its top edge is H.
    ''' </summary>
    Private Sub MaleSky(ByVal V As Integer, ByVal H As Integer)
        On Error Resume Next

        ' V is raised to at least TheSkyDrehSpeed. Example: V 90 gives a source X of 270, and V 0
        ' with TheSkyDrehSpeed 5 gives 355.
        If V < TheSkyDrehSpeed Then V = TheSkyDrehSpeed

        KopiereBild(0, 0, mSchirmBreite, mSchirmHöhe, 0 - V + 360, H, 360, 180, TheSurface)
    End Sub

    ''' <summary>
    ''' Loads a texture into the caller's variable. Modus False uses the file's own size and the
    ''' loader defaults. Modus True forces the given size and the A8R8G8B8 format in the default
    ''' pool, with black as the color key, so black pixels load as transparent.
    ''' </summary>
    Sub LeseSprite(ByVal DateiName As String, ByRef TheTextur As Texture, ByVal BreiteTextur As Integer, ByVal HöheTextur As Integer, ByVal Modus As Boolean)
        On Error Resume Next

        If Modus = False Then
            TheTextur = TextureLoader.FromFile(MYDEVICE, DateiName)
        Else
            TheTextur = TextureLoader.FromFile(MYDEVICE, DateiName, BreiteTextur, HöheTextur, 0, 0, Format.A8R8G8B8, Pool.Default, Filter.Linear, Filter.None, System.Drawing.Color.Black.ToArgb)
        End If
    End Sub

    ''' <summary>
    ''' Disposes the texture. TheTextur is passed ByVal, so setting it to Nothing here does not
    ''' clear the caller's variable.
    ''' </summary>
    Sub LöscheSprite(ByVal TheTextur As Texture)
        On Error Resume Next

        TheTextur.Dispose()
        TheTextur = Nothing
    End Sub

    ''' <summary>
    ''' Draws the Breite × Höhe cut-out at (VonX, VonY) of a texture through TheSprite at (AnX,
    ''' AnY), rotated by Rotate degrees. It only works between StartSynchronisation and
    ''' EndeSynchronisation.
    ''' </summary>
    Sub KopiereSprite(ByVal TheTextur As Texture, ByVal AnX As Integer, ByVal AnY As Integer, ByVal VonX As Integer, ByVal VonY As Integer, ByVal Breite As Integer, ByVal Höhe As Integer, ByVal Rotate As Integer)
        On Error Resume Next

        Dim Rechteck As Rectangle
        Dim vEC As Vector2 = New Vector2
        Dim vScale As Vector2 = New Vector2
        Dim vRC As Vector2 = New Vector2
        vEC.X = AnX
        vEC.Y = AnY
        vScale.X = 1 : vScale.Y = 1
        ' Sets the rotation center to the middle of the cut-out. Example: a 16 × 16 glyph turns
        ' around (8, 8).
        vRC.X = Breite / 2 : vRC.Y = Höhe / 2
        Rechteck = New Rectangle
        Rechteck.X = VonX : Rechteck.Y = VonY
        Rechteck.Width = Breite : Rechteck.Height = Höhe
        ' The color -1 is ARGB 0xFFFFFFFF, opaque white, which leaves the texture colors untinted.
        ' The scale is 1 on both axes.
        TheSprite.Draw(TheTextur, Rechteck, vScale, vRC, Rotate / 57.296, vEC, -1)
        Rechteck = Nothing : vEC = Nothing : vScale = Nothing : vRC = Nothing
    End Sub

    ''' <summary>
    ''' Loads the glyph sheet into FontBuffer. In Modus True it forces 320 × 32, which matches
    ''' InitFont's grid of 20 columns × 16 pixels by 2 rows × 16 pixels, and uses no filtering so
    ''' glyph edges stay sharp.
    ''' </summary>
    Sub LeseZeichensatz(ByVal DateiName As String, ByVal Modus As Boolean)
        On Error Resume Next

        If Modus = False Then
            FontBuffer = TextureLoader.FromFile(MYDEVICE, DateiName)
        Else
            FontBuffer = TextureLoader.FromFile(MYDEVICE, DateiName, 320, 32, 0, 0, Format.A8R8G8B8, Pool.Default, Filter.None, Filter.None, System.Drawing.Color.Black.ToArgb)
        End If
    End Sub

    Sub LöscheZeichensatz()
        On Error Resume Next

        FontBuffer.Dispose()
        FontBuffer = Nothing
    End Sub

    ''' <summary>
    ''' Fills XFontHohl/YFontHohl with the top-left pixel of each of 40 glyph cells, 2 rows of 20,
    ''' using 16 × 16 cells. It must run before ZeichenAusgabe, which reads these tables and
    ''' FontBreite/FontHöhe.
    ''' </summary>
    Private Sub InitFont()
        FontBreite = 16 : FontHöhe = 16
        Dim Zaehler As Integer
        Dim XHohlZ As Byte
        Dim Spalte As Integer
        Dim SpalteX As Integer
        Dim SpalteY As Integer = 0
        XHohlZ = 0
        ' The cell index is row × 20 + column. Example: index 25 is row 1, column 5, giving X = 80
        ' and Y = 16. Index 39 gives X = 304 and Y = 16.
        For Zaehler = 1 To 2
            SpalteX = 0
            For Spalte = 1 To 20
                XFontHohl(XHohlZ) = SpalteX
                YFontHohl(XHohlZ) = SpalteY
                SpalteX = SpalteX + FontBreite
                XHohlZ = XHohlZ + 1
            Next Spalte
            SpalteY = SpalteY + FontHöhe
        Next
    End Sub

    ''' <summary>
    ''' Draws one character at (X, Y) from its glyph cell. Letters are matched after lowercasing, so
    ''' upper and lower case share a glyph, and a character not listed draws nothing.
    ''' </summary>
    Sub ZeichenAusgabe(ByVal X As Integer, ByVal Y As Integer, ByVal C As Char)
        Dim ZeichenLit As Char = StrConv(C, vbLowerCase)
        Dim Hohl As Rectangle

        ' Letters a–z use cells 0–25, and digits use 26–35 in the order 1 to 9 and then 0. Cells
        ' 36–39 are '.', space, '|' and '-'.
        Select Case ZeichenLit
            Case "a" : Hohl.X = XFontHohl(0) : Hohl.Y = YFontHohl(0) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "b" : Hohl.X = XFontHohl(1) : Hohl.Y = YFontHohl(1) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "c" : Hohl.X = XFontHohl(2) : Hohl.Y = YFontHohl(2) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "d" : Hohl.X = XFontHohl(3) : Hohl.Y = YFontHohl(3) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "e" : Hohl.X = XFontHohl(4) : Hohl.Y = YFontHohl(4) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "f" : Hohl.X = XFontHohl(5) : Hohl.Y = YFontHohl(5) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "g" : Hohl.X = XFontHohl(6) : Hohl.Y = YFontHohl(6) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "h" : Hohl.X = XFontHohl(7) : Hohl.Y = YFontHohl(7) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "i" : Hohl.X = XFontHohl(8) : Hohl.Y = YFontHohl(8) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "j" : Hohl.X = XFontHohl(9) : Hohl.Y = YFontHohl(9) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "k" : Hohl.X = XFontHohl(10) : Hohl.Y = YFontHohl(10) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "l" : Hohl.X = XFontHohl(11) : Hohl.Y = YFontHohl(11) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "m" : Hohl.X = XFontHohl(12) : Hohl.Y = YFontHohl(12) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "n" : Hohl.X = XFontHohl(13) : Hohl.Y = YFontHohl(13) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "o" : Hohl.X = XFontHohl(14) : Hohl.Y = YFontHohl(14) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "p" : Hohl.X = XFontHohl(15) : Hohl.Y = YFontHohl(15) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "q" : Hohl.X = XFontHohl(16) : Hohl.Y = YFontHohl(16) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "r" : Hohl.X = XFontHohl(17) : Hohl.Y = YFontHohl(17) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "s" : Hohl.X = XFontHohl(18) : Hohl.Y = YFontHohl(18) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "t" : Hohl.X = XFontHohl(19) : Hohl.Y = YFontHohl(19) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "u" : Hohl.X = XFontHohl(20) : Hohl.Y = YFontHohl(20) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "v" : Hohl.X = XFontHohl(21) : Hohl.Y = YFontHohl(21) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "w" : Hohl.X = XFontHohl(22) : Hohl.Y = YFontHohl(22) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "x" : Hohl.X = XFontHohl(23) : Hohl.Y = YFontHohl(23) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "y" : Hohl.X = XFontHohl(24) : Hohl.Y = YFontHohl(24) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "z" : Hohl.X = XFontHohl(25) : Hohl.Y = YFontHohl(25) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)

            Case "1" : Hohl.X = XFontHohl(26) : Hohl.Y = YFontHohl(26) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "2" : Hohl.X = XFontHohl(27) : Hohl.Y = YFontHohl(27) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "3" : Hohl.X = XFontHohl(28) : Hohl.Y = YFontHohl(28) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "4" : Hohl.X = XFontHohl(29) : Hohl.Y = YFontHohl(29) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "5" : Hohl.X = XFontHohl(30) : Hohl.Y = YFontHohl(30) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "6" : Hohl.X = XFontHohl(31) : Hohl.Y = YFontHohl(31) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "7" : Hohl.X = XFontHohl(32) : Hohl.Y = YFontHohl(32) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "8" : Hohl.X = XFontHohl(33) : Hohl.Y = YFontHohl(33) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "9" : Hohl.X = XFontHohl(34) : Hohl.Y = YFontHohl(34) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "0" : Hohl.X = XFontHohl(35) : Hohl.Y = YFontHohl(35) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)

            Case "." : Hohl.X = XFontHohl(36) : Hohl.Y = YFontHohl(36) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            ' A space is drawn from its own cell rather than skipped, so it paints whatever that
            ' cell holds.
            Case " " : Hohl.X = XFontHohl(37) : Hohl.Y = YFontHohl(37) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "|" : Hohl.X = XFontHohl(38) : Hohl.Y = YFontHohl(38) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
            Case "-" : Hohl.X = XFontHohl(39) : Hohl.Y = YFontHohl(39) : Hohl.Width = FontBreite : Hohl.Height = FontHöhe : KopiereSprite(FontBuffer, X, Y, Hohl.X, Hohl.Y, Hohl.Width, Hohl.Height, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Writes a string left to right with a fixed 16-pixel step, keeping Y constant. An empty
    ''' string draws nothing.
    ''' </summary>
    Sub TextAusgabe(ByVal X As Integer, ByVal Y As Integer, ByVal Text As String, ByVal Center As Boolean)
        Dim iStringlength As Short = Len(Text)
        Dim MidS As Char
        Dim I As Short
        Dim XBack As Integer
        If Center = True Then
            ' Each character advances FontBreite, 16 pixels. Example: screen width 640 and a
            ' 5-character text give 320 - 40 = 280.
            XBack = mSchirmBreite / 2 - (iStringlength * FontBreite) / 2
        Else
            XBack = X
        End If
        ' X is a local copy (ByVal), so moving it along does not change the caller's value.
        X = XBack
        For I = 1 To iStringlength
            MidS = Mid(Text, I, 1)
            ZeichenAusgabe(X, Y, MidS)
            X = X + FontBreite
        Next
    End Sub

    ''' <summary>
    ''' Handles one key of a line editor for each call. It updates FontBackup from Asci, draws it,
    ''' and returns it. The caller must keep the returned string and pass it back in the next call.
    ''' </summary>
    Function TextEingabe(ByVal Asci As Short, ByVal X As Integer, ByVal Y As Integer, ByVal Center As Boolean, ByVal MaxiMal As Byte, ByVal FontBackup As String) As String
        ' Code 0 means no key and 8 is backspace, and neither is appended. Other codes are
        ' appended only while the text is shorter than MaxiMal. Example: "AB" with MaxiMal 2
        ' ignores a further letter.
        If Len(FontBackup) < MaxiMal Then
            If Asci <> 0 Then
                If Asci <> 8 Then FontBackup = FontBackup & Chr(Asci)
            End If
        End If
        ' Backspace is checked outside the length limit, so it still deletes when the text is
        ' full. On an empty text it does nothing.
        If Asci = 8 Then
            If Len(FontBackup) > 0 Then
                FontBackup = Left(FontBackup, Len(FontBackup) - 1)
            End If
        End If
        ' Asci is ByVal, so clearing it here has no effect outside the function.
        Asci = 0
        TextAusgabe(X, Y, FontBackup, Center)
        TextEingabe = FontBackup
    End Function

    ''' <summary>
    ''' Returns True when the point lies strictly inside the box after each side has been widened by
    ''' 0.1. Example: Min.X 0 and Max.X 1 accept X from just above −0.1 to just below 1.1.
    ''' </summary>
    Function VektorCollision(ByVal Min As Vector3, ByVal Max As Vector3, ByVal Self As Vector3) As Boolean
        Dim TheReturnCode As Boolean
        TheReturnCode = False
        If Self.X > Min.X - 0.1F AndAlso Self.X < Max.X + 0.1F Then
            If Self.Y > Min.Y - 0.1F AndAlso Self.Y < Max.Y + 0.1F Then
                If Self.Z > Min.Z - 0.1F AndAlso Self.Z < Max.Z + 0.1F Then
                    TheReturnCode = True
                End If
            End If
        End If
        Return TheReturnCode
    End Function

    ''' <summary>
    ''' Returns True when the squared distance between U and V is at most R. R is therefore compared
    ''' as a squared value: points 3 apart give 9, so the result is True only when R ≥ 9.
    ''' </summary>
    Function KugelCollision(ByVal U As Vector3, ByVal V As Vector3, ByVal R As Single) As Boolean
        Dim Center As Vector3
        Dim Hilfe As Single
        Dim TheReturnCode As Boolean

        Center.X = U.X - V.X
        Center.Y = U.Y - V.Y
        Center.Z = U.Z - V.Z
        Hilfe = Center.X * Center.X + Center.Y * Center.Y + Center.Z * Center.Z
        If Hilfe <= R Then
            TheReturnCode = True
        Else
            TheReturnCode = False
        End If

        Return TheReturnCode
    End Function

    ''' <summary>
    ''' The inverse of a containment test: it returns True when the point is beyond the box on any
    ''' axis. Points exactly on a face count as inside and give False, and no 0.1 margin is used.
    ''' </summary>
    Function RaumCollision(ByVal Min As Vector3, ByVal Max As Vector3, ByVal Self As Vector3) As Boolean
        Dim TheReturnCode As Boolean
        TheReturnCode = False
        If Self.X < Min.X Then TheReturnCode = True
        If Self.Y < Min.Y Then TheReturnCode = True
        If Self.Z < Min.Z Then TheReturnCode = True

        If Self.X > Max.X Then TheReturnCode = True
        If Self.Y > Max.Y Then TheReturnCode = True
        If Self.Z > Max.Z Then TheReturnCode = True

        Return TheReturnCode
    End Function

    ''' <summary>
    ''' Sets up one animation slot. The current frame starts at Start, and the countdown starts at
    ''' the full Pause.
    ''' </summary>
    Sub SetzeTexturAnimation(ByVal AnimationNummer As Byte, ByVal Start As Byte, ByVal Ende As Byte, ByVal Pause As Byte)
        TexturAnimationBuffer(AnimationNummer) = Start
        TexturAnimationPause(AnimationNummer) = Pause
        TexturAnimationStart(AnimationNummer) = Start
        TexturAnimationEnde(AnimationNummer) = Ende
        TexturAnimationZaehler(AnimationNummer) = Pause
    End Sub

    ''' <summary>
    ''' Advance this once per frame for each slot. While the countdown is above zero it only counts
    ''' down. At zero it reloads Pause and steps the frame, so each frame lasts Pause + 1 calls, and
    ''' Pause 0 steps on every call.
    ''' </summary>
    Sub TexturAnimation(ByVal AnimationNummer As Byte)
        If TexturAnimationZaehler(AnimationNummer) <= 0 Then
            TexturAnimationZaehler(AnimationNummer) = TexturAnimationPause(AnimationNummer)
            ' The frame wraps back to Start once it reaches Ende. Example: Start 3, Ende 5 and
            ' Pause 2 hold frame 3 for three calls, then 4, then 5, then 3 again.
            If TexturAnimationBuffer(AnimationNummer) >= TexturAnimationEnde(AnimationNummer) Then
                TexturAnimationBuffer(AnimationNummer) = TexturAnimationStart(AnimationNummer)
            Else
                TexturAnimationBuffer(AnimationNummer) = TexturAnimationBuffer(AnimationNummer) + 1
            End If
        Else
            TexturAnimationZaehler(AnimationNummer) = TexturAnimationZaehler(AnimationNummer) - 1
        End If
    End Sub

    ''' <summary>
    ''' Returns the current frame index of the slot, with no side effect on the countdown.
    ''' </summary>
    Function SetTexturFromAnimation(ByVal AnimationNummer As Byte) As Integer
        Return TexturAnimationBuffer(AnimationNummer)
    End Function

    ''' <summary>
    ''' Writes one triangle into Vertex at Start, Start + 1 and Start + 2, so the array needs room
    ''' up to index Start + 2.
    ''' </summary>
    Sub MakeDreieck(ByVal X1 As Single, ByVal Y1 As Single, ByVal Z1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal Z2 As Single, ByVal X3 As Single, ByVal Y3 As Single, ByVal Z3 As Single, ByVal VTU1 As AUSSCHNIT, ByVal VTV1 As AUSSCHNIT, ByVal VTU2 As AUSSCHNIT, ByVal VTV2 As AUSSCHNIT, ByVal VTU3 As AUSSCHNIT, ByVal VTV3 As AUSSCHNIT, ByRef Vertex() As D3DVERTEX, ByVal Start As Integer)
        Dim Normale As Vector3
        Dim Vektor_1, Vektor_2, Vektor_3 As Vector3
        Vektor_1.X = X1 : Vektor_1.Y = Y1 : Vektor_1.Z = Z1
        Vektor_2.X = X2 : Vektor_2.Y = Y2 : Vektor_2.Z = Z2
        Vektor_3.X = X3 : Vektor_3.Y = Y3 : Vektor_3.Z = Z3

        ' A single normal is computed from the three corners and given to all three vertices, so
        ' the triangle is lit as one flat face.
        Normale = ComputeNormal(Vektor_1, Vektor_2, Vektor_3)

        ' Each corner keeps its own texture coordinates (VTU/VTV) and only shares the normal.
        CreateD3DVertex(X1, Y1, Z1, Normale.X, Normale.Y, Normale.Z, VTU1, VTV1, Vertex(Start + 0))
        CreateD3DVertex(X2, Y2, Z2, Normale.X, Normale.Y, Normale.Z, VTU2, VTV2, Vertex(Start + 1))
        CreateD3DVertex(X3, Y3, Z3, Normale.X, Normale.Y, Normale.Z, VTU3, VTV3, Vertex(Start + 2))

    End Sub

End Class
