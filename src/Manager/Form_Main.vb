Imports System.IO

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    ''' <summary>
    ''' Read by FormClosing: when checked, closing skips the confirmation and the shutdown steps and
    ''' just ends the program; Load sets it from ServerInfo.AutoStart.
    ''' </summary>
    Friend WithEvents AutoStartCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button_Setting As System.Windows.Forms.Button
    Friend WithEvents Button_Backup As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxT As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Min As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Close As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' A False answer from ShowQuestionBox sets e.Cancel and keeps the form open. Otherwise every
    ''' path ends with Dispose and End. The two branches depend on sButton.Enabled: when it is
    ''' enabled, only a yes/no question is asked. When it is disabled and AutoStartCheck is off, the
    ''' user confirms, then eButton_Click runs, the database is closed and disconnected, and a named
    ''' helper process is killed.
    ''' </summary>
    Private Sub Form_Main_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If sButton.Enabled Then
            If ShowQuestionBox("quarivio 투게더 서버 관리자", "프로그램을 종료합니다.", False) = False Then
                e.Cancel = True
                Exit Sub
            End If
        Else
            If AutoStartCheck.Checked = False Then
                If ShowQuestionBox("quarivio 투게더 서버 관리자", "프로그램이 종료되면 서버 연결도 종료됩니다. \n계속하시겠습니까?", False) = False Then
                    e.Cancel = True
                    Exit Sub
                End If

                eButton_Click(Nothing, Nothing)
                Database.Close()
                Database.DisConnect()

                Dim MProcessName As String = "Lanlenix-T-Drive-server.exe"
                Try
                    ' Process.ProcessName carries no extension, so the name is cut before its last
                    ' dot. For example, "abc.exe" gives InStrRev 4, and Mid(…, 1, 3) gives "abc".
                    ' Every running process with that name is killed, with up to 5 seconds of
                    ' waiting for each.
                    Dim str_ As String = Mid(MProcessName, 1, InStrRev(MProcessName, ".") - 1)
                    For Each ps As Process In Process.GetProcesses

                        If ps.ProcessName = str_ Then
                            ps.Kill()
                            ps.WaitForExit(5000)
                        End If
                    Next
                Catch

                End Try
            End If
        End If

        ' End stops the whole application at once, after the form has been disposed, so nothing
        ' after this handler runs.
        Me.Dispose()
        End
    End Sub

    ''' <summary>
    ''' Fills the form from ServerInfo after Initialize, then overwrites some of those values with
    ''' paths built from the startup folder, loads the region list, reports the database file size,
    ''' shows the paths and calls StartA last.
    ''' </summary>
    Private Sub Form_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '화면 크기 조정
        Dim wa = Screen.PrimaryScreen.WorkingArea
        ' Integer division puts the form's right edge at the middle of the working area. For
        ' example, a 1920-pixel-wide area and an 800-pixel-wide form give Left = 960 − 800 = 160.
        Me.Left = (wa.Width \ 2) - Me.Width

        Initialize()  '정보 가져오기
        DisplayHostIP()
        With ServerInfo
            TextBox1.Text = .ConnectionString
            TextBox2.Text = .FileStorageFolder
            TextBox3.Text = .ServicePort
            TextBox4.Text = .MessengerURL
            TextBox5.Text = .MessengerVersion
            TextBox6.Text = .ExtendPort
            TextBox7.Text = .ManagerPassword
            TextBox8.Text = "Administrator"
            Tschool.Text = .SchoolName
            시도.Text = .SidoName
            Label22.Text = .IsResi

            AutoStartCheck.Checked = ServerInfo.AutoStart

            Dim STP As String = System.Windows.Forms.Application.StartupPath  '시스템 경로 추가

            TextBox1.Text = "Data Source = (localdb)\MSSQLLocalDB;Integrated Security=SSPI;AttachDbFileName=" & STP & "\LanlenixMessenger.mdf"
            TextBox2.Text = STP & "\Server Data"

            ' The data folder is created when it is missing, so the path shown in TextBox2 always
            ' exists after Load.
            If Directory.Exists(STP & "\Server Data") = False Then
                IO.Directory.CreateDirectory(STP & "\Server Data")
            End If

            TextBox3.Text = ServicePort


        End With


        DisplayServiceStatus()
        With Me.시도.Items
            .Add("서울")
            .Add("경기")
            .Add("부산")
            .Add("대구")
            .Add("인천")
            .Add("울산")
            .Add("광주")
            .Add("대전")
            .Add("강원")
            .Add("충남")
            .Add("충북")
            .Add("전남")
            .Add("전북")
            .Add("경남")
            .Add("경북")
            .Add("제주")
            .Add("세종")
            .Add("재외한국")

        End With
        저장여부 = True

        Label25.Text = MyverDate

        Dim fi As IO.FileInfo
        Dim FileBytes As Long
        ' FileInfo.Length throws when the file is missing, so Load needs LanlenixMessenger.mdf in
        ' the application folder to get past this point.
        fi = My.Computer.FileSystem.GetFileInfo(My.Application.Info.DirectoryPath & "\LanlenixMessenger.mdf")
        FileBytes = fi.Length
        ' The size is divided in floating point and then formatted to whole megabytes with
        ' thousands separators. For example, 5,242,880 bytes shows as "5 MB".
        Label26.Text = "DB Size : " & Format(FileBytes / 1024 / 1024, "#,##0") & " MB"

        ' The warning threshold is 9,000,000,000 bytes, about 8,583 MB. Above it, two message
        ' boxes appear one after the other.
        If FileBytes > 9000000000 Then
            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "디비최대 용량은 10,000MB 입니다.\n현재용량은 " & Label26.Text & "입니다.", "", True)
            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "자료 보존 기간 설정 및 DB최적화버튼을 눌러 자료를 정리하세요. 감사합니다.", "", True)
        End If

        Dim s As String = System.Windows.Forms.Application.StartupPath  '시스템 경로 추가
        Label27.Text = "학교서버/티톡실행경로: " & s
        Label28.Text = "파일관리저장경로: " & s & "\파일관리서버자료실"
        StartA()


    End Sub

    ''' <summary>
    ''' Compares Myver with a version number downloaded as text. Nothing happens when the local
    ''' version is equal or newer. When it is older, the notice is shown, eButton_Click runs, a
    ''' fixed list of processes is killed one name at a time, the updater is launched, a log line is
    ''' written and this process ends.
    ''' </summary>
    Private Sub 서버업데이트()
        Dim VerLast As Integer
        Dim WC As New System.Net.WebClient
        Dim VString As String = ""
        Try
            VString = WC.DownloadString("http://updates.example/together/verm_server.txt")
            ' An empty download counts as a failure; the message is shown and the sub returns
            ' before any conversion.
            If VString.Length > 0 = False Then '버전 정보읽어오기
                VString = ""
                MsgBox("서버버전을 가져올 수 없습니다.")
                Exit Sub
            End If

            ' The string is converted to Integer implicitly. Text that is not a number throws
            ' here, and because VString is not empty, the Catch reports "update failed" with the
            ' exception message.
            VerLast = VString
            Select Case Myver
                ' Only a strictly older local version starts the update. For example, Myver 120
                ' with remote "121" updates, while 121 with "121" does nothing.
                Case Is < VerLast

                    Dim MMassage As String = WC.DownloadString("http://updates.example/together/informdn.txt")
                    ' The notice is shown unless the downloaded text starts with "no". For
                    ' example, "no message" suppresses it.
                    If Mid(MMassage, 1, 2) <> "no" Then
                        ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "이지에듀투게더 서버 프로그램이 최신버전으로 업데이트 됩니다.", "", True)
                    End If
                    eButton_Click(Nothing, Nothing)
                    ' DoEvents between the kill loops lets the window repaint during the waits,
                    ' which can last up to 5 seconds per matching process.
                    Application.DoEvents()
                    Dim MProcessName As String = "LanlenixCommander.exe"
                    Try
                        ' Each block repeats the extension-stripping and kill loop of FormClosing
                        ' for another process name. An exception inside a block ends only that
                        ' block's scan, and the next name is still tried.
                        Dim str_ As String = Mid(MProcessName, 1, InStrRev(MProcessName, ".") - 1)
                        For Each ps As Process In Process.GetProcesses

                            If ps.ProcessName = str_ Then
                                ps.Kill()
                                ps.WaitForExit(5000)
                            End If
                        Next
                    Catch
                    End Try
                    Application.DoEvents()
                    Dim MProcessName_a As String = "LanlenixCommander_exe.exe"
                    Try
                        Dim str_a As String = Mid(MProcessName_a, 1, InStrRev(MProcessName_a, ".") - 1)
                        For Each ps As Process In Process.GetProcesses

                            If ps.ProcessName = str_a Then
                                ps.Kill()
                                ps.WaitForExit(5000)
                            End If
                        Next
                    Catch
                    End Try
                    Application.DoEvents()
                    Dim MProcessName_b As String = "LanlenixTogetherUserManager.exe"
                    Try
                        Dim str_b As String = Mid(MProcessName_b, 1, InStrRev(MProcessName_b, ".") - 1)
                        For Each ps As Process In Process.GetProcesses

                            If ps.ProcessName = str_b Then
                                ps.Kill()
                                ps.WaitForExit(5000)
                            End If
                        Next
                    Catch
                    End Try
                    Application.DoEvents()
                    Dim MProcessName_c As String = "LanlenixTogetherServer.exe"
                    Try
                        Dim str_c As String = Mid(MProcessName_c, 1, InStrRev(MProcessName_c, ".") - 1)
                        For Each ps As Process In Process.GetProcesses

                            If ps.ProcessName = str_c Then
                                ps.Kill()
                                ps.WaitForExit(5000)
                            End If
                        Next
                    Catch
                    End Try
                    Application.DoEvents()
                    Dim MProcessName_d As String = "Lanlenix-T-Drive-server.exe"
                    Try
                        Dim str_d As String = Mid(MProcessName_d, 1, InStrRev(MProcessName_d, ".") - 1)
                        For Each ps As Process In Process.GetProcesses

                            If ps.ProcessName = str_d Then
                                ps.Kill()
                                ps.WaitForExit(5000)
                            End If
                        Next
                    Catch
                    End Try
                    Application.DoEvents()

                    Dim MProcessName_e As String = "LanlenixTogether_exe.exe"
                    Try
                        Dim str_e As String = Mid(MProcessName_e, 1, InStrRev(MProcessName_e, ".") - 1)
                        For Each ps As Process In Process.GetProcesses

                            If ps.ProcessName = str_e Then
                                ps.Kill()
                                ps.WaitForExit(5000)
                            End If
                        Next
                    Catch
                    End Try
                    Application.DoEvents()


                    Dim MProcessNamez As String = "T-Talk-Server.exe"
                    Try
                        Dim STRz As String = Mid(MProcessNamez, 1, InStrRev(MProcessNamez, ".") - 1)
                        For Each ps As Process In Process.GetProcesses

                            If ps.ProcessName = STRz Then
                                ps.Kill()
                                ps.WaitForExit(5000)
                            End If
                        Next
                    Catch

                    End Try
                    Application.DoEvents()

                    Dim MProcessNames As String = "T-Talk.exe"
                    Try
                        Dim str_ As String = Mid(MProcessNames, 1, InStrRev(MProcessNames, ".") - 1)
                        For Each ps As Process In Process.GetProcesses

                            If ps.ProcessName = str_ Then
                                ps.Kill()
                                ps.WaitForExit(5000)
                            End If
                        Next
                    Catch

                    End Try
                    Application.DoEvents()

                    ' The updater is started before the log line and before End, so it is already
                    ' running when this process stops.
                    Process.Start(Application.StartupPath + ".\TogetherServerUpdater2.exe")

                    Dim strtext As String = "[" + Format(Now, "yyyy/MM/dd HH:mm:ss") + "] " + "서버업데이트시작"
                    ' Appends one timestamped line (append = True) to a log file in the
                    ' application folder.
                    My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath + ".\UpdateStart_Log.Txt", strtext + vbCrLf, True)


                    Application.DoEvents()

                    End


            End Select
        Catch ex As Exception
            ' VString tells the two failures apart: it is still empty if the first download threw,
            ' and filled if a later step failed.
            If VString = "" Then MsgBox("서버버전을 가져올 수 없습니다.") Else MsgBox("서버 업데이트를 하지 못했습니다." & vbCrLf & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' The IPv4 addresses of this host are visited in the order DNS returns them. Each one
    ''' overwrites the text box, so the last IPv4 address is shown. When there is none, the text box
    ''' stays unchanged.
    ''' </summary>
    Private Sub DisplayHostIP()
        '내아이피 디스플레이
        Dim strHostName As String
        strHostName = System.Net.Dns.GetHostName()

        Dim objIPE As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(strHostName)

        Dim ipa As System.Net.IPAddress
        Dim strIPAddress As String
        For Each ipa In objIPE.AddressList
            If ipa.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                strIPAddress = ipa.ToString
                ipTextBox.Text = strIPAddress
            End If
        Next
    End Sub

    Private Sub PictureBox_Min_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Min.MouseDown
        ' The minimize picture uses three images: 1 for normal, 2 for hover and 3 for pressed.
        ' Leave and release both restore image 1.
        PictureBox_Min.Image = Resource_Messenger.최소화3
    End Sub

    Private Sub PictureBox_Min_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Min.MouseHover
        PictureBox_Min.Image = Resource_Messenger.최소화2

    End Sub

    Private Sub PictureBox_Min_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Min.MouseLeave
        PictureBox_Min.Image = Resource_Messenger.최소화1
    End Sub

    Private Sub PictureBox_Min_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Min.MouseUp
        PictureBox_Min.Image = Resource_Messenger.최소화1
        ' The form is minimized on mouse release, not on press, so letting go outside the picture
        ' still minimizes, because the control captured the mouse.
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub PictureBox2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove
        ' Dragging with the left button on this picture moves the window; ControlDrag receives the
        ' form's handle.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ControlDrag(Me.Handle)
        End If
    End Sub

    Private Sub PictureBox_Close_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Close.MouseDown
        PictureBox_Close.Image = Resource_Messenger.닫기3
    End Sub

    Private Sub PictureBox_Close_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Close.MouseHover
        PictureBox_Close.Image = Resource_Messenger.닫기2

    End Sub

    Private Sub PictureBox_Close_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Close.MouseLeave
        PictureBox_Close.Image = Resource_Messenger.닫기1
    End Sub

    Private Sub PictureBox_Close_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Close.MouseUp
        PictureBox_Close.Image = Resource_Messenger.닫기1
        ' Releasing the close picture minimizes the window instead of closing it, so FormClosing
        ' and its shutdown steps do not run from here.
        Me.WindowState = FormWindowState.Minimized
    End Sub


    ''' <summary>
    ''' Has no Handles clause, so it runs only when wired elsewhere. It then behaves like releasing
    ''' the close picture.
    ''' </summary>
    Private Sub PictureBox_Icon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        PictureBox_Close_MouseUp(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Me.Close raises FormClosing, which can still cancel the close or run the shutdown steps.
    ''' </summary>
    Private Sub MainMenu_끝내기_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
End Class
