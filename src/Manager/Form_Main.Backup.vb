' Handles the main window's scheduled backup, its start-up registration and several small window
' actions. A timer tick shows the current time. When automatic backup is on, it compares the
' current minute and weekday with the schedule held in ServerInfo. On a match it opens Form_Backup
' modally and logs the start and end to Backup_Log.Txt. The auto-start checkbox writes or removes
' registry entries, and the other handlers open folders, toggle password masking, drag or minimise
' the form, and open the setting and keep dialogs.
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the last minute stamp, in yyyyMMddHHmm form, that Timer3_Tick checked. A schedule
    ''' match is therefore acted on at most once per minute, however often the timer ticks.
    ''' </summary>
    Dim xConfirm As String
    Friend WithEvents Label20 As System.Windows.Forms.Label

    Private Sub AutoStartCheck_Click(sender As Object, e As EventArgs) Handles AutoStartCheck.Click
        ' Click fires after the box toggles, so Checked is the new state. Turning it on records
        ' both auto-start flags as True. It also adds Run entries for this executable and for the
        ' companion server executable in the startup folder. Turning it off records both flags as
        ' False and deletes the same two Run entries.
        If AutoStartCheck.Checked Then
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "AutoStart", True)
            WriteRegKey("Software\Microsoft\Windows\CurrentVersion\Run", "LanlenixTogetherServer", Process.GetCurrentProcess.MainModule.FileName)
            WriteRegKey("Software\Microsoft\Windows\CurrentVersion\Run", "TdriveServer", Application.StartupPath + ".\Lanlenix-T-Drive-server.exe")
            WriteRegKey("Software\LanlenixInfo\TdriveServer", "AutoStart-f", True)
        Else
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "AutoStart", False)
            WriteRegKey("Software\LanlenixInfo\TdriveServer", "AutoStart-f", False)
            DeleteRegKey("Software\Microsoft\Windows\CurrentVersion\Run", "LanlenixTogetherServer")
            DeleteRegKey("Software\Microsoft\Windows\CurrentVersion\Run", "TdriveServer")
        End If
    End Sub

    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Label20.Text = Format(Now, "yyyy년MM월dd일 HH시mm분ss초")

        If ServerInfo.xUseAuto Then
            Dim xNow As Date = Now
            If xConfirm = Format(xNow, "yyyyMMddHHmm") Then Exit Sub
            xConfirm = Format(xNow, "yyyyMMddHHmm")

            ' Only the scheduled minute passes this test: with xHour 9 and xMin 30 the target is
            ' "0930", so the tick at 09:30 matches and one at 09:31 does not.
            If Format(xNow, "HHmm") = Format(ServerInfo.xHour, "00") & Format(ServerInfo.xMin, "00") Then
                ' xWeek starts on Sunday, as Form_Setting's day boxes do, so Sunday (DayOfWeek 0)
                ' reads the first flag and Saturday (6) the seventh.
                If Mid(ServerInfo.xWeek, xNow.DayOfWeek + 1, 1) = "1" Then
                    ' The Visible test keeps a backup window that is already open, whether manual
                    ' or scheduled, from being opened a second time.
                    If Form_Backup.Visible = False Then
                        Dim st As String = "[" + Format(Now, "yyyy/MM/dd HH:mm:ss") + "] 서버자동백업시작"
                        My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath + ".\Backup_Log.Txt", st + vbCrLf, True)

                        ' ShowDialog blocks until the backup form closes, so the end line is
                        ' logged only after the backup dialog finishes.
                        Form_Backup.ShowDialog(Me)

                        Dim st2 As String = "[" + Format(Now, "yyyy/MM/dd HH:mm:ss") + "] 서버자동백업끝"
                        My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath + ".\Backup_Log.Txt", st2 + vbCrLf, True)
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        ' eButton_Click runs first with no sender or arguments. Timer2 is then stopped while the
        ' Form_Keep dialog is open and restarted once it closes.
        eButton_Click(Nothing, Nothing)
        Timer2.Stop()

        Form_Keep.ShowDialog(Me)

        Timer2.Start()
    End Sub

    Private Sub Button_Setting_Click(sender As Object, e As EventArgs) Handles Button_Setting.Click
        Form_Setting.ShowDialog(Me)
    End Sub

    Private Sub Button_Backup_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button_Backup_Click_1(sender As Object, e As EventArgs) Handles Button_Backup.Click
        If Form_Backup.Visible = False Then Form_Backup.ShowDialog(Me)
    End Sub

    Private Sub AutoStartCheck_CheckedChanged(sender As Object, e As EventArgs) Handles AutoStartCheck.CheckedChanged

    End Sub

    Private Sub Label27_Click(sender As Object, e As EventArgs) Handles Label27.Click
        Process.Start(Application.StartupPath)
    End Sub

    Private Sub Label28_Click(sender As Object, e As EventArgs) Handles Label28.Click
        Process.Start(ServerInfo.xFolder)
    End Sub

    Private Sub Label29_Click(sender As Object, e As EventArgs) Handles Label29.Click
        ' With no mask character the text is visible, so this masks it with an asterisk; otherwise
        ' clearing PasswordChar reveals it again.
        If TextBox7.PasswordChar = vbNullChar Or TextBox7.PasswordChar = "" Then
            TextBox7.PasswordChar = "*"
        Else
            TextBox7.PasswordChar = Nothing
        End If
    End Sub

    Private Sub Panel_Main_MouseMove(sender As Object, e As MouseEventArgs) Handles Panel_Main.MouseMove
        ' While the left button is held, each mouse move passes the form's handle to ControlDrag.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ControlDrag(Me.Handle)
        End If
    End Sub

    Private Sub Label30_Click_1(sender As Object, e As EventArgs) Handles Label30.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
End Class
