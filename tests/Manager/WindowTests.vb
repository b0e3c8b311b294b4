Imports System.IO
Imports System.ServiceProcess
Imports Xunit

Public Class WindowTests
    <Fact>
    Public Sub OpensWithTheSavedSettingsAndLaunchesItsCompanions()
        OnUI(Sub()
                 ' Clears Log first so the launches checked below can only come from this form
                 ' opening.
                 File.Delete(Log)
                 WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "SchoolName", "새빛중학교")
                 Dim Main As Form_Main = NewMain()
                 Main.Show()
                 ' Lets the load handler and queued messages run before the controls are checked.
                 Application.DoEvents()
                 Assert.Equal("새빛중학교", Main.Tschool.Text)
                 Assert.Equal(18, Main.시도.Items.Count)
                 ' On a fresh start the test expects a database size of 0 MB, the stopped status
                 ' text and the start button enabled.
                 Assert.Equal("DB Size : 0 MB", Main.Label26.Text)
                 Assert.Equal("중지됨", Main.Label_Status.Text)
                 Assert.True(Main.sButton.Enabled)
                 Dim Launches As String = Launched("Lanlenix-T-Drive-server.exe", "T-Talk-Server.exe")
                 Assert.Contains("Lanlenix-T-Drive-server.exe", Launches)
                 Assert.Contains("T-Talk-Server.exe", Launches)
                 Main.Hide()
             End Sub)
    End Sub

    <Fact>
    Public Sub OnlyAFrameworkOf452OrLaterCountsAsInstalled()
        OnUI(Sub()
                 Dim Main As Form_Main = NewMain()
                 ' Each version is written in turn to the registry and checked; the first should
                 ' fail the 4.5.2 threshold named in the test, and the last write leaves the
                 ' machine's own value in place.
                 For Each Version As String In {"4.5.50938", "4.8.03761"} ' 4.5.1, then the machine's own
                     ' CreateSubKey opens the key for writing, creating it if missing; writing
                     ' under LocalMachine needs the rights to do so.
                     Using Full As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full")
                         Full.SetValue("Version", Version)
                     End Using
                     닷넷설치여부 = False
                     Click(Main, "GetVersionFromRegistry")
                     ' The expected result is the Boolean comparison itself: True only for the 4.8
                     ' value.
                     Assert.Equal(Version = "4.8.03761", 닷넷설치여부)
                 Next
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub ReinstallingLocalDbDownloadsItsInstaller()
        OnUI(Sub()
                 Dim Installer As String = Path.Combine(Application.StartupPath, "Server Data", "localdb.msi")
                 Directory.CreateDirectory(Path.GetDirectoryName(Installer)) ' as Form_Main_Load does at the start
                 ' Removes any earlier download so the byte comparison below can only pass on a
                 ' fresh fetch.
                 File.Delete(Installer)
                 Dim Main As Form_Main = NewMain()
                 Click(Main, "Button3_Click")
                 ' The downloaded installer must match, byte for byte, the file kept under
                 ' web\downloads.example\dbdata one folder above the startup path.
                 Assert.Equal(File.ReadAllBytes(Path.Combine(Application.StartupPath, "..", "web", "downloads.example", "dbdata", "SQLLocalDBx86.msi")), File.ReadAllBytes(Installer))
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub TheDownloadButtonsFetchAndStartTheirInstallers()
        OnUI(Sub()
                 Dim Folder As String = Path.Combine(Application.StartupPath, "Server Data")
                 Directory.CreateDirectory(Folder)
                 ' Removes both installers, InstallerLog and Log so the launch check sees only
                 ' what these two buttons start.
                 For Each Installer As String In {"localdb.msi", "NDP452-KB2901954-Web.exe", InstallerLog, Log}
                     File.Delete(Path.Combine(Folder, Installer))
                 Next
                 Dim Main As Form_Main = NewMain()
                 Click(Main, "Button4_Click")
                 Click(Main, "Button7_Click_1")
                 ' Between them the two buttons must start both installers, and neither may start
                 ' the updater.
                 Dim Launches As String = Launched("localdb.msi", "NDP452-KB2901954-Web.exe")
                 Assert.Contains("localdb.msi", Launches)
                 Assert.Contains("NDP452-KB2901954-Web.exe", Launches)
                 Assert.DoesNotContain("UpdateTogetherServer.exe", Launches)
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub StandbyShowsItsDialogAndResumesTheServerCheck()
        OnUI(Sub()
                 Initialize()
                 Dim Main As Form_Main = NewMain()
                 ' Cleared first so the dialog recorded below is the one Button16 shows.
                 Answered.Clear()
                 Click(Main, "Button16_Click")
                 Assert.Contains("Form_Keep", Answered)
                 ' After the dialog, Timer2 must be running again.
                 Assert.True(Main.Timer2.Enabled)
                 Main.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub TheScheduledBackupRunsOnItsDayAndMinuteOnly()
        OnUI(Sub()
                 Initialize()
                 Dim Source As String = Path.Combine(Path.GetTempPath, "schedule-source")
                 Directory.CreateDirectory(Source)
                 File.WriteAllText(Path.Combine(Source, "a.txt"), "a")
                 For Each Today As Boolean In {False, True}
                     Dim Target As String = Path.Combine(Path.GetTempPath, "schedule-" & Today.ToString)
                     If Directory.Exists(Target) Then Directory.Delete(Target, True)
                     Directory.CreateDirectory(Target)
                     Dim Moment As Date = Now
                     Dim Week() As Char = "0000000".ToCharArray
                     ' Today = True marks today's index, False the next day's. For a Wednesday
                     ' (DayOfWeek 3) that gives "0001000" and "0000100"; a Saturday (6) plus one
                     ' wraps by Mod 7 to index 0.
                     Week((Moment.DayOfWeek + If(Today, 0, 1)) Mod 7) = "1"c
                     With ServerInfo
                         .xSource = Source
                         .xBackup = Target
                         .xUseLast = False
                         .xUseOver = True
                         .xUseAuto = True
                         .xWeek = New String(Week)
                         ' Hour and minute are set to the current moment, so only the day decides
                         ' whether the tick runs the backup.
                         .xHour = Moment.Hour
                         .xMin = Moment.Minute
                     End With
                     Dim Main As Form_Main = NewMain()
                     Click(Main, "Timer3_Tick")
                     ' The backup copies a.txt only on the pass whose week string marks today.
                     Assert.Equal(Today, File.Exists(Path.Combine(Target, "a.txt")))
                     Main.Dispose()
                 Next
                 ' Auto backup is turned off again and the LanlenixTogetherServer service stopped;
                 ' WaitForStatus throws a TimeoutException if it isn't stopped within 30 seconds.
                 ServerInfo.xUseAuto = False
                 Dim Service As New ServiceController("LanlenixTogetherServer")
                 Service.Stop()
                 Service.WaitForStatus(ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 30))
             End Sub)
    End Sub
End Class
