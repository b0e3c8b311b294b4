Imports System.IO
Imports System.Net.Sockets
Imports System.ServiceProcess
Imports System.Text
Imports Xunit

''' <summary>
''' Drives the manager's main window by calling its handlers through Click, on the UI thread that
''' OnUI keeps, and watches the LanlenixTogetherServer service through Service. Ready fills the
''' settings the start tests use. The service is started and stopped either by the window's buttons
''' or directly, and the tests that start it stop it again before they end. Around those starts the
''' tests check the licence gate, the server's answers on port 38000, companion launches read from
''' the companion logs, backups, the Run registry values and the update check.
''' </summary>
Public Class ServiceTests
    ''' <summary>
    ''' The per-user Run key under HKEY_CURRENT_USER; AutoStartWritesAndDeletesTheRunValues reads
    ''' its values.
    ''' </summary>
    Private Const Run As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Private ReadOnly Service As New ServiceController("LanlenixTogetherServer")

    Private Shared Function Ready() As Form_Main
        Initialize()
        Dim Main As Form_Main = NewMain()
        With Main
            .Tschool.Text = "한빛초등학교"
            .시도.Text = "서울"
            .TextBox1.Text = "server=db"
            .TextBox2.Text = Application.StartupPath & "\Server Data"
            ' 38000 is the port that the start test later reaches with Ask, and TextBox8 and
            ' TextBox7 hold the name and password its MX frames send.
            .TextBox3.Text = "38000"
            .TextBox6.Text = "38001"
            .TextBox8.Text = "Administrator"
            .TextBox7.Text = "비밀1234"
            .ipTextBox.Text = "127.0.0.1"
        End With
        Return Main
    End Function

    <Fact>
    Public Sub StartIsRefusedUntilTheLicenceCheckPasses()
        OnUI(Sub()
            Dim Main As Form_Main = Ready()
            ' A different TextBox7 value here is expected to leave Label22 reading 미등록, after
            ' which sButton must not start the service.
            Main.TextBox7.Text = "등록번호"
            Click(Main, "Button10_Click")
            Assert.Equal("현재상태: 미등록", Main.Label22.Text)
            Click(Main, "sButton_Click")
            Assert.Equal(ServiceControllerStatus.Stopped, Service.Status)
        End Sub)
    End Sub

    <Fact>
    Public Sub StartsChecksAndStopsTheServerThroughItsServiceController()
        OnUI(Sub()
            ' File.Delete does not throw when the file is missing, so a first run needs no check;
            ' clearing the log lets Launched see only this test's launches.
            File.Delete(Log)
            Dim Main As Form_Main = Ready()
            ' The registered status text is set directly instead of going through Button10.
            Main.Label22.Text = "현재상태: 등록완료"
            Click(Main, "sButton_Click")
            Assert.Equal(ServiceControllerStatus.Running, Service.Status)
            Assert.False(Main.sButton.Enabled)
            Assert.Equal("연결됨", Main.Label_Status.Text)
            Assert.Equal("투게더서버 / 파일관리서버 실행중 / 티톡서버 실행중", Main.Label19.Text)

            Dim Database As New Class_Database
            MessengerServerIP = "127.0.0.1"
            Assert.True(Database.ServerConnect)
            Assert.True(Database.Connect)
            ' Exactly one group named after Tschool, under parent 99999, is expected once the
            ' start has run.
            Assert.Equal(1, Database.ExecuteCount("Select Count(GroupID) From TB_CompanyGroup Where ParentGroupID = '99999' and GroupName = '한빛초등학교'"))
            Assert.True(Database.Execute("Insert Into TB_CompanyGroup (GroupID, GroupName, ParentGroupID, GroupOrder) Values ('88888', '행정실', '00000', 2)"))
            Assert.True(Database.Execute("Delete From TB_CompanyGroup Where GroupID = '88888'"))
            Assert.Equal(0, Database.ExecuteCount("Select Count(GroupID) From TB_CompanyGroup Where GroupID = '88888'"))
            Assert.Equal(3, Database.ExecuteCount("SELECT COUNT(*) cnt FROM information_schema.tables WHERE table_name In ('TB_Notice', 'TB_Note', 'TB_Convert')"))
            Database.DisConnect()
            Database.ServerDisconnect()
            ' An MX frame carries the name and password split by Chr(2): the password Ready set
            ' gives MX11 and a wrong one gives MX10.
            Assert.Equal("MX11", Ask(38000, "MX" & "Administrator" & Chr(2) & "비밀1234"))
            Assert.Equal("MX10", Ask(38000, "MX" & "Administrator" & Chr(2) & "1234"))
            ' Ask stops at the first byte 127, so MA11 comes back only if the unknown ZZ frame
            ' draws no answer and the connection stays open for MA.
            Assert.Equal("MA11", Ask(38000, "ZZ" & "unknown", "MA"))

            Answered.Clear()
            Click(Main, "Button19_Click")
            ' NewMain stopped Timer2, so its tick is run by hand, with the (Nothing,
            ' EventArgs.Empty) arguments Click passes to any handler that has parameters.
            Click(Main, "Timer2_Tick")
            Click(Main, "Button15_Click")
            Assert.Equal("연결됨", Main.Label_Status.Text)
            Assert.Equal(2, Answered.Count) ' Button19's two successes, and no failure

            Click(Main, "Button1_Click")
            Click(Main, "Button6_Click")
            Click(Main, "Button12_Click_1")
            Dim Names() As String = {"Lanlenix-T-Drive-server.exe", "T-Talk-Server.exe", "LanlenixTogether_exe.exe", "LanlenixTogetherUserManager.exe", "LanlenixTogetherRemote.exe"}
            ' Launched polls both companion logs for up to ten seconds, until all five names
            ' appear.
            Dim Launches As String = Launched(Names)
            For Each Name As String In Names
                Assert.Contains(Name, Launches)
            Next

            Click(Main, "eButton_Click")
            Assert.Equal(ServiceControllerStatus.Stopped, Service.Status)
            Assert.Equal("중지됨", Main.Label_Status.Text)
            ' After the stop nothing listens on 38000, so connecting is expected to throw.
            Assert.ThrowsAny(Of SocketException)(Sub() Call New TcpClient("127.0.0.1", 38000).Close())
            Click(Main, "sButton_Click") ' again, on the same database
            Assert.Equal("MA11", Ask(38000, "MA"))
            Click(Main, "eButton_Click")
            Main.Dispose() ' eButton restarted Timer2, which would start the server again inside a later test
        End Sub)
    End Sub

    <Fact>
    Public Sub BackupCopiesTheSourceWhileTheServerRestarts()
        OnUI(Sub()
            Initialize()
            Dim Source As String = Path.Combine(Path.GetTempPath, "backup-source")
            Directory.CreateDirectory(Path.Combine(Source, "sub"))
            File.WriteAllText(Path.Combine(Source, "new.txt"), "new")
            File.WriteAllText(Path.Combine(Source, "sub", "inner.txt"), "inner")
            File.WriteAllText(Path.Combine(Source, "old.txt"), "old")
            File.SetLastWriteTime(Path.Combine(Source, "old.txt"), Now.AddDays(-30))
            ' Here the service is started directly, not through the window, and WaitForStatus
            ' polls every 250 ms for up to 30 s.
            Service.Start()
            Service.WaitForStatus(ServiceControllerStatus.Running, New TimeSpan(0, 0, 30))

            For Each UseLast As Boolean In {False, True}
                Dim Target As String = Path.Combine(Path.GetTempPath, "backup-" & UseLast.ToString)
                ' The target is emptied on each pass so that files from the False pass cannot
                ' satisfy the True pass.
                If Directory.Exists(Target) Then Directory.Delete(Target, True)
                Directory.CreateDirectory(Target)
                ServerInfo.xSource = Source
                ServerInfo.xBackup = Target
                ServerInfo.xUseLast = UseLast
                ' With UseLast True only files written within xLastDay days are expected: old.txt
                ' is dated 30 days back, beyond 7, so it must be missing then and present when
                ' UseLast is False.
                ServerInfo.xLastDay = 7
                Dim Backup As New Form_Backup
                ' No answerer runs here, so ShowDialog returns only once Form_Backup closes
                ' itself; the checks below assume the copy is done by then.
                Backup.ShowDialog()
                Assert.Equal("new", File.ReadAllText(Path.Combine(Target, "new.txt")))
                Assert.Equal("inner", File.ReadAllText(Path.Combine(Target, "sub", "inner.txt")))
                Assert.Equal(Not UseLast, File.Exists(Path.Combine(Target, "old.txt")))
                Assert.Equal(ServiceControllerStatus.Running, Service.Status)
            Next
            Service.Stop()
            Service.WaitForStatus(ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 30))
        End Sub)
    End Sub

    <Fact>
    Public Sub ABackupTellsWhatFailedAndRestartsTheServerWhereItCan()
        OnUI(Sub()
            Initialize()
            Dim Source As String = Path.Combine(Path.GetTempPath, "backup-failing")
            Dim Target As String = Path.Combine(Path.GetTempPath, "backup-failing-copy")
            Directory.CreateDirectory(Source)
            File.WriteAllText(Path.Combine(Source, "a.txt"), "a")
            File.WriteAllText(Path.Combine(Source, "b.txt"), "b")
            Directory.CreateDirectory(Path.Combine(Target, "a.txt")) ' a folder where a.txt would go
            ServerInfo.xBackup = Target
            ServerInfo.xUseLast = False
            ServerInfo.xUseOver = True
            Service.Start()
            Service.WaitForStatus(ServiceControllerStatus.Running, New TimeSpan(0, 0, 30))
            ' The first pass has the source present but a.txt blocked; the second names a source
            ' that does not exist. Each must report through a Form_MessageBox and leave the
            ' service running.
            For Each Missing As Boolean In {False, True}
                ServerInfo.xSource = If(Missing, Source & "-missing", Source)
                Answered.Clear()
                Click(NewMain(), "Button_Backup_Click_1")
                Assert.Contains("Form_MessageBox", Answered)
                Assert.Equal(ServiceControllerStatus.Running, Service.Status)
            Next
            ' b.txt is copied even though a.txt failed in the first pass.
            Assert.Equal("b", File.ReadAllText(Path.Combine(Target, "b.txt")))

            Service.Stop()
            Service.WaitForStatus(ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 30))
            Dim InUse As New TcpListener(Net.IPAddress.Any, ServerInfo.ExtendPort) ' the server cannot start again
            InUse.Start()
            Try
                Answered.Clear()
                Click(NewMain(), "Button_Backup_Click_1")
            Finally
                ' The listener is stopped in Finally so the port is freed even if the click
                ' throws.
                InUse.Stop()
            End Try
            Assert.Contains("Form_MessageBox", Answered)
            ' The server was stopped before this backup and could not take its port, so it is
            ' expected to stay stopped.
            Assert.Equal(ServiceControllerStatus.Stopped, Service.Status)
        End Sub)
    End Sub

    <Fact>
    Public Sub AutoStartWritesAndDeletesTheRunValues()
        OnUI(Sub()
            Initialize()
            Dim Main As Form_Main = NewMain()
            Main.AutoStartCheck.Checked = True
            Click(Main, "AutoStartCheck_Click")
            ' OpenSubKey opens the key read-only and gives Nothing if the key is absent, in which
            ' case GetValue would throw a NullReferenceException.
            Assert.NotNull(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Run).GetValue("LanlenixTogetherServer"))
            Assert.NotNull(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Run).GetValue("TdriveServer"))
            Main.AutoStartCheck.Checked = False
            Click(Main, "AutoStartCheck_Click")
            Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Run).GetValue("LanlenixTogetherServer"))
            Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Run).GetValue("TdriveServer"))
        End Sub)
    End Sub

    <Fact>
    Public Sub NoUpdateWhenTheServedVersionEqualsMyver()
        OnUI(Sub()
            File.Delete(Log)
            Click(NewMain(), "서버업데이트")
            ' With no names, All over an empty array is True, so Launched returns the current log
            ' text on its first read without waiting.
            Assert.DoesNotContain("TogetherServerUpdater2.exe", Launched())
        End Sub)
    End Sub
End Class
