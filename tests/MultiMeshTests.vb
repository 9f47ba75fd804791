Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

''' <summary>
''' Checks the multi-texture and simple-mesh paths of cDRANOVIO against what the device from
''' Geraet() records: texture stage states, bound textures, draw calls, mesh draws and disposed
''' buffers. Each test starts the engine, drives a short run of engine calls and reads the device
''' back, then ends with DeAktiviere. The polygon test depends on its order: textures go into slots
''' 1 and 2, vertices are built and turned, a multi buffer is created and filled, and
''' SetzeMultiTextur comes just before PolygoneRedernMulti. The last test covers APIPath, DoEvents
''' and Random, which draw nothing.
''' </summary>
Public Class MultiMeshTests

    <Fact>
    Public Sub MultiTexturPolygoneWerdenGedrehtGefülltUndAlsStreifenGezeichnet()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.LeseTextur(1, "font16.bmp", 0, 0, False)
        Engine.LeseTextur(2, "sky.bmp", 0, 0, False)
        Dim V(3) As D3DVERTEXMULTI
        For I As Integer = 0 To 3
            Engine.CreateD3DVertexMulti(2, I, 0, 0, 0, 1, I, 0, 0, I, V(I))
        Next
        Dim Mitte As D3DVECTOR = Engine.MakeVector(1, 0, 0)
        Engine.DreheVertexBufferMulti(Mitte, 0, 90, 0, 3, V)
        Engine.ErstelleMultiVertexBuffer(0, 4)
        ' The four vertices are copied into multi buffer 0 from index 0; vertex 3 is then written
        ' again in the buffer by ErstelleVertexMulti, with X 7 and second texture pair (0.25,
        ' 0.75).
        Engine.ÜbergabeDrawPrimitiveMulti(V, 0, 4, 0)
        Engine.ErstelleVertexMulti(0, 3, 7, 8, 9, 0, 1, 0, 0.5, 0.5, 0.25, 0.75)
        ' Textures in slots 1 and 2 go to stages 0 and 1, seen by their widths 320 and 720; Wert 1
        ' chooses Modulate on stage 1.
        Engine.SetzeMultiTextur(1, 2, 1, False)
        Assert.Equal(TextureOperation.Modulate, Geraet().TextureState(1).ColorOperation)
        Assert.Equal({320, 720}, {Geraet().Textures(0).Width, Geraet().Textures(1).Width})
        ' Two triangles drawn as a strip from index 0 span four vertices, which is why Ecken has
        ' length 4.
        Engine.PolygoneRedernMulti(0, 0, 2)

        Dim Streifen As DrawCall = Geraet().Draws.Single()
        Assert.Equal(PrimitiveType.TriangleStrip, Streifen.Type)
        Assert.Equal(mVertex, Geraet().VertexFormat)
        Dim Ecken() As D3DVERTEXMULTI = CType(Streifen.Vertices, D3DVERTEXMULTI())
        Assert.Equal(4, Ecken.Length)
        ' (2, 1, 0) turned 90 degrees about Y around (1, 0, 0) lands at (1, 1, -1); the texture pairs stay.
        Assert.Equal({1.0F, 1, -1, 1, 1}, {Ecken(1).X, Ecken(1).Y, Ecken(1).Z, Ecken(1).Tu0, Ecken(1).Tv1}.Select(Function(W) CSng(Math.Round(W, 4))))
        Assert.Equal({7.0F, 0.25, 0.75}, {Ecken(3).X, Ecken(3).Tu1, Ecken(3).Tv1})
        ' After the draw, stage 1 is back to Disable, so multi-texturing has to be set again
        ' before each PolygoneRedernMulti.
        Assert.Equal(TextureOperation.Disable, Geraet().TextureState(1).ColorOperation)

        Dim Puffer As VertexBuffer = Geraet().StreamSource
        ' Freeing buffer slot 0 disposes the buffer that was bound as the stream source.
        Engine.FreigabeMultiVertexBuffer(0)
        Assert.True(Puffer.Disposed)
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub SetzeMultiTexturModi()
        Dim Engine As cDRANOVIO = StarteEngine()
        ' Stufe keeps a reference to stage 1's states, so each assertion reads the state left by
        ' the latest SetzeMultiTextur.
        Dim Stufe As TextureStates = Geraet().TextureState(1)
        Engine.SetzeMultiTextur(0, 0, 2, False)
        ' With Lerp, Direct3D weighs argument 1 against argument 2 by argument 0, here the vertex
        ' diffuse colour.
        Assert.Equal(TextureOperation.Lerp, Stufe.ColorOperation)
        Assert.Equal(1, Stufe.TextureCoordinateIndex)
        Assert.Equal(TextureArgument.Diffuse, Stufe.ColorArgument0)
        ' Texture B (stage 1) is mixed with stage 0's result, texture A, in both Wert 1 and 2.
        Assert.Equal({TextureArgument.TextureColor, TextureArgument.Current}, {Stufe.ColorArgument1, Stufe.ColorArgument2})
        ' Values other than 0, 1 and 2 leave the operation as it was.
        Engine.SetzeMultiTextur(0, 0, 7, False)
        Assert.Equal(TextureOperation.Lerp, Stufe.ColorOperation)
        Engine.SetzeMultiTextur(0, 0, 0, False)
        Assert.Equal(TextureOperation.Disable, Stufe.ColorOperation)
        Engine.SetzeMultiTextur(0, 0, 1, False)
        Assert.Equal(TextureOperation.Modulate, Stufe.ColorOperation)
        Assert.Equal({TextureArgument.TextureColor, TextureArgument.Current}, {Stufe.ColorArgument1, Stufe.ColorArgument2})
        ' With True, 64 goes into the top byte of the texture factor: &H40 shifted by 24 bits
        ' gives &H40000000, the alpha that BlendFactorAlpha mixes by.
        Engine.SetzeMultiTextur(0, 0, 64, True)
        Assert.Equal(TextureOperation.BlendFactorAlpha, Stufe.ColorOperation)
        Assert.Equal(&H40000000, Geraet().RenderState.TextureFactor)
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub EinfachesMeshWirdGedrehtPlatziertGezeichnet()
        Dim Engine As cDRANOVIO = StarteEngine()
        Engine.LeseMeshSimple(0, "cube.x", "font16.bmp")
        ' Slot 0 holds cube.x with font16.bmp as its texture; the draw is placed at (1, 2, 3) and
        ' turned 90 degrees about Y.
        Engine.RenderMeshSimple(0, New Vector3(1, 2, 3), 50, 0, 90, 0)
        Dim Zug As MeshCall = Geraet().MeshDraws.Single()
        ' Scale 50 gives half size: (1, 0, 0) shrinks to (0.5, 0, 0), turns to (0, 0, -0.5), moves by (1, 2, 3).
        Dim Punkt As Matrix = Matrix.Translation(New Vector3(1, 0, 0)) * Zug.World
        GleicheVektor(1, 2, 2.5, New Vector3(Punkt.M41, Punkt.M42, Punkt.M43))
        Assert.Equal(320, Zug.Texture.Width)
        Assert.Equal(Color.LightGray.ToArgb, Zug.Material.Diffuse.ToArgb)
        ' After the mesh draw the world transform is Identity again, so later draws are not moved
        ' by the mesh's matrix.
        Assert.Equal(Matrix.Identity, Geraet().Transforms(TransformType.World))

        Engine.LöscheMeshSimple(0)
        ' After LöscheMeshSimple the slot is empty, and rendering it throws rather than drawing
        ' nothing.
        Assert.Throws(Of NullReferenceException)(Sub() Engine.RenderMeshSimple(0, New Vector3(), 100, 0, 0, 0))
        ' A mesh file that is missing fails the load.
        Assert.ThrowsAny(Of IO.IOException)(Sub() Engine.LeseMeshSimple(1, "fehlt.x", "font16.bmp"))
        Engine.DeAktiviere()
    End Sub

    <Fact>
    Public Sub PfadEreignisseUndZufall()
        Dim Engine As cDRANOVIO = StarteEngine()
        Dim Ordner As String = Environment.CurrentDirectory
        ' APIPath is the working directory without its last three characters; a directory ending
        ' in "bin" gives the same string without those three letters.
        Assert.Equal(Ordner.Substring(0, Ordner.Length - 3), Engine.APIPath())

        Dim Box As New PictureBox
        Dim Gelaufen As Boolean = False
        ' BeginInvoke needs a window handle, so the control is created first.
        Box.CreateControl()
        Box.BeginInvoke(New MethodInvoker(Sub() Gelaufen = True))
        ' DoEvents pumps the queued message, which is the only way Gelaufen becomes True here.
        Engine.DoEvents()
        Assert.True(Gelaufen)

        Dim Würfe As New HashSet(Of Integer)
        ' Random(6) returns values from 1 to 6; 300 rolls are expected to show all six and nothing
        ' else.
        For I As Integer = 1 To 300
            Würfe.Add(Engine.Random(6))
        Next
        Assert.Equal({1, 2, 3, 4, 5, 6}, Würfe.OrderBy(Function(W) W))
        Engine.DeAktiviere()
    End Sub

End Class
