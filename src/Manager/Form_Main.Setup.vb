Imports System.Net
Imports System.IO
Imports System.ServiceProcess
Imports System.Threading


Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form  '클래스

    Private IsConnect As Boolean

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents DownloaderLabel1 As System.Windows.Forms.Label
    Friend WithEvents Downlabel As System.Windows.Forms.Label

    ''' <summary>
    ''' Checks the region and school name, fetches a text reply for that school from a per-region
    ''' folder, and compares the reply with the manager password in TextBox7. A match writes the
    ''' exact Label22 text that sButton_Click requires before it will start the service, then saves
    ''' the settings.
    ''' </summary>
    Private Sub 학교인증확인()
        Dim client As New WebClient
        Dim dataText As String = ""
        Dim Address2 As String = ""
        ' A blank entry or a single character such as "서" is rejected before any download.
        If Trim(시도.Text) = "" Or Len(Trim(시도.Text)) < 2 Then
            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "시도명을 바르게 입력해 주세요.", "", True)
            시도.Focus()
            Exit Sub
        End If
        ' Address2 is not trimmed, so a region with a trailing space matches no Case and falls to
        ' Case Else.
        Address2 = 시도.Text

        If Trim(Tschool.Text) = "" Or Len(Trim(Tschool.Text)) < 2 Then
            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "학교명을 바르게 입력해 주세요.", "", True)
            Tschool.Focus()
            Exit Sub
        End If
        Dim tSchoolName As String
        ' A trailing "초등학교" is cut off, so "가나초등학교" is requested as "가나". The suffix test reads
        ' the untrimmed text while the cut uses the trimmed text.
        If Microsoft.VisualBasic.Right(Tschool.Text, 4) = "초등학교" Then
            tSchoolName = Microsoft.VisualBasic.Left(Trim(Tschool.Text), Len(Trim(Tschool.Text)) - 4)
        Else
            tSchoolName = Trim(Tschool.Text)
        End If
        Try
            ' Each region maps to its own folder. "재외한국" is matched by its full name here, even
            ' though Ok_Button_Click stores it as "재외". Case Else shows a message and leaves
            ' dataText empty.
            Select Case Address2

                Case "서울"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/1seo/" + tSchoolName + ".txt")
                Case "경기"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/2ken/" + tSchoolName + ".txt")
                Case "부산"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/3bu/" + tSchoolName + ".txt")
                Case "대구"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/4dae/" + tSchoolName + ".txt")
                Case "인천"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/5in/" + tSchoolName + ".txt")
                Case "울산"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/6ul/" + tSchoolName + ".txt")
                Case "광주"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/7kaw/" + tSchoolName + ".txt")
                Case "대전"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/8dej/" + tSchoolName + ".txt")
                Case "강원"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/90kang/" + tSchoolName + ".txt")
                Case "충남"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/91chn/" + tSchoolName + ".txt")
                Case "충북"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/92chb/" + tSchoolName + ".txt")
                Case "전남"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/93jeol/" + tSchoolName + ".txt")
                Case "전북"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/94jeolb/" + tSchoolName + ".txt")
                Case "경남"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/95kenn/" + tSchoolName + ".txt")
                Case "경북"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/96kenb/" + tSchoolName + ".txt")
                Case "제주"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/97jeju/" + tSchoolName + ".txt")
                Case "세종"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/98sje/" + tSchoolName + ".txt")
                Case "재외한국"
                    dataText = client.DownloadString("http://schoolauth.example/SC_NAME/2017/99oke/" + tSchoolName + ".txt")
                Case Else
                    MsgBox("시도명을 바르게 입력하여 주십시요")

            End Select
            ' An empty reply, including the Case Else path, changes neither the label nor the
            ' saved settings.
            If dataText.Length > 0 Then
                ' The whole downloaded text must equal the trimmed password exactly, so a trailing
                ' newline or space in the reply counts as a mismatch.
                If dataText = Trim(TextBox7.Text) Then
                    ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "인증되었습니다.", "", True)
                    Label22.Text = "현재상태: 등록완료"

                    ' Ok_Button_Click does not read sender or e, so Nothing is passed for both.
                    Ok_Button_Click(Nothing, Nothing)
                Else
                    ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "비밀번호가 올바르지 않습니다.", "", True)
                    Label22.Text = "현재상태: 미등록"
                End If
            Else
                dataText = ""
            End If
        Catch
            ' Any download error, such as a missing file for that school, arrives here with
            ' dataText still "" and marks the site unregistered. An error thrown after dataText
            ' was filled shows no message.
            If dataText = "" Then
                ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "미등록 단체 입니다. 관리자에게 문의 바랍니다.", "", True)
                Label22.Text = "현재상태: 미등록"
            End If
        End Try
    End Sub

    '닷넷버전 체크================================================================================================
    Private Shared Function CheckFor45DotVersion(ByVal releaseKey As Integer) As String
        ' The thresholds are tested from highest to lowest, so the first match is the highest
        ' level reached. For example, 379893 or 380000 returns "4.5.2 or later".
        If releaseKey >= 393295 Then
            Return "4.6 or later"
        End If
        If releaseKey >= 379893 Then
            Return "4.5.2 or later"
        End If
        If releaseKey >= 378675 Then
            Return "4.5.1 or later"
        End If
        If releaseKey >= 378389 Then
            Return "4.5 or later"
        End If
        ' This line should never execute. A non-null release key should mean
        ' that 4.5 or later is installed.
        Return "No 4.5 or later version detected"


    End Function

    ''' <summary>
    ''' Downloads the .NET Framework web installer into the Server Data folder and runs it. A failed
    ''' download or any exception closes the whole application.
    ''' </summary>
    Friend Sub 닷넷프레임설치()
        DownUrl = "http://downloads.example/dbdata/NDP452-KB2901954-Web.exe"
        DownloaderLabel1.Text = "투게더 설치를 위해 Microsoft.NET Framework 4.5.2 버전을 다운로드하고 있습니다.  "
        Try
            ' FileDownload sets Panel1 visible again as soon as it starts, so the panel is shown
            ' while the transfer runs.
            Panel1.Visible = False

            ' StartupPath has no trailing backslash, so this yields "folder.\Server Data\…".
            ' Windows path normalization drops the trailing dot, which places the file in the
            ' Server Data subfolder. If that folder does not exist, the FileStream fails and
            ' FileDownload returns False.
            If FileDownload(DownUrl, Application.StartupPath + ".\Server Data\NDP452-KB2901954-Web.exe") = True Then
                DownloaderLabel1.Text = "다운로드를 완료 했습니다. 닷넷프레임워크 4.5.2버전을 설치합니다. "
                Application.DoEvents()
                ' DoEvents paints the new label first, and then the UI thread is blocked for one
                ' second before the installer starts.
                Thread.Sleep(1000)
                Panel1.Visible = True
                Process.Start(Application.StartupPath + ".\Server Data\NDP452-KB2901954-Web.exe")
            Else
                DownloaderLabel1.Text = "다운로드를 실패 했습니다. "
                Application.DoEvents()
                Application.Exit()
            End If
        Catch
            DownloaderLabel1.Text = "다운로드를 실패 했습니다. 투게더를 실행합니다."
            Application.DoEvents()
            Application.Exit()
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the LocalDB installer that matches the bitness reported by Check_OS_Bit. It
    ''' downloads and opens the installer, and on failure it only updates the label without exiting.
    ''' </summary>
    Friend Sub 로컬디비설치()
        Check_OS_Bit()
        '// Check_OS : Module_Main 에서 Public 선언 .. OS 가 32 또는 64비트 여부 확인용

        If Check_OS = 32 Then
            DownUrl = "http://downloads.example/dbdata/SQLLocalDBx86.msi"

        ElseIf Check_OS = 64 Then
            DownUrl = "Http://downloads.example/dbdata/SQLLocalDBx64.msi"

        Else
            Check_OS_Bit()
        End If

        Try
            ' Check_OS is inserted into the text as 32 or 64, for example "(64 비트)".
            DownloaderLabel1.Text = "투게더 설치를 위해 데이타베이스를 다운로드하고 있습니다. (" & Check_OS & " 비트)"

            Panel1.Visible = False

            ' Both bitnesses are saved under the same name, so a later download overwrites the
            ' earlier file.
            If FileDownload(DownUrl, Application.StartupPath + ".\Server Data\localdb.msi") = True Then
                DownloaderLabel1.Text = "다운로드를 완료 했습니다. 데이타베이스를 설치합니다. "
                Application.DoEvents()
                Thread.Sleep(1000)
                Panel1.Visible = True
                ' An .msi is not an executable, so Process.Start opens it through its shell
                ' association.
                Process.Start(Application.StartupPath + ".\Server Data\localdb.msi")
            Else
                DownloaderLabel1.Text = "다운로드를 실패 했습니다. "
            End If
        Catch
            DownloaderLabel1.Text = "다운로드를 실패 했습니다."
        End Try


    End Sub

    Friend Sub 데이타설치()
    End Sub

    ''' <summary>
    ''' Streams URL into FileName in 4096-byte blocks, moving ProgressBar and Downlabel as it goes.
    ''' It returns True once the stream ends. On any exception it closes whatever streams were
    ''' opened and returns False.
    ''' </summary>
    Private Function FileDownload(ByVal URL As String, ByVal FileName As String) As Boolean
        Const BufferSize As Integer = 4096
        Dim WebReq As HttpWebRequest
        Dim WebRes As HttpWebResponse
        Dim fStream As FileStream = Nothing
        Dim MyData As IO.Stream = Nothing

        Try
            Panel1.Visible = True


            Dim Buffer(BufferSize - 1) As Byte
            Dim Bytes As Integer
            Dim TotalByte As Integer, FileTotSize As Integer
            ' FileMode.Create truncates an existing file, and the file is created before the
            ' request is sent, so a failed request leaves an empty or partial file behind.
            fStream = New FileStream(FileName, FileMode.Create)

            Downlabel.Text = "서버 접속중.."
            Application.DoEvents()
            ' Each status text is held for half a second, and the UI is frozen while each sleep
            ' runs.
            Thread.Sleep(500)
            WebReq = HttpWebRequest.Create(URL)

            Downlabel.Text = "정보 수신중.."
            Application.DoEvents()
            Thread.Sleep(500)
            WebRes = WebReq.GetResponse()
            MyData = WebReq.GetResponse.GetResponseStream()
            ' ContentLength is -1 when the server sends no length. In that case the test at the
            ' progress step skips the bar and only the labels change.
            FileTotSize = WebRes.ContentLength
            Downlabel.Text = "다운로드중.."
            Application.DoEvents()
            Thread.Sleep(500)
            Do
                ' Read returns 0 only at the end of the stream. The zero-byte write that follows
                ' writes nothing, and then the loop ends.
                Bytes = MyData.Read(Buffer, 0, BufferSize)
                fStream.Write(Buffer, 0, Bytes)
                TotalByte += Bytes

                ' Percentage of bytes received, for example 1,024 of 3,072 bytes gives 33.3, which
                ' is stored as 33.
                If FileTotSize > 0 Then ProgressBar.Value = (TotalByte / FileTotSize) * 100
                Application.DoEvents()

            Loop While Not Bytes = 0

            Downlabel.Text = "다운로드 완료"
            Thread.Sleep(500)
            MyData.Close()
            fStream.Close()

            Return True

        Catch ex As Exception
            If MyData IsNot Nothing Then MyData.Close()
            If fStream IsNot Nothing Then fStream.Close()
            Downlabel.Text = "다운로드 실패"
            Application.DoEvents()
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Startup sequence: run the server update, then check .NET, the LocalDB tool and both database
    ''' files. Each missing item opens Form_Down modally, with DownName naming what to fetch. The
    ''' form then ensures the backup folder exists, launches the two companion servers and shows the
    ''' service as stopped.
    ''' </summary>
    Private Sub Form_Main_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim APPDB As String
        Dim APPDBLDF As String
        서버업데이트()
        Application.DoEvents()


        '닷넷버전확인 및 로컬 디비체크

        '[ 닷넷버전확인 ]===============================
        '           Get version information from registry
        GetVersionFromRegistry()

        ' 닷넷설치여부 is set only by GetVersionFromRegistry, when it finds 4.5.2 or later.
        If 닷넷설치여부 = False Then
            DownName = "닷넷"
            Form_Down.ShowDialog(Me)
        End If
        '[ 로컬디비 체크 ]===============================

        Dim dbSearchFolder As String = "c:\Program Files\Microsoft SQL Server\120\Tools\Binn\SqlLocalDB.exe"
        ' Only this fixed path on drive C is checked, so LocalDB installed anywhere else is
        ' treated as missing.
        If Not File.Exists(dbSearchFolder) Then
            DownName = "로컬디비"
            Form_Down.ShowDialog(Me)

        End If

        '[ 디비확인 ]==================================================
        APPDB = Application.StartupPath + "\LanlenixMessenger.mdf"
        APPDBLDF = Application.StartupPath + "\LanlenixMessenger_log.ldf"

        ' Dir$ returns "" for a missing file. If either file is missing, the database download is
        ' offered, and 디비설치여부 is set only when both files are present.
        If Dir$(APPDB, Microsoft.VisualBasic.FileAttribute.Normal) = "" Or Dir$(APPDBLDF, Microsoft.VisualBasic.FileAttribute.Normal) = "" Then
            DownName = "디비"
            Form_Down.ShowDialog(Me)

        Else
            디비설치여부 = True
        End If
        Application.DoEvents()
        Dim FilesearchFolder As String

        ' When the folder in ServerInfo.xFolderB is missing, it is created and filled with a copy
        ' of ServerInfo.xFolder, overwriting files. Any error shows the full exception text.
        If Not My.Computer.FileSystem.DirectoryExists(ServerInfo.xFolderB) Then

            Try
                Call My.Computer.FileSystem.CreateDirectory(ServerInfo.xFolderB)
                Call My.Computer.FileSystem.CopyDirectory(ServerInfo.xFolder, ServerInfo.xFolderB, True)

            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try


        End If
        FilesearchFolder = Application.StartupPath & ".\Lanlenix-T-Drive-server.exe"

        Dim TFilesearchFolder As String
        TFilesearchFolder = Application.StartupPath & ".\T-Talk-Server.exe"

        ' These flags are the ones 학교명등록 reads for Label19. sButton_Click launches the same two
        ' executables again when it starts the service.
        If File.Exists(FilesearchFolder) = True Then
            Process.Start(Application.StartupPath + ".\Lanlenix-T-Drive-server.exe")
            파일관리서버실행여부 = True
        Else
            ShowMessageBox(Me, "quarivio 투게더 파일관리", "파일관리 T드라이브 서버파일(Lanlenix-T-Drive-server.exe)이 존재하지 않습니다. ", "", True)
            파일관리서버실행여부 = False
        End If
        If File.Exists(TFilesearchFolder) = True Then
            Process.Start(TFilesearchFolder)
            티톡서버실행여부 = True
        Else
            ShowMessageBox(Me, "quarivio 투게더 티톡", "티톡서버파일(T-Talk-Server.exe)이 존재하지 않습니다. ", "", True)
            티톡서버실행여부 = False
        End If
        Application.DoEvents()
        ' Set without querying the service, so the label and the start button say "stopped"
        ' whatever the real service state is.
        Label_Status.Text = "중지됨"
        sButton.Enabled = True
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Try
            ' An enabled start button is taken to mean the server is not running.
            If sButton.Enabled = True Then
                ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "서버연결이 되지 않았습니다. 서버연결후에 버튼을 다시 눌러 주세요.", "", True)
                Exit Sub
            End If
            Process.Start(Application.StartupPath + ".\LanlenixTogetherUserManager.exe")
        Catch ex As Exception
            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "사용자관리 프로그램(LanlenixTogetherUserManager.exe)을 실행할 수 없습니다.", "", True)

        End Try
    End Sub





    ''' <summary>
    ''' Any edit marks the settings as unsaved. Only a successful Ok_Button_Click sets 저장여부 back to
    ''' True.
    ''' </summary>
    Private Sub Tschool_TextChanged(sender As Object, e As EventArgs)
        저장여부 = False
    End Sub

    Private Sub Tnumber_TextChanged(sender As Object, e As EventArgs)
        저장여부 = False
    End Sub

    Private Sub TextBox8_TextChanged(sender As Object, e As EventArgs)
        저장여부 = False
    End Sub

    ''' <summary>
    ''' Same steps as 닷넷프레임설치, except that Panel1 visibility is left to FileDownload.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        DownUrl = "http://downloads.example/dbdata/NDP452-KB2901954-Web.exe"
        DownloaderLabel1.Text = "투게더 설치를 위해 Microsoft.NET Framework 4.5.2 버전을 다운로드하고 있습니다.  "
        Try

            If FileDownload(DownUrl, Application.StartupPath + ".\Server Data\NDP452-KB2901954-Web.exe") = True Then
                DownloaderLabel1.Text = "다운로드를 완료 했습니다. 닷넷프레임워크 4.5.2버전을 설치합니다. "
                Application.DoEvents()
                Thread.Sleep(1000)
                Process.Start(Application.StartupPath + ".\Server Data\NDP452-KB2901954-Web.exe")
            Else
                DownloaderLabel1.Text = "다운로드를 실패 했습니다. "
                Application.DoEvents()
                Application.Exit()
            End If
        Catch
            DownloaderLabel1.Text = "다운로드를 실패 했습니다. 투게더를 실행합니다."
            Application.DoEvents()
            Application.Exit()
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim dbSearchFolder As String

        dbSearchFolder = ("c:\Program Files\Microsoft SQL Server\120\Tools\Binn\SqlLocalDB.exe")

        If File.Exists(dbSearchFolder) = True Then
            ' When LocalDB is already present, it is reinstalled only if the user confirms.
            If ShowQuestionBox("quarivio 투게더 서버 관리자", "데이타베이스(로컬)는 이미 설치되어 있습니다. \n 다시 설치하시겠습니까? ", False) = False Then
                Exit Sub

            Else
                로컬디비설치()
            End If
        Else
            로컬디비설치()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            If sButton.Enabled = True Then
                ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "서버연결이 되지 않았습니다. 서버연결후에 버튼을 다시 눌러 주세요.", "", True)
                Exit Sub
            End If
            ' Launch errors are swallowed, and the user sees nothing.
            Process.Start(Application.StartupPath + ".\LanlenixTogether_exe.exe")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' DownName tells Form_Down which package to fetch, here the LocalDB installer.
        DownName = "로컬디비"
        Form_Down.ShowDialog(Me)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Panel1.Visible = True Then
            Panel1.Visible = False
        Else
            Panel1.Visible = True
        End If

    End Sub

    Private Sub Label14_Click(sender As Object, e As EventArgs) Handles Label14.Click

        ' When checked, the current executable's full path is written under the Windows Run key so
        ' that it launches at logon. When unchecked, that value is removed. Either way, StopA runs
        ' and the form closes.
        If AutoStartCheck.Checked = True Then

            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "AutoStart", True)
            WriteRegKey("Software\Microsoft\Windows\CurrentVersion\Run", "LanlenixTogether", Process.GetCurrentProcess().MainModule.FileName)

        Else
            WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "AutoStart", False)
            DeleteRegKey("Software\Microsoft\Windows\CurrentVersion\Run", "LanlenixTogether")
        End If
        StopA()
        Me.Close()
    End Sub

    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click

    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' Closes and disconnects the shared Database object that Button19_Click leaves open.
        Database.Close()
        Database.DisConnect()
    End Sub

    Private Sub PictureBox_Close_Click(sender As Object, e As EventArgs) Handles PictureBox_Close.Click

    End Sub

    ''' <summary>
    ''' Reinstalls the Windows service. It stops the service, runs the exe with "-uninstall", kills
    ''' leftover processes, runs it with "-install" and registers it with the firewall. Errors at
    ''' every step except the install are swallowed.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Const serviceName As String = "LanlenixTogetherServer"
        Const ext As String = "LanlenixTogetherServer.exe"
        Dim myPath As String
        Dim processName As String
        ' A disabled start button means the server is running, and the user must stop it first.
        If sButton.Enabled = False Then
            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "서버가 실행중입니다. \nStop (중지버튼) 을 눌러 주세요.", "", True)
            Exit Sub
        End If

        If serviceName.Length > 0 Then
            Try
                Dim controller As ServiceController = New ServiceController(serviceName)
                If controller.Status = ServiceControllerStatus.Running Then
                    controller.Stop()
                    ' Waits up to 20 seconds. A timeout is swallowed by the empty Catch, and the
                    ' uninstall still runs.
                    controller.WaitForStatus(ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 20))
                End If
                controller.Dispose()
            Catch
            End Try
        End If
        If ext.Length > 0 Then
            myPath = Application.StartupPath
            Try
                Using Uninstall As Process = Process.Start(myPath & "\LanlenixTogetherServer.exe", "-uninstall")
                    ' WaitForExit has no timeout, so the UI stays blocked until the uninstaller
                    ' finishes.
                    Uninstall.WaitForExit()
                End Using
            Catch
            End Try
            Delay(500)
            Try
                ' Strips the extension, so "LanlenixTogetherServer.exe" becomes
                ' "LanlenixTogetherServer", the form that ProcessName uses.
                processName = Mid(ext, 1, InStrRev(ext, ".") - 1)

                Dim p As Process
                For Each p In Process.GetProcesses
                    ' The inner Try keeps one failed kill from ending the loop, so every remaining
                    ' matching process is still tried.
                    Try
                        If p.ProcessName = processName Then
                            p.Kill()
                            p.WaitForExit(5000)
                        End If
                    Catch
                    End Try
                    p.Dispose()
                Next p

            Catch
            End Try
        End If
        ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "완료!. 확인 버튼을 누르면 다시 복구됩니다.", "", True)

        If ext.Length > 0 Then
            Try
                myPath = Application.StartupPath
                Process.Start(myPath & "\LanlenixTogetherServer.exe", "-install")
            Catch
                ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "서버를 설치하지 못했습니다.", "", True)
                Exit Sub
            End Try
            Delay(300)
        End If
        If ext.Length > 0 Then

            RegisterFirewall("quarivio 투게더 서버", Application.StartupPath + "\LanlenixTogetherServer.exe")
            Delay(300)

        End If


        ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "서버실행준비가 완료되었습니다. Start(시작)버튼을 눌러 다시 시작하세요.", "", True)


    End Sub

    ''' <summary>
    ''' Points the database layer at the IP in ipTextBox, then opens the server and the database.
    ''' 학교명등록 runs only when both succeed. Both connections are always closed at the end, whatever
    ''' the outcome.
    ''' </summary>
    Private Sub 학교명등록확인()
        MessengerServerIP = Trim(ipTextBox.Text)
        If Database.ServerConnect() = True Then




            ' A server connection can succeed while the database fails. That case only sets
            ' Label_Status and shows no dialog.
            If Database.Connect = True Then

                IsConnect = True
                학교명등록()
            Else
                IsConnect = False
                Label_Status.Text = "DB연결실패"
            End If
        Else
            IsConnect = False
            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "서버연결 실패", "", True)
        End If
        Database.DisConnect()
        Database.ServerDisconnect()
    End Sub

    ''' <summary>
    ''' Same connect steps as 학교명등록확인, with a dialog after each stage. It is refused while the start
    ''' button is enabled, and its connections stay open afterwards until Button9_Click closes them.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        If sButton.Enabled = True Then
            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "서버연결이 되지 않았습니다.\nStart (시작버튼) 을 눌러 주세요.", "", True)
            Exit Sub
        End If
        MessengerServerIP = Trim(ipTextBox.Text)
        If Database.ServerConnect() = True Then

            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "서버 연결성공", "", True)

            If Database.Connect = True Then

                IsConnect = True

                ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "데이타베이스 연결성공", "", True)
                학교명등록()

            Else
                IsConnect = False
                ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "데이타베이스 연결실패", "", True)
                Label_Status.Text = "DB연결실패"
            End If
        Else
            IsConnect = False
            ShowMessageBox(Me, "quarivio 투게더 서버 관리자", "서버연결 실패", "", True)
        End If
    End Sub

    Private Sub Button7_Click_1(sender As Object, e As EventArgs) Handles Button7.Click
        ' DownName "닷넷" makes Form_Down fetch the .NET installer.
        DownName = "닷넷"
        Form_Down.ShowDialog(Me)
    End Sub
End Class
