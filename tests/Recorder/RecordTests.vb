Imports System.Reflection
Imports Xunit

Public Class RecordTests
    Private Shared Sub Run(ByVal Target As Object, ByVal Handler As String, ByVal ParamArray Args() As Object)
        ' Calls a private instance handler by name. A wrong name makes GetMethod return Nothing
        ' and the call fail, and an exception inside the handler arrives wrapped in a
        ' TargetInvocationException.
        Target.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, Args)
    End Sub

    Private Shared Sub WaitFor(ByVal Done As Func(Of Boolean))
        ' Pumps messages every 50 ms for at most 15 seconds; on a timeout it just returns, so each
        ' caller checks the outcome itself.
        Dim Limit As Date = Now.AddSeconds(15)
        Do Until Done() OrElse Now > Limit
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Starts the recorder with a drag from (Xa, Ya) to (Xb, Yb), and waits until it has recorded two seconds.
    ''' </summary>
    Private Shared Function Recording(ByVal Xa As Integer, ByVal Ya As Integer, ByVal Xb As Integer, ByVal Yb As Integer) As Form_Start
        ' Uses the default instance, the same Form_Start that the selection form and the other
        ' tests reach through My.MyProject.Forms.
        Dim Start As Form_Start = My.MyProject.Forms.Form_Start
        Dim Drag As New Timer With {.Interval = 500}
        AddHandler Drag.Tick, Sub()
                                  ' Stopped first so the drag is simulated only once. It runs 500
                                  ' ms after the timer starts, by which time the selection form is
                                  ' expected to be up.
                                  Drag.Stop()
                                  Dim Selection As Form_Screen = My.MyProject.Forms.Form_Screen
                                  Run(Selection, "Picture_01_MouseDown", Selection.Picture_01, New MouseEventArgs(MouseButtons.Left, 1, Xa, Ya, 0))
                                  Run(Selection, "Picture_01_MouseMove", Selection.Picture_01, New MouseEventArgs(MouseButtons.Left, 0, Xb, Yb, 0))
                                  Run(Selection, "Picture_01_MouseUp", Selection.Picture_01, New MouseEventArgs(MouseButtons.Left, 1, Xb, Yb, 0))
                              End Sub
        Drag.Start()
        Start.Show()
        ' Checked right after Show, so the timed drag must already have been handled and recording
        ' started before Show returns.
        Assert.Contains("[녹화중]", Start.Label_01.Text)
        WaitFor(Function() Start.Label_01.Text.Contains("00:00:02"))
        Return Start
    End Function

    ''' <summary>
    ''' Records a drag from (Xa, Ya) to (Xb, Yb) over a red window at Red, and stops it after two seconds.
    ''' </summary>
    Private Shared Function RecordDrag(ByVal Xa As Integer, ByVal Ya As Integer, ByVal Xb As Integer, ByVal Yb As Integer, ByVal Red As Rectangle) As Form_Start
        ' A borderless red window at the given bounds, placed manually, gives the recording a
        ' known colour to look for.
        Dim Below As New Form With {.BackColor = Color.Red, .FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual, .Bounds = Red}
        Below.Show()
        Dim Start As Form_Start = Recording(Xa, Ya, Xb, Yb)
        ' Button_03 stops the recording; the wait and the exact label below confirm it stopped
        ' cleanly.
        Run(Start, "Button_03_Click", Nothing, EventArgs.Empty)
        WaitFor(Function() Start.Label_01.Text.Contains("[정지됨]"))
        Assert.Equal("녹화 도구 - [정지됨]", Start.Label_01.Text)
        Below.Close()
        Return Start
    End Function

    ''' <summary>
    ''' The clip's width and height, and "red" when its frame at one second is red at (X, Y).
    ''' </summary>
    Private Shared Function Probe(ByVal Clip As String, ByVal X As Integer, ByVal Y As Integer) As String
        ' Backslashes become forward slashes before the path is handed to ffprobe and ffmpeg.
        Clip = Clip.Replace("\", "/")
        ' With nw=1 ffprobe prints bare "key=value" lines: width, then height, then duration.
        Dim Report As String = Process.Start(New ProcessStartInfo("ffprobe", "-v error -select_streams v:0 -show_entries stream=width,height:format=duration -of default=nw=1 """ & Clip & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd
        ' Val reads the number after "duration=", which is nine characters long; the clip must
        ' last at least one second, and the report is shown on failure.
        Assert.True(Val(Mid(Report, InStr(Report, "duration=") + 9)) >= 1, Report)
        Dim Frame As New IO.MemoryStream
        ' Seeks one second in and writes a single frame to standard output as raw RGB, three bytes
        ' per pixel, row by row.
        Process.Start(New ProcessStartInfo("ffmpeg", "-v error -ss 1 -i """ & Clip & """ -frames:v 1 -f rawvideo -pix_fmt rgb24 -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.BaseStream.CopyTo(Frame)
        Dim Line() As String = Split(Report, vbLf)
        ' Mid from the seventh character skips "width=". For a 104-wide clip and (52, 28) the
        ' offset is (28 × 104 + 52) × 3 = 8892.
        Dim Pixel() As Byte = Frame.ToArray.Skip((Y * Val(Mid(Line(0), 7)) + X) * 3).Take(3).ToArray
        ' The colour ranges allow for encoding loss; any other pixel is returned as its three
        ' numbers so a failure shows what was seen.
        Return Line(0) & " " & Line(1) & " " & If(Pixel(0) > 200 AndAlso Pixel(1) < 60 AndAlso Pixel(2) < 60, "red", String.Join(",", Pixel))
    End Function

    <Fact>
    Public Sub RecordsTheDraggedAreaRoundedUpToEight()
        Dim Start As Form_Start = RecordDrag(10, 20, 111, 70, New Rectangle(0, 0, 200, 120))
        ' The drag from (10, 20) to (111, 70) becomes (11, 21, 104, 56): the corner moves in by
        ' one, and the spans 101 and 50 round up to 104 and 56, multiples of eight.
        Assert.Equal(New Rectangle(11, 21, 104, 56), Start.xArea)
        Assert.Equal("width=104 height=56 red", Probe(Start.Label1.Text, 52, 28)) ' the red window below shows through the outline

        ' Starting the encoder on a path that can't be written must show the error state in the
        ' label.
        Start.xRec.Start("/proc/unwritable/clip.mp4", Start.xArea)
        Assert.Equal("녹화 도구 - [녹화오류]", Start.Label_01.Text)
        Start.Close()
    End Sub

    <Fact>
    Public Sub APressAndReleaseWithoutAMoveSelectsWhereItWasMade()
        ' A fresh Form_Screen with 200×200 bitmaps preset, so the handlers have images to work on
        ' without a screen capture.
        Dim Selection As New Form_Screen With {.xBmpA = New Bitmap(200, 200), .xBmpB = New Bitmap(200, 200)}
        Run(Selection, "Picture_01_MouseDown", Selection.Picture_01, New MouseEventArgs(MouseButtons.Left, 1, 40, 50, 0))
        Run(Selection, "Picture_01_MouseUp", Selection.Picture_01, New MouseEventArgs(MouseButtons.Left, 1, 40, 50, 0))
        ' With no move, the area starts where the press was made, moved in by one as in the
        ' dragged case: (40, 50) gives (41, 51).
        Assert.Equal(New Point(41, 51), My.MyProject.Forms.Form_Start.xArea.Location)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowWhileItRecordsStopsTheEncoderAndTheOutline()
        Dim Start As Form_Start = Recording(10, 20, 111, 70)
        Dim Outline As Form_Area = My.MyProject.Forms.Form_Area
        Start.Close()
        ' Counts every ffmpeg process on the machine, so any other encoder running would make this
        ' test fail.
        WaitFor(Function() Not Process.GetProcessesByName("ffmpeg").Any)
        Assert.Empty(Process.GetProcessesByName("ffmpeg"))
        ' The outline window must be disposed together with the recorder window.
        Assert.True(Outline.IsDisposed)
        Probe(Start.Label1.Text, 0, 0) ' asserts that the clip lasts a second or more
    End Sub

    <Fact>
    Public Sub AWholeScreenDragRecordsTheWholeScreen()
        Dim Bounds As Rectangle = Screen.PrimaryScreen.Bounds
        ' The drag spans the whole primary screen, with a red 100×100 square at its lower left
        ' corner.
        Dim Start As Form_Start = RecordDrag(0, 0, Bounds.Width - 1, Bounds.Height - 1, New Rectangle(0, Bounds.Height - 100, 100, 100))
        ' The clip must have exactly the screen's size, and the pixel probed sits 50 rows up
        ' inside the red square.
        Assert.Equal("width=" & Bounds.Width & " height=" & Bounds.Height & " red", Probe(Start.Label1.Text, 0, Bounds.Height - 50)) ' the screen, not the outline, in the first column
        Start.Close()
    End Sub

    <Fact>
    Public Sub ClosingTheRecorderWhileItRecordsEndsTheEncoderAndFinishesTheFile()
        ' Runs the real RecordTool.exe under mono from the test assembly's folder, so closing it
        ' ends a real process.
        Dim Recorder As Process = Process.Start(New ProcessStartInfo("mono", "RecordTool.exe") With {.WorkingDirectory = IO.Path.GetDirectoryName(GetType(Form_Start).Assembly.Location), .UseShellExecute = False})
        Dim Limit As Date = Now.AddSeconds(30)
        ' Repeats the xdotool drag once a second until an ffmpeg started after the recorder
        ' appears, giving up after 30 seconds.
        Do Until Process.GetProcessesByName("ffmpeg").Any(Function(Encoder) Encoder.StartTime > Recorder.StartTime) OrElse Now > Limit
            Threading.Thread.Sleep(1000)
            Process.Start("xdotool", "mousemove 30 60 mousedown 1 mousemove 200 150 mouseup 1").WaitForExit()
        Loop
        ' Lets the recording run for two seconds before closing.
        Threading.Thread.Sleep(2000)
        ' Assumes a centred 280×105 window with its close button 262 across and 16 down; on a
        ' 1920×1080 screen that is (1640 \ 2 + 262, 975 \ 2 + 16) = (1082, 503).
        Dim Close As New Point((Screen.PrimaryScreen.Bounds.Width - 280) \ 2 + 262, (Screen.PrimaryScreen.Bounds.Height - 105) \ 2 + 16)
        Process.Start("xdotool", "mousemove " & Close.X & " " & Close.Y & " click 1").WaitForExit() ' the close button of the centred window
        ' The recorder must exit within 15 seconds of the click and leave no encoder behind.
        Assert.True(Recorder.WaitForExit(15000))
        Assert.Empty(Process.GetProcessesByName("ffmpeg"))
        ' Picks the newest mp4 by write time in the dravazo folder under My Documents.
        Dim Clip As String = New IO.DirectoryInfo(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "/dravazo").GetFiles("*.mp4").OrderBy(Function(File) File.LastWriteTime).Last.FullName
        Probe(Clip, 0, 0) ' asserts that the clip lasts a second or more
    End Sub

    <Fact>
    Public Sub ConfigSavesTheBitRateAndCursorForTheNextRecording()
        Initial()
        Dim Config As New Form_Config
        Config.Show()
        Config.Text_01.Text = "2500000"
        ' The cursor option is cleared through UxCheck rather than Checked.
        Config.Check_01.UxCheck = False
        Run(Config, "Button_01_Click", Nothing, EventArgs.Empty)
        ' A fresh SoftwareInfo ensures the values below can only come from Initial reading what
        ' the dialog saved.
        Software = New SoftwareInfo
        Initial()
        Assert.Equal(2500000, Software.BitRate)
        Assert.False(Software.Mouse)
        ' Writes back 10000000 and True so later recordings don't inherit this test's values.
        WriteData("Software\Soltato\Record Tool", "BitRate", 10000000)
        WriteData("Software\Soltato\Record Tool", "Mouse", True)
    End Sub
End Class
