' Stand-in for the resources of Managed DirectX 9 (see README.md): vertex buffers that hold their
' vertices, textures and surfaces that keep their size, a sprite and a mesh that record their draws.
Imports System.IO

Namespace Microsoft.DirectX.Direct3D

    Public Class CustomVertex
        Public Structure PositionNormalTextured
            Public Const Format As VertexFormats = VertexFormats.Position Or VertexFormats.Normal Or VertexFormats.Texture1
            Public X, Y, Z, Nx, Ny, Nz, Tu, Tv As Single

            Public Sub SetPosition(ByVal V As Vector3)
                X = V.X : Y = V.Y : Z = V.Z
            End Sub

            Public Sub SetNormal(ByVal V As Vector3)
                Nx = V.X : Ny = V.Y : Nz = V.Z
            End Sub

            Public Function GetPosition() As Vector3
                Return New Vector3(X, Y, Z)
            End Function
        End Structure
    End Class

    Public Class VertexBuffer
        ''' <summary>The vertices; Lock hands out this same array.</summary>
        Public ReadOnly Data As Array
        Public Disposed As Boolean

        Public Sub New(ByVal Typ As Type, ByVal Anzahl As Integer, ByVal Geraet As Device, ByVal Art As Usage, ByVal Format As VertexFormats, ByVal Ort As Pool)
            Data = Array.CreateInstance(Typ, Anzahl)
        End Sub

        Public Function Lock(ByVal Versatz As Integer, ByVal Flags As LockFlags) As Array
            Return Data
        End Function

        Public Sub Unlock()
        End Sub

        Public Sub Dispose()
            Disposed = True
        End Sub
    End Class

    Public Class Texture
        Public ReadOnly Width, Height As Integer
        Public Disposed As Boolean

        Friend Sub New(ByVal Breite As Integer, ByVal Höhe As Integer)
            Width = Breite : Height = Höhe
        End Sub

        Public Sub Dispose()
            Disposed = True
        End Sub
    End Class

    Public NotInheritable Class TextureLoader
        Public Shared Function FromFile(ByVal Geraet As Device, ByVal Datei As String) As Texture
            Using Bild As New Bitmap(Datei)
                Return New Texture(Bild.Width, Bild.Height)
            End Using
        End Function

        ''' <summary>
        ''' Breite and Höhe are used exactly as given, and the file is read only through the short
        ''' overload. So 0 gives a texture 0 wide, whereas D3DX takes a size of 0 from the file.
        ''' </summary>
        Public Shared Function FromFile(ByVal Geraet As Device, ByVal Datei As String, ByVal Breite As Integer, ByVal Höhe As Integer, ByVal MipStufen As Integer, ByVal Art As Usage, ByVal Format As Format, ByVal Ort As Pool, ByVal Filter As Filter, ByVal MipFilter As Filter, ByVal Farbschlüssel As Integer) As Texture
            FromFile(Geraet, Datei)
            Return New Texture(Breite, Höhe)
        End Function
    End Class

    Public Class Surface
        Public ReadOnly Width, Height As Integer

        Friend Sub New(ByVal Breite As Integer, ByVal Höhe As Integer)
            Width = Breite : Height = Höhe
        End Sub

        Public Sub New(ByVal Geraet As Device, ByVal Bild As Bitmap, ByVal Ort As Pool)
            Me.New(Bild.Width, Bild.Height)
        End Sub

        Public Sub Dispose()
        End Sub
    End Class

    Public Class Sprite
        Private ReadOnly Geraet As Device
        Private Offen As Boolean

        Public Sub New(ByVal Geraet As Device)
            Me.Geraet = Geraet
        End Sub

        Public Sub Begin(ByVal Flags As SpriteFlags)
            Offen = True
            Geraet.Events.Add("SpriteBegin")
        End Sub

        Public Sub [End]()
            Offen = False
            Geraet.Events.Add("SpriteEnd")
        End Sub

        ''' <summary>Like the real sprite, it refuses a Draw outside Begin ... End.</summary>
        Public Sub Draw(ByVal Textur As Texture, ByVal Quelle As Rectangle, ByVal Skalierung As Vector2, ByVal Mitte As Vector2, ByVal Drehung As Single, ByVal Position As Vector2, ByVal Farbe As Integer)
            If Not Offen Then Throw New InvalidOperationException("Sprite.Draw outside Begin ... End")
            ' Skalierung and Farbe are not recorded and have no effect here.
            Geraet.SpriteDraws.Add(New SpriteCall With {.Texture = Textur, .Source = Quelle, .Center = Mitte, .Rotation = Drehung, .Position = Position})
        End Sub

        Public Sub Dispose()
        End Sub
    End Class

    Public Class Mesh
        Private ReadOnly Geraet As Device
        Public Disposed As Boolean

        Private Sub New(ByVal Geraet As Device)
            Me.Geraet = Geraet
        End Sub

        ''' <summary>Opens the file, so a missing one throws; the stand-in keeps none of its data.</summary>
        Public Shared Function FromFile(ByVal Datei As String, ByVal Flags As MeshFlags, ByVal Geraet As Device) As Mesh
            File.OpenRead(Datei).Dispose()
            Return New Mesh(Geraet)
        End Function

        Public Sub DrawSubset(ByVal Teil As Integer)
            ' Reading the World transform throws KeyNotFoundException if SetTransform was never
            ' called for it. A real device starts with an identity world matrix.
            Geraet.MeshDraws.Add(New MeshCall With {.Subset = Teil, .World = Geraet.Transforms(TransformType.World), .Texture = Geraet.Textures(0), .Material = Geraet.Material})
        End Sub

        Public Sub Dispose()
            Disposed = True
        End Sub
    End Class

End Namespace
