' Stand-in for the vector and matrix types of Managed DirectX 9 (see README.md): written from
' what EVTEBEX calls, left-handed, row vectors times matrices.
Namespace Microsoft.DirectX

    ''' <summary>
    ''' Unlike the library's Vector2, this one has no constructor, operators or methods, so it can
    ''' only be filled field by field.
    ''' </summary>
    Public Structure Vector2
        Public X, Y As Single
    End Structure

    ''' <summary>
    ''' This Vector3 offers only a constructor and four shared helpers. The library's type also has
    ''' arithmetic operators and instance members such as Length, which do not exist here.
    ''' </summary>
    Public Structure Vector3
        Public X, Y, Z As Single

        Public Sub New(ByVal X As Single, ByVal Y As Single, ByVal Z As Single)
            Me.X = X : Me.Y = Y : Me.Z = Z
        End Sub

        Public Shared Function Subtract(ByVal A As Vector3, ByVal B As Vector3) As Vector3
            Return New Vector3(A.X - B.X, A.Y - B.Y, A.Z - B.Z)
        End Function

        Public Shared Function Cross(ByVal A As Vector3, ByVal B As Vector3) As Vector3
            Return New Vector3(A.Y * B.Z - A.Z * B.Y, A.Z * B.X - A.X * B.Z, A.X * B.Y - A.Y * B.X)
        End Function

        Public Shared Function Dot(ByVal A As Vector3, ByVal B As Vector3) As Single
            Return A.X * B.X + A.Y * B.Y + A.Z * B.Z
        End Function

        Public Shared Function Normalize(ByVal A As Vector3) As Vector3
            Dim Länge As Single = CSng(Math.Sqrt(Dot(A, A)))
            Return New Vector3(A.X / Länge, A.Y / Länge, A.Z / Länge)
        End Function
    End Structure

    ''' <summary>
    ''' Matrix likewise has only Identity, multiplication and the builders below. The library's
    ''' inverse, transpose and other members are absent, so code calling them will not compile
    ''' against this stub.
    ''' </summary>
    Public Structure Matrix
        Public M11, M12, M13, M14, M21, M22, M23, M24, M31, M32, M33, M34, M41, M42, M43, M44 As Single

        Public Shared ReadOnly Property Identity As Matrix
            Get
                Dim M As New Matrix
                M.M11 = 1 : M.M22 = 1 : M.M33 = 1 : M.M44 = 1
                Return M
            End Get
        End Property

        Private Function Zeile(ByVal I As Integer) As Single()
            Select Case I
                Case 0 : Return {M11, M12, M13, M14}
                Case 1 : Return {M21, M22, M23, M24}
                Case 2 : Return {M31, M32, M33, M34}
                Case Else : Return {M41, M42, M43, M44}
            End Select
        End Function

        Private Shared Function AusZeilen(ByVal Z()() As Single) As Matrix
            Dim M As Matrix
            M.M11 = Z(0)(0) : M.M12 = Z(0)(1) : M.M13 = Z(0)(2) : M.M14 = Z(0)(3)
            M.M21 = Z(1)(0) : M.M22 = Z(1)(1) : M.M23 = Z(1)(2) : M.M24 = Z(1)(3)
            M.M31 = Z(2)(0) : M.M32 = Z(2)(1) : M.M33 = Z(2)(2) : M.M34 = Z(2)(3)
            M.M41 = Z(3)(0) : M.M42 = Z(3)(1) : M.M43 = Z(3)(2) : M.M44 = Z(3)(3)
            Return M
        End Function

        Public Shared Function Multiply(ByVal A As Matrix, ByVal B As Matrix) As Matrix
            Dim Z(3)() As Single, Rechts()() As Single = {B.Zeile(0), B.Zeile(1), B.Zeile(2), B.Zeile(3)}
            For I As Integer = 0 To 3
                Z(I) = New Single(3) {}
                Dim Links() As Single = A.Zeile(I)
                For J As Integer = 0 To 3
                    For K As Integer = 0 To 3
                        Z(I)(J) += Links(K) * Rechts(K)(J)
                    Next
                Next
            Next
            Return AusZeilen(Z)
        End Function

        Public Shared Operator *(ByVal A As Matrix, ByVal B As Matrix) As Matrix
            Return Multiply(A, B)
        End Operator

        Public Shared Function RotationX(ByVal Winkel As Single) As Matrix
            Dim C As Single = CSng(Math.Cos(Winkel)), S As Single = CSng(Math.Sin(Winkel))
            Return AusZeilen({New Single() {1, 0, 0, 0}, New Single() {0, C, S, 0}, New Single() {0, -S, C, 0}, New Single() {0, 0, 0, 1}})
        End Function

        Public Shared Function RotationY(ByVal Winkel As Single) As Matrix
            Dim C As Single = CSng(Math.Cos(Winkel)), S As Single = CSng(Math.Sin(Winkel))
            Return AusZeilen({New Single() {C, 0, -S, 0}, New Single() {0, 1, 0, 0}, New Single() {S, 0, C, 0}, New Single() {0, 0, 0, 1}})
        End Function

        Public Shared Function RotationZ(ByVal Winkel As Single) As Matrix
            Dim C As Single = CSng(Math.Cos(Winkel)), S As Single = CSng(Math.Sin(Winkel))
            Return AusZeilen({New Single() {C, S, 0, 0}, New Single() {-S, C, 0, 0}, New Single() {0, 0, 1, 0}, New Single() {0, 0, 0, 1}})
        End Function

        Public Shared Function Scaling(ByVal V As Vector3) As Matrix
            Return AusZeilen({New Single() {V.X, 0, 0, 0}, New Single() {0, V.Y, 0, 0}, New Single() {0, 0, V.Z, 0}, New Single() {0, 0, 0, 1}})
        End Function

        Public Shared Function Translation(ByVal V As Vector3) As Matrix
            Dim M As Matrix = Identity
            M.M41 = V.X : M.M42 = V.Y : M.M43 = V.Z
            Return M
        End Function

        ''' <summary>View matrix: the eye at the origin, looking along +Z, with Up as +Y.</summary>
        Public Shared Function LookAtLH(ByVal Auge As Vector3, ByVal Ziel As Vector3, ByVal Oben As Vector3) As Matrix
            Dim ZA As Vector3 = Vector3.Normalize(Vector3.Subtract(Ziel, Auge))
            Dim XA As Vector3 = Vector3.Normalize(Vector3.Cross(Oben, ZA))
            Dim YA As Vector3 = Vector3.Cross(ZA, XA)
            Return AusZeilen({New Single() {XA.X, YA.X, ZA.X, 0}, New Single() {XA.Y, YA.Y, ZA.Y, 0}, New Single() {XA.Z, YA.Z, ZA.Z, 0},
                              New Single() {-Vector3.Dot(XA, Auge), -Vector3.Dot(YA, Auge), -Vector3.Dot(ZA, Auge), 1}})
        End Function

        Public Shared Function PerspectiveFovLH(ByVal Sichtwinkel As Single, ByVal Seitenverhältnis As Single, ByVal Nah As Single, ByVal Fern As Single) As Matrix
            Dim YS As Single = CSng(1 / Math.Tan(Sichtwinkel / 2))
            Dim Q As Single = Fern / (Fern - Nah)
            Return AusZeilen({New Single() {YS / Seitenverhältnis, 0, 0, 0}, New Single() {0, YS, 0, 0}, New Single() {0, 0, Q, 1}, New Single() {0, 0, -Nah * Q, 0}})
        End Function
    End Structure

