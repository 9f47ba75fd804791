Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Checks how cDRANOVIO keeps textures, materials and lights in numbered slots and hands them to
''' the device, plus texture animation, fog and alpha-blend state. Most tests fill a slot with a
''' Lese or Erstelle call, select it with the matching Setze call and read back what the device from
''' Geraet() holds. A freed slot shows up as a disposed texture, a null texture on the stage, a
''' material with diffuse 0 or a NullReferenceException, depending on the kind. The animation test
''' runs on a bare cDRANOVIO with no device.
''' </summary>
Public Class RenderZustandTests

    <Fact>
    Public Sub TexturenLesenSetzenLöschen()
        Dim Engine As cDRANOVIO = StarteEngine()
        ' With False the requested 64 x 16 is not used and the texture keeps the file's size, 320
        ' x 32; with True it is loaded at 64 x 16.
        Engine.LeseTextur(3, "font16.bmp", 64, 16, False)
        Engine.SetzeTextur(3)
        Assert.Equal({320, 32}, {Geraet().Textures(0).Width, Geraet().Textures(0).Height})
        Engine.LeseTextur(3, "font16.bmp", 64, 16, True)
        Engine.SetzeTextur(3)
        Assert.Equal({64, 16}, {Geraet().Textures(0).Width, Geraet().Textures(0).Height})
        ' A file that can't be read leaves the slot as it was, in both modes.
        Engine.LeseTextur(3, "fehlt.bmp", 8, 8, True)
        Engine.LeseTextur(3, "fehlt.bmp", 8, 8, False)
        Engine.SetzeTextur(3)
        Assert.Equal(64, Geraet().Textures(0).Width)

        Dim Textur As Texture = Geraet().Textures(0)
        ' Deleting the slot disposes the texture object itself, not only the slot's reference to
        ' it.
        Engine.LöscheTextur(3)
        Assert.True(Textur.Disposed)
        Engine.SetzeTextur(3)
        ' Setting an emptied slot puts Nothing on stage 0 instead of throwing.
        Assert.Null(Geraet().Textures(0))
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub TexturAnimationLäuftUndSpringtZurück()
        Dim Engine As New cDRANOVIO
        ' Frames 2 to 4 with pause 1: each frame stays for two TexturAnimation calls, and after
        ' frame 4 the run wraps to frame 2.
        Engine.SetzeTexturAnimation(0, 2, 4, 1)
        ' Before any step the current frame is the first one, 2.
        Dim Folge As New List(Of Integer) From {Engine.SetTexturFromAnimation(0)}
        For I As Integer = 1 To 6
            Engine.TexturAnimation(0)
            Folge.Add(Engine.SetTexturFromAnimation(0))
        Next
        Assert.Equal({2, 2, 3, 3, 4, 4, 2}, Folge)
        ' Pause 0 moves on every call.
        Engine.SetzeTexturAnimation(0, 5, 6, 0)
        Engine.TexturAnimation(0)
        Assert.Equal(6, Engine.SetTexturFromAnimation(0))
    End Sub

    <Fact>
    Public Sub MaterialienErstellenSetzenFreigeben()
        Dim Engine As cDRANOVIO = StarteEngine()
        Assert.Equal(Color.Gray.ToArgb, Geraet().Material.Diffuse.ToArgb)
        ' The third colour, Blue, becomes the diffuse colour, and creating the material also puts
        ' it on the device.
        Engine.ErstelleMaterial(1, Color.Red, Color.Green, Color.Blue, Color.White, 4)
        Assert.Equal(Color.Blue.ToArgb, Geraet().Material.Diffuse.ToArgb)
        Assert.Equal(4.0F, Geraet().Material.SpecularSharpness)
        ' Slot 0 holds the gray material the device already had after start.
        Engine.SetzeMaterial(0)
        Assert.Equal(Color.Gray.ToArgb, Geraet().Material.Diffuse.ToArgb)
        Engine.FreigabeMaterial(1)
        ' A freed slot does not throw here; the device gets a material whose diffuse is 0.
        Engine.SetzeMaterial(1)
        Assert.Equal(0, Geraet().Material.Diffuse.ToArgb)
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub LichterErstellenSetzenSchalten()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.ErstelleSpotLicht(0, 1, 2, 3, 90, 5, 45, 30, Color.Red, 10)
        ' SetzeLicht takes the device light index first and the engine's light slot second;
        ' setting also commits and enables the light.
        Engine.SetzeLicht(2, 0)
        Dim Licht As Light = Geraet().Lights(2)
        Assert.Equal(LightType.Spot, Licht.Type)
        Assert.True(Licht.Committed And Licht.Enabled)
        Assert.Equal({1.0F, 2, 3, 10, 2}, {Licht.XPosition, Licht.YPosition, Licht.ZPosition, Licht.Range, Licht.Attenuation1})
        ' The direction comes from the angle: XR 90 points along (0, YR, 100), XR 0 along (-100, YR, 0).
        GleicheVektor(0, 5, 100, New Microsoft.DirectX.Vector3(Licht.XDirection, Licht.YDirection, Licht.ZDirection))
        ' The cone angle 45 arrives in radians: 45 x pi / 180 is about 0.785.
        Assert.Equal(0.785F, Licht.OuterConeAngle, 3)
        Engine.ErstelleSpotLicht(0, 0, 0, 0, 0, 5, 45, 30, Color.Red, 10)
        Engine.SetzeLicht(2, 0)
        ' Licht is the same Lights(2) object, so rebuilding slot 0 with XR 0 and setting it again
        ' changes the direction read through it.
        GleicheVektor(-100, 5, 0, New Microsoft.DirectX.Vector3(Licht.XDirection, Licht.YDirection, Licht.ZDirection))
        Engine.SetzeLichtSchalter(2, False)
        Assert.False(Licht.Enabled)

        Engine.ErstelleDurationLicht(1, 1, -1, 0.5, Color.Blue)
        Engine.SetzeLicht(0, 1)
        Assert.Equal(LightType.Directional, Geraet().Lights(0).Type)
        Assert.Equal({1.0F, -1, 0.5}, {Geraet().Lights(0).XDirection, Geraet().Lights(0).YDirection, Geraet().Lights(0).ZDirection})
        Engine.ErstellePointLicht(2, 4, 5, 6, Color.Green, 7)
        Engine.SetzeLicht(1, 2)
        ' Range 7 with attenuation (0, 1, 0) makes the point light fall off linearly with
        ' distance.
        Assert.Equal({7.0F, 0, 1, 0}, {Geraet().Lights(1).Range, Geraet().Lights(1).Attenuation0, Geraet().Lights(1).Attenuation1, Geraet().Lights(1).Attenuation2})
        Assert.Equal(Color.Green.ToArgb, Geraet().Lights(1).Diffuse.ToArgb)

        ' A freed buffer has no light to copy.
        Engine.FreigabeLicht(1)
        Assert.Throws(Of NullReferenceException)(Sub() Engine.SetzeLicht(3, 1))

        ' Ambient colour and the specular switch go straight into the render state.
        Engine.SetzeAllgemeinesLicht(Color.Olive)
        Engine.SetzeSpecularSchalter(True)
        Assert.Equal(Color.Olive.ToArgb, Geraet().RenderState.Ambient.ToArgb)
        Assert.True(Geraet().RenderState.SpecularEnable)
        Assert.Equal(Geraet().Lights.Count, Engine.LeseAnzahlLichter())
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub NebelUndAlphaBlending()
        Dim Engine As cDRANOVIO = StarteEngine()
        Dim Zustand As RenderStates = Geraet().RenderState
        Assert.False(Zustand.FogEnable)
        Engine.SetzeNebelSchalter(True)
        Assert.True(Zustand.FogEnable)
        Engine.SetzeNebelSchalter(False)
        ' SetzeNebel switches fog on by itself, even right after SetzeNebelSchalter(False), and
        ' uses Exp2 mode with the given density.
        Engine.SetzeNebel(Color.Navy, 0.3)
        Assert.True(Zustand.FogEnable)
        Assert.Equal(Color.Navy.ToArgb, Zustand.FogColor.ToArgb)
        Assert.Equal(0.3F, Zustand.FogDensity)
        Assert.Equal(FogMode.Exp2, Zustand.FogTableMode)

        ' True gives the usual source-alpha blending; False gives One and One, which adds the
        ' source colour to the target.
        Engine.SetzeAlphaBlendMode(True)
        Assert.Equal({Blend.SourceAlpha, Blend.InvSourceAlpha}, {Zustand.SourceBlend, Zustand.DestinationBlend})
        Engine.SetzeAlphaBlendMode(False)
        Assert.Equal({Blend.One, Blend.One}, {Zustand.SourceBlend, Zustand.DestinationBlend})
        ' The mode and the switch are separate calls: setting the mode does not enable blending.
        Engine.SetzeAlphaBlendModeSchalter(True)
        Assert.True(Zustand.AlphaBlendEnable)
        Engine.DeAktiviere()
    End Sub

End Class
