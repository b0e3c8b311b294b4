' Holds the server manager's shared state and helpers. Initialize loads settings from the registry
' into ServerInfo, sets the DES key that EncryptData and DecryptData use, raises thread-pool
' minimums and prepares the storage folder. StartA opens a TCP listener on the address typed in
' Form_Main and on port xPort. ReceiveA then hands each accepted socket to a new Class_File and
' re-arms the accept, rebuilding the listener after errors while IsService stays True. Initialize
' must run before StartA and before any decryption, because both depend on values it sets. The
' rest are window helpers: a region built from a bitmap, drag and resize, memory trimming, and
' modal message and question boxes.
Imports System.IO

Module Module_Main
    Public DownUrl As String
    Public DownName As String
    Public MessengerServerIP As String
    Public Check_OS As Long
    Public Check_db As Long
    Public 저장여부 As Boolean

    Public 닷넷설치여부 As Boolean = False
    Public 로컬디비설치여부 As Boolean = False
    Public 디비설치여부 As Boolean = False
    Public 서버재시작 As Boolean = False

    ''' <summary>
    ''' Listening socket shared by StartA, StopA and ReceiveA. ReceiveA runs on a thread-pool thread
    ''' and may replace it.
    ''' </summary>
    Public SocketA As System.Net.Sockets.Socket
    ''' <summary>
    ''' True while the listener should be running. StartA sets it only after bind, listen and the
    ''' first accept succeed, and ReceiveA reads it to decide whether to rebuild after an error.
    ''' </summary>
    Public IsService As Boolean
    Public Myver As Integer = 2401
    Public MyverDate As String = "업데이트일 : 2024-02-28"
    Public ThisVersionYear As String = "2024"
    Public xData As New Class_Data
    Public sqlUrl As String = "https://sql-host.example/"

    ''' <summary>
    ''' Filled by Initialize. Fields it does not read, such as KeepDayB and KeepDayC, keep their
    ''' default values.
    ''' </summary>
    Public ServerInfo As ServerInfoType

    ''' <summary>
    ''' Fallback values that Initialize passes when reading the ServicePort and ExtendPort registry
    ''' values.
    ''' </summary>
    Public Const ServicePort As Integer = 38000
    Public Const ExtendPort As Integer = 38001

    <Runtime.InteropServices.DllImport("user32", CharSet:=Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="SendMessageA")> _
    Private Function SendMessage(ByVal hWnd As Int32, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32
    End Function
    <Runtime.InteropServices.DllImport("user32", CharSet:=Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="ReleaseCapture")> _
    Private Function ReleaseCapture() As Int32
    End Function

    Public Structure ServerInfoType
        Dim ServicePort As Integer
        Dim ExtendPort As Integer
        Dim FileStorageFolder As String
        Dim ConnectionString As String
        Dim MessengerVersion As String '검증코드 생성
        Dim MessengerURL As String
        Dim ManagerID As String
        Dim ManagerPassword As String
        Dim SiteName As String
        Dim SchoolName As String
        Dim SidoName As String
        Dim IsResi As String
        Dim KeepDay As Integer '주소록 온라인상태유지기간
        Dim KeepDayB As Integer '대화내용 보관기간
        Dim KeepDayC As Integer '일정 보관기간
        Dim AutoStart As Boolean '자동시작

        Dim xSource As String '원본경로
        Dim xBackup As String '백업경로
        Dim xUseLast As Boolean '이전백업사용
        Dim xLastDay As Integer '이전백업기간
        Dim xUseOver As Boolean '용량제한백업
        Dim xUseAuto As Boolean '자동백업사용
        Dim xWeek As String '요일
        Dim xHour As Integer '시간
        Dim xMin As Integer '분

        Dim xPort As Integer
        Dim xFolder As String
        Dim xFolderB As String
        Dim xThrA As Integer
        Dim xThrB As Integer
        Dim ServerT As Boolean
        Dim ServerF As Boolean
    End Structure
    ''' <summary>
    ''' A single provider shared by EncryptData and DecryptData. Until Initialize assigns Key and
    ''' IV, it holds the provider's own generated key, so anything decrypted before then will not
    ''' match stored values.
    ''' </summary>
    Private DES As New System.Security.Cryptography.DESCryptoServiceProvider
    Private DESKey As Byte() = System.Text.Encoding.ASCII.GetBytes("ABCDEFGH")
    Public Sub Initialize()
        ' Key and IV are set before the registry reads below, because ManagerPassword is decrypted
        ' during them.
        DES.Key = DESKey
        DES.IV = DESKey

        With ServerInfo
            .ServicePort = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ServicePort", ServicePort)
            .ExtendPort = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ExtendPort", ExtendPort)
            .FileStorageFolder = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "FileStorage", "")
            .ConnectionString = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ConnectionString", "server=;database=;uid=;pwd=")
            .MessengerVersion = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "MessengerVersion", "")
            .MessengerURL = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "MessengerURL", "")
            ' ManagerID is fixed here. Only the password comes from the registry, stored encrypted
            ' and decoded with the key set above; a value that fails to decrypt leaves
            ' ManagerPassword empty.
            .ManagerID = "administrator"
            .ManagerPassword = DecryptData(ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ManagerPassword", ""))
            .SiteName = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "SiteName", "")
            .SchoolName = CType(ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "SchoolName", ""), String)
            .SidoName = CType(ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "SidoName", ""), String)
            .IsResi = CType(ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "IsResi", "현재상태: 미등록"), String)
            .KeepDay = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "KeepDay", 545)
            .AutoStart = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "AutoStart", True)

            ' The backup source is always the program folder, not a registry value.
            .xSource = Application.StartupPath
            .xBackup = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xBackup", "")
            .xUseLast = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xUseLast", False)
            .xLastDay = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xLastDay", 7)
            .xUseOver = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xUseOver", True)
            .xUseAuto = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xUseAuto", False)
            .xWeek = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xWeek", "1000000")
            .xHour = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xHour", 3)
            .xMin = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "xMin", 0)
            .ServerT = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ServerT", True)
            .ServerF = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ServerF", True)

            Dim xRoot As String
            ' The file service port is fixed at 38003 rather than read from the registry, and
            ' StartA binds to it.
            .xPort = 38003
            xRoot = Application.StartupPath
            ' Adds a trailing backslash only when it is missing, so "C:\App" and "C:\App\" both
            ' lead to "C:\App\파일관리서버자료실".
            If Mid(xRoot, Len(xRoot), 1) <> "\" Then xRoot = xRoot & "\"
            .xFolder = xRoot & "파일관리서버자료실"
            .xFolderB = xRoot & "파일관리서버자료실백업"

            ' The thread counts come from a different registry key from the other settings, and
            ' both fall back to 200.
            .xThrA = ReadRegKey("Software\LanlenixInfo\File Server", "xThrA", 200)
            .xThrB = ReadRegKey("Software\LanlenixInfo\File Server", "xThrB", 200)
        End With
        ' Raises the pool's minimum worker and I/O-completion threads, so callbacks get threads at
        ' once instead of waiting for the pool to add them gradually.
        Threading.ThreadPool.SetMinThreads(ServerInfo.xThrA, ServerInfo.xThrB)

        Try
            ' Renames a folder kept under the older name to the current name. If the rename
            ' throws, End terminates the application at once.
            If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & ".\개인자료실") Then
                My.Computer.FileSystem.RenameDirectory(Application.StartupPath & ".\개인자료실", "파일관리서버자료실")
            End If
        Catch
            End
        End Try
        Try
            ' Creating a folder that already exists is not an error, and any other failure is
            ' ignored here.
            My.Computer.FileSystem.CreateDirectory(ServerInfo.xFolder)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Encodes the text as UTF-8, encrypts it with the shared DES key and IV, and returns Base64.
    ''' FlushFinalBlock writes the padded last block before the buffer is read. Any exception
    ''' returns an empty string.
    ''' </summary>
    Public Function EncryptData(ByVal Data As String) As String
        Try
            Dim mStream As New System.IO.MemoryStream
            Dim cStream As New System.Security.Cryptography.CryptoStream(mStream, DES.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
            Dim sBuffer As Byte() = System.Text.Encoding.UTF8.GetBytes(Data)
            cStream.Write(sBuffer, 0, sBuffer.Length)
            cStream.FlushFinalBlock()
            cStream.Dispose()
            Return Convert.ToBase64String(mStream.ToArray)
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reverses EncryptData: Base64 to bytes, DES decryption into a memory stream, then UTF-8 text.
    ''' Any exception, such as on text that is not Base64, returns an empty string.
    ''' </summary>
    Public Function DecryptData(ByVal Data As String) As String
        Try
            Dim mStream As New System.IO.MemoryStream
            Dim cStream As New System.Security.Cryptography.CryptoStream(mStream, DES.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
            Dim sBuffer As Byte() = Convert.FromBase64String(Data)
            cStream.Write(sBuffer, 0, sBuffer.Length)
            cStream.FlushFinalBlock()
            cStream.Dispose()
            ' GetBuffer returns the stream's whole internal buffer, which can be longer than the
            ' decrypted data. The unused zero bytes decode to null characters and are stripped,
            ' which also removes any null characters that were in the original text.
            Return Replace(System.Text.Encoding.UTF8.GetString(mStream.GetBuffer), vbNullChar, "", 1)
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' ReleaseCapture comes first so the control no longer holds the mouse when the message is
    ''' sent. SendMessage is synchronous and returns only once the window has processed the message.
    ''' </summary>
    Public Sub ControlResize(ByVal Handle As Int32)
        ReleaseCapture()
        SendMessage(Handle, &HA1I, &H11I, &H0I)
    End Sub

    ''' <summary>
    ''' Same sequence as ControlResize, with a different wParam.
    ''' </summary>
    Public Sub ControlDrag(ByVal Handle As Int32)
        ReleaseCapture()
        SendMessage(Handle, &HA1, &H2, &H0)
    End Sub

    ''' <summary>
    ''' Scans each row left to right and turns every run of pixels not equal to the key colour
    ''' (magenta, or white when IsWhite is True) into a one-pixel-high rectangle added to the
    ''' region. For a 5-pixel row T O O T O, the run starting at X=1 closes at X=3 with width 2. The
    ''' run starting at X=4 is closed by the end-of-row check with width 5-4=1.
    ''' </summary>
    Public Function GetRegion(ByVal Image As Bitmap, Optional ByVal IsWhite As Boolean = False) As Region
        Dim RGN As New Region
        Dim TMP As New Rectangle(0, 0, 0, 0)

        Dim IsMemory As Boolean = False
        Dim X As Integer = 0
        Dim Y As Integer = 0
        Dim TransparentColor As Color

        ' A missing bitmap gives Nothing, while a bitmap that is fully the key colour gives an
        ' empty region.
        If Image Is Nothing Then Return Nothing

        If IsWhite = True Then
            TransparentColor = Color.FromArgb(255, 255, 255)
        Else
            TransparentColor = Color.FromArgb(255, 0, 255)
        End If

        RGN.MakeEmpty()

        While Y <> Image.Height
            X = 0
            While X <> Image.Width
                If IsMemory = False Then
                    ' Colour equality here compares the full ARGB value, so a key-coloured pixel
                    ' with a different alpha counts as opaque.
                    If Image.GetPixel(X, Y) <> TransparentColor Then
                        IsMemory = True
                        TMP.X = X
                        TMP.Y = Y
                        TMP.Height = 1
                    End If
                Else
                    If Image.GetPixel(X, Y) = TransparentColor Then
                        IsMemory = False
                        TMP.Width = X - TMP.X
                        RGN.Union(TMP)
                    End If
                End If
                X += 1
            End While
            ' Closes a run still open at the right edge; without this step, opaque pixels touching
            ' that edge would be left out.
            If IsMemory = True Then
                IsMemory = False
                TMP.Width = Image.Width - TMP.X
                RGN.Union(TMP)
            End If
            Y += 1
        End While
        Return RGN
    End Function
    ''' <summary>
    ''' Forces a full collection and lets finalizers finish. It then passes -1 for both sizes to
    ''' SetProcessWorkingSetSize, which asks Windows to trim as many pages as it can from the
    ''' working set. Errors are ignored.
    ''' </summary>
    Public Sub ReduceMemory()
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Dim Process As Diagnostics.Process = Diagnostics.Process.GetCurrentProcess
            SetProcessWorkingSetSize(Process.Handle, -1, -1)
        Catch
        End Try
    End Sub
    <Runtime.InteropServices.DllImport("kernel32.dll", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Private Function SetProcessWorkingSetSize(ByVal procHandle As System.IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Prompt is split on the two literal characters \n, not on a newline. For example, "A\nB\nC"
    ''' puts A on the first label and B on the second, and C is not shown.
    ''' </summary>
    Public Sub ShowMessageBox(ByVal OwnerWindow As Form, ByVal Title As String, ByVal Prompt As String, ByVal Description As String, Optional ByVal CloseFlag As Boolean = True)
        '메세지박스용
        Dim MSG As New Form_MessageBox

        With MSG
            .AutoCloseFlag = CloseFlag

            .Text = Title
            .Label_Title.Text = Title
            Dim Descriptionitem() As String = Split(Prompt, "\n")
            If Descriptionitem.Length = 1 Then
                .Description_Label1.Text = Descriptionitem(0)
                .Description_Label2.Text = ""
            Else
                .Description_Label1.Text = Descriptionitem(0)
                .Description_Label2.Text = Descriptionitem(1)
            End If

            .ShowDialog(OwnerWindow)
        End With
    End Sub

    ''' <summary>
    ''' Splits the prompt the same way as ShowMessageBox, and ExFlag picks the other pair of button
    ''' captions. The caller blocks until the dialog closes and then gets the form's Result.
    ''' </summary>
    Public Function ShowQuestionBox(ByVal Title As String, ByVal Prompt As String, Optional ByVal ExFlag As Boolean = False) As Boolean
        Dim QUESTION As New Form_QuetionBox

        With QUESTION
            .Text = Title
            .Label_Title.Text = Title

            Dim Descriptionitem() As String = Split(Prompt, "\n")
            If Descriptionitem.Length = 1 Then
                .Description_Label1.Text = Descriptionitem(0)
                .Description_Label2.Text = ""
            Else
                .Description_Label1.Text = Descriptionitem(0)
                .Description_Label2.Text = Descriptionitem(1)
            End If

            If ExFlag = True Then
                .Ok_Button.Text = "저장"
                .Close_Button.Text = "저장안함"
            Else
                .Ok_Button.Text = "예"
                .Close_Button.Text = "취소"
            End If

            .ShowDialog()

            Return .Result
        End With
    End Function

    Public Sub StartA()
        Try
            ' Calling StartA while already listening does nothing.
            If IsService Then Exit Sub
            SocketA = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
            ' An entry in the Form_Main text box that is not a valid IP makes Parse throw, and the
            ' error text is shown in a message box.
            SocketA.Bind(New System.Net.IPEndPoint(System.Net.IPAddress.Parse(Form_Main.ipTextBox.Text), ServerInfo.xPort))
            ' Integer.MaxValue asks for the largest pending-connection queue, which the system
            ' caps at its own limit.
            SocketA.Listen(Integer.MaxValue)
            SocketA.BeginAccept(New AsyncCallback(AddressOf ReceiveA), Nothing)

            ' Set last, so any failure above leaves IsService False and a later StartA can retry.
            IsService = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the socket ends the pending BeginAccept, whose callback then runs and, with IsService
    ''' already False, does not listen again.
    ''' </summary>
    Public Sub StopA()
        IsService = False

        If SocketA IsNot Nothing Then
            SocketA.Close()
            SocketA = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. Each accepted socket goes to a new Class_File that this module
    ''' keeps no reference to, and BeginAccept is re-armed, so one accept is pending at a time.
    ''' </summary>
    Private Sub ReceiveA(ByVal ar As IAsyncResult)
        Try
            Dim accepted As System.Net.Sockets.Socket = SocketA.EndAccept(ar)
            Dim xfile As New Class_File(accepted)
            ' Re-arming comes after Class_File is built, so an exception from its constructor
            ' skips this line and leads to the rebuild below.
            SocketA.BeginAccept(New AsyncCallback(AddressOf ReceiveA), Nothing)
        Catch
            ' After StopA, EndAccept fails on the closed or cleared socket, and this line exits
            ' without listening again.
            If Not IsService Then Exit Sub
            If SocketA IsNot Nothing Then
                SocketA.Close()
                SocketA = Nothing
            End If
            ' Rebuilds the listener on the same address and port. If that also fails, IsService
            ' drops to False so StartA can be called again.
            Try
                SocketA = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
                SocketA.Bind(New System.Net.IPEndPoint(System.Net.IPAddress.Parse(Form_Main.ipTextBox.Text), ServerInfo.xPort))
                SocketA.Listen(Integer.MaxValue)
                SocketA.BeginAccept(New AsyncCallback(AddressOf ReceiveA), Nothing)
            Catch
                IsService = False
            End Try
        End Try
    End Sub
End Module
