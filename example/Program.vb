Imports EVTEBEX
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

''' <summary>
''' A host program's part and no more: a form with a picture box, the engine on it, three frames of
''' block pieces, a mesh and a line of text, then what the device was asked to draw.
''' </summary>
Module Program

    Sub Main()
        Dim Fenster As New Form With {.ClientSize = New Size(640, 480)}
        Dim Bild As New PictureBox With {.Size = New Size(640, 480)}
        Fenster.Controls.Add(Bild)
        Fenster.Show()

        Dim Engine As New cDRANOVIO
        Engine.Aktiviere(Bild)
        Engine.LeseMeshSimple(0, "cube.x", "default.bmp")
        For Frame As Integer = 1 To 3
            Engine.StartSynchronisation(True)
            Engine.DrawBoden(0, -1, 2, 0, 0, 0, 0)
            Engine.DrawWürfel(0, 0, 2, 0, 30 * Frame, 0, 0)
            Engine.RenderMeshSimple(0, New Vector3(2, 0, 3), 50, 0, 30 * Frame, 0)
            Engine.TextAusgabe(0, 0, "frame " & Frame, True)
            Engine.EndeSynchronisation(FRAMES.FPS30)
        Next

        Dim Geraet As Device = Device.Latest
        Console.WriteLine("scenes begun {0}, presented {1}", Geraet.Events.FindAll(Function(E) E = "BeginScene").Count, Geraet.Events.FindAll(Function(E) E = "Present").Count)
        For Each D As DrawCall In Geraet.Draws
            Console.WriteLine("draw {0} from {1}, {2} primitives, {3} vertices", D.Type, D.Start, D.Count, D.Vertices.Length)
        Next
        For Each S As StretchCall In Geraet.Stretches
            Console.WriteLine("sky {0} to {1}", S.Source, S.Target)
        Next
        For Each M As MeshCall In Geraet.MeshDraws
            Console.WriteLine("mesh subset {0} at ({1}, {2}, {3})", M.Subset, M.World.M41, M.World.M42, M.World.M43)
        Next
        For Each S As SpriteCall In Geraet.SpriteDraws
            Console.WriteLine("sprite cell ({0}, {1}) at ({2}, {3})", S.Source.X, S.Source.Y, S.Position.X, S.Position.Y)
        Next

        Engine.LöscheMeshSimple(0)
        Engine.DeAktiviere()
        Fenster.Dispose()
    End Sub

End Module
