' A screen-recorder window. Loading it, or pressing Button_01, hides it and shows Form_Screen
' modally over a capture of the primary screen. Afterwards it rounds and clamps xArea, outlines it
' with Form_Area, and starts xRec writing an mp4 named by the current time. xRec's xStart, xStop
' and xError events are handed to the UI thread through the three delegate fields, and the Rec_
' handlers update the title, both buttons and the elapsed-time timer. Timer_01.Tag is the shared
' elapsed count, and every state change resets it to 0.
Partial Public Class Form_Start
    ''' <summary>
    ''' Each delegate is built once and points at the matching Rec_ handler, so the event handlers
    ''' below only pass it to Invoke.
    ''' </summary>
    Dim _Stop As New xStop(AddressOf Rec_Stop)
    Dim _Start As New xStart(AddressOf Rec_Start)
    Dim _Error As New xError(AddressOf Rec_Error)
    Private Delegate Sub xStop()
    Private Delegate Sub xStart()
    Private Delegate Sub xError()

    ''' <summary>
    ''' Read once Form_Screen's dialog returns, then rounded and clamped before it is passed to
    ''' xRec.Start.
    ''' </summary>
    Public xArea As Rectangle
    Private Sub Ux_Resize_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then Module_App.xResize(Handle)
    End Sub

    Private Sub Form_Start_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A recording still running is stopped and its outline closed, as the stop button does.
        Button_03_Click(Nothing, Nothing)
        Dispose()
    End Sub

    Private Sub Ux_01_UxClick(sender As Object) Handles Ux_01.UxClick
        Me.Close()
    End Sub
    Private Sub Ux_02_UxClick(sender As Object) Handles Ux_02.UxClick
        Form_Config.ShowDialog(Me)
    End Sub
    Private Sub Label_Title_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_01.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then Module_App.xDrag(Handle)
    End Sub
    Private Sub Panel_Title_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Panel_Title.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then Module_App.xDrag(Handle)
    End Sub
    Private Sub Form_Start_Load(sender As Object, e As EventArgs) Handles Me.Load
        Initial()
        Me.Icon = Resource_UI.Icon
        ' Loading goes straight into choosing an area and recording, just as pressing the start
        ' button would.
        Button_01_Click(Nothing, Nothing)

    End Sub
    Private Sub Button_01_Click(sender As Object, e As EventArgs) Handles Button_01.Click
        Me.Visible = False
        Dim Image As Image = xRec.CaptureMonitor(Screen.PrimaryScreen)
        Form_Screen.xBmpA = Image
        Form_Screen.xBmpB = xRec.Effect(Image, 100)
        Form_Screen.Picture_01.Image = Form_Screen.xBmpB
        Form_Screen.ShowDialog(Me)
        Me.Visible = True
        ' Rounds up to the next multiple of 8. A width of 250 gives 250 \ 8 = 31, plus 1 is 32,
        ' times 8 is 256; a width of 256 is left as is.
        If xArea.Width Mod 8 <> 0 Then xArea.Width = (xArea.Width \ 8 + 1) * 8
        If xArea.Height Mod 8 <> 0 Then xArea.Height = (xArea.Height \ 8 + 1) * 8
        ' A zero size passes the Mod test unchanged, so it is raised to 8 here.
        If xArea.Width < 8 Then xArea.Width = 8
        If xArea.Height < 8 Then xArea.Height = 8
        ' The area is moved in by its overhang past the screen's edge and cut to the screen's size where
        ' it is larger, since both grabbers refuse an area outside the screen and the outline goes round it.
        Dim Bounds As Rectangle = Screen.PrimaryScreen.Bounds
        xArea.Size = New Size(Math.Min(xArea.Width, Bounds.Width), Math.Min(xArea.Height, Bounds.Height))
        ' On a 1920-wide screen, an area at X 1800 with width 256 is moved to X = Min(1800, 1664)
        ' = 1664.
        xArea.Location = New Point(Math.Min(xArea.X, Bounds.Right - xArea.Width), Math.Min(xArea.Y, Bounds.Bottom - xArea.Height))
        ' The outline window sits 3 px outside the area on every side, so its size is the area
        ' plus 6.
        Form_Area.Left = xArea.Left - 3
        Form_Area.Top = xArea.Top - 3
        Form_Area.Width = xArea.Width + 6
        Form_Area.Height = xArea.Height + 6
        ' Only the 3 px outline is the window's own: the area inside shows the screen, and so is recorded.
        Dim Outline As New Region(New Rectangle(0, 0, Form_Area.Width, Form_Area.Height))
        Outline.Exclude(New Rectangle(3, 3, xArea.Width, xArea.Height))
        Form_Area.Region = Outline
        Form_Area.Show()
        Dim Str As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\dravazo." & "\" & Format(Now, "yyyyMMddHHmmss") & ".mp4"
        ' Label1 keeps the output path so that Button1 can open the file later.
        Label1.Text = Str
        xRec.Start(Str, xArea)
    End Sub
    Private Sub Button_03_Click(sender As Object, e As EventArgs) Handles Button_03.Click
        xRec.Stop()
        Form_Area.Close()
    End Sub
    Private Sub Timer_01_Tick(sender As Object, e As EventArgs) Handles Timer_01.Tick

        ' Rec_Start sets Tag to 0 before the timer runs, and each tick adds one; the title reads
        ' the count as seconds.
        Timer_01.Tag += 1

        ' Integer division binds tighter than Mod, so 3725 gives H = 1, M = 62 Mod 60 = 2 and S =
        ' 5, shown as 01:02:05.
        Dim H As Integer = Timer_01.Tag \ 3600
        Dim M As Integer = Timer_01.Tag \ 60 Mod 60
        Dim S As Integer = Timer_01.Tag Mod 60
        Label_01.Text = "녹화 도구 - [녹화중] [" & Format(H, "00") & ":" & Format(M, "00") & ":" & Format(S, "00") & "]"

    End Sub
    Public WithEvents xRec As New Class_Record
    Private Sub xRec_xStop() Handles xRec.xStop
        ' Recorder events may arrive off the UI thread, and Invoke runs the handler on the UI
        ' thread before returning; a recording stopped by closing ends after the window is gone.
        If Not IsDisposed Then Me.Invoke(_Stop)

    End Sub
    Private Sub xRec_xStart() Handles xRec.xStart
        If Not IsDisposed Then Me.Invoke(_Start)
    End Sub
    Private Sub xRec_xError() Handles xRec.xError
        If Not IsDisposed Then Me.Invoke(_Error)
    End Sub
    ''' <summary>
    ''' Differs from Rec_Error only in the title text: both re-enable the buttons, zero the count
    ''' and stop the timer.
    ''' </summary>
    Private Sub Rec_Stop()
        Label_01.Text = "녹화 도구 - [정지됨]"
        Button_01.Enabled = True
        Button1.Enabled = True
        Timer_01.Tag = 0
        Timer_01.Stop()
    End Sub
    Private Sub Rec_Start()
        Label_01.Text = "녹화 도구 - [녹화중] [00:00:00]"
        ' While recording, a new area cannot be chosen and the file being written cannot be
        ' opened.
        Button_01.Enabled = False
        Button1.Enabled = False
        Timer_01.Tag = 0
        Timer_01.Start()
    End Sub
    Private Sub Rec_Error()
        Label_01.Text = "녹화 도구 - [녹화오류]"
        Button_01.Enabled = True
        Button1.Enabled = True
        Timer_01.Tag = 0
        Timer_01.Stop()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Opens the last output path with the shell's default handler; any failure is
            ' swallowed.
            Process.Start(Label1.Text)
        Catch

        End Try
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        Try
            ' Opens the output folder in the shell; Label2 does the same.
            Dim Path = "" & My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\dravazo\"
            Process.Start(Path)
        Catch

        End Try
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        Try
            Dim Path = "" & My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\dravazo\"
            Process.Start(Path)
        Catch

        End Try
    End Sub
End Class
