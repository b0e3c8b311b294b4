' When shown, the form stops a Windows service, copies the tree under ServerInfo.xSource into
' ServerInfo.xBackup, restarts the service and closes itself. ProcessFile recurses through
' folders, mirrors each path under the backup root and reports progress through labels and the
' sliding Panel_02. The form fields xTotal, xCurrent and xFail carry the file count, the running
' position and the error tally across the recursion. Files can be limited to recent writes
' (xUseLast, xLastDay), and xUseOver decides whether existing targets are overwritten.
Imports System.IO
Imports System.ServiceProcess

Public Class Form_Backup

    Private Sub Form_Backup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call ReduceMemory()
        MyBase.Dispose()
    End Sub
    ''' <summary>
    ''' One handler draws a solid dim gray border around the client area of whichever panel raised
    ''' Paint.
    ''' </summary>
    Private Sub Panel_Paint(sender As Object, e As PaintEventArgs) Handles Panel_01.Paint
        Dim mGraphic As Graphics = sender.CreateGraphics()
        ControlPaint.DrawBorder(mGraphic, sender.ClientRectangle, Color.DimGray, ButtonBorderStyle.Solid)
        mGraphic.Dispose()
    End Sub
    Private Sub Label_Title_MouseMove(sender As Object, e As MouseEventArgs) Handles Label_Title.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then Call ControlDrag(Me.Handle)
    End Sub
    Private Sub Panel_Title_MouseMove(sender As Object, e As MouseEventArgs) Handles Panel_Title.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then Call ControlDrag(Me.Handle)
    End Sub

    Private Sub Form_Backup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The bar starts fully off to the left and is slid right by ProcessFile as files are
        ' counted.
        Panel_02.Left = -390
    End Sub

    Private Sub Form_Backup_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' All work runs on the UI thread, so DoEvents is what lets each label change repaint.
        Application.DoEvents()
        Label_04.Text = "서버 서비스 정지 준비"
        Application.DoEvents()

        Label_00.Text = ServerInfo.SchoolName

        Label_04.Text = "서버 서비스 정지"
        Application.DoEvents()
        ' The service is stopped before copying and started again afterwards. Each step waits up
        ' to 30 seconds. Files are copied only once the service has stopped, and what fails is told.
        xFail = 0
        If ServiceStop("LanlenixTogetherServer") Then
            Label_04.Text = "파일 백업 준비"
            Application.DoEvents()
            Try
                ' If counting throws, for example on an unreadable folder, nothing is copied and
                ' one failure is recorded.
                xTotal = GetCount(ServerInfo.xSource)
                xCurrent = 0
                ProcessFile(ServerInfo.xSource)
            Catch
                xFail += 1
            End Try
            If xFail > 0 Then ShowMessageBox(Me, "알림", "백업하지 못한 파일이 있습니다.", "", True)
        Else
            xFail += 1
            ShowMessageBox(Me, "알림", "서버 서비스를 정지하지 못해 백업하지 않았습니다.", "", True)
        End If

        Label_04.Text = "서버 서비스 시작"
        Application.DoEvents()
        ' The restart is tried even when stopping failed or copying had errors.
        If ServiceStart("LanlenixTogetherServer") = False Then ShowMessageBox(Me, "알림", "서버 서비스를 시작하지 못했습니다.", "", True)

        If xFail = 0 Then Label_04.Text = "백업을 완료했습니다."
        ' Closing is posted to run after the Shown handler returns rather than inside it.
        Me.BeginInvoke(New MethodInvoker(AddressOf Close))

    End Sub

    Private xTotal As Integer
    Private xCurrent As Integer
    Private xFail As Integer

    Private Sub ProcessFile(ByVal Path As String)
        For Each aFile As String In Directory.GetFiles(Path)
            ' Source "C:\Data" and file "C:\Data\a\b.txt" give Mid from position 8, "\a\b.txt",
            ' appended to the backup root.
            Dim destFile As String = ServerInfo.xBackup & Mid(aFile, Len(ServerInfo.xSource) + 1)
            ' The count rises for every file, copied or skipped, so it ends equal to the total
            ' from GetCount.
            xCurrent += 1

            Label_04.Text = "서버 파일 복사중"
            Label_06.Text = Mid(aFile, InStrRev(aFile, "\") + 1)
            Label_07.Text = Format(xCurrent, "#,##0") & " / " & Format(xTotal, "#,##0")
            ' The division is floating point: 50 of 200 gives -390 + 97.5 = -292.5, which the
            ' Integer property rounds to -292.
            Panel_02.Left = (-390) + ((xCurrent / xTotal) * 390)
            Application.DoEvents()

            Try
                If ServerInfo.xUseLast Then
                    Dim fi As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(aFile)
                    Dim theDate As System.DateTime = fi.LastWriteTime
                    ' DateDiff counts day boundaries crossed, so a file written late yesterday
                    ' gives 1 and is copied when xLastDay is 1 or more.
                    Dim CompareDate As Integer = DateDiff(DateInterval.Day, theDate, Now)
                    If CompareDate <= ServerInfo.xLastDay Then My.Computer.FileSystem.CopyFile(aFile, destFile, ServerInfo.xUseOver)
                Else
                    My.Computer.FileSystem.CopyFile(aFile, destFile, ServerInfo.xUseOver)
                End If
            Catch
                xFail += 1
            End Try


        Next

        If Directory.GetDirectories(Path).Length > 0 Then
            For Each aDir As String In Directory.GetDirectories(Path)
                Dim destDir As String = ServerInfo.xBackup & Mid(aDir, Len(ServerInfo.xSource) + 1)
                Try
                    ' Each target folder is made before its contents are copied; a failure is
                    ' counted but the recursion still descends.
                    My.Computer.FileSystem.CreateDirectory(destDir)
                Catch
                    xFail += 1
                End Try

                ProcessFile(aDir)
            Next
        End If
    End Sub

    Private Function ServiceStart(ByVal Name As String) As Boolean
        Dim ManagedService As New ServiceController(Name)
        Try
            ' Only a stopped service is started; any other state counts as success, and a wait
            ' that exceeds 30 seconds throws and returns False.
            If ManagedService.Status = ServiceControllerStatus.Stopped Then
                ManagedService.Start()
                ManagedService.WaitForStatus(ServiceControllerStatus.Running, New TimeSpan(0, 0, 30))
            End If
            ServiceStart = True
        Catch
            ServiceStart = False
        End Try
        ManagedService.Dispose()
    End Function
    ''' <summary>
    ''' False only when a running service did not stop.
    ''' </summary>
    Private Function ServiceStop(ByVal Name As String) As Boolean
        Dim ManagedService As New ServiceController(Name)
        ServiceStop = True
        Try
            ' A service in any state other than Running is left alone and reported as stopped.
            If ManagedService.Status = ServiceControllerStatus.Running Then
                ServiceStop = False
                ManagedService.Stop()
                ManagedService.WaitForStatus(ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 30))
                ServiceStop = True
            End If
        Catch
        End Try
        ManagedService.Dispose()
    End Function

    Public Function GetCount(ByVal Folder As String) As Long
        Dim DirInfo As New DirectoryInfo(Folder)
        ' Every file in every subfolder is counted, including those the date filter will later
        ' skip.
        Dim Files As FileInfo() = DirInfo.GetFiles("*.*", SearchOption.AllDirectories)

        Return Files.Length
    End Function

    Private Sub Button_01_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
End Class
