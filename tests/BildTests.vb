Imports Microsoft.DirectX.Direct3D

Public Class BildTests

    <Fact>
    Public Sub BildschleifeLöschtMaltHimmelUndZeigtDasBild()
        Dim Engine As cDRANOVIO = StarteEngine()
        ' The first frame starts with True and the second with False. Both must give the same six
        ' events, but only one stretch is expected, so only the True frame is expected to draw the
        ' sky.
        Engine.StartSynchronisation(True)
        Engine.EndeSynchronisation(FRAMES.Ohne)
        Engine.StartSynchronisation(False)
        Engine.EndeSynchronisation(FRAMES.Ohne)
        ' Sprites (and so text) are drawn between the sprite's Begin and End, inside the scene.
        Dim Bild As String() = {"Clear", "BeginScene", "SpriteBegin", "SpriteEnd", "EndScene", "Present"}
        ' Bild.Concat(Bild) is the six events twice, twelve in all, in this order.
        Assert.Equal(Bild.Concat(Bild), Geraet().Events)
        Assert.Equal(1, Geraet().Stretches.Count)
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub HimmelsfensterFolgtGierungUndNeigung()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.camRotatedX = 90
        Engine.camRotatedY = 30
        Engine.StartSynchronisation(True)
        Dim Himmel As StretchCall = Geraet().Stretches(0)
        ' With yaw 90 and pitch 30, the expected source window is 360 wide and 180 high. The
        ' target is the whole 640 by 480 picture box that StarteEngine makes.
        Assert.Equal(New Rectangle(270, 30, 360, 180), Himmel.Source)
        Assert.Equal(New Rectangle(0, 0, 640, 480), Himmel.Target)

        Engine.LöscheSkyBild()
        ' The first frame already recorded one stretch, so a count that stays at 1 means this
        ' frame drew no sky.
        Engine.StartSynchronisation(True)
        Assert.Equal(1, Geraet().Stretches.Count)
        ' A file that can't be read changes nothing; a good one brings the sky back.
        Engine.LeseSkyBild("fehlt.bmp")
        Engine.StartSynchronisation(True)
        Assert.Equal(1, Geraet().Stretches.Count)
        Engine.LeseSkyBild("sky.bmp")
        Engine.StartSynchronisation(True)
        ' The count goes from 1 to 2 because Stretches keeps every earlier frame's call.
        Assert.Equal(2, Geraet().Stretches.Count)
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub SpritesLesenKopierenLöschen()
        Dim Engine As cDRANOVIO = StarteEngine()
        Dim Bild As Texture = Nothing, Skaliert As Texture = Nothing
        Engine.LeseSprite("font16.bmp", Bild, 0, 0, False)
        Engine.LeseSprite("font16.bmp", Skaliert, 64, 64, True)
        Assert.Equal({320, 64}, {Bild.Width, Skaliert.Width})

        ' Outside a frame the sprite refuses the draw, and the error is skipped.
        Engine.KopiereSprite(Bild, 10, 20, 16, 0, 16, 16, 90)
        Assert.Empty(Geraet().SpriteDraws)
        Engine.StartSynchronisation(False)
        ' Between the two calls the device's SpriteBegin has run, so this draw is recorded.
        Engine.KopiereSprite(Bild, 10, 20, 16, 0, 16, 16, 90)
        Engine.EndeSynchronisation(FRAMES.Ohne)
        Dim Zug As SpriteCall = Geraet().SpriteDraws.Single()
        Assert.Same(Bild, Zug.Texture)
        Assert.Equal(New Rectangle(16, 0, 16, 16), Zug.Source)
        ' The centre 8, 8 is half of the 16 by 16 source cell; position and centre are compared as
        ' one array of singles.
        Assert.Equal({10.0F, 20, 8, 8}, {Zug.Position.X, Zug.Position.Y, Zug.Center.X, Zug.Center.Y})
        ' 90 degrees goes to the sprite in radians, about 1.5708, compared to three decimal
        ' places.
        Assert.Equal(1.5708F, Zug.Rotation, 3)

        ' Bild comes back disposed, so LöscheSprite releases the texture itself.
        Engine.LöscheSprite(Bild)
        Assert.True(Bild.Disposed)
        Engine.DeAktiviere()
    End Sub

    ''' <summary>
    ''' Draws whatever Schreiben writes inside one frame and gives each sprite draw as
    ''' "sourceX,sourceY@positionX,positionY", joined by spaces. The list is cleared first, so only
    ''' this frame's cells count.
    ''' </summary>
    Private Shared Function Zellen(ByVal Engine As cDRANOVIO, ByVal Schreiben As Action) As String
        Geraet().SpriteDraws.Clear()
        Engine.StartSynchronisation(False)
        Schreiben()
        Engine.EndeSynchronisation(FRAMES.Ohne)
        Return String.Join(" ", Geraet().SpriteDraws.Select(Function(Z) String.Format("{0},{1}@{2},{3}", Z.Source.X, Z.Source.Y, Z.Position.X, Z.Position.Y)))
    End Function

    <Fact>
    Public Sub TextAusgabeZeichnetZellenIm16PixelAbstand()
        Dim Engine As cDRANOVIO = StarteEngine()
        ' For "ab1" at (100, 50), the cells 0,0, 16,0 and 96,16 land at X 100, 116 and 132, each
        ' one 16 pixels after the last, on one row.
        Assert.Equal("0,0@100,50 16,0@116,50 96,16@132,50", Zellen(Engine, Sub() Engine.TextAusgabe(100, 50, "ab1", False)))
        ' The glyphs come from the 320-wide font16.bmp texture.
        Assert.Equal(320, Geraet().SpriteDraws(0).Texture.Width)
        ' Upper case shares the glyph; a character with no glyph draws nothing but still advances.
        Assert.Equal("0,0@0,0 16,0@32,0", Zellen(Engine, Sub() Engine.TextAusgabe(0, 0, "A#b", False)))
        ' Centred: 640 / 2 - 5 * 16 / 2 = 280, whatever X says.
        Assert.Equal("280", Zellen(Engine, Sub() Engine.TextAusgabe(7, 0, "hallo", True)).Split(" "c)(0).Split("@"c)(1).Split(","c)(0))
        ' A single character goes at exactly the given position; '-' is expected from cell 304,16.
        Assert.Equal("304,16@5,6", Zellen(Engine, Sub() Engine.ZeichenAusgabe(5, 6, "-"c)))
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub TextEingabeFügtAnLöschtUndZeichnetWasSieZurückgibt()
        Dim Engine As cDRANOVIO = StarteEngine()
        Dim Text As String = ""
        ' Zellen shows that typing "a" into empty text draws the returned "a" at (0, 0).
        Assert.Equal("0,0@0,0", Zellen(Engine, Sub() Text = Engine.TextEingabe(Asc("a"), 0, 0, False, 2, Text)))
        Text = Engine.TextEingabe(Asc("b"), 0, 0, False, 2, Text)
        ' At MaxiMal nothing more is added, 0 adds nothing, backspace removes one.
        Text = Engine.TextEingabe(Asc("c"), 0, 0, False, 2, Text)
        Assert.Equal("ab", Text)
        ' Key code 0 gives back the same text.
        Assert.Equal("ab", Engine.TextEingabe(0, 0, 0, False, 2, Text))
        Text = Engine.TextEingabe(8, 0, 0, False, 2, Text)
        Assert.Equal("a", Text)
        ' The inner call takes "a" to "" and the outer one backspaces an empty text, which is
        ' expected to stay "" and not throw.
        Text = Engine.TextEingabe(8, 0, 0, False, 2, Engine.TextEingabe(8, 0, 0, False, 2, Text))
        Assert.Equal("", Text)
        Engine.DeAktiviere()
    End Sub

End Class
