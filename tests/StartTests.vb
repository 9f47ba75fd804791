Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Checks starting and stopping the engine and its plainest draw. Starting on a 320 x 240 box sizes
''' the back buffer, viewport and scrBreite from the box and puts a texture 8 wide on stage 0;
''' DeAktiviere disposes both device and texture. A start from a directory without default.bmp
''' throws to the caller. DrawWürfel reaches the device as one triangle list of 12 triangles.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub AktiviereMachtGeraetInBoxGrößeMitKunstUndDeAktiviereGibtEsFrei()
        Dim Engine As cDRANOVIO = StarteEngine(320, 240)
        Dim G As Device = Geraet()
        Assert.Equal(320, G.Parameters.BackBufferWidth)
        Assert.Equal(240, G.Viewport.Height)
        Assert.Equal(8, G.Textures(0).Width)
        Assert.Equal(320.0F, Engine.scrBreite)
        Dim Standard As Texture = G.Textures(0)

        Engine.DeAktiviere()
        Assert.True(G.Disposed)
        Assert.True(Standard.Disposed)

        ' Without default.bmp in the working directory the start fails where the caller sees it.
        Environment.CurrentDirectory = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Assert.ThrowsAny(Of Exception)(Sub() Engine.Aktiviere(New PictureBox With {.Width = 320, .Height = 240}))
    End Sub

    <Fact>
    Public Sub DrawWürfelErreichtGeraetAlsZwölfGedrehteDreiecke()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.DrawWürfel(0, 0, 0, 0, 0, 0, 0)
        ' The same cube turned 90 degrees about Y gives a second draw, so comparing the two corner
        ' by corner tests the turn alone.
        Engine.DrawWürfel(0, 0, 0, 0, 90, 0, 0)
        Dim Gerade As DrawCall = Geraet().Draws(0), Gedreht As DrawCall = Geraet().Draws(1)

        Assert.Equal(PrimitiveType.TriangleList, Gedreht.Type)
        Assert.Equal(12, Gedreht.Count)
        ' 90 degrees about Y around the centre (0.5, 0.5, 0.5) moves the offset (x, y, z) to (z, y, -x).
        For I As Integer = 0 To 35
            Dim V = Position(Gerade, I)
            GleicheVektor(V.Z, V.Y, 1 - V.X, Position(Gedreht, I))
        Next
        GleicheVektor(0, 0, 1, Position(Gedreht, 0))
        Engine.DeAktiviere()
    End Sub

End Class