End Namespace

Namespace Microsoft.DirectX.Direct3D

    Public Structure IntersectInformation
        Public FaceIndex As Integer
        Public U, V, Dist As Single
    End Structure

    Public NotInheritable Class Geometry
        Public Shared Function DegreeToRadian(ByVal Grad As Single) As Single
            Return CSng(Grad * Math.PI / 180)
        End Function

        ''' <summary>
        ''' Ray from Position along Richtung against the triangle P0, P1, P2, from either side. On a
        ''' hit U and V weigh P1 and P2, and Dist is the distance in units of Richtung's length.
        ''' </summary>
        Public Shared Function IntersectTri(ByVal P0 As Vector3, ByVal P1 As Vector3, ByVal P2 As Vector3, ByVal Position As Vector3, ByVal Richtung As Vector3, ByRef Info As IntersectInformation) As Boolean
            Dim Kante1 As Vector3 = Vector3.Subtract(P1, P0), Kante2 As Vector3 = Vector3.Subtract(P2, P0)
            Dim P As Vector3 = Vector3.Cross(Richtung, Kante2)
            Dim Det As Single = Vector3.Dot(Kante1, P)
            If Math.Abs(Det) < 0.0000001F Then Return False
            Dim T As Vector3 = Vector3.Subtract(Position, P0)
            Dim U As Single = Vector3.Dot(T, P) / Det
            If U < 0 OrElse U > 1 Then Return False
            Dim Q As Vector3 = Vector3.Cross(T, Kante1)
            Dim V As Single = Vector3.Dot(Richtung, Q) / Det
            If V < 0 OrElse U + V > 1 Then Return False
            Dim Dist As Single = Vector3.Dot(Kante2, Q) / Det
            If Dist < 0 Then Return False
            Info.U = U : Info.V = V : Info.Dist = Dist
            Return True
        End Function
    End Class

End Namespace
