''' <summary>
''' Shows a notification window that plays an alert sound when it loads. It closes on Enter or
''' Escape, the OK image, the link, a mouse-up on the close image, or a 7-second timer. The timer
''' runs only when AutoCloseFlag is True, so a caller must set it to False before showing the form
''' to keep it open. Closing runs ReduceMemory and disposes the form.
''' </summary>
Public Class Form_MessageBox
    Public AutoCloseFlag As Boolean = True
    Private Sub Form_MessageBox_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ReduceMemory()
        '현재 폼에 할당된 메모리를 반환 시킴(메모리 정리)
        Me.Dispose()
    End Sub

    Private Sub Form_MessageBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Form_MessageBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Places the box at half of the main window's left edge; for example, a main window at x =
        ' 800 puts this box at x = 400.
        Me.Left = Form_Main.Left / 2

        Label_Title.Parent = PictureBox_Title
        My.Computer.Audio.Play(Resource_Messenger.효과음_알림, AudioPlayMode.Background)

        If AutoCloseFlag = True Then
            ' Stopping before setting the interval restarts the 7000 ms countdown from this load.
            Timer.Stop()
            Timer.Interval = 7000
            Timer.Start()
        End If
    End Sub

    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        Me.Close()
    End Sub

    Private Sub PictureBox_Close_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox_Close.MouseDown
        ' The close image shows a pressed picture on mouse-down and a hover picture while the
        ' pointer rests on it. It returns to the normal picture on leave or release.
        PictureBox_Close.Image = Resource_Messenger.닫기3
    End Sub

    Private Sub PictureBox_Close_MouseHover(sender As Object, e As EventArgs) Handles PictureBox_Close.MouseHover
        PictureBox_Close.Image = Resource_Messenger.닫기2
    End Sub

    Private Sub PictureBox_Close_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox_Close.MouseLeave
        PictureBox_Close.Image = Resource_Messenger.닫기1
    End Sub

    Private Sub PictureBox_Close_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox_Close.MouseUp
        PictureBox_Close.Image = Resource_Messenger.닫기1
        Me.Close()
    End Sub

    Private Sub PictureBox_Icon_DoubleClick(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub Ok_Button_MouseHover(sender As Object, e As EventArgs) Handles Ok_Button.MouseHover
        Ok_Button.Image = Resource_Messenger.확인_흐림
    End Sub

    Private Sub Ok_Button_MouseLeave(sender As Object, e As EventArgs) Handles Ok_Button.MouseLeave
        Ok_Button.Image = Resource_Messenger.확인
    End Sub

    Private Sub PictureBox_Ok_Click(sender As Object, e As EventArgs) Handles Ok_Button.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel_Ok_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_Ok.LinkClicked
        ' Routes the link through the OK handler, so both controls close the box the same way.
        PictureBox_Ok_Click(sender, e)
    End Sub
End Class
