Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

''' <summary>
''' One mesh from a file with one texture and one material, drawn at a place, size and turn of
''' its own.
''' </summary>
Public Class cMKSIMPLEMESH

    Private TheMesh As Mesh
    Private TheTextur As Texture
    Private TheMaterial As Material

    Public Sub LeseMesh(ByVal DateiName As String, ByVal TexturName As String, ByVal Farbe As Color, ByVal Device As Device)
        TheMesh = Mesh.FromFile(DateiName, MeshFlags.Managed, Device)
        TheTextur = TextureLoader.FromFile(Device, TexturName)
        TheMaterial = New Material
        TheMaterial.Ambient = Farbe
        TheMaterial.Diffuse = Farbe
    End Sub

    ''' <summary>
    ''' Scales, turns about X, then Y, then Z (in degrees), moves to Position, draws, and sets the
    ''' world transform back to identity.
    ''' </summary>
    Public Sub MaleMesh(ByVal Position As Vector3, ByVal Scale As Vector3, ByVal RX As Integer, ByVal RY As Integer, ByVal RZ As Integer, ByVal Device As Device)
        Device.SetTransform(TransformType.World, Matrix.Scaling(Scale) * Matrix.RotationX(Geometry.DegreeToRadian(RX)) * Matrix.RotationY(Geometry.DegreeToRadian(RY)) * Matrix.RotationZ(Geometry.DegreeToRadian(RZ)) * Matrix.Translation(Position))
        Device.SetTexture(0, TheTextur)
        Device.Material = TheMaterial
        TheMesh.DrawSubset(0)
        Device.SetTransform(TransformType.World, Matrix.Identity)
    End Sub

    Public Sub LöscheMesh()
        TheMesh.Dispose() : TheMesh = Nothing
        TheTextur.Dispose() : TheTextur = Nothing
    End Sub

End Class
