''' <summary>
''' Records an area of the screen into an mp4. ffmpeg does the encoding: x11grab here, gdigrab on
''' Windows; Stop asks it to finish the file, and its exit raises xStop, or xError when it ended on
''' its own. When the program ends, a recording still running is stopped and its file finished.
''' </summary>
Public Class Class_Record
    Public Event xStart()
    Public Event xStop()
    Public Event xError()

    Private WithEvents Encoder As Process
    Private Stopping As Boolean

    Public Sub New()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                            [Stop]()
                                                            If Stopping Then Encoder.WaitForExit(10000)
                                                        End Sub
    End Sub

    Public Function CaptureMonitor(ByVal Monitor As Screen) As Bitmap
        Dim Image As New Bitmap(Monitor.Bounds.Width, Monitor.Bounds.Height)
        Using Graphic As Graphics = Graphics.FromImage(Image)
            Graphic.CopyFromScreen(Monitor.Bounds.Location, Point.Empty, Monitor.Bounds.Size)
        End Using
        Return Image
    End Function

    ''' <summary>
    ''' Returns a copy of the image under a black veil of the given opacity (0 to 255).
    ''' </summary>
    Public Function Effect(ByVal Image As Bitmap, ByVal Amount As Integer) As Bitmap
        Dim Dark As New Bitmap(Image)
        Using Graphic As Graphics = Graphics.FromImage(Dark), Veil As New SolidBrush(Color.FromArgb(Amount, Color.Black))
            Graphic.FillRectangle(Veil, 0, 0, Dark.Width, Dark.Height)
        End Using
        Return Dark
    End Function

    Public Sub Start(ByVal FilePath As String, ByVal Area As Rectangle)
        Dim Mouse As Integer = If(Software.Mouse, 1, 0)
        Dim Input As String
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Input = String.Format("-f gdigrab -draw_mouse {0} -offset_x {1} -offset_y {2} -video_size {3}x{4} -i desktop", Mouse, Area.X, Area.Y, Area.Width, Area.Height)
        Else
            FilePath = FilePath.Replace("\"c, "/"c)
            Input = String.Format("-f x11grab -draw_mouse {0} -video_size {3}x{4} -i {5}+{1},{2}", Mouse, Area.X, Area.Y, Area.Width, Area.Height, Environment.GetEnvironmentVariable("DISPLAY"))
        End If
        Try
            My.Computer.FileSystem.CreateDirectory(IO.Path.GetDirectoryName(FilePath))
            Stopping = False
            Encoder = New Process With {.EnableRaisingEvents = True}
            Encoder.StartInfo = New ProcessStartInfo("ffmpeg", "-loglevel error -y -framerate 15 " & Input & " -c:v libx264 -pix_fmt yuv420p -b:v " & Software.BitRate & " """ & FilePath & """") With {.UseShellExecute = False, .RedirectStandardInput = True, .CreateNoWindow = True}
            Encoder.Start()
            RaiseEvent xStart()
        Catch
            RaiseEvent xError()
        End Try
    End Sub

    Public Sub [Stop]()
        If Encoder Is Nothing OrElse Encoder.HasExited Then Exit Sub
        Stopping = True
        Encoder.StandardInput.Write("q")
        Encoder.StandardInput.Flush()
    End Sub

    Private Sub Encoder_Exited(sender As Object, e As EventArgs) Handles Encoder.Exited
        If Stopping Then RaiseEvent xStop() Else RaiseEvent xError()
    End Sub
End Class
