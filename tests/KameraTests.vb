Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

Public Class KameraTests

    Private Shared Function ImBlick(ByVal Ansicht As Matrix, ByVal X As Single, ByVal Y As Single, ByVal Z As Single) As Vector3
        Dim Punkt As Matrix = Matrix.Identity
        Punkt.M41 = X : Punkt.M42 = Y : Punkt.M43 = Z
        Dim Ergebnis As Matrix = Matrix.Multiply(Punkt, Ansicht)
        Return New Vector3(Ergebnis.M41, Ergebnis.M42, Ergebnis.M43)
    End Function

    <Fact>
    Public Sub KameraPerCodeSchautVonDerPositionInBlickrichtung()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.SetzeViewCam(0, 90)
        ' Yaw 0 with a forward step of 2 is expected to put the eye at (2, 0, 0).
        Engine.GoViewCamF(0, 2)
        Engine.BerechneCam()
        Dim Ansicht As Matrix = Geraet().Transforms(TransformType.View)
        ' The eye sits at (2, 0, 0) and +X lies straight ahead.
        GleicheVektor(0, 0, 0, ImBlick(Ansicht, 2, 0, 0))
        ' One unit further along +X comes out one unit along the view's +Z, the looking direction
        ' of a left-handed view.
        GleicheVektor(0, 0, 1, ImBlick(Ansicht, 3, 0, 0))
        GleicheVektor(0, 1, 0, ImBlick(Ansicht, 2, 1, 0))

        ' Forward and back follow the yaw in the X-Z plane; up and down move Y alone.
        Engine.GoViewCamB(90, 3)
        Engine.GoViewCamU(1.5)
        Engine.GoViewCamD(0.5)
        ' From (2, 0, 0), back by 3 at yaw 90 gives Z −3, and up 1.5 then down 0.5 gives Y 1.
        GleicheVektor(2, 1, -3, New Vector3(Engine.camWeltPositionX, Engine.camWeltPositionY, Engine.camWeltPositionZ))
        Engine.SetzeViewCam(90, 90)
        ' With yaw 90 the view point is expected at (0, 0, 100).
        GleicheVektor(0, 0, 100, New Vector3(Engine.camViewX, Engine.camViewY, Engine.camViewZ))
        Engine.DeAktiviere()
    End Sub

    ''' <summary>Runs Aktion with Taste held down on the test's X display, which the engine's window keeps open.</summary>
    Private Shared Sub Gehalten(ByVal Taste As String, ByVal Aktion As Action)
        Xdotool("keydown " & Taste)
        Try
            Aktion()
        Finally
            Xdotool("keyup " & Taste)
        End Try
    End Sub

    Private Shared Sub MitTaste(ByVal Engine As cDRANOVIO, ByVal Taste As String, ByVal SpeedR As Short)
        Gehalten(Taste, Sub() Engine.SchaueCam(0.5, SpeedR))
    End Sub

    <Fact>
    Public Sub KameraPerTastaturDrehtNurMitGehaltenerTaste()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.camRotatedX = 100
        ' No key is held, so SchaueCam must leave the yaw at 100.
        Engine.SchaueCam(0.5, 5)
        Assert.Equal(100S, Engine.camRotatedX)
        MitTaste(Engine, "Left", 5)
        Assert.Equal(105S, Engine.camRotatedX)
        MitTaste(Engine, "KP_6", 5)
        ' Left adds the step of 5 and keypad 6 takes it away again.
        Assert.Equal(100S, Engine.camRotatedX)
        ' Forward (Up) moves along the yaw.
        Engine.camRotatedX = 0
        MitTaste(Engine, "Up", 5)
        ' At yaw 0, forward for the step 0.5 moves X by exactly 0.5.
        Assert.Equal(0.5F, Engine.camWeltPositionX, 4)
        ' Taste answers any ordinary key, not only the camera's.
        Assert.False(Engine.Taste(27))
        ' Escape, key code 27, reads true only while it is held.
        Gehalten("Escape", Sub() Assert.True(Engine.Taste(27)))
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub GierungSpringtUmUndNeigungBleibtInDenGrenzen()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.camRotatedX = 355
        MitTaste(Engine, "Left", 5)
        ' 355 plus the step of 5 is expected to come out as 5, not 360 or 0.
        Assert.Equal(5S, Engine.camRotatedX)
        MitTaste(Engine, "Right", 5)
        ' 5 minus 5 is expected to come out as 360, not 0, so the two turns are not symmetric at
        ' the ends.
        Assert.Equal(360S, Engine.camRotatedX)

        Engine.camRotatedY = 0
        MitTaste(Engine, "Prior", 5)
        ' Prior at pitch 0 is expected to leave it at 0, the lower bound.
        Assert.Equal(0S, Engine.camRotatedY)
        Engine.camRotatedY = 175
        MitTaste(Engine, "Next", 5)
        MitTaste(Engine, "Next", 5)
        ' Two steps of Next from 175 are expected to stop at 180, the upper bound.
        Assert.Equal(180S, Engine.camRotatedY)
        MitTaste(Engine, "c", 5)
        ' The key "c" is expected to set the pitch straight to 90.
        Assert.Equal(90S, Engine.camRotatedY)
        Engine.DeAktiviere()
    End Sub

End Class
