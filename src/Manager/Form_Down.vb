Imports Microsoft.VisualBasic

''' <summary>
''' Form that shows download progress and either runs one of the installers on Form_Main or fetches
''' and launches an update executable, then closes.
''' </summary>
Public Class Form_Down
    ''' <summary>
    ''' Filled by 서버업데이트 with the text read from the remote address file, and used unchanged as the
    ''' download source.
    ''' </summary>
    Public DownUrl As String
    Private Sub FormDown_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.TopMost = True
    End Sub

    ''' <summary>
    ''' Reads the update address as plain text, downloads that file into the startup folder and
    ''' starts it. If the address cannot be read, it shows a message and ends the process at once
    ''' with End.
    ''' </summary>
    Private Sub 서버업데이트()
        If IO.Directory.Exists(Application.StartupPath & "\") = False Then
            IO.Directory.CreateDirectory(Application.StartupPath & "\")
        End If

        Dim DownClient As System.Net.WebClient = New System.Net.WebClient()
        Try
            DownUrl = DownClient.DownloadString("http://lanlenix.co.kr/together/updatesite_schoolserver.txt")
        Catch
            MsgBox("업데이트 주소를 확인할 수 없습니다. 업데이트를 종료합니다.")
            End
        End Try

        DownloaderLabel1.Text = "quarivio 투게더를 최신버전으로 업데이트 하고 있습니다.  "

        Try

            ' On success it pauses one second so the label can paint, starts the downloaded
            ' executable, clears TopMost and exits this application. Any failure also exits, with
            ' or without a message.
            If FileDownload(DownUrl, Application.StartupPath & ".\UpdateTogetherServer.exe") Then
                DownloaderLabel1.Text = "다운로드를 완료 했습니다. 이지에듀투게더를 업데이트 합니다. "
                Application.DoEvents()
                Threading.Thread.Sleep(1000)
                System.Diagnostics.Process.Start(Application.StartupPath & ".\UpdateTogetherServer.exe")
                Me.TopMost = False
                Application.DoEvents()
                Application.Exit()

            Else
                DownloaderLabel1.Text = "다운로드를 실패 했습니다. "
                MsgBox("다운로드를 실패 했습니다. ")
                Application.DoEvents()
                Application.Exit()
            End If

        Catch

            DownloaderLabel1.Text = "다운로드를 실패 했습니다."
            Application.DoEvents()
            Application.Exit()
        End Try

    End Sub

    ''' <summary>
    ''' DownName picks the work: the three named cases call the matching Form_Main routine, and
    ''' anything else runs the server update. Close is queued with BeginInvoke, so it runs only
    ''' after this Shown handler returns.
    ''' </summary>
    Private Sub FormDown_shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Select Case DownName
            Case "닷넷"
                Form_Main.닷넷프레임설치()
            Case "로컬디비"
                Form_Main.로컬디비설치()
            Case "디비"
                Form_Main.데이타설치()
            Case Else
                서버업데이트()
        End Select
        Me.BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub

    ''' <summary>
    ''' Creates or truncates the target file before any request is made, so a failed download can
    ''' leave an empty or partial file. Returns True only when the read loop reaches the end of the
    ''' stream.
    ''' </summary>
    Private Function FileDownload(ByVal URL As String, ByVal FileName As String) As Boolean
        Dim FileStream As IO.FileStream = Nothing
        Dim DownstreamStream As IO.Stream = Nothing
        Dim DownloadRequest As System.Net.HttpWebRequest
        Dim DownResponse As System.Net.HttpWebResponse
        Dim buffer(4095) As Byte
        Dim ReadLen As Integer
        Dim FileSize As Integer
        Dim CurSize As Integer
        Try

            FileStream = New IO.FileStream(FileName, IO.FileMode.Create)
            DownloaderLabel2.Text = "서버 접속중.."
            Application.DoEvents()
            Threading.Thread.Sleep(500)
            DownloadRequest = System.Net.WebRequest.Create(URL)
            DownloaderLabel2.Text = "정보 수신중.."
            Application.DoEvents()
            Threading.Thread.Sleep(500)
            DownResponse = DownloadRequest.GetResponse
            DownstreamStream = DownloadRequest.GetResponse.GetResponseStream()
            ' ContentLength is -1 when the server sends no length. The FileSize > 0 check then
            ' skips progress updates, and the label shows -1 as the total.
            FileSize = CInt(DownResponse.ContentLength)
            DownloaderLabel2.Text = "다운로드중.."
            Application.DoEvents()
            Threading.Thread.Sleep(500)

            Do
                ReadLen = DownstreamStream.Read(buffer, 0, 4096)
                FileStream.Write(buffer, 0, ReadLen)
                CurSize += ReadLen
                ' For example, 2048 of 8192 bytes gives 2048 / 8192 * 100 = 25.
                If FileSize > 0 Then Me.ProgressBar.Value = CInt(CurSize / FileSize * 100)
                Application.DoEvents()

                DownloaderLabel2.Text = CurSize & " / " & FileSize
            Loop Until ReadLen = 0
            DownloaderLabel2.Text = "다운로드 완료"
            Threading.Thread.Sleep(500)

            DownstreamStream.Close()
            FileStream.Close()
            FileDownload = True
        Catch
            ' Closes whichever streams were opened and reports False instead of rethrowing.
            If DownstreamStream IsNot Nothing Then DownstreamStream.Close()
            If FileStream IsNot Nothing Then FileStream.Close()
            DownloaderLabel2.Text = "다운로드 실패"
            Application.DoEvents()
            FileDownload = False
        End Try

    End Function


    Private Sub PictureBox_Title_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox_Title.MouseMove

        If e.Button = Windows.Forms.MouseButtons.Left Then

        End If
    End Sub

    Private Sub FormDown_Closed(sender As Object, e As EventArgs) Handles Me.Closed

    End Sub


    ''' <summary>
    ''' End stops the process immediately, without the usual form closing.
    ''' </summary>
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        End
    End Sub


End Class
