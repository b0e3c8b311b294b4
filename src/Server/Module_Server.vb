Imports System.Net
Imports System.Net.Sockets
Imports System.Configuration.Install
Imports System.ServiceProcess
Imports System.Runtime.InteropServices.Marshal
Imports System.Timers
Imports System.Threading

Public Module Module_Server
    ''' <summary>
    ''' Entry point for both installing the program as a Windows service and running it. The first
    ''' argument is lower-cased, so "-INSTALL" and "-install" both match. With no arguments the
    ''' empty string falls through to Case Else, and the service runs. The installer is handed this
    ''' executable's own path; "/u" switches it to uninstall. Any exception is printed to the
    ''' console rather than rethrown, so a failed install from a command prompt shows its message
    ''' and exits normally.
    ''' </summary>
    Public Sub Main(ByVal Args() As String)
        Dim Location As String = Reflection.Assembly.GetExecutingAssembly.Location
        Try
            Select Case LCase(If(Args.Length > 0, Args(0), ""))
                Case "-install"
                    ManagedInstallerClass.InstallHelper(New String() {Location})
                Case "-uninstall"
                    ManagedInstallerClass.InstallHelper(New String() {"/u", Location})
                Case Else
                    ' ServiceBase.Run blocks until the service control manager stops the service.
                    ServiceBase.Run(New Class_Service)
            End Select
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Holds the settings that InitializeService loads from the registry. The port fields start
    ''' from the ServicePort and ExtendPort constants but may differ from them. The three KeepDay
    ''' fields are retention periods in days that MemoDel reads again each night.
    ''' </summary>
    Public Structure ServerInfoType
        Public ServicePort As Integer
        Public ExtendPort As Integer
        Public FileStorageFolder As String
        Public FileStorageFolder1 As String
        Public ConnectionString As String
        Public MessengerVersion As String
        Public MessengerURL As String
        Public ManagerID As String
        Public ManagerPassword As String
        Public SiteName As String
        ''' <summary>
        ''' KeepDay applies to memo rows and memo folders under FileStorageFolder. KeepDayB applies
        ''' to subfolders of FileStorageFolder1, and KeepDayC to files directly inside it. A value
        ''' of 0 or less turns that cleanup off.
        ''' </summary>
        Public KeepDay As Integer
        Public KeepDayB As Integer
        Public KeepDayC As Integer
    End Structure

    ''' <summary>
    ''' StopService sets these to Nothing before closing them. The accept callbacks rebuild a
    ''' listener only while the field is still set, so a deliberate stop does not bring the listener
    ''' back.
    ''' </summary>
    Private MainSocket As Socket
    Private ExtendSocket As Socket
    Private ServerProcess As Class_Process
    ''' <summary>
    ''' DatabaseTimer is one-shot (AutoReset False), and DatabaseProcess re-enables it when it
    ''' finishes, so two runs never overlap. MemoDelTimer repeats on its own.
    ''' </summary>
    Private DatabaseTimer As New Timers.Timer
    Private MemoDelTimer As New Timers.Timer

    ''' <summary>
    ''' Pairs the connection object that received a request with the raw request text. Characters 3
    ''' and 4 of ProcessBuffer pick the handler in the ReceiveThread loops.
    ''' </summary>
    Public Structure ProcessInfoType
        Dim ProcessClass As Class_User
        Dim ProcessBuffer As String
    End Structure
    ''' <summary>
    ''' There are four groups, each made of a queue, an event, a worker thread and a Class_Crypt
    ''' instance. Code that adds work must enqueue while holding SyncLock on that queue and then Set
    ''' the matching event, because the worker only wakes on the event. Crypt1 also decrypts the
    ''' manager password at startup, and Crypt2 encrypts the memo alarms sent by SendMemo.
    ''' </summary>
    Public ProcessQueue1 As New Queue(Of ProcessInfoType)
    Public ProcessEvent1 As New ManualResetEvent(False)
    Private EventThread1 As Thread
    Public Crypt1 As New Class_Crypt
    Public ProcessQueue2 As New Queue(Of ProcessInfoType)
    Public ProcessEvent2 As New ManualResetEvent(False)
    Private EventThread2 As Thread
    Public Crypt2 As New Class_Crypt
    Public ProcessQueue3 As New Queue(Of ProcessInfoType)
    Public ProcessEvent3 As New ManualResetEvent(False)
    Private EventThread3 As Thread
    Public Crypt3 As New Class_Crypt
    Public ProcessQueue4 As New Queue(Of ProcessInfoType)
    Public ProcessEvent4 As New ManualResetEvent(False)
    Private EventThread4 As Thread
    Public Crypt4 As New Class_Crypt


    Public ServerName As String = String.Empty

    Public ServerInfo As ServerInfoType
    ''' <summary>
    ''' These are only the defaults used when the registry has no port values. The live ports are in
    ''' ServerInfo.ServicePort and ServerInfo.ExtendPort.
    ''' </summary>
    Public Const ServicePort As Integer = 38000
    Public Const ExtendPort As Integer = 38001
    ''' <summary>
    ''' These control characters act as field separators. STX joins the fields of a memo alarm and
    ''' separates plan file names in ConvertFile. ETX separates destination IDs and memo file
    ''' entries.
    ''' </summary>
    Public Const vbSTX As String = Chr(2)
    Public Const vbETX As String = Chr(3)
    Public Const vbEOT As String = Chr(4)
    ''' <summary>
    ''' UserClassList is keyed by user ID, which SendMemo uses to find online recipients, and it is
    ''' locked on the dictionary itself while in use. All three dictionaries are created in
    ''' InitializeService, so that must run before StartService or StopService touches them.
    ''' </summary>
    Public UserClassList As Dictionary(Of String, Class_User)
    Public MemoClassList As Dictionary(Of String, Class_Memo)
    Public ExtendClassList As Dictionary(Of String, Class_Extend)

    Public DocUser As New Dictionary(Of String, ArrayList)
    ''' <summary>
    ''' MaxA is set by ReadMax when the service starts and is never below 10000 after a successful
    ''' read. It stays 0 until then.
    ''' </summary>
    Public MaxA As Integer
    Public MaxB As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Loads the configuration and builds the shared objects. It must run once before StartService,
    ''' since ServerProcess, the client dictionaries and the timer handlers are all set up here. A
    ''' second call would attach the Elapsed handlers again, and every tick would then run them
    ''' twice. All values come from the same registry key, each with its own default when the value
    ''' is absent.
    ''' </summary>
    Public Sub InitializeService()
        With ServerInfo
            .ServicePort = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ServicePort", ServicePort)
            .ExtendPort = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ExtendPort", ExtendPort)
            .FileStorageFolder = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "FileStorage", My.Application.Info.DirectoryPath & ".\Server Data")
            .ConnectionString = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ConnectionString", "server=;database=;uid=;pwd=")
            .MessengerVersion = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "MessengerVersion", "")
            .MessengerURL = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "MessengerURL", "")
            .ManagerID = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ManagerID", "")
            ' The registry holds the manager password encrypted, and Crypt1 turns it back into
            ' plain text for ServerInfo.
            .ManagerPassword = Crypt1.DecryptData(ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "ManagerPassword", ""))
            .SiteName = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "SiteName", "")
            ' MemoDel reads KeepDay again every night with a default of 30, so this default of 15
            ' holds only until the first nightly cleanup.
            .KeepDay = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "KeepDay", 15)
        End With

        ' The connection string read from the registry above is replaced here. The database
        ' actually used is the LocalDB instance with the .mdf file in the application folder
        ' attached, using Windows integrated security.
        ServerInfo.ConnectionString = "Data Source = (localdb)\MSSQLLocalDB;Integrated Security=SSPI;AttachDbFileName=" & My.Application.Info.DirectoryPath & "\LanlenixMessenger.mdf"
        ' This folder is fixed beside the executable and is not read from the registry. MemoDel
        ' prunes it, and ConvertFile moves plan files into subfolders of it.
        ServerInfo.FileStorageFolder1 = My.Application.Info.DirectoryPath & "\함께만드는문서"

        AddHandler DatabaseTimer.Elapsed, AddressOf DatabaseProcess
        ' After StartService enables it, the first reserved-memo pass runs one minute later; after
        ' that each pass starts one minute after the previous one ends.
        DatabaseTimer.Interval = 60 * 1000
        DatabaseTimer.AutoReset = False

        AddHandler MemoDelTimer.Elapsed, AddressOf MemoDel
        ' A 50-second period guarantees at least one tick during each 00:00 minute, which MemoDel
        ' checks for. A tick can also land twice in that minute. Ticks at 23:59:40 and 00:00:30
        ' give one cleanup, while ticks at 00:00:02 and 00:00:52 give two.
        MemoDelTimer.Interval = 50000
        MemoDelTimer.AutoReset = True

        ServerProcess = New Class_Process
        UserClassList = New Dictionary(Of String, Class_User)
        MemoClassList = New Dictionary(Of String, Class_Memo)
        ExtendClassList = New Dictionary(Of String, Class_Extend)
    End Sub
    ''' <summary>
    ''' Brings the service up in a fixed order. Storage folders are created and every user is marked
    ''' logged out before any client can connect. Then both listeners start, the four worker threads
    ''' start, the timers start, and finally MaxA is read and missing tables are created. If any
    ''' step throws, StopService undoes whatever has started, and the exception is rethrown so the
    ''' caller sees the start fail.
    ''' </summary>
    Public Sub StartService()
        Try
            ServerProcess.ProcessCreateFolder()
            ServerProcess.ProcessAllLogout()

            MainSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            MainSocket.Bind(New IPEndPoint(IPAddress.Any, ServerInfo.ServicePort))
            ' The backlog asked for is the largest possible value; the operating system limits it
            ' to its own maximum.
            MainSocket.Listen(Integer.MaxValue)
            ' Only one accept is pending at a time. Each completion callback posts the next one,
            ' which keeps the listener accepting.
            MainSocket.BeginAccept(AddressOf MainAcceptComplete, Nothing)

            ExtendSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ExtendSocket.Bind(New IPEndPoint(IPAddress.Any, ServerInfo.ExtendPort))
            ExtendSocket.Listen(Integer.MaxValue)
            ExtendSocket.BeginAccept(AddressOf ExtendAcceptComplete, Nothing)

            ' The worker threads are background threads, so they never keep the process alive by
            ' themselves.
            EventThread1 = New Thread(AddressOf ReceiveThread1)
            EventThread1.IsBackground = True
            EventThread1.Start()

            EventThread2 = New Thread(AddressOf ReceiveThread2)
            EventThread2.IsBackground = True
            EventThread2.Start()

            EventThread3 = New Thread(AddressOf ReceiveThread3)
            EventThread3.IsBackground = True
            EventThread3.Start()

            EventThread4 = New Thread(AddressOf ReceiveThread4)
            EventThread4.IsBackground = True
            EventThread4.Start()

            DatabaseTimer.Enabled = True
            MemoDelTimer.Enabled = True

            ReadMax()
            CreateTable()
            CreateTableB()
        Catch
            StopService()
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets MaxA to the largest F1 in FileA, with a floor of 10000. Val turns an empty or
    ''' non-numeric result, such as the one from an empty table, into 0, which is then raised to
    ''' 10000. A maximum of 9500 gives 10000, and a maximum of 12345 stays 12345. If Connect fails,
    ''' MaxA keeps its earlier value.
    ''' </summary>
    Private Sub ReadMax()
        Dim SqlCommand As New Class_Database

        If SqlCommand.Connect Then
            SqlCommand.Close()
            MaxA = Val(SqlCommand.ExecuteCount("Select Max(F1) From FileA"))
            If MaxA < 10000 Then
                MaxA = 10000
            End If

            SqlCommand.Close()
        End If

        SqlCommand.Close()
        SqlCommand.Disconnect()
        SqlCommand = Nothing
    End Sub
    ''' <summary>
    ''' Sends reserved memos whose time has come. Each due row in FileC goes through SendMemo, and
    ''' only rows it reports as sent are deleted afterwards. Failed rows stay in place and are tried
    ''' again on the next pass. The timer is turned back on at the very end, so the next pass starts
    ''' one minute after this one finishes.
    ''' </summary>
    Private Sub DatabaseProcess(ByVal source As System.Object, ByVal e As ElapsedEventArgs)
        Dim SqlCommand As New Class_Database
        ' The cutoff is the current minute with seconds "00". At 14:05:37 the cutoff ends in
        ' "140500", so a row stamped up to 14:05:00 is sent, and one stamped 14:05:30 waits for
        ' the next pass.
        Dim Sql As String = "Select ID, F2, F3, F4, F22, F6, F23, F8, F25 From FileC Where F24 <= " & Format(Now, "yyyyMMddHHmm") & "00"
        Dim DeleteList As New ArrayList

        If SqlCommand.Connect Then
            If SqlCommand.ExecuteRead(Sql) Then
                Do While SqlCommand.ReadNext
                    ' Columns 1 to 8 of the query map in order onto SendMemo's parameters: ID,
                    ' sender, title, data, font, destinations, file name and L5. Column 0 is the
                    ' FileC row ID that is later deleted.
                    If SendMemo(SqlCommand.Read(1), SqlCommand.Read(2), SqlCommand.Read(3), SqlCommand.Read(4), SqlCommand.Read(5), SqlCommand.Read(6), SqlCommand.Read(7), SqlCommand.Read(8)) Then
                        DeleteList.Add(SqlCommand.Read(0))
                    End If
                Loop
            End If
        End If

        ' The deletes run only after the read loop has ended and Close has been called, so no row
        ' is removed while its result set is still being walked.
        SqlCommand.Close()

        For Each DeleteID As String In DeleteList
            SqlCommand.Execute("Delete From FileC Where ID = " & DeleteID)
        Next

        SqlCommand.Close()
        SqlCommand.Disconnect()
        SqlCommand = Nothing
        DatabaseTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Runs the nightly cleanup when a tick falls in the 00:00 minute; all other ticks do nothing.
    ''' Retention settings are read from the registry each night, so changes take effect without a
    ''' restart. Memo rows and memo folders follow KeepDay, and TB_Log keeps six months. Document
    ''' folders and files follow KeepDayB and KeepDayC, and their cleanup runs even when the
    ''' database connection fails.
    ''' </summary>
    Private Sub MemoDel(ByVal source As System.Object, ByVal e As ElapsedEventArgs)
        Dim LogMsg As String
        Dim SqlCommand As Class_Database
        ' The check uses only hours and minutes, so whichever tick lands in 00:00 triggers the
        ' work.
        If Format(Now, "HHmm") = "0000" Then
            LogMsg = "[" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "] DB 삭제시작"
            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & ".\Log.Txt", LogMsg & vbCrLf, True)

            SqlCommand = New Class_Database
            If SqlCommand.Connect Then
                ServerInfo.KeepDay = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "KeepDay", 30)
                If ServerInfo.KeepDay > 0 Then
                    LogMsg = "[" & Format(Now, "yyyy/MM/dd HH:mm:ss") & "] DB 삭제실행 (보존일자:" & ServerInfo.KeepDay & ")"
                    My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & ".\Log.Txt", LogMsg & vbCrLf, True)

                    ' The cutoff is midnight KeepDay days back, as 14 digits. Both the cutoff and
                    ' the MemoDate values SendMemo writes are fixed-width yyyyMMddHHmmss strings,
                    ' so the string comparison in SQL matches time order.
                    Dim DelDate As String = Format(DateAdd(DateInterval.Day, -ServerInfo.KeepDay, Now), "yyyyMMdd000000")

                    SqlCommand.Execute("Delete From TB_GetMemoBox Where MemoDate < '" & DelDate & "'")
                    SqlCommand.Close()
                    SqlCommand.Execute("Delete From TB_SendDetailMemoBox Where MemoDate < '" & DelDate & "'")
                    SqlCommand.Close()
                    SqlCommand.Execute("Delete From TB_SendMemoBox Where MemoDate < '" & DelDate & "'")
                    SqlCommand.Close()

                    ' A folder is removed when its creation time, in the same 14-digit format,
                    ' sorts before the cutoff. Each folder has its own Try, so one that cannot be
                    ' deleted does not stop the rest.
                    For Each sdfolder As String In System.IO.Directory.EnumerateDirectories(ServerInfo.FileStorageFolder)
                        Try
                            If Format(New System.IO.DirectoryInfo(sdfolder).CreationTime, "yyyyMMddHHmmss") < DelDate Then
                                My.Computer.FileSystem.DeleteDirectory(sdfolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                            End If
                        Catch
                        End Try
                    Next
                End If

                ' TB_Log always keeps six calendar months, whatever KeepDay is, but it is pruned
                ' only when Connect succeeds.
                Dim DelDate2 As String = Format(DateAdd(DateInterval.Month, -6, Now), "yyyyMMdd000000")
                SqlCommand.Execute("Delete From TB_Log Where xDate < '" & DelDate2 & "'")
                SqlCommand.Close()
            End If
            ' Disconnect sits outside the If, so it also runs when Connect returned False.
            SqlCommand.Disconnect()
            SqlCommand = Nothing


            ' The default is 730 days. Only subfolders of FileStorageFolder1 are checked here, and
            ' loose files are handled by the next block.
            ServerInfo.KeepDayB = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "KeepDayB", 730)
            If ServerInfo.KeepDayB > 0 Then
                Dim DelDate As String = Format(DateAdd(DateInterval.Day, -ServerInfo.KeepDayB, Now), "yyyyMMdd000000")

                For Each sdfolder As String In System.IO.Directory.EnumerateDirectories(ServerInfo.FileStorageFolder1)
                    Try
                        If Format(New System.IO.DirectoryInfo(sdfolder).CreationTime, "yyyyMMddHHmmss") < DelDate Then
                            My.Computer.FileSystem.DeleteDirectory(sdfolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        End If
                    Catch
                    End Try
                Next
            End If

            ServerInfo.KeepDayC = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "KeepDayC", 730)
            If ServerInfo.KeepDayC > 0 Then
                Dim DelDate As String = Format(DateAdd(DateInterval.Day, -ServerInfo.KeepDayC, Now), "yyyyMMdd000000")

                ' EnumerateFiles without a search option lists only files directly in
                ' FileStorageFolder1. Files inside subfolders go with their folder in the block
                ' above.
                For Each StoredFile As String In System.IO.Directory.EnumerateFiles(ServerInfo.FileStorageFolder1)
                    Try
                        If Format(New System.IO.FileInfo(StoredFile).CreationTime, "yyyyMMddHHmmss") < DelDate Then
                            My.Computer.FileSystem.DeleteFile(StoredFile)
                        End If
                    Catch
                    End Try
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores one memo and notifies its recipients, returning True only when the TB_SendMemoBox
    ''' insert succeeds. If that insert throws, the function returns False, and no per-recipient
    ''' rows or alarms are produced. Then, for each non-empty destination, a detail row and an inbox
    ''' row are inserted, and failures there are ignored. Alarms go out after the database work, and
    ''' also when Connect fails; in that case the result stays False. Connection cleanup is in the
    ''' outer Finally, so it runs on every path.
    ''' </summary>
    Public Function SendMemo(ByVal MemoID As String, ByVal SenderID As String, ByVal MemoTitle As String, ByVal MemoData As String, ByVal FontInfo As String, ByVal DestinationID As String, ByVal FileName As String, ByVal L5 As String) As Boolean
        Dim SqlCommand As New Class_Database
        Dim DestinationList() As String
        Dim Sql As String
        Dim AlarmNo As Integer = 1
        SendMemo = False

        Try
            ' Commas are turned into ETX first, so both separators work. "u1,u2," becomes "u1",
            ' "u2" and a trailing empty entry, which the length checks skip. The ETX-joined form
            ' is what goes into DestinationID and into the alarm.
            DestinationID = Replace(DestinationID, ",", vbETX)
            DestinationList = Split(DestinationID, vbETX)
            If SqlCommand.Connect Then
                Try
                    SqlCommand.Close()
                    With SqlCommand
                        .DBCommand.CommandText = "Insert Into TB_SendMemoBox (MemoID, SenderID, MemoTitle, MemoData, FontInfo, DestinationID, FileName, MemoDate, L5) " &
                                                 "Values (@MemoID, @SenderID, @MemoTitle, @MemoData, @FontInfo, @DestinationID, @FileName, @MemoDate, @L5)"
                        ' Each parameter size is the length of the value it will hold. If any
                        ' argument is Nothing, .Length throws, and the Catch below makes the
                        ' function return False.
                        .DBCommand.Parameters.Add("@MemoID", SqlDbType.VarChar, MemoID.Length)
                        .DBCommand.Parameters.Add("@SenderID", SqlDbType.VarChar, SenderID.Length)
                        .DBCommand.Parameters.Add("@MemoTitle", SqlDbType.NVarChar, MemoTitle.Length)
                        .DBCommand.Parameters.Add("@MemoData", SqlDbType.Text, MemoData.Length)
                        .DBCommand.Parameters.Add("@FontInfo", SqlDbType.NVarChar, FontInfo.Length)
                        .DBCommand.Parameters.Add("@DestinationID", SqlDbType.Text, DestinationID.Length)
                        .DBCommand.Parameters.Add("@FileName", SqlDbType.NVarChar, FileName.Length)
                        .DBCommand.Parameters.Add("@MemoDate", SqlDbType.VarChar, 14)
                        .DBCommand.Parameters.Add("@L5", SqlDbType.VarChar, L5.Length)

                        .DBCommand.Parameters.Item("@MemoID").Value = MemoID
                        .DBCommand.Parameters.Item("@SenderID").Value = SenderID
                        .DBCommand.Parameters.Item("@MemoTitle").Value = MemoTitle
                        .DBCommand.Parameters.Item("@MemoData").Value = MemoData
                        .DBCommand.Parameters.Item("@FontInfo").Value = FontInfo
                        .DBCommand.Parameters.Item("@DestinationID").Value = DestinationID
                        .DBCommand.Parameters.Item("@FileName").Value = FileName
                        ' Fourteen characters, matching the parameter size and the format MemoDel
                        ' compares against.
                        .DBCommand.Parameters.Item("@MemoDate").Value = Format(Now, "yyyyMMddHHmmss")
                        .DBCommand.Parameters.Item("@L5").Value = L5

                        .DBCommand.ExecuteNonQuery()
                        SendMemo = True
                    End With
                Catch
                    ' Exit Function leaves SendMemo as False. The inner Finally still clears the
                    ' parameters, and the outer Finally still closes and disconnects.
                    Exit Function
                Finally
                    ' The same DBCommand is used for every insert. Clearing its parameters here
                    ' stops the next insert from failing on a name such as "@MemoID" that was
                    ' already added.
                    SqlCommand.DBCommand.Parameters.Clear()
                End Try

                ' Each recipient gets two rows. A detail row tracks read state, starting at
                ' ReadFlag '0' with an empty MemoDate. An inbox row copies the whole memo for that
                ' recipient.
                For Each Destination As String In DestinationList
                    If Destination IsNot Nothing Then
                        If Destination.Length > 0 Then
                            Sql = "Insert Into TB_SendDetailMemoBox (MemoID, DestinationID, ReadFlag, MemoDate) Values (@MemoID, @DestinationID, '0', '')"
                            ' Close runs before each new command on the shared SqlCommand, the
                            ' same pattern used throughout this module.
                            SqlCommand.Close()
                            Try
                                With SqlCommand
                                    .DBCommand.CommandText = Sql
                                    .DBCommand.Parameters.Add("@MemoID", SqlDbType.VarChar, MemoID.Length)
                                    .DBCommand.Parameters.Add("@DestinationID", SqlDbType.VarChar, Destination.Length)

                                    .DBCommand.Parameters.Item("@MemoID").Value = MemoID
                                    .DBCommand.Parameters.Item("@DestinationID").Value = Destination

                                    .DBCommand.ExecuteNonQuery()
                                End With
                            Catch
                            Finally
                                SqlCommand.DBCommand.Parameters.Clear()
                            End Try

                            Try
                                SqlCommand.Close()
                                With SqlCommand
                                    .DBCommand.CommandText = "Insert Into TB_GetMemoBox (MemoID, DestinationID, SenderID, MemoTitle, MemoData, FontInfo, FileName, ReadFlag, MemoDate, L5) " &
                                                             "Values (@MemoID, @DestinationID, @SenderID, @MemoTitle, @MemoData, @FontInfo, @FileName, @ReadFlag, @MemoDate, @L5)"
                                    .DBCommand.Parameters.Add("@MemoID", SqlDbType.VarChar, MemoID.Length)
                                    .DBCommand.Parameters.Add("@DestinationID", SqlDbType.VarChar, Destination.Length)
                                    .DBCommand.Parameters.Add("@SenderID", SqlDbType.VarChar, SenderID.Length)
                                    .DBCommand.Parameters.Add("@MemoTitle", SqlDbType.NVarChar, MemoTitle.Length)
                                    .DBCommand.Parameters.Add("@MemoData", SqlDbType.Text, MemoData.Length)
                                    .DBCommand.Parameters.Add("@FontInfo", SqlDbType.NVarChar, FontInfo.Length)
                                    .DBCommand.Parameters.Add("@FileName", SqlDbType.NVarChar, FileName.Length)
                                    .DBCommand.Parameters.Add("@ReadFlag", SqlDbType.Char, 1)
                                    .DBCommand.Parameters.Add("@MemoDate", SqlDbType.VarChar, 14)
                                    .DBCommand.Parameters.Add("@L5", SqlDbType.NVarChar, L5.Length)

                                    .DBCommand.Parameters.Item("@MemoID").Value = MemoID
                                    .DBCommand.Parameters.Item("@DestinationID").Value = Destination
                                    .DBCommand.Parameters.Item("@SenderID").Value = SenderID
                                    .DBCommand.Parameters.Item("@MemoTitle").Value = MemoTitle
                                    .DBCommand.Parameters.Item("@MemoData").Value = MemoData
                                    .DBCommand.Parameters.Item("@FontInfo").Value = FontInfo
                                    .DBCommand.Parameters.Item("@FileName").Value = FileName
                                    .DBCommand.Parameters.Item("@ReadFlag").Value = "0"
                                    .DBCommand.Parameters.Item("@MemoDate").Value = Format(Now, "yyyyMMddHHmmss")
                                    .DBCommand.Parameters.Item("@L5").Value = L5

                                    .DBCommand.ExecuteNonQuery()
                                End With
                            Catch
                            Finally
                                SqlCommand.DBCommand.Parameters.Clear()
                            End Try
                        End If
                    End If
                Next

            End If

            ' AlarmNo is never changed in this method, so every alarm starts with "AS1", followed
            ' by the encrypted payload. The payload is nine STX-separated fields: memo ID, sender,
            ' this recipient, font, body, files, title, the full destination list and L5.
            For Each Destination As String In DestinationList
                If Destination.Length > 0 Then
                    Dim MSG As String = "A" & "S" & AlarmNo.ToString & Crypt2.EncryptData(MemoID & vbSTX & SenderID & vbSTX & Destination & vbSTX & FontInfo & vbSTX & MemoData & vbSTX & FileName & vbSTX & MemoTitle & vbSTX & DestinationID & vbSTX & L5)
                    SyncLock UserClassList
                        Try
                            ' A recipient who is not connected has no entry, so the lookup throws
                            ' and the exception is ignored. Offline users still have their inbox
                            ' rows from above. The lock keeps the dictionary from changing during
                            ' the lookup and the send.
                            UserClassList(Destination).SendData(MSG)
                        Catch
                        End Try
                    End SyncLock
                End If
            Next
        Catch
        Finally
            SqlCommand.Close()
            SqlCommand.Disconnect()
            SqlCommand = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs on a thread-pool thread each time a client connects to the main port. One Class_User is
    ''' created per connection before the next accept is posted. Any exception lands in the Catch,
    ''' including the one from EndAccept after StopService has closed the listener, or one thrown by
    ''' the Class_User constructor.
    ''' </summary>
    Private Sub MainAcceptComplete(ByVal ar As IAsyncResult)
        Try
            Dim ClientSocket As Socket = MainSocket.EndAccept(ar)
            Dim NewUserClass As New Class_User(ClientSocket) '비동기로 실행되므로 바로 다음 줄로 넘어간다.
            MainSocket.BeginAccept(AddressOf MainAcceptComplete, Nothing)
        Catch
            ' After a stop, MainSocket is already Nothing and nothing happens. Otherwise the
            ' listener is thrown away and rebuilt on the same port, and a failed rebuild is
            ' ignored, leaving the port closed.
            If MainSocket IsNot Nothing Then
                MainSocket.Close()
                MainSocket = Nothing
                Try
                    MainSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                    MainSocket.Bind(New IPEndPoint(IPAddress.Any, ServerInfo.ServicePort))
                    MainSocket.Listen(Integer.MaxValue)
                    MainSocket.BeginAccept(AddressOf MainAcceptComplete, Nothing)
                Catch
                End Try
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as MainAcceptComplete, but for the extension port: it creates one
    ''' Class_Extend per connection and rebuilds the listener on error unless the service is
    ''' stopping.
    ''' </summary>
    Private Sub ExtendAcceptComplete(ByVal ar As IAsyncResult)
        Try
            Dim ClientSocket As Socket = ExtendSocket.EndAccept(ar)
            Dim NewUserClass As New Class_Extend(ClientSocket) '비동기로 실행되므로 바로 다음 줄로 넘어간다.
            ExtendSocket.BeginAccept(AddressOf ExtendAcceptComplete, Nothing)
        Catch
            If ExtendSocket IsNot Nothing Then
                ExtendSocket.Close()
                ExtendSocket = Nothing
                Try
                    ExtendSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                    ExtendSocket.Bind(New IPEndPoint(IPAddress.Any, ServerInfo.ExtendPort))
                    ExtendSocket.Listen(Integer.MaxValue)
                    ExtendSocket.BeginAccept(AddressOf ExtendAcceptComplete, Nothing)
                Catch
                End Try
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shuts down in reverse of StartService. Timers stop first so no cleanup or reserved-memo pass
    ''' starts mid-shutdown, then the listeners close, then the workers and their queues, and
    ''' finally the client connections. StartService's Catch also calls it, and the Nothing checks
    ''' let it run when only part of the startup happened.
    ''' </summary>
    Public Sub StopService()
        DatabaseTimer.Enabled = False
        MemoDelTimer.Enabled = False

        If MainSocket IsNot Nothing Then
            ' The field is cleared before Close, so the failing EndAccept in the callback sees
            ' Nothing and does not reopen the port.
            Dim Listener As Socket = MainSocket
            MainSocket = Nothing
            Listener.Close()
        End If

        If ExtendSocket IsNot Nothing Then
            Dim Listener As Socket = ExtendSocket
            ExtendSocket = Nothing
            Listener.Close()
        End If

        If EventThread1 IsNot Nothing Then
            EventThread1.Abort()
        End If

        ' Requests still waiting in a queue are dropped without being handled.
        ProcessQueue1.Clear()

        If EventThread2 IsNot Nothing Then
            EventThread2.Abort()
        End If

        ProcessQueue2.Clear()

        If EventThread3 IsNot Nothing Then
            EventThread3.Abort()
        End If

        ProcessQueue3.Clear()

        If EventThread4 IsNot Nothing Then
            EventThread4.Abort()
        End If

        ProcessQueue4.Clear()

        ' The loop walks a snapshot array, so changes made to UserClassList while each user is
        ' being closed do not break it.
        For Each User As Class_User In UserClassList.Values.ToArray
            User.Close()
        Next

        UserClassList.Clear()
    End Sub
    ''' <summary>
    ''' Reads the registry on every call, so a changed version or URL takes effect without a
    ''' restart. ServerInfo holds the values loaded at startup.
    ''' </summary>
    Public Function GetMessengerVersion() As String
        GetMessengerVersion = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "MessengerVersion", "")
    End Function
    Public Function GetMessengerURL() As String
        GetMessengerURL = ReadRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "MessengerURL", "")
    End Function
    ''' <summary>
    ''' Worker for login and logout requests, which therefore run one at a time and in arrival
    ''' order, apart from all other traffic. The event is reset before the queue is drained. An item
    ''' enqueued during the drain is either picked up by this loop or leaves the event set, so the
    ''' next WaitOne returns at once and nothing waits unseen.
    ''' </summary>
    Private Sub ReceiveThread1()
        Do While (True)
            If ProcessEvent1.WaitOne Then
                ProcessEvent1.Reset()

                ' Only the Dequeue is done under the lock. The handler runs outside it, so
                ' producers can keep adding items while a request is processed.
                Do While (ProcessQueue1.Count <> 0)
                    Dim ProcessInfo As ProcessInfoType
                    SyncLock (ProcessQueue1)
                        ProcessInfo = ProcessQueue1.Dequeue
                    End SyncLock

                    ' Mid is 1-based, so this takes characters 3 and 4. For the buffer "xxAB…" the
                    ' code is "AB" and ProcessLogin runs. A code with no Case is dequeued and
                    ' silently dropped.
                    Select Case Mid(ProcessInfo.ProcessBuffer, 3, 2)
                        Case "AB"
                            ServerProcess.ProcessLogin(ProcessInfo)
                        Case "AC"
                            ServerProcess.ProcessLogout(ProcessInfo)
                    End Select
                Loop
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Worker for memo, group, profile, dialog and account requests. Several code pairs such as
    ''' "AI"/"QI" share one handler, and "AS" and "NA" both go to ProcessSendMemo. Each request
    ''' finishes before the next one is taken.
    ''' </summary>
    Private Sub ReceiveThread2()
        Do While (True)
            If ProcessEvent2.WaitOne Then
                ProcessEvent2.Reset()

                Do While (ProcessQueue2.Count <> 0)
                    Dim ProcessInfo As ProcessInfoType
                    SyncLock (ProcessQueue2)
                        ProcessInfo = ProcessQueue2.Dequeue
                    End SyncLock

                    Select Case Mid(ProcessInfo.ProcessBuffer, 3, 2)
                        Case "AA"
                            ServerProcess.ProcessRefreshCheck(ProcessInfo)
                        Case "AD"
                            ServerProcess.ProcessChangeMyNickName(ProcessInfo)
                        Case "AE"
                            ServerProcess.ProcessChangeMyState(ProcessInfo)
                        Case "AG"
                            ServerProcess.ProcessRefreshUserListInfo(ProcessInfo)
                        Case "AI", "QI"
                            ServerProcess.ProcessCreatePrivateGroup(ProcessInfo)
                        Case "AJ", "QJ"
                            ServerProcess.ProcessRenamePrivateGroup(ProcessInfo)
                        Case "AK", "QK"
                            ServerProcess.ProcessDeletePrivateGroup(ProcessInfo)
                        Case "AN", "QN"
                            ServerProcess.ProcessCreatePrivateUser(ProcessInfo)
                        Case "AO", "QO"
                            ServerProcess.ProcessDeletePrivateUser(ProcessInfo)
                        Case "AP", "QP"
                            ServerProcess.ProcessReplacePrivateUser(ProcessInfo)
                        Case "AS"
                            ServerProcess.ProcessSendMemo(ProcessInfo)
                        Case "AT"
                            ServerProcess.ProcessProfile(ProcessInfo)
                        Case "AU"
                            ServerProcess.ProcessReservedSendMemo(ProcessInfo)
                        Case "AW"
                            ServerProcess.ProcessMemoReceiveCheck(ProcessInfo)
                        Case "AX"
                            ServerProcess.ProcessReceiveMemoDelete(ProcessInfo)
                        Case "AY"
                            ServerProcess.ProcessMemoRelay(ProcessInfo)
                        Case "BA"
                            ServerProcess.ProcessReceiveMemoList(ProcessInfo)
                        Case "BB"
                            ServerProcess.ProcessSendMemoList(ProcessInfo)
                        Case "BC"
                            ServerProcess.ProcessSendMemoDelete(ProcessInfo)
                        Case "BO"
                            ServerProcess.ProcessSendMemoCancel(ProcessInfo)
                        Case "CA"
                            ServerProcess.ProcessLinkUpdate(ProcessInfo)
                        Case "CB"
                            ServerProcess.ProcessProfileImage(ProcessInfo)
                        Case "CC"
                            ServerProcess.ProcessPasswordChange(ProcessInfo)
                        Case "DA"
                            ServerProcess.ProcessDialogSave(ProcessInfo)
                        Case "DB"
                            ServerProcess.ProcessDialogList(ProcessInfo)
                        Case "DC"
                            ServerProcess.ProcessDialogDelete(ProcessInfo)
                        Case "NA"
                            ServerProcess.ProcessSendMemo(ProcessInfo)
                        Case "OA", "QA"
                            ServerProcess.ProcessCreatePrivateGroupFriend(ProcessInfo)
                        Case "HA"
                            ServerProcess.ProcessReserveSendMemoList(ProcessInfo)
                        Case "HB"
                            ServerProcess.ProcessReserveMemoDelete(ProcessInfo)
                        Case "IA"
                            ServerProcess.ProcessAllMemoDelete(ProcessInfo)
                        Case "VA"
                            ServerProcess.ProcessMemoAllCheck(ProcessInfo)
                    End Select
                Loop
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Worker for chat traffic. "AQ", "AV", "BD", "RA", "RB", "SA" and "SB" all go to
    ''' ProcessSendMessage. The other codes handle leaving a group dialog, message input, file work,
    ''' message edits and data updates.
    ''' </summary>
    Private Sub ReceiveThread3()
        Do While (True)
            If ProcessEvent3.WaitOne Then
                ProcessEvent3.Reset()

                Do While (ProcessQueue3.Count <> 0)
                    Dim ProcessInfo As ProcessInfoType
                    SyncLock (ProcessQueue3)
                        ProcessInfo = ProcessQueue3.Dequeue
                    End SyncLock

                    Select Case Mid(ProcessInfo.ProcessBuffer, 3, 2)
                        Case "AQ"
                            ServerProcess.ProcessSendMessage(ProcessInfo)
                        Case "AV"
                            ServerProcess.ProcessSendMessage(ProcessInfo)
                        Case "BD"
                            ServerProcess.ProcessSendMessage(ProcessInfo)
                        Case "BE"
                            ServerProcess.ProcessMultiDialogExit(ProcessInfo)
                        Case "BF"
                            ServerProcess.ProcessMessageInput(ProcessInfo)
                        Case "BG"
                            ServerProcess.ProcessRequestFileWork(ProcessInfo)
                        Case "RA"
                            ServerProcess.ProcessSendMessage(ProcessInfo)
                        Case "RB"
                            ServerProcess.ProcessSendMessage(ProcessInfo)
                        Case "SA"
                            ServerProcess.ProcessSendMessage(ProcessInfo)
                        Case "SB"
                            ServerProcess.ProcessSendMessage(ProcessInfo)
                        Case "SC"
                            ServerProcess.ProcessEditMessage(ProcessInfo)
                        Case "UA"
                            ServerProcess.ProcessDataUpdate(ProcessInfo)
                    End Select
                Loop
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Worker for memo file transfer, manager database commands and shared file storage. Because
    ''' one thread handles them in queue order, a manager's Connect, ExecuteRead, ReadNext and Read
    ''' requests are processed in the sequence they arrived.
    ''' </summary>
    Private Sub ReceiveThread4()
        Do While (True)
            If ProcessEvent4.WaitOne Then
                ProcessEvent4.Reset()

                Do While (ProcessQueue4.Count <> 0)
                    Dim ProcessInfo As ProcessInfoType
                    SyncLock (ProcessQueue4)
                        ProcessInfo = ProcessQueue4.Dequeue
                    End SyncLock
                    Select Case Mid(ProcessInfo.ProcessBuffer, 3, 2)
                        Case "BH"
                            ServerProcess.ProcessMemoFileInfo(ProcessInfo)
                        Case "BI"
                            ServerProcess.ProcessMemoFileData(ProcessInfo)
                        Case "BJ"
                            ServerProcess.ProcessMemoDownFileInfo(ProcessInfo)
                        Case "BK"
                            ServerProcess.ProcessMemoDownFileData(ProcessInfo)
                        Case "MA"
                            ServerProcess.ManagerDatabaseConnect(ProcessInfo)
                        Case "MB"
                            ServerProcess.ManagerDatabaseDisConnect(ProcessInfo)
                        Case "MC"
                            ServerProcess.ManagerDatabaseClose(ProcessInfo)
                        Case "MD"
                            ServerProcess.ManagerDatabaseExecute(ProcessInfo)
                        Case "ME"
                            ServerProcess.ManagerDatabaseExecuteRead(ProcessInfo)
                        Case "MK"
                            ServerProcess.ManagerDatabaseExecuteReadEx(ProcessInfo)
                        Case "MM"
                            ServerProcess.ManagerDatabaseExecuteReadNo(ProcessInfo)
                        Case "MF"
                            ServerProcess.ManagerDatabaseExecuteCount(ProcessInfo)
                        Case "MG"
                            ServerProcess.ManagerDatabaseRead(ProcessInfo)
                        Case "ML"
                            ServerProcess.ManagerDatabaseReadEx(ProcessInfo)
                        Case "MH"
                            ServerProcess.ManagerDatabaseReadNext(ProcessInfo)
                        Case "MI"
                            ServerProcess.ManagerDatabaseReadMaxA(ProcessInfo)
                        Case "MJ"
                            ServerProcess.ManagerDatabaseReadMaxB(ProcessInfo)
                        Case "MX"
                            ServerProcess.ManagerLogIn(ProcessInfo)
                        Case "TA"
                            ServerProcess.ProcessUpload(ProcessInfo)
                        Case "TB"
                            ServerProcess.ProcessDownload(ProcessInfo)
                        Case "TC"
                            ServerProcess.ProcessDelete(ProcessInfo)
                        Case "TD"
                            ServerProcess.ProcessFolder(ProcessInfo)
                        Case "TE"
                            ServerProcess.ProcessFileRecord(ProcessInfo)
                        Case "WA", "WB", "WC"
                            ServerProcess.ProcessFileList(ProcessInfo)
                        Case "XA"
                            ServerProcess.ProcessFileListB(ProcessInfo)
                    End Select
                Loop
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Creates TB_Notice only when information_schema shows no table by that name, so later starts
    ''' leave the existing table and its data alone. ID is an identity column and the clustered
    ''' primary key.
    ''' </summary>
    Private Sub CreateTable()
        Dim SqlCommand As New Class_Database
        Dim Sql As String = String.Empty
        Sql &= "CREATE TABLE [dbo].[TB_Notice](" & vbCrLf
        Sql &= vbTab & "[ID] [int] IDENTITY(1,1) NOT NULL," & vbCrLf
        Sql &= vbTab & "[Year] [varchar](4) NOT NULL," & vbCrLf
        Sql &= vbTab & "[Month] [varchar](2) NOT NULL," & vbCrLf
        Sql &= vbTab & "[UDate] [varchar](14) NOT NULL," & vbCrLf
        Sql &= vbTab & "[Writer] [varchar](20) NOT NULL," & vbCrLf
        Sql &= vbTab & "[Data] [text] NOT NULL," & vbCrLf
        Sql &= " CONSTRAINT [PK_TB_Notice] PRIMARY KEY CLUSTERED " & vbCrLf
        Sql &= "(" & vbCrLf
        Sql &= vbTab & "[ID] ASC" & vbCrLf
        Sql &= ")WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]" & vbCrLf
        Sql &= ") ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]"

        If SqlCommand.Connect Then
            ' Close runs only when the table is missing and the CREATE is about to run on the same
            ' object.
            If SqlCommand.ExecuteCount("SELECT COUNT(*) cnt FROM information_schema.tables WHERE table_name = 'TB_Notice'") = 0 Then
                SqlCommand.Close()
                SqlCommand.Execute(Sql)
            End If
        End If

        SqlCommand.Close()
        SqlCommand.Disconnect()
        SqlCommand = Nothing
    End Sub
    ''' <summary>
    ''' Creates TB_Note when it is missing. ID is a caller-supplied varchar key rather than an
    ''' identity column.
    ''' </summary>
    Private Sub CreateTableB()
        Dim SqlCommand As New Class_Database
        Dim Sql As String = String.Empty
        Sql &= "CREATE TABLE [dbo].[TB_Note](" & vbCrLf
        Sql &= vbTab & "[ID] [varchar](100) NOT NULL," & vbCrLf
        Sql &= vbTab & "[Writer] [varchar](20) NOT NULL," & vbCrLf
        Sql &= vbTab & "[Type] [varchar](1) NOT NULL," & vbCrLf
        Sql &= vbTab & "[Title] [nvarchar](100) NOT NULL," & vbCrLf
        Sql &= vbTab & "[Data] [text] NOT NULL," & vbCrLf
        Sql &= vbTab & "[DataB] [text] NOT NULL," & vbCrLf
        Sql &= vbTab & "[Del] [varchar](1) NOT NULL," & vbCrLf
        Sql &= vbTab & "[DelDate] [varchar](14) NOT NULL," & vbCrLf
        Sql &= " CONSTRAINT [PK_TB_Note] PRIMARY KEY CLUSTERED " & vbCrLf
        Sql &= "(" & vbCrLf
        Sql &= vbTab & "[ID] ASC" & vbCrLf
        Sql &= ")WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]" & vbCrLf
        Sql &= ") ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]"

        If SqlCommand.Connect Then
            If SqlCommand.ExecuteCount("SELECT COUNT(*) cnt FROM information_schema.tables WHERE table_name = 'TB_Note'") = 0 Then
                SqlCommand.Close()
                SqlCommand.Execute(Sql)
            End If

            ' These run on every start. A TB_Note table from a layout without Type, Title, DataB
            ' or DelDate gains them as nullable columns. Where a column already exists, the server
            ' rejects the statement, and how that surfaces is up to Execute.
            SqlCommand.Execute("ALTER TABLE TB_Note add Type VARCHAR(1) NULL")
            SqlCommand.Execute("ALTER TABLE TB_Note add Title NVARCHAR(100) NULL")
            SqlCommand.Execute("ALTER TABLE TB_Note add DataB TEXT NULL")
            SqlCommand.Execute("ALTER TABLE TB_Note add DelDate VARCHAR(14) NULL")
        End If

        SqlCommand.Close()
        SqlCommand.Disconnect()
        SqlCommand = Nothing
    End Sub
    ''' <summary>
    ''' One-time migration of stored attachments into per-item folders, guarded by a marker row in
    ''' TB_Convert. Memo files named "&lt;MemoID&gt;_&lt;name&gt;" move into a "&lt;MemoID&gt;"
    ''' folder, and the FileName column is rewritten as "F&lt;name&gt;" entries. Plan files move
    ''' into a new folder per row, whose name is stored in Data4. The marker is written after all
    ''' three passes, so a pass that stops partway is repeated the next time.
    ''' </summary>
    Public Sub ConvertFile()
        ' CreateConvert returns 1 when it cannot connect, so an unreachable database also skips
        ' the migration. Zero rows means it has not run yet.
        If CreateConvert() > 0 Then

        Else
            Dim SqlCommand As New Class_Database
            If SqlCommand.Connect Then
                If SqlCommand.ExecuteRead("Select ID, MemoID, FileName From TB_SendMemoBox") Then
                    Do While SqlCommand.ReadNext
                        Dim ID As String = SqlCommand.Read(0)
                        Dim MemoID As String = SqlCommand.Read(1)
                        Dim FileName As String = SqlCommand.Read(2)
                        Dim Work As String = ""

                        If FileName <> "" Then
                            Dim MemoFolder As String = ServerInfo.FileStorageFolder & "\" & MemoID
                            If IsInsideFolder(ServerInfo.FileStorageFolder, MemoFolder) Then
                                Try
                                    My.Computer.FileSystem.CreateDirectory(MemoFolder)
                                Catch
                                End Try
                            End If

                            ' For example, a value that splits into "a.txt", x, "b.doc", y and a
                            ' trailing empty part gives a length of 5, so i is 0 and 2. The loop
                            ' takes the two names and skips the element after each one, and Work
                            ' becomes "Fa.txt<ETX>Fb.doc<ETX>". A value with fewer than three
                            ' parts leaves Work empty, and that empty string is written back.
                            Dim Files() As String = Split(FileName, vbETX)

                            For i As Integer = 0 To Files.Length - 3 Step 2
                                If Files(i) <> "" Then
                                    Work &= "F" & Files(i) & vbETX

                                    ' The move happens only when IsInsideFolder accepts both the
                                    ' source and the target path for their folders. MoveFile's
                                    ' True overwrites an existing target, and a missing source is
                                    ' ignored by the Catch.
                                    Dim SourceFile As String = ServerInfo.FileStorageFolder & "\" & MemoID & "_" & Files(i)
                                    Dim TargetFile As String = ServerInfo.FileStorageFolder & "\" & MemoID & "\" & Files(i)
                                    Try
                                        If IsInsideFolder(ServerInfo.FileStorageFolder, SourceFile) AndAlso IsInsideFolder(MemoFolder, TargetFile) Then
                                            My.Computer.FileSystem.MoveFile(SourceFile, TargetFile, True)
                                        End If
                                    Catch
                                    End Try
                                End If
                            Next

                            ' Uses its own connection through UpdateSend, because this SqlCommand
                            ' is still reading TB_SendMemoBox.
                            UpdateSend(ID, Work)
                        End If
                    Loop
                End If
                SqlCommand.Close()

                ' Same conversion as the TB_SendMemoBox pass, applied to the inbox copies of each
                ' memo.
                If SqlCommand.ExecuteRead("Select ID, MemoID, FileName From TB_GetMemoBox") Then
                    Do While SqlCommand.ReadNext
                        Dim ID As String = SqlCommand.Read(0)
                        Dim MemoID As String = SqlCommand.Read(1)
                        Dim FileName As String = SqlCommand.Read(2)
                        Dim Work As String = ""

                        If FileName <> "" Then
                            Dim MemoFolder As String = ServerInfo.FileStorageFolder & "\" & MemoID
                            If IsInsideFolder(ServerInfo.FileStorageFolder, MemoFolder) Then
                                Try
                                    My.Computer.FileSystem.CreateDirectory(MemoFolder)
                                Catch
                                End Try
                            End If

                            Dim Files() As String = Split(FileName, vbETX)
                            For i As Integer = 0 To Files.Length - 3 Step 2
                                If Files(i) <> "" Then
                                    Work &= "F" & Files(i) & vbETX
                                    Dim SourceFile As String = ServerInfo.FileStorageFolder & "\" & MemoID & "_" & Files(i)
                                    Dim TargetFile As String = ServerInfo.FileStorageFolder & "\" & MemoID & "\" & Files(i)
                                    Try
                                        If IsInsideFolder(ServerInfo.FileStorageFolder, SourceFile) AndAlso IsInsideFolder(MemoFolder, TargetFile) Then
                                            My.Computer.FileSystem.MoveFile(SourceFile, TargetFile, True)
                                        End If
                                    Catch
                                    End Try
                                End If
                            Next

                            UpdateGet(ID, Work)
                        End If
                    Loop
                End If
                SqlCommand.Close()

                '함께만드는문서
                If SqlCommand.ExecuteRead("Select ID, UserID, Data4 From TB_PLAN") Then
                    ' Plan rows list their files in Data4 separated by STX. Each row's files move
                    ' into a new folder named "<GUID>-<UserID>", and the GUID keeps two rows from
                    ' the same user apart.
                    Do While SqlCommand.ReadNext
                        Dim ID As String = SqlCommand.Read(0)
                        Dim UserID As String = SqlCommand.Read(1)
                        Dim FileName As String = SqlCommand.Read(2)
                        Dim FolderName As String = Guid.NewGuid.ToString & "-" & UserID

                        If FileName <> "" Then
                            Dim PlanFolder As String = ServerInfo.FileStorageFolder1 & "\" & FolderName
                            If IsInsideFolder(ServerInfo.FileStorageFolder1, PlanFolder) Then
                                Try
                                    My.Computer.FileSystem.CreateDirectory(PlanFolder)
                                Catch
                                End Try
                            End If

                            Dim Files() As String = Split(FileName, vbSTX)
                            For i As Integer = 0 To Files.Length - 1
                                If Files(i) <> "" Then
                                    Dim SourceFile As String = ServerInfo.FileStorageFolder1 & "\" & Files(i)
                                    ' The first 14 characters of the stored name are dropped for
                                    ' the new file name. For example, "ABCDEFGHIJKLMNreport.doc"
                                    ' becomes "report.doc".
                                    Dim TargetFile As String = ServerInfo.FileStorageFolder1 & "\" & FolderName & "\" & Mid(Files(i), 15)
                                    Try
                                        If IsInsideFolder(ServerInfo.FileStorageFolder1, SourceFile) AndAlso IsInsideFolder(PlanFolder, TargetFile) Then
                                            My.Computer.FileSystem.MoveFile(SourceFile, TargetFile, True)
                                        End If
                                    Catch
                                    End Try
                                End If
                            Next

                            ' Data4 is set to the folder name even when some of the moves failed.
                            UpdatePlan(ID, FolderName)
                        End If
                    Loop
                End If
                SqlCommand.Close()
            End If

            WriteConvert()
        End If
    End Sub
    ''' <summary>
    ''' Rewrites one TB_SendMemoBox FileName by ID using parameters. It opens its own Class_Database
    ''' so it does not touch the reader ConvertFile still has open. Errors are ignored, and the
    ''' connection is dropped on every path.
    ''' </summary>
    Private Sub UpdateSend(ByVal ID As String, ByVal Filename As String)
        Dim SqlCommand As New Class_Database
        If SqlCommand.Connect Then
            Try
                With SqlCommand
                    .DBCommand.CommandText = "Update TB_SendMemoBox Set FileName = @FileName Where ID = @ID"
                    .DBCommand.Parameters.Add("@FileName", SqlDbType.NVarChar, Filename.Length)
                    .DBCommand.Parameters.Add("@ID", SqlDbType.VarChar, ID.Length)

                    .DBCommand.Parameters.Item("@FileName").Value = Filename
                    .DBCommand.Parameters.Item("@ID").Value = ID

                    .DBCommand.ExecuteNonQuery()
                End With
            Catch
            Finally
                SqlCommand.DBCommand.Parameters.Clear()
            End Try
        End If
        SqlCommand.Disconnect()
    End Sub
    ''' <summary>
    ''' Works the same way as UpdateSend, but for one TB_GetMemoBox row.
    ''' </summary>
    Private Sub UpdateGet(ByVal ID As String, ByVal Filename As String)
        Dim SqlCommand As New Class_Database
        If SqlCommand.Connect Then
            Try
                With SqlCommand
                    .DBCommand.CommandText = "Update TB_GetMemoBox Set FileName = @FileName Where ID = @ID"
                    .DBCommand.Parameters.Add("@FileName", SqlDbType.NVarChar, Filename.Length)
                    .DBCommand.Parameters.Add("@ID", SqlDbType.VarChar, ID.Length)

                    .DBCommand.Parameters.Item("@FileName").Value = Filename
                    .DBCommand.Parameters.Item("@ID").Value = ID

                    .DBCommand.ExecuteNonQuery()
                End With
            Catch
            Finally
                SqlCommand.DBCommand.Parameters.Clear()
            End Try
        End If
        SqlCommand.Disconnect()
    End Sub
    ''' <summary>
    ''' Works the same way as UpdateSend, but stores the new folder name in TB_PLAN.Data4.
    ''' </summary>
    Private Sub UpdatePlan(ByVal ID As String, ByVal Filename As String)
        Dim SqlCommand As New Class_Database
        If SqlCommand.Connect Then
            Try
                With SqlCommand
                    .DBCommand.CommandText = "Update TB_PLAN Set Data4 = @Data4 Where ID = @ID"
                    .DBCommand.Parameters.Add("@Data4", SqlDbType.NVarChar, Filename.Length)
                    .DBCommand.Parameters.Add("@ID", SqlDbType.VarChar, ID.Length)

                    .DBCommand.Parameters.Item("@Data4").Value = Filename
                    .DBCommand.Parameters.Item("@ID").Value = ID

                    .DBCommand.ExecuteNonQuery()
                End With
            Catch
            Finally
                SqlCommand.DBCommand.Parameters.Clear()
            End Try
        End If
        SqlCommand.Disconnect()
    End Sub
    ''' <summary>
    ''' Returns how many marker rows TB_Convert holds. The CREATE TABLE is tried on every call, and
    ''' when the table already exists its outcome is left to Execute. On a fresh database the table
    ''' is created and the count of 0 lets ConvertFile run; after WriteConvert the count is 1 and
    ''' later calls skip the migration.
    ''' </summary>
    Private Function CreateConvert() As Integer
        Dim SqlCommand As New Class_Database
        Dim Sql As String = String.Empty
        Dim Result As Integer = 1

        Sql &= "CREATE TABLE [dbo].[TB_Convert](" & vbCrLf
        Sql &= vbTab & "[Data] [char](1) NOT NULL" & vbCrLf
        Sql &= ") ON [PRIMARY]"

        If SqlCommand.Connect Then
            SqlCommand.Execute(Sql)
            SqlCommand.Close()
            Result = SqlCommand.ExecuteCount("SELECT COUNT(Data) FROM TB_Convert")
        End If

        SqlCommand.Close()
        SqlCommand.Disconnect()
        SqlCommand = Nothing

        CreateConvert = Result
    End Function
    ''' <summary>
    ''' Inserts one marker row, so CreateConvert then returns at least 1 and the migration does not
    ''' run again.
    ''' </summary>
    Private Sub WriteConvert()
        Dim SqlCommand As New Class_Database
        Dim Sql As String = String.Empty

        If SqlCommand.Connect Then
            SqlCommand.Execute("Insert into TB_Convert (Data) Values ('1')")
        End If

        SqlCommand.Disconnect()
        SqlCommand = Nothing
    End Sub
    ''' <summary>
    ''' Appends one line per event to a daily file inside a monthly folder next to the executable.
    ''' The line has the form "[HH:mm:ss] (in/out) [id] text". Both steps swallow errors, so a
    ''' failed log write never reaches the caller.
    ''' </summary>
    Public Sub WriteLog(Data As String, InIp As String, OutIp As String, Id As String)
        Dim FolderName As String = "접속로그" & Format(Now, "yyyyMM")
        Dim FileName As String = Format(Now, "yyyyMMdd") & ".Txt"

        Data = "[" & Format(Now, "HH:mm:ss") & "] (" & InIp & "/" & OutIp & ") [" & Id & "] " & Data & vbCrLf

        Try
            My.Computer.FileSystem.CreateDirectory(My.Application.Info.DirectoryPath & ".\" & FolderName)
        Catch
        End Try

        Try
            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & ".\" & FolderName & "\" & FileName, Data, True)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Appends errors to a daily file in a monthly folder at the root of the application's drive.
    ''' The first two characters of a path such as "C:\App\Server" are "C:", so the folder is
    ''' created directly under C:\. Errors are swallowed, like in WriteLog.
    ''' </summary>
    Public Sub WriteLog2(Data As String)
        Dim FolderName As String = "오류로그" & Format(Now, "yyyyMM")
        Dim FileName As String = Format(Now, "yyyyMMdd") & ".Txt"

        Try
            My.Computer.FileSystem.CreateDirectory(Mid(My.Application.Info.DirectoryPath, 1, 2) & "\" & FolderName)
        Catch
        End Try

        Data = "[" & Format(Now, "HH:mm:ss") & "] " & Data & vbCrLf

        Try
            My.Computer.FileSystem.WriteAllText(Mid(My.Application.Info.DirectoryPath, 1, 2) & "\" & FolderName & ".\" & FileName, Data, True)
        Catch
        End Try
    End Sub
End Module
