Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D

' Every test reads the one device that its engine made, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Hilfe

    Private DisplayBereit As Boolean

    ''' <summary>
    ''' Windows Forms under Mono gives up for good when its first window finds no X display, so the
    ''' first start waits until the display answers.
    ''' </summary>
    Private Sub WarteAufDisplay()
        For Versuch As Integer = 1 To 50
            If Xdotool("getmouselocation") = 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        DisplayBereit = True
    End Sub

    ''' <summary>Runs xdotool on the test's X display and gives its exit code.</summary>
    Function Xdotool(ByVal Befehl As String) As Integer
        Dim Aufruf As Process = Process.Start(New ProcessStartInfo("xdotool", Befehl) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Aufruf.WaitForExit()
        Return Aufruf.ExitCode
    End Function

    ''' <summary>
    ''' A host program's start: the art beside the test dll as the working directory, a picture box
    ''' and Aktiviere.
    ''' </summary>
    Function StarteEngine(Optional ByVal Breite As Integer = 640, Optional ByVal Höhe As Integer = 480) As cDRANOVIO
        If Not DisplayBereit Then WarteAufDisplay()
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Dim Engine As New cDRANOVIO
        Engine.Aktiviere(New PictureBox With {.Width = Breite, .Height = Höhe})
        Return Engine
    End Function

    Function Geraet() As Device
        Return Device.Latest
    End Function

    Function Position(ByVal Draw As DrawCall, ByVal I As Integer) As Vector3
        Return CType(Draw.Vertices.GetValue(I), CustomVertex.PositionNormalTextured).GetPosition()
    End Function

    Sub GleicheVektor(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal V As Vector3)
        Assert.Equal(X, V.X, 4)
        Assert.Equal(Y, V.Y, 4)
        Assert.Equal(Z, V.Z, 4)
    End Sub

End Module
