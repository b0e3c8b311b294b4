Imports System.Reflection
Imports Xunit

Public Class RecordTests
    Private Shared Sub Run(ByVal Target As Object, ByVal Handler As String, ByVal ParamArray Args() As Object)
        Target.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, Args)
    End Sub

    Private Shared Sub WaitFor(ByVal Done As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(15)
        Do Until Done() OrElse Now > Limit
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    <Fact>
    Public Sub RecordsTheDraggedAreaRoundedUpToEight()
        Dim Start As Form_Start = My.MyProject.Forms.Form_Start
        Dim Drag As New Timer With {.Interval = 500}
        AddHandler Drag.Tick, Sub()
                                  Drag.Stop()
                                  Dim Selection As Form_Screen = My.MyProject.Forms.Form_Screen
                                  Run(Selection, "Picture_01_MouseDown", Selection.Picture_01, New MouseEventArgs(MouseButtons.Left, 1, 10, 20, 0))
                                  Run(Selection, "Picture_01_MouseMove", Selection.Picture_01, New MouseEventArgs(MouseButtons.Left, 0, 111, 70, 0))
                                  Run(Selection, "Picture_01_MouseUp", Selection.Picture_01, New MouseEventArgs(MouseButtons.Left, 1, 111, 70, 0))
                              End Sub
        Drag.Start()
        Start.Show()
        Assert.Equal(New Rectangle(11, 21, 104, 56), Start.xArea)
        Assert.Contains("[녹화중]", Start.Label_01.Text)

        WaitFor(Function() Start.Label_01.Text.Contains("00:00:02"))
        Run(Start, "Button_03_Click", Nothing, EventArgs.Empty)
        WaitFor(Function() Start.Label_01.Text.Contains("[정지됨]"))
        Assert.Equal("녹화 도구 - [정지됨]", Start.Label_01.Text)

        Dim Probe As New ProcessStartInfo("ffprobe", "-v error -select_streams v:0 -show_entries stream=width,height:format=duration -of default=nw=1 """ & Start.Label1.Text.Replace("\", "/") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim Report As String = Process.Start(Probe).StandardOutput.ReadToEnd
        Assert.Contains("width=104", Report)
        Assert.Contains("height=56", Report)
        Assert.True(Val(Mid(Report, InStr(Report, "duration=") + 9)) >= 1, Report)

        Start.xRec.Start("/proc/unwritable/clip.mp4", Start.xArea)
        Assert.Equal("녹화 도구 - [녹화오류]", Start.Label_01.Text)
        Start.Close()
    End Sub

    <Fact>
    Public Sub ConfigSavesTheBitRateAndCursorForTheNextRecording()
        Initial()
        Dim Config As New Form_Config
        Config.Show()
        Config.Text_01.Text = "2500000"
        Config.Check_01.UxCheck = False
        Run(Config, "Button_01_Click", Nothing, EventArgs.Empty)
        Software = New SoftwareInfo
        Initial()
        Assert.Equal(2500000, Software.BitRate)
        Assert.False(Software.Mouse)
        WriteData("Software\Soltato\Record Tool", "BitRate", 10000000)
        WriteData("Software\Soltato\Record Tool", "Mouse", True)
    End Sub
End Class
