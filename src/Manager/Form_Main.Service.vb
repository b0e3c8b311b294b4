' Manages a Windows service and two companion server programs from a settings form.
' Ok_Button_Click validates the form and writes its values to the registry. sButton_Click saves
' through it, starts the service, launches the companion executables and records which ones
' started; eButton_Click stops the service and kills those processes by name. DisplayServiceStatus
' mirrors the service state into the buttons and status box after each start or stop, and installs
' the service when it is absent. 학교명등록 keeps the group table in step with the school name and
' reads the flags sButton_Click sets, while the remaining helpers probe the .NET Framework version
' and the OS bitness.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports System.Threading

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Database helper used by 학교명등록, which calls Close on it before each query.
    ''' </summary>
    Dim Database As New Class_Database
    ''' <summary>
    ''' Set by sButton_Click after it tries to launch the file management server executable, and
    ''' read by 학교명등록 to choose its status text.
    ''' </summary>
    Public 파일관리서버실행여부 As Boolean
    ''' <summary>
    ''' Set by sButton_Click after it tries to launch the T-Talk server executable, and read by
    ''' 학교명등록 to extend the status text.
    ''' </summary>
    Public 티톡서버실행여부 As Boolean

    ''' <summary>
    ''' The registry writes in Ok_Button_Click fix each text box's role: TextBox1 connection string,
    ''' TextBox2 storage folder, TextBox3 service port, TextBox6 extend port, TextBox4 update URL,
    ''' TextBox5 update version, TextBox8 manager ID, TextBox7 manager password, Tschool school name
    ''' and ipTextBox server IP.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents 시도 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TextBox used as the service status display; DisplayServiceStatus, sButton_Click and
    ''' eButton_Click all write to it.
    ''' </summary>
    Friend WithEvents Label_Status As System.Windows.Forms.TextBox
    Friend WithEvents sButton As System.Windows.Forms.Button
    Friend WithEvents eButton As System.Windows.Forms.Button
    Friend WithEvents ipTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Tschool As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' Label22's text gates sButton_Click, which refuses to start unless it reads exactly "현재상태:
    ''' 등록완료".
    ''' </summary>
    Friend WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' eButton_Click restarts Timer2 with a 30000 ms interval each time the server is stopped.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

    ''' <summary>
    ''' 저장여부 is cleared first and set to True only after every registry write, so sButton_Click,
    ''' which calls this method directly, can tell whether the save went through. Each failed check
    ''' shows a message and returns before anything is written.
    ''' </summary>
    Private Sub Ok_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_Button.Click
        저장여부 = False
        If Trim(Tschool.Text) = "" Then
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "학교명을 입력해 주세요.", "", True)
            Return
        End If
        If Trim(TextBox1.Text) = "" Then
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "데이터베이스 연결 문자열이 없습니다.\n연결 문자열을 입력해 주세요.", "", True)
            Return
        End If
        If Trim(TextBox2.Text) = "" Then
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "파일 저장 폴더가 없습니다.\n폴더를 선택해 주세요.", "", True)
            Return
        End If
        If Trim(TextBox3.Text) = "" Then
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "투게더 서비스 포트가 없습니다.\n투게더 서비스 포트를 입력해 주세요.", "", True)
            Return
        End If
        If Trim(TextBox6.Text) = "" Then
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "확장 서비스 포트가 없습니다.\n확장 서비스 포트를 입력해 주세요.", "", True)
            Return
        End If
        ' The update URL and version must be both filled or both empty. For example, an empty
        ' TextBox4 with TextBox5 set to "1.2" fails here, while leaving both empty passes both
        ' checks.
        If Trim(TextBox4.Text) = "" And Trim(TextBox5.Text) <> "" Then
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "투게더 업데이트 URL이 없습니다.\n업데이트 URL을 입력해 주세요.", "", True)
            Return
        End If
        If Trim(TextBox4.Text) <> "" And Trim(TextBox5.Text) = "" Then
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "투게더 업데이트 버전이 없습니다.\n업데이트 버전을 입력해 주세요.", "", True)
            Return
        End If
        ' The manager ID and password are paired the same way, so leaving both blank is allowed.
        If Trim(TextBox8.Text) = "" And Trim(TextBox7.Text) <> "" Then
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "관리자 아이디가 없습니다.\n관리자 아이디를 입력해 주세요.", "", True)
            Return
        End If
        If Trim(TextBox8.Text) <> "" And Trim(TextBox7.Text) = "" Then
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "관리자 비밀번호가 없습니다.\n관리자 비밀번호를 입력해 주세요.", "", True)
            Return
        End If


        Dim ExtendServicePort As Boolean = False
        Dim sido As String
        ' The overseas entry is shortened before storing, so choosing "재외한국" saves "재외" in
        ' SidoName, in 시도명 and inside SiteName.
        If 시도.Text = "재외한국" Then
            sido = "재외"
        Else
            sido = 시도.Text
        End If

        With ServerInfo
            '*****************************
            '*			  서버            *
            '*****************************
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ConnectionString", Trim(TextBox1.Text))
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "FileStorage", Trim(TextBox2.Text))
            ' Ports are stored through Val, which reads leading digits and stops. "8080" and
            ' "8080x" both give 8080, and text with no leading digit gives 0, because only
            ' emptiness was checked.
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ServicePort", Val(TextBox3.Text))
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ExtendPort", Val(TextBox6.Text))
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "MessengerURL", Trim(TextBox4.Text))
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "MessengerVersion", Trim(TextBox5.Text))
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ManagerID", Trim(TextBox8.Text))
            ' Only the password goes through EncryptData; every other value is written as entered,
            ' trimmed.
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ManagerPassword", EncryptData(Trim(TextBox7.Text)))
            ' SiteName joins school and region, e.g. school "A" with region "서울" gives "A[서울]".
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "SiteName", Trim(Tschool.Text) & "[" & sido & "]")
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "SchoolName", Trim(Tschool.Text))
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "SidoName", Trim(sido))
            '*****************************

            WriteRegKey("Software\LanlenixInfo\LanlenixTogether", "학교명", Trim(Tschool.Text))
            ' Together with the line above, the school, the region and the server IP are also
            ' written under a second registry key.
            WriteRegKey("Software\LanlenixInfo\LanlenixTogether", "시도명", Trim(sido))
            WriteRegKey("Software\LanlenixInfo\LanlenixTogether", "MessengerServerIP", Trim(ipTextBox.Text))

        End With

        저장여부 = True
    End Sub

    ''' <summary>
    ''' Starts the folder dialog at the path already typed. The dialog's result is not checked, so
    ''' the box takes whatever SelectedPath holds afterwards.
    ''' </summary>
    Private Sub SearchButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With FolderBrowserDialog1
            .Description = "파일 저장 폴더를 선택해 주세요." & ControlChars.CrLf + "폴더가 없으면 [새 폴더 만들기]를 클릭하세요."
            .SelectedPath = Trim(TextBox2.Text)
            .ShowDialog()
            TextBox2.Text = .SelectedPath
        End With
    End Sub

    ''' <summary>
    ''' Matches the service by display name. Running enables only the stop button and Stopped
    ''' enables only the start button. The two pending states change the text but leave the buttons
    ''' as they were, and any other state changes nothing.
    ''' </summary>
    Private Sub DisplayServiceStatus()
        Dim Exist As Boolean = False
        'Loop through and display the services on the computer
        For Each Service As ServiceController In ServiceController.GetServices()
            If Service.DisplayName = "LanlenixTogetherServer" Then
                Exist = True
                Select Case Service.Status
                    Case ServiceControllerStatus.Running
                        sButton.Enabled = False
                        eButton.Enabled = True
                        Label_Status.Text = "연결됨"
                    Case ServiceControllerStatus.Stopped
                        sButton.Enabled = True
                        eButton.Enabled = False
                        Label_Status.Text = "중지됨"
                    Case ServiceControllerStatus.StartPending
                        Label_Status.Text = "투게더 서비스 준비중......"
                    Case ServiceControllerStatus.StopPending
                        Label_Status.Text = "투게더 서비스 종료중......"
                End Select
                ' Only the first service with that display name is examined.
                Exit For
            End If
        Next Service
        ' When no such service exists, the server executable is launched from the startup folder
        ' with -install, a firewall rule is registered for the same path, and the user is told to
        ' press start again. Nothing waits for the installer beyond the Delay pauses.
        If Exist = False Then
            '서비스가 없으면 서비스 만들어 주기
            Dim path As String
            Dim installexefile As String
            installexefile = "LanlenixTogetherServer.exe"
            If installexefile.Length > 0 Then
                Try
                    path = Application.StartupPath
                    System.Diagnostics.Process.Start(path + "\" + installexefile, "-install")
                Catch
                    ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "서버를 설치하지 못했습니다.", "", True)
                    Return
                End Try
                Delay(300)
            End If
            If installexefile.Length > 0 Then
                RegisterFirewall("이지에듀 투게더 서버", Application.StartupPath + "\" + installexefile)
                Delay(300)
            End If

            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "서버실행준비가 완료되었습니다. 시작 버튼을 눌러 다시 시작하세요.", "", True)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Logs the request, requires the server executable and both database files in the startup
    ''' folder, and requires the registered status. It then saves the form, starts the service and
    ''' launches the two companion programs.
    ''' </summary>
    Private Sub sButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sButton.Click
        Dim nowday As String = "[" + Format(Now, "yyyy/MM/dd HH:mm:ss") + "] " + "서버수동재시작"
        ' Appends one timestamped line per manual start to the log file.
        My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath + ".\Start_Log.Txt", nowday + vbNewLine, True)
        Dim sc As New ServiceController("LanlenixTogetherServer")
        Dim installexefile As String
        installexefile = "LanlenixTogetherServer.exe"
        Dim path As String = Application.StartupPath + "\" + installexefile
        If Not System.IO.File.Exists(path) Then
            MsgBox("LanlenixTogetherServer.exe 화일이 존재하지 않습니다.")
            Return
        End If

        Dim filenamemdf As String
        filenamemdf = "LanlenixMessenger.mdf"
        Dim pathmdf As String = Application.StartupPath + "\" + filenamemdf
        If Not System.IO.File.Exists(pathmdf) Then
            MsgBox("데이타베이스 화일이 설치되지 않았습니다.")
            Return
        End If
        Dim filenameldf As String
        filenameldf = "LanlenixMessenger_log.ldf"
        Dim pathldf As String = Application.StartupPath + "\" + filenameldf
        If Not System.IO.File.Exists(pathldf) Then
            MsgBox("데이타베이스 화일이 설치되지 않았습니다.")
            Return
        End If
        ' The form is saved only after every file check passes, so a missing file leaves the
        ' registry untouched.
        If Label22.Text <> "현재상태: 등록완료" Then
            ShowMessageBox(Me, "투게더 서버 매니저", "등록확인 버튼을 눌러 주세요.", "", True)
            Return
        Else
            '정보저장
            Ok_Button_Click(sender, e)
            Application.DoEvents()
            ' WebServerUsing is written as False before 저장여부 is checked, so it is written even
            ' when validation failed.
            WriteRegKey("Software\LanlenixInfo\LanlenixTogether", "WebServerUsing", False)
            If 저장여부 = False Then
                Return
            End If
            Try
                ' Start is issued only from Stopped; in any other state the service is left alone.
                ' A start error, or a wait longer than 30 seconds, is swallowed, and
                ' DisplayServiceStatus then shows whatever state results.
                If sc.Status = ServiceControllerStatus.Stopped Then
                    sc.Start()
                    Label_Status.Text = "연결중.."
                    Application.DoEvents()
                    sc.WaitForStatus(ServiceControllerStatus.Running, New TimeSpan(0, 0, 30))
                End If
            Catch
            End Try
            sc.Dispose()
            DisplayServiceStatus()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Try
                Dim FilePath As String = Application.StartupPath + ".\Lanlenix-T-Drive-server.exe"
                Dim FilePath2 As String = Application.StartupPath + ".\T-Talk-Server.exe"

                ' Each companion program is launched only if its file exists, and its flag records
                ' the outcome for 학교명등록. A missing file shows a message but does not stop the
                ' other launch.
                If System.IO.File.Exists(FilePath) = True Then
                    Process.Start(Application.StartupPath + ".\Lanlenix-T-Drive-server.exe")
                    파일관리서버실행여부 = True
                Else
                    ShowMessageBox(Me, "이지에듀 투게더 파일관리", "파일관리 T드라이브 서버파일(Lanlenix-T-Drive-server.exe)이 존재하지 않습니다. ", "", True)
                    파일관리서버실행여부 = False
                End If

                If System.IO.File.Exists(FilePath2) = True Then
                    Process.Start(FilePath2)
                    티톡서버실행여부 = True
                Else
                    ShowMessageBox(Me, "이지에듀 투게더 티톡", "티톡서버파일(T-Talk-Server.exe)이 존재하지 않습니다. ", "", True)
                    티톡서버실행여부 = False
                End If
                Application.DoEvents()
                학교명등록확인()
                Application.DoEvents()
                Application.DoEvents()
                ' Button15_Click runs only when Myver is below 1801.
                If Myver < 1801 Then
                    Button15_Click(Nothing, Nothing)
                End If
            Catch
                ' Any error in this block lands here, so any later steps, such as the Myver check,
                ' are skipped.
                MsgBox("Ftp서버 실행에 실패했습니다.")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Makes TB_CompanyGroup hold one group under parent '99999', named after the school, and sets
    ''' Label19 to show which servers are running.
    ''' </summary>
    Public Sub 학교명등록()
        Dim sql As String

        Dim GroupID As String = "00000"
        Dim GroupName As String = Trim(Tschool.Text)
        Dim ParentGroupID As String = "99999"
        Dim aa As String = "0"
        ' Apostrophes in the name are doubled for the SQL literal, e.g. a'b becomes a''b.
        sql = "Select Count(GroupID) From TB_CompanyGroup Where ParentGroupID = '99999' and GroupName = '" + Replace(Trim(GroupName), "'", "''") + "'"
        Database.Close()
        ' Only a count of exactly 1 counts as already registered. A count of 0, or duplicates with
        ' a count of 2 or more, fall through to the rebuild, which deletes every child of '99999'
        ' and inserts a single row.
        If Database.ExecuteCount(sql) = 1 Then
            If 파일관리서버실행여부 = True Then
                ' With both flags set, the text becomes "투게더서버 / 파일관리서버 실행중 / 티톡서버 실행중".
                Label19.Text = "투게더서버 / 파일관리서버 실행중"
            Else
                Label19.Text = "투게더서버 실행중"
            End If
            If 티톡서버실행여부 = True Then
                Label19.Text = Label19.Text & " / 티톡서버 실행중"
            End If
        Else
            sql = "Select Count(GroupID) From TB_CompanyGroup Where ParentGroupID = '99999'"
            Database.Close()
            If Database.ExecuteCount(sql) > 0 Then
                sql = "Delete From TB_CompanyGroup Where ParentGroupID = '99999'"
                Database.Close()
                ' The delete's result is not acted on; the insert below runs either way.
                If Database.Execute(sql) = True Then
                Else
                End If
            End If
            ' The inserted row always uses GroupID '00000' and GroupOrder 0, from Val("0").
            sql = "Insert Into TB_CompanyGroup (GroupID, GroupName, ParentGroupID, GroupOrder) Values ('" & Trim(GroupID) & "', '" & Replace(Trim(GroupName), "'", "''") & "', '" & Trim(ParentGroupID) & "', " & Val(aa) & ")"
            Database.Close()
            If Database.Execute(sql) = True Then
                If 파일관리서버실행여부 = True Then
                    Label19.Text = "투게더서버 / 파일관리서버 실행중"
                Else
                    Label19.Text = "투게더서버 실행중"
                End If
                If 티톡서버실행여부 = True Then
                    Label19.Text = Label19.Text & " / 티톡서버 실행중"
                End If
                Application.DoEvents()
            Else
                ' When the insert fails, Label19 keeps its previous text.
                ShowMessageBox(Me, "투게더 서버 매니저", "그룹명 저장중 오류가 발생 했습니다.", "", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Logs the request, restarts Timer2 and stops the service if it is running. It then refreshes
    ''' the status, clears Label19, kills the companion processes and shows the database file size.
    ''' </summary>
    Public Sub eButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eButton.Click
        Dim nowday As String = "[" + Format(Now, "yyyy/MM/dd HH:mm:ss") + "] " + "서버수동정지"
        My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath + ".\Start_Log.Txt", nowday + vbNewLine, True)
        Timer2.Stop()
        ' Calling Stop and then Start resets the countdown, so each stop pushes the next tick 30
        ' seconds out.
        Timer2.Interval = 30000
        Timer2.Start()
        Dim sc As New ServiceController("LanlenixTogetherServer")
        Try
            ' Only a Running service is stopped. A stop error or a wait longer than 30 seconds
            ' shows a message, and the status refresh below still runs.
            If sc.Status = ServiceControllerStatus.Running Then
                sc.Stop()
                Label_Status.Text = "중지중.."
                Application.DoEvents()
                sc.WaitForStatus(ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 30))
            End If
        Catch
            ShowMessageBox(Me, "이지에듀 투게더 서버 관리자", "서비스 중지중 오류가 발생했습니다.\n서비스를 중지할 수 없습니다.", "", True)
        End Try
        sc.Dispose()
        DisplayServiceStatus()

        Label19.Text = ""

        Dim Filepath As String
        Filepath = "Lanlenix-T-Drive-server.exe"
        Dim lengthmdf As Long
        Try
            ' ProcessName has no extension, so everything before the last dot is used.
            ' "Lanlenix-T-Drive-server.exe" becomes "Lanlenix-T-Drive-server".
            Dim queryname As String = Mid(Filepath, 1, InStrRev(Filepath, ".") - 1)
            Dim p As System.Diagnostics.Process
            ' Every process with a matching name is killed and given up to 5 seconds to exit. An
            ' exception silently ends this loop, and the T-Talk kill below still runs.
            For Each p In System.Diagnostics.Process.GetProcesses()
                If p.ProcessName = queryname Then
                    p.Kill()
                    p.WaitForExit(5000)
                End If
            Next
        Catch
        End Try

        Filepath = "T-Talk-Server.exe"
        Try
            ' "T-Talk-Server.exe" becomes "T-Talk-Server" the same way.
            Dim queryname2 As String = Mid(Filepath, 1, InStrRev(Filepath, ".") - 1)
            Dim p2 As System.Diagnostics.Process
            For Each p2 In System.Diagnostics.Process.GetProcesses()
                If p2.ProcessName = queryname2 Then
                    p2.Kill()
                    p2.WaitForExit(5000)
                End If
            Next
        Catch
        End Try

        lengthmdf = My.Computer.FileSystem.GetFileInfo(My.Application.Info.DirectoryPath + "\LanlenixMessenger.mdf").Length
        ' Bytes are divided down to megabytes and rounded by the format, e.g. 52,428,800 bytes
        ' shows "DB Size : 50 MB"; "#,##0" adds thousands separators above 999.
        Label26.Text = "DB Size : " + Format(lengthmdf / 1024 / 1024, "#,##0") + " MB"
    End Sub
    ''' <summary>
    ''' 현재 설치된 .NET Framework의 버전을 확인합니다.
    ''' </summary>
    Private Shared Sub GetVersionFromEnvironment()
        ' Environment.Version is the runtime version, which reads 4.0.30319.x for every .NET
        ' Framework 4.x release, so it cannot tell the 4.x releases apart.
        Console.WriteLine("Version: " + System.Environment.Version.ToString())
    End Sub
    ''' <summary>
    ''' .NET Framework의 버전을 레지스터리로부터 추정 (그나마 호환성 있는 방법)
    ''' </summary>
    Private Sub GetVersionFromRegistry()

        ' Opens the local machine's hive.
        Using ndpKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")
            ' 닷넷설치여부 is only ever set to True here and never reset, so a True from an earlier call
            ' or from another key stays.
            Label13.Text = ""
            ' .NET Framework에 대한 서브키를 검사하여 해당 Version 문자열을 포함하고 있다면
            For Each versionKeyName As String In ndpKey.GetSubKeyNames()
                ' Only subkeys whose names start with "v", such as "v4" or "v3.5", are examined.
                If versionKeyName.StartsWith("v") Then
                    Dim versionKey = ndpKey.OpenSubKey(versionKeyName)
                    Dim name = CStr(versionKey.GetValue("Version", ""))
                    Dim sp = versionKey.GetValue("SP", "").ToString()
                    Dim install = versionKey.GetValue("Install", "").ToString()

                    If install = "" Then
                    Else
                        If sp <> "" AndAlso install = "1" Then
                            ' Val reads only up to the second dot, so "3.5.30729.4926" compares as
                            ' 3.5.
                            If Val(name) >= 4.52 Then
                                닷넷설치여부 = True
                            End If
                        End If

                    End If
                    ' A key with its own Version is settled here. Keys without one, such as v4,
                    ' are checked through their subkeys, for example Client and Full.
                    If name <> "" Then
                        Continue For
                    End If
                    For Each subKeyName As String In versionKey.GetSubKeyNames()
                        Dim subKey = versionKey.OpenSubKey(subKeyName)
                        name = CStr(subKey.GetValue("Version", ""))

                        ' A subkey without its own Version keeps the SP value read from its parent
                        ' key.
                        If name <> "" Then
                            sp = subKey.GetValue("SP", "").ToString()
                        End If

                        install = subKey.GetValue("Install", "").ToString()

                        If install = "" Then
                        Else
                            If sp <> "" AndAlso install = "1" Then
                                ' Compared as versions: 4.5.2 is "4.5.51209", so 4.5 ("4.5.50709") and
                                ' 4.5.1 ("4.5.50938") stay below it and "4.8.03761" passes.
                                If New Version(name) >= New Version("4.5.51209") Then
                                    닷넷설치여부 = True
                                End If
                            ElseIf install = "1" Then
                                ' Without an SP value, Install "1" alone is enough to apply the
                                ' same version threshold.
                                If New Version(name) >= New Version("4.5.51209") Then
                                    닷넷설치여부 = True
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Sets Check_OS to 32 when Dir finds no "C:\Program Files (x86)\" directory and returns "",
    ''' and to 64 otherwise.
    ''' </summary>
    Private Sub Check_OS_Bit()
        Dim ProgramFiles_x86 As String = "C:\Program Files (x86)\"
        If Dir(ProgramFiles_x86, FileAttribute.Directory) = "" Then
            Check_OS = 32
        Else
            Check_OS = 64
        End If
    End Sub
End Class
