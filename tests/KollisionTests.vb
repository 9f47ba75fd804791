Imports Microsoft.DirectX

Public Class KollisionTests

    <Fact>
    Public Sub KastenKugelUndRaum()
        Dim Engine As New cDRANOVIO
        Dim Min As New Vector3(0, 0, 0), Max As New Vector3(10, 10, 10)
        ' The box is widened by 0.1, and its edges are exclusive.
        Assert.True(Engine.VektorCollision(Min, Max, New Vector3(-0.09, 5, 5)))
        Assert.False(Engine.VektorCollision(Min, Max, New Vector3(-0.11, 5, 5)))
        Assert.True(Engine.VektorCollision(Min, Max, New Vector3(5, 5, 10.09)))
        Assert.False(Engine.VektorCollision(Min, Max, New Vector3(5, 10.1, 5)))
        ' R is the squared radius.
        Assert.True(Engine.KugelCollision(New Vector3(3, 0, 0), New Vector3(0, 0, 0), 9))
        Assert.False(Engine.KugelCollision(New Vector3(3, 0, 0), New Vector3(0, 0, 0), 3))
        ' True when outside the room; a face still counts as inside.
        Assert.False(Engine.RaumCollision(Min, Max, New Vector3(10, 0, 5)))
        Assert.True(Engine.RaumCollision(Min, Max, New Vector3(5, -0.01, 5)))
        Assert.True(Engine.RaumCollision(Min, Max, New Vector3(5, 5, 10.01)))
    End Sub

    Private Shared Function WürfelInSlot(ByVal Engine As cDRANOVIO, ByVal Slot As Byte) As Integer
        Dim V(35) As D3DVERTEX
        Engine.MakeWürfel(0, 0, 0, 1, 1, 1, V, 0, False)
        Engine.ErstelleVertexBuffer(Slot, 36)
        Engine.ÜbergabeDrawPrimitive(Slot, V, 0, 36)
        Return 12
    End Function

    <Fact>
    Public Sub StrahlGegenVertexPufferGibtDenLetztenTreffer()
        Dim Engine As cDRANOVIO = StarteEngine()
        Dim Dreiecke As Integer = WürfelInSlot(Engine, 1)
        ' The ray crosses the front face at distance 2 and the back face at 3; the back one comes
        ' later in the buffer.
        Assert.True(Engine.VertexBufferStrahlCollision(1, New Vector3(0.25, 0.5, -2), New Vector3(0, 0, 1), Dreiecke))
        Assert.Equal(3.0F, Engine.colDis, 4)
        Assert.Equal({0.25F, 0.25F}, {Engine.colU, Engine.colV})
        ' Direction (0, 0, 2): the distance counts in lengths of the direction.
        Assert.True(Engine.VertexBufferStrahlCollision(1, New Vector3(0.25, 0.5, -2), New Vector3(0, 0, 2), Dreiecke))
        Assert.Equal(1.5F, Engine.colDis, 4)
        ' A miss gives False and keeps the last hit's values.
        Assert.False(Engine.VertexBufferStrahlCollision(1, New Vector3(2, 2, -2), New Vector3(0, 0, 1), Dreiecke))
        Assert.Equal(1.5F, Engine.colDis, 4)
        Engine.DeAktiviere()
    End Sub

    Private Shared Function Wand(ByVal Engine As cDRANOVIO, ByVal X As Single) As Integer
        Dim V(5) As D3DVERTEX
        Engine.MakeSeitenRechteck(X, -5, -5, 10, 10, V, 0, False)
        Engine.ErstelleVertexBuffer(1, 6)
        Engine.ÜbergabeDrawPrimitive(1, V, 0, 6)
        Return 2
    End Function

    <Fact>
    Public Sub KameraSondenZählenNurNaheWändeUndLassenDieKameraStehen()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.camRotatedX = 0
        Engine.camRotatedY = 45
        Engine.SetzeViewCam(0, 45)
        Dim Blick As New Vector3(Engine.camViewX, Engine.camViewY, Engine.camViewZ)
        Dim Ort As New Vector3(0, 0.2, 0.3)

        ' The probe along (100, 100 cos 45, 0) counts a hit closer than 0.0005 of its length.
        Assert.True(Engine.VertexStrahlCollisionCam(Ort, New Vector3(0, 0, 1), 1, Wand(Engine, 0.03)))
        Assert.False(Engine.VertexStrahlCollisionCam(Ort, New Vector3(0, 0, 1), 1, Wand(Engine, 0.1)))
        ' The caller's own ray counts the same way: a wall 0.0004 lengths ahead.
        Assert.True(Engine.VertexStrahlCollisionCam(Ort, New Vector3(1000, 0, 0), 1, Wand(Engine, 0.4)))
        Assert.False(Engine.VertexStrahlCollisionCam(Ort, New Vector3(100, 0, 0), 1, Wand(Engine, 0.4)))

        Assert.Equal({0S, 45S}, {Engine.camRotatedX, Engine.camRotatedY})
        GleicheVektor(Blick.X, Blick.Y, Blick.Z, New Vector3(Engine.camViewX, Engine.camViewY, Engine.camViewZ))
        Engine.DeAktiviere()
    End Sub

End Class
