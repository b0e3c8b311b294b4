''' <summary>
''' Serves the commands that Module_Server's ReceiveThreads dispatch. Each answers with the crypt of
''' its queue: Answer sends the command and one digit plainly, and the rest encrypted. The manager's
''' commands answer the digit 1, and their result in the encrypted part, where its Class_Database reads it.
''' </summary>
Public Class Class_Process
    ''' <summary>
    ''' A frame holds two leading characters, then the two-character command, then the encrypted
    ''' payload from the fifth character on, which the given crypt decrypts.
    ''' </summary>
    Private Function Data(ByVal ProcessInfo As ProcessInfoType, ByVal Crypt As Class_Crypt) As String
        Return Crypt.DecryptData(Mid(ProcessInfo.ProcessBuffer, 5))
    End Function

    ''' <summary>
    ''' Only the first three characters go out plainly: Reply with command "AS", flag 1 and payload
    ''' "x" builds "AS1x", sending "AS1" plain and "x" encrypted. A send that throws is ignored, so
    ''' the handler carries on.
    ''' </summary>
    Private Sub Answer(ByVal ProcessInfo As ProcessInfoType, ByVal Crypt As Class_Crypt, ByVal Result As String)
        Try
            ProcessInfo.ProcessClass.SendData(Mid(Result, 1, 3) & Crypt.EncryptData(Mid(Result, 4)))
        Catch
        End Try
    End Sub

    Private Function Flag(ByVal Value As Boolean) As String
        Return If(Value, "1", "0")
    End Function

    Private Function Command(ByVal ProcessInfo As ProcessInfoType) As String
        Return Mid(ProcessInfo.ProcessBuffer, 3, 2)
    End Function

    ''' <summary>
    ''' The payload's fields, split on vbSTX; missing ones read as "".
    ''' </summary>
    Private Function Items(ByVal ProcessInfo As ProcessInfoType, ByVal Crypt As Class_Crypt) As String()
        Dim Item() As String = Split(Data(ProcessInfo, Crypt), vbSTX)
        ' The array is padded to twelve entries so handlers can index up to 11 without checking;
        ' the new entries are Nothing until the loop below. For example "a" & vbSTX & "b" becomes
        ' "a", "b" and ten "". A payload with more than twelve fields keeps all of them.
        If Item.Length < 12 Then ReDim Preserve Item(11)
        For i As Integer = 0 To Item.Length - 1
            If Item(i) Is Nothing Then Item(i) = ""
        Next
        Return Item
    End Function

    ''' <summary>
    ''' Answers with the frame's own command, the flag and the payload.
    ''' </summary>
    Private Sub Reply(ByVal ProcessInfo As ProcessInfoType, ByVal Crypt As Class_Crypt, ByVal Done As Boolean, Optional ByVal Payload As String = "")
        ' A failed command sends only the command and 0, whatever Payload holds.
        Answer(ProcessInfo, Crypt, Command(ProcessInfo) & Flag(Done) & If(Done, Payload, ""))
    End Sub

    ''' <summary>
    ''' Sends a message to the user's connection, when the user is on line.
    ''' </summary>
    Private Sub Tell(ByVal UserID As String, ByVal Message As String)
        ' The list stays locked across the send, so a login replacing this entry waits for it; a
        ' send that throws is ignored.
        SyncLock UserClassList
            Try
                If UserClassList.ContainsKey(UserID) Then UserClassList(UserID).SendData(Message)
            Catch
            End Try
        End SyncLock
    End Sub

    Private Function Prepare(ByVal Sql As String, ByVal Values() As String) As Class_Database
        Dim SqlCommand As New Class_Database
        If Not SqlCommand.Connect Then Return Nothing
        SqlCommand.DBCommand.CommandText = Sql
        For i As Integer = 0 To Values.Length - 1
            SqlCommand.DBCommand.Parameters.AddWithValue("@P" & i, Values(i))
        Next
        Return SqlCommand
    End Function

    ''' <summary>
    ''' Runs the SQL with Values as @P0, @P1, ...; answers the number of rows changed, or -1 when the
    ''' database fails.
    ''' </summary>
    Private Function Execute(ByVal Sql As String, ByVal ParamArray Values() As String) As Integer
        Dim SqlCommand As Class_Database = Prepare(Sql, Values)
        If SqlCommand Is Nothing Then Return -1
        Try
            ' For a batch of several statements this is the count over the whole batch, so callers
            ' testing > 0 succeed when any of its statements changed a row.
            Return SqlCommand.DBCommand.ExecuteNonQuery
        Catch
            Return -1
        Finally
            SqlCommand.Disconnect()
        End Try
    End Function

    ''' <summary>
    ''' Reads the rows, fields separated by vbSTX and rows by vbEOT, which no stored field holds (memo
    ''' file names and recipients hold vbETX); Nothing when the database fails.
    ''' </summary>
    Private Function Rows(ByVal Sql As String, ByVal ParamArray Values() As String) As String
        Dim SqlCommand As Class_Database = Prepare(Sql, Values)
        If SqlCommand Is Nothing Then Return Nothing
        Try
            SqlCommand.DBReader = SqlCommand.DBCommand.ExecuteReader
            Dim Result As New List(Of String)
            ' Read trims each value and turns NULL into "", so a row (" a ", NULL) becomes "a" &
            ' vbSTX & "".
            Do While SqlCommand.ReadNext
                Dim Row As New List(Of String)
                For i As Integer = 0 To SqlCommand.FieldCount - 1
                    Row.Add(SqlCommand.Read(i))
                Next
                Result.Add(String.Join(vbSTX, Row))
            Loop
            ' No rows join to "", which callers tell apart from the Nothing of a failure; rows (a,
            ' b) and (c, d) give a vbSTX b vbEOT c vbSTX d.
            Return String.Join(vbEOT, Result)
        Catch
            Return Nothing
        Finally
            ' Finally runs on success and on failure, so every path closes the reader and the
            ' connection that Prepare opened.
            SqlCommand.Close()
            SqlCommand.Disconnect()
        End Try
    End Function

    Private Function Address(ByVal ProcessInfo As ProcessInfoType) As String
        Try
            ' Only the IP part, without the port; a closed or missing socket gives "".
            Return CType(ProcessInfo.ProcessClass.UserSocket.RemoteEndPoint, Net.IPEndPoint).Address.ToString
        Catch
            Return ""
        End Try
    End Function

    Public Sub ProcessCreateFolder()
        ' Each folder is tried on its own, so a failure on the first still lets the second be
        ' created.
        For Each Folder As String In New String() {ServerInfo.FileStorageFolder, ServerInfo.FileStorageFolder1}
            Try
                My.Computer.FileSystem.CreateDirectory(Folder)
            Catch
            End Try
        Next
    End Sub

    Public Sub ProcessAllLogout()
        ' Every user row is marked logged out, with no WHERE clause; the count is not checked.
        Execute("Update TB_User Set LoginFlag = '0'")
    End Sub

#Region "MANAGER"
    ''' <summary>
    ''' The manager commands work on ProcessClass.Database, one Class_Database kept per connection,
    ''' so its connection and reader last between frames: MA must open it before any query, and MB
    ''' closes it.
    ''' </summary>
    Public Sub ManagerDatabaseConnect(ByVal ProcessInfo As ProcessInfoType)
        ' The answer is "MA1" plain, then the flag digit encrypted.
        Answer(ProcessInfo, Crypt4, "MA1" & Flag(ProcessInfo.ProcessClass.Database.Connect))
    End Sub

    Public Sub ManagerDatabaseDisConnect(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MB1" & Flag(ProcessInfo.ProcessClass.Database.Disconnect))
    End Sub

    Public Sub ManagerDatabaseClose(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MC1" & Flag(ProcessInfo.ProcessClass.Database.Close))
    End Sub

    Public Sub ManagerDatabaseExecute(ByVal ProcessInfo As ProcessInfoType)
        Dim Result As Boolean = False
        Try
            ' Any exception, including one while reading the payload, leaves Result False and
            ' still answers.
            Result = ProcessInfo.ProcessClass.Database.Execute(Data(ProcessInfo, Crypt4))
        Catch
        End Try
        Answer(ProcessInfo, Crypt4, "MD1" & Flag(Result))
    End Sub

    ''' <summary>
    ''' Answers every row: the field count in three digits, then each value followed by Chr(4).
    ''' </summary>
    Public Sub ManagerDatabaseExecuteRead(ByVal ProcessInfo As ProcessInfoType)
        With ProcessInfo.ProcessClass.Database
            If .ExecuteRead(Data(ProcessInfo, Crypt4)) Then
                ' The field count comes first, three digits wide; two columns and one row ("a",
                ' "b") answer "ME11002a" & Chr(4) & "b" & Chr(4), of which "ME1" goes plainly.
                Dim Rows As New Text.StringBuilder(Format(.FieldCount, "000"))
                Do While .ReadNext
                    For i As Integer = 0 To .FieldCount - 1
                        Rows.Append(.Read(i) & vbEOT)
                    Next
                Loop
                Answer(ProcessInfo, Crypt4, "ME11" & Rows.ToString)
            Else
                ' A failed query answers the flag digit 0 and no rows.
                Answer(ProcessInfo, Crypt4, "ME10")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the reader and leaves its rows on the server, for MH, MG and ML to walk.
    ''' </summary>
    Public Sub ManagerDatabaseExecuteReadEx(ByVal ProcessInfo As ProcessInfoType)
        ' The new reader replaces any earlier one on this connection's Database.
        Answer(ProcessInfo, Crypt4, "MK1" & Flag(ProcessInfo.ProcessClass.Database.ExecuteRead(Data(ProcessInfo, Crypt4))))
    End Sub

    ''' <summary>
    ''' Answers the number of rows the query reads.
    ''' </summary>
    Public Sub ManagerDatabaseExecuteReadNo(ByVal ProcessInfo As ProcessInfoType)
        Dim Count As Integer = 0
        With ProcessInfo.ProcessClass.Database
            If .ExecuteRead(Data(ProcessInfo, Crypt4)) Then
                ' Counting walks the reader to its end, so no row is left for MH or MG afterwards;
                ' a failed query and an empty result both answer 0.
                Do While .ReadNext
                    Count += 1
                Loop
            End If
        End With
        Answer(ProcessInfo, Crypt4, "MM1" & Count)
    End Sub

    Public Sub ManagerDatabaseExecuteCount(ByVal ProcessInfo As ProcessInfoType)
        ' ExecuteCount answers 0 on failure, the same as a true count of zero.
        Answer(ProcessInfo, Crypt4, "MF1" & ProcessInfo.ProcessClass.Database.ExecuteCount(Data(ProcessInfo, Crypt4)))
    End Sub

    Public Sub ManagerDatabaseRead(ByVal ProcessInfo As ProcessInfoType)
        ' Val takes the zero-based column number from the payload's leading digits, so "2" reads
        ' the third column; a bad number or no current row answers "".
        Answer(ProcessInfo, Crypt4, "MG1" & ProcessInfo.ProcessClass.Database.Read(Val(Data(ProcessInfo, Crypt4))))
    End Sub

    ''' <summary>
    ''' Answers the current row, each value followed by Chr(4).
    ''' </summary>
    Public Sub ManagerDatabaseReadEx(ByVal ProcessInfo As ProcessInfoType)
        Dim Row As String = String.Empty
        With ProcessInfo.ProcessClass.Database
            For i As Integer = 0 To .FieldCount - 1
                ' With no current row each Read gives "", and if FieldCount fails it gives 0, so
                ' the row comes back empty.
                Row &= .Read(i) & vbEOT
            Next
        End With
        Answer(ProcessInfo, Crypt4, "ML1" & Row)
    End Sub

    Public Sub ManagerDatabaseReadNext(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MH1" & Flag(ProcessInfo.ProcessClass.Database.ReadNext))
    End Sub

    ''' <summary>
    ''' Hands out the next file number.
    ''' </summary>
    Public Sub ManagerDatabaseReadMaxA(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MI1" & NextMaxA())
    End Sub

    ''' <summary>
    ''' MaxB doubles as the lock for MaxA, so this increment and the series update in
    ''' ManagerDatabaseReadMaxB are serialized; with MaxA at 41 the next number is 42.
    ''' </summary>
    Private Function NextMaxA() As Integer
        SyncLock MaxB
            MaxA += 1
            Return MaxA
        End SyncLock
    End Function

    ''' <summary>
    ''' Hands out the next number of the series that the payload names.
    ''' </summary>
    Public Sub ManagerDatabaseReadMaxB(ByVal ProcessInfo As ProcessInfoType)
        ' Val turns a non-numeric payload into series 0.
        Dim Series As Integer = Val(Data(ProcessInfo, Crypt4))
        Dim Number As Integer = 1
        SyncLock MaxB
            ' A series seen for the first time starts at 1; one standing at 5 hands out 6 and
            ' stores it.
            If MaxB.ContainsKey(Series) Then Number = MaxB(Series) + 1
            MaxB(Series) = Number
        End SyncLock
        Answer(ProcessInfo, Crypt4, "MJ1" & Number)
    End Sub

    ''' <summary>
    ''' The payload is the manager ID and password, separated by vbSTX.
    ''' </summary>
    Public Sub ManagerLogIn(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Split(Data(ProcessInfo, Crypt4), vbSTX)
        ' Exactly two fields are accepted, so an ID or password holding vbSTX fails, and an empty
        ' stored password refuses every login.
        Answer(ProcessInfo, Crypt4, "MX1" & Flag(Item.Length = 2 AndAlso ServerInfo.ManagerPassword <> "" AndAlso Item(0) = ServerInfo.ManagerID AndAlso Item(1) = ServerInfo.ManagerPassword))
    End Sub
#End Region

#Region "SESSION"
    ''' <summary>
    ''' ID, password and the client's own address. A connection of the same ID that was on line is closed.
    ''' </summary>
    Public Sub ProcessLogin(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt1)
        ' Both a missing user ("") and a database failure (Nothing) refuse the login.
        Dim User As String = Rows("Select UserID, UserName, NickName, State From TB_User Where UserID = @P0 And Password = @P1", Item(0), Item(1))
        If String.IsNullOrEmpty(User) Then
            Reply(ProcessInfo, Crypt1, False)
            Exit Sub
        End If
        SyncLock UserClassList
            ' An older connection of this ID is closed, but a repeat login on the same connection
            ' keeps it; the lock makes closing, setting the ID and listing one step.
            If UserClassList.ContainsKey(Item(0)) AndAlso UserClassList(Item(0)) IsNot ProcessInfo.ProcessClass Then UserClassList(Item(0)).Close()
            ProcessInfo.ProcessClass.UserID = Item(0)
            UserClassList(Item(0)) = ProcessInfo.ProcessClass
        End SyncLock
        Execute("Update TB_User Set LoginFlag = '1' Where UserID = @P0", Item(0))
        ' The payload is the user's row, then the version and the URL, all split by vbSTX.
        Reply(ProcessInfo, Crypt1, True, User & vbSTX & GetMessengerVersion() & vbSTX & GetMessengerURL())
        ' Item(2) is the address the client reports about itself; the socket's address is logged
        ' beside it.
        WriteLog("로그인", Item(2), Address(ProcessInfo), Item(0))
    End Sub

    Public Sub ProcessLogout(ByVal ProcessInfo As ProcessInfoType)
        ' The ID stored at login is read before Leave runs and serves both the update and the log.
        Dim UserID As String = ProcessInfo.ProcessClass.UserID
        Execute("Update TB_User Set LoginFlag = '0' Where UserID = @P0", UserID)
        ProcessInfo.ProcessClass.Leave()
        WriteLog("로그아웃", "", Address(ProcessInfo), UserID)
    End Sub

    Public Sub ProcessRefreshCheck(ByVal ProcessInfo As ProcessInfoType)
        ' Answers flag 1 with no payload, whatever the frame holds.
        Reply(ProcessInfo, Crypt2, True)
    End Sub

    Public Sub ProcessChangeMyNickName(ByVal ProcessInfo As ProcessInfoType)
        ChangeMine(ProcessInfo, "NickName")
    End Sub

    Public Sub ProcessChangeMyState(ByVal ProcessInfo As ProcessInfoType)
        ChangeMine(ProcessInfo, "State")
    End Sub

    ''' <summary>
    ''' Stores the user's new nickname or state, and tells every user on line: ID and the new value.
    ''' </summary>
    Private Sub ChangeMine(ByVal ProcessInfo As ProcessInfoType, ByVal Field As String)
        Dim Value As String = Items(ProcessInfo, Crypt2)(0)
        Dim UserID As String = ProcessInfo.ProcessClass.UserID
        ' Field is only ever one of the two column names passed by the callers above, never client
        ' text.
        If Execute("Update TB_User Set " & Field & " = @P0 Where UserID = @P1", Value, UserID) > 0 Then
            ' On success the sender gets no Reply: the broadcast, which reaches the sender too
            ' when on line, carries the same command and flag 1 and serves as the answer.
            Dim Message As String = Command(ProcessInfo) & "1" & Crypt2.EncryptData(UserID & vbSTX & Value)
            ' The keys are copied before the loop, and Tell skips any user who has gone by then.
            For Each User As String In UserClassList.Keys.ToArray
                Tell(User, Message)
            Next
        Else
            Reply(ProcessInfo, Crypt2, False)
        End If
    End Sub

    Public Sub ProcessRefreshUserListInfo(ByVal ProcessInfo As ProcessInfoType)
        ' Lists every user in the table, on line or not, as ID, state and nickname.
        Dim Users As String = Rows("Select UserID, State, NickName From TB_User")
        Reply(ProcessInfo, Crypt2, Users IsNot Nothing, Users)
    End Sub
#End Region

#Region "PRIVATE GROUP"
    ''' <summary>
    ''' Answers the new group's GroupID.
    ''' </summary>
    Public Sub ProcessCreatePrivateGroup(ByVal ProcessInfo As ProcessInfoType)
        ' NewGroupID runs even when the insert fails, but Reply drops its payload then; the ID is
        ' the user's highest GroupID, read after the insert.
        Reply(ProcessInfo, Crypt2, Execute("Insert Into TB_PrivateGroup (UserID, GroupName) Values (@P0, @P1)", ProcessInfo.ProcessClass.UserID, Items(ProcessInfo, Crypt2)(0)) > 0, NewGroupID(ProcessInfo))
    End Sub

    Private Const LastGroupID As String = "Select Max(GroupID) From TB_PrivateGroup Where UserID = @P0"

    Private Function NewGroupID(ByVal ProcessInfo As ProcessInfoType) As String
        Return Rows(LastGroupID, ProcessInfo.ProcessClass.UserID)
    End Function

    Public Sub ProcessRenamePrivateGroup(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        ' Item(0) is the group and Item(1) the new name; matching UserID keeps the change to the
        ' user's own groups.
        Reply(ProcessInfo, Crypt2, Execute("Update TB_PrivateGroup Set GroupName = @P0 Where GroupID = @P1 And UserID = @P2", Item(1), Item(0), ProcessInfo.ProcessClass.UserID) > 0)
    End Sub

    Public Sub ProcessDeletePrivateGroup(ByVal ProcessInfo As ProcessInfoType)
        ' One batch with @P0 and @P1 used in both statements: the group's members are removed
        ' first, then the group.
        Reply(ProcessInfo, Crypt2, Execute("Delete From TB_PrivateUser Where GroupID = @P0 And UserID = @P1; Delete From TB_PrivateGroup Where GroupID = @P0 And UserID = @P1", Items(ProcessInfo, Crypt2)(0), ProcessInfo.ProcessClass.UserID) > 0)
    End Sub

    Public Sub ProcessCreatePrivateUser(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        ' The owner is the sender; Item(0) is the group and Item(1) the friend.
        Reply(ProcessInfo, Crypt2, Execute("Insert Into TB_PrivateUser (UserID, GroupID, FriendID) Values (@P0, @P1, @P2)", ProcessInfo.ProcessClass.UserID, Item(0), Item(1)) > 0)
    End Sub

    Public Sub ProcessDeletePrivateUser(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        Reply(ProcessInfo, Crypt2, Execute("Delete From TB_PrivateUser Where UserID = @P0 And GroupID = @P1 And FriendID = @P2", ProcessInfo.ProcessClass.UserID, Item(0), Item(1)) > 0)
    End Sub

    ''' <summary>
    ''' Group, friend and the group to move the friend to.
    ''' </summary>
    Public Sub ProcessReplacePrivateUser(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        ' @P3 is the target group, Item(2), while @P1 and @P2 pick the row to move.
        Reply(ProcessInfo, Crypt2, Execute("Update TB_PrivateUser Set GroupID = @P3 Where UserID = @P0 And GroupID = @P1 And FriendID = @P2", ProcessInfo.ProcessClass.UserID, Item(0), Item(1), Item(2)) > 0)
    End Sub

    ''' <summary>
    ''' A group's name, then its friends separated by vbETX; answers the new group's GroupID.
    ''' </summary>
    Public Sub ProcessCreatePrivateGroupFriend(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        Dim Values As New List(Of String) From {ProcessInfo.ProcessClass.UserID, Item(0)}
        Dim Sql As String = "Insert Into TB_PrivateGroup (UserID, GroupName) Values (@P0, @P1);"
        For Each Member As String In Split(Item(1), vbETX)
            ' Each friend's row finds the new group through LastGroupID as a subquery, and
            ' numbering goes on from @P2: friends "b" and "c" become @P2 and @P3, with Values
            ' {user, name, b, c}. An empty friend list still adds one row with FriendID "".
            Sql &= " Insert Into TB_PrivateUser (UserID, GroupID, FriendID) Values (@P0, (" & LastGroupID & "), @P" & Values.Count & ");"
            Values.Add(Member)
        Next
        ' The whole batch runs as one call, so its count covers the group and every friend row.
        Reply(ProcessInfo, Crypt2, Execute(Sql, Values.ToArray) > 0, NewGroupID(ProcessInfo))
    End Sub
#End Region

#Region "PROFILE"
    Public Sub ProcessProfile(ByVal ProcessInfo As ProcessInfoType)
        ' The ID asked for may be any user's, not only the sender's.
        Dim Profile As String = Rows("Select UserID, UserName, NickName, State, ProfileImage From TB_User Where UserID = @P0", Items(ProcessInfo, Crypt2)(0))
        Reply(ProcessInfo, Crypt2, Not String.IsNullOrEmpty(Profile), Profile)
    End Sub

    ''' <summary>
    ''' Stores the picture (Base64) as Profile\ID.jpg in the program's folder, where MemoDel does not clean, and answers it.
    ''' </summary>
    Public Sub ProcessProfileImage(ByVal ProcessInfo As ProcessInfoType)
        Dim Picture As String = Items(ProcessInfo, Crypt2)(0)
        Dim FilePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Profile", ProcessInfo.ProcessClass.UserID & ".jpg")
        Try
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FilePath))
            ' Bad Base64 throws FormatException and answers flag 0 before anything is written.
            IO.File.WriteAllBytes(FilePath, Convert.FromBase64String(Picture))
            ' The answer rests on the file write; the update's row count is not checked.
            Execute("Update TB_User Set ProfileImage = @P0 Where UserID = @P1", FilePath, ProcessInfo.ProcessClass.UserID)
            Reply(ProcessInfo, Crypt2, True, Picture)
        Catch
            Reply(ProcessInfo, Crypt2, False)
        End Try
    End Sub

    Public Sub ProcessPasswordChange(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        ' Exactly one row must change, which needs the old password, Item(0), to match; Item(1) is
        ' the new one.
        Reply(ProcessInfo, Crypt2, Execute("Update TB_User Set Password = @P0 Where UserID = @P1 And Password = @P2", Item(1), ProcessInfo.ProcessClass.UserID, Item(0)) = 1)
    End Sub

    Public Sub ProcessLinkUpdate(ByVal ProcessInfo As ProcessInfoType)
        Reply(ProcessInfo, Crypt2, Execute("Update TB_User Set LinkData = @P0 Where UserID = @P1", Items(ProcessInfo, Crypt2)(0), ProcessInfo.ProcessClass.UserID) > 0)
    End Sub
#End Region

#Region "MEMO"
    ''' <summary>
    ''' The fields of the AS message: memo, sender, (recipient), font, text, files, title, recipients, L5.
    ''' </summary>
    Public Sub ProcessSendMemo(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        ' SendMemo takes the fields reordered as 0, 1, 6, 4, 3, 7, 5, 8, and
        ' ProcessReservedSendMemo stores them in that same order.
        Reply(ProcessInfo, Crypt2, SendMemo(Item(0), Item(1), Item(6), Item(4), Item(3), Item(7), Item(5), Item(8)))
    End Sub

    ''' <summary>
    ''' The fields of ProcessSendMemo, then the time to send it (yyyyMMddHHmmss).
    ''' </summary>
    Public Sub ProcessReservedSendMemo(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        ' Item(9), the send time, goes into F24; since yyyyMMddHHmmss sorts as text,
        ' ProcessReserveSendMemoList's Order By F24 lists reservations earliest first.
        Reply(ProcessInfo, Crypt2, Execute("Insert Into FileC (F2, F3, F4, F22, F6, F23, F8, F25, F24) Values (@P0, @P1, @P2, @P3, @P4, @P5, @P6, @P7, @P8)", Item(0), Item(1), Item(6), Item(4), Item(3), Item(7), Item(5), Item(8), Item(9)) > 0)
    End Sub

    Public Sub ProcessMemoReceiveCheck(ByVal ProcessInfo As ProcessInfoType)
        ' Marks one memo, Item(0), read.
        Reply(ProcessInfo, Crypt2, ReadMemo(ProcessInfo.ProcessClass.UserID, Items(ProcessInfo, Crypt2)(0)))
    End Sub

    Public Sub ProcessMemoAllCheck(ByVal ProcessInfo As ProcessInfoType)
        ' Only the user's own unread copies are selected.
        Dim Unread As String = Rows("Select MemoID From TB_GetMemoBox Where DestinationID = @P0 And ReadFlag = '0'", ProcessInfo.ProcessClass.UserID)
        If Unread IsNot Nothing Then
            ' No unread memos give "", which splits into one "" whose ReadMemo changes nothing.
            For Each MemoID As String In Split(Unread, vbEOT)
                ReadMemo(ProcessInfo.ProcessClass.UserID, MemoID)
            Next
        End If
        ' The flag reports only whether the query ran, not how many memos were marked.
        Reply(ProcessInfo, Crypt2, Unread IsNot Nothing)
    End Sub

    ''' <summary>
    ''' Marks the user's copy of the memo read, and tells its sender on line: memo and reader.
    ''' </summary>
    Private Function ReadMemo(ByVal UserID As String, ByVal MemoID As String) As Boolean
        ' The sender is looked up before the update; an unknown memo gives "" here and 0 rows
        ' below, so nobody is told.
        Dim Sender As String = Rows("Select SenderID From TB_GetMemoBox Where MemoID = @P0 And DestinationID = @P1", MemoID, UserID)
        ' Marks both the recipient's copy and the TB_SendDetailMemoBox row, stamping the read time
        ' there; a count of 0 or -1 returns False.
        If Execute("Update TB_GetMemoBox Set ReadFlag = '1' Where MemoID = @P0 And DestinationID = @P1; Update TB_SendDetailMemoBox Set ReadFlag = '1', MemoDate = @P2 Where MemoID = @P0 And DestinationID = @P1", MemoID, UserID, Format(Now, "yyyyMMddHHmmss")) <= 0 Then Return False
        Tell(Sender, "AW1" & Crypt2.EncryptData(MemoID & vbSTX & UserID))
        Return True
    End Function

    Public Sub ProcessReceiveMemoDelete(ByVal ProcessInfo As ProcessInfoType)
        ' Only the user's own copy, matched by DestinationID, is deleted.
        Reply(ProcessInfo, Crypt2, Execute("Delete From TB_GetMemoBox Where MemoID = @P0 And DestinationID = @P1", Items(ProcessInfo, Crypt2)(0), ProcessInfo.ProcessClass.UserID) > 0)
    End Sub

    Public Sub ProcessAllMemoDelete(ByVal ProcessInfo As ProcessInfoType)
        ' >= 0 makes an already empty box a success; only a database failure (-1) answers 0.
        Reply(ProcessInfo, Crypt2, Execute("Delete From TB_GetMemoBox Where DestinationID = @P0", ProcessInfo.ProcessClass.UserID) >= 0)
    End Sub

    ''' <summary>
    ''' A received memo, the new memo's ID and its recipients. The new memo gets its own copy of the attachments.
    ''' </summary>
    Public Sub ProcessMemoRelay(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        ' Fields come back as 0 title, 1 text, 2 font, 3 file names and 4 L5, the order SendMemo
        ' below reads them in.
        Dim Memo As String = Rows("Select MemoTitle, MemoData, FontInfo, FileName, L5 From TB_GetMemoBox Where MemoID = @P0 And DestinationID = @P1", Item(0), ProcessInfo.ProcessClass.UserID)
        If String.IsNullOrEmpty(Memo) Then
            Reply(ProcessInfo, Crypt2, False)
            Exit Sub
        End If
        Dim Field() As String = Split(Memo, vbSTX)
        Dim Folder As String = MemoFolder(Item(0))
        Dim Copy As String = MemoFolder(Item(1))
        Try
            ' Attachments are copied only when both IDs stay inside the file store and the old
            ' folder exists; a copy that throws is skipped, and the memo is still sent.
            If Folder IsNot Nothing AndAlso Copy IsNot Nothing AndAlso IO.Directory.Exists(Folder) Then My.Computer.FileSystem.CopyDirectory(Folder, Copy, True)
        Catch
        End Try
        ' The relayed memo's sender is the relaying user, not the original one; Item(2) holds the
        ' new recipients.
        Reply(ProcessInfo, Crypt2, SendMemo(Item(1), ProcessInfo.ProcessClass.UserID, Field(0), Field(1), Field(2), Item(2), Field(3), Field(4)))
    End Sub

    Public Sub ProcessReceiveMemoList(ByVal ProcessInfo As ProcessInfoType)
        ' MemoDate holds yyyyMMddHHmmss text, so descending order puts the newest first.
        Dim List As String = Rows("Select MemoID, SenderID, MemoTitle, ReadFlag, MemoDate, FileName From TB_GetMemoBox Where DestinationID = @P0 Order By MemoDate Desc", ProcessInfo.ProcessClass.UserID)
        Reply(ProcessInfo, Crypt2, List IsNot Nothing, List)
    End Sub

    Public Sub ProcessSendMemoList(ByVal ProcessInfo As ProcessInfoType)
        ' Newest first, by the same text date.
        Dim List As String = Rows("Select MemoID, DestinationID, MemoTitle, MemoDate, FileName From TB_SendMemoBox Where SenderID = @P0 Order By MemoDate Desc", ProcessInfo.ProcessClass.UserID)
        Reply(ProcessInfo, Crypt2, List IsNot Nothing, List)
    End Sub

    Public Sub ProcessReserveSendMemoList(ByVal ProcessInfo As ProcessInfoType)
        ' Columns are ID, memo, title, recipients and send time.
        Dim List As String = Rows("Select ID, F2, F4, F23, F24 From FileC Where F3 = @P0 Order By F24", ProcessInfo.ProcessClass.UserID)
        Reply(ProcessInfo, Crypt2, List IsNot Nothing, List)
    End Sub

    Public Sub ProcessSendMemoDelete(ByVal ProcessInfo As ProcessInfoType)
        ' The detail rows go first because their subquery needs the sender's TB_SendMemoBox row,
        ' which the second statement deletes; the subquery also keeps other senders' memos out.
        Reply(ProcessInfo, Crypt2, Execute("Delete From TB_SendDetailMemoBox Where MemoID In (Select MemoID From TB_SendMemoBox Where MemoID = @P0 And SenderID = @P1); Delete From TB_SendMemoBox Where MemoID = @P0 And SenderID = @P1", Items(ProcessInfo, Crypt2)(0), ProcessInfo.ProcessClass.UserID) > 0)
    End Sub

    Public Sub ProcessReserveMemoDelete(ByVal ProcessInfo As ProcessInfoType)
        ' F3 holds the sender, so users delete only their own reservations.
        Reply(ProcessInfo, Crypt2, Execute("Delete From FileC Where ID = @P0 And F3 = @P1", Items(ProcessInfo, Crypt2)(0), ProcessInfo.ProcessClass.UserID) > 0)
    End Sub

    ''' <summary>
    ''' Withdraws the unread copies of the user's sent memo, and tells their recipients on line.
    ''' </summary>
    Public Sub ProcessSendMemoCancel(ByVal ProcessInfo As ProcessInfoType)
        Dim MemoID As String = Items(ProcessInfo, Crypt2)(0)
        ' Recipients are read before the delete, since afterwards their rows are gone; copies
        ' already read are not withdrawn.
        Dim Unread As String = Rows("Select DestinationID From TB_GetMemoBox Where MemoID = @P0 And SenderID = @P1 And ReadFlag = '0'", MemoID, ProcessInfo.ProcessClass.UserID)
        ' Nothing unread, or a delete that changes no row, answers 0 and tells no one.
        If String.IsNullOrEmpty(Unread) OrElse Execute("Delete From TB_GetMemoBox Where MemoID = @P0 And SenderID = @P1 And ReadFlag = '0'; Delete From TB_SendDetailMemoBox Where MemoID = @P0 And ReadFlag = '0'", MemoID, ProcessInfo.ProcessClass.UserID) <= 0 Then
            Reply(ProcessInfo, Crypt2, False)
            Exit Sub
        End If
        For Each UserID As String In Split(Unread, vbEOT)
            ' Each recipient gets "BO1" and the encrypted memo ID.
            Tell(UserID, "BO1" & Crypt2.EncryptData(MemoID))
        Next
        Reply(ProcessInfo, Crypt2, True)
    End Sub

    ''' <summary>
    ''' FileStorageFolder\MemoID, or Nothing when the ID leaves the file store.
    ''' </summary>
    Private Function MemoFolder(ByVal MemoID As String) As String
        ' A rooted MemoID makes Path.Combine return MemoID itself, so the check below is what
        ' keeps the path in the store.
        Dim Folder As String = IO.Path.Combine(ServerInfo.FileStorageFolder, MemoID)
        If IsInsideFolder(ServerInfo.FileStorageFolder, Folder) Then Return Folder
        Return Nothing
    End Function

    ''' <summary>
    ''' FileStorageFolder\MemoID\FileName, or Nothing when the name leaves the memo's folder.
    ''' </summary>
    Private Function MemoFile(ByVal MemoID As String, ByVal FileName As String) As String
        Dim Folder As String = MemoFolder(MemoID)
        If Folder Is Nothing Then Return Nothing
        Dim FilePath As String = IO.Path.Combine(Folder, FileName)
        ' The same check, now against the memo's own folder.
        If IsInsideFolder(Folder, FilePath) Then Return FilePath
        Return Nothing
    End Function

    ''' <summary>
    ''' Memo, file name and size: the attachment's pieces follow with BI; an empty one is whole at once.
    ''' </summary>
    Public Sub ProcessMemoFileInfo(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt4)
        Dim FilePath As String = MemoFile(Item(0), Item(1))
        Try
            ' A Nothing path, from a name outside the store, makes the constructor throw and
            ' answers 0; Val turns a bad size into 0.
            Dim Memo As New Class_Memo(FilePath, CLng(Val(Item(2))))
            SyncLock MemoClassList
                ' Writing no bytes tests the size at once: a size of 0 is already whole, closed
                ' and never listed, while a larger one waits for BI pieces under the memo ID,
                ' replacing any upload of that memo still listed.
                If Not Memo.Write(New Byte() {}) Then MemoClassList(Item(0)) = Memo
            End SyncLock
            Reply(ProcessInfo, Crypt4, True)
        Catch
            Reply(ProcessInfo, Crypt4, False)
        End Try
    End Sub

    ''' <summary>
    ''' Memo and a Base64 piece; the upload leaves MemoClassList with its last piece.
    ''' </summary>
    Public Sub ProcessMemoFileData(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt4)
        Try
            SyncLock MemoClassList
                ' A memo that is not listed throws KeyNotFoundException and answers 0; the lock
                ' lets one piece be written at a time across all uploads.
                If MemoClassList(Item(0)).Write(Convert.FromBase64String(Item(1))) Then MemoClassList.Remove(Item(0))
            End SyncLock
            Reply(ProcessInfo, Crypt4, True)
        Catch
            Reply(ProcessInfo, Crypt4, False)
        End Try
    End Sub

    ''' <summary>
    ''' Memo and file name: answers the file's size.
    ''' </summary>
    Public Sub ProcessMemoDownFileInfo(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt4)
        Dim FilePath As String = MemoFile(Item(0), Item(1))
        Dim Found As Boolean = FilePath IsNot Nothing AndAlso IO.File.Exists(FilePath)
        ' The size goes back as decimal text, and nothing when the name is outside the store or
        ' the file is missing.
        Reply(ProcessInfo, Crypt4, Found, If(Found, CStr(New IO.FileInfo(FilePath).Length), ""))
    End Sub

    ''' <summary>
    ''' Memo, file name and offset: answers the piece there in Base64, empty past the end.
    ''' </summary>
    Public Sub ProcessMemoDownFileData(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt4)
        Try
            ' Val takes the offset; any throw, including one from ReadPiece, answers 0.
            Reply(ProcessInfo, Crypt4, True, ReadPiece(MemoFile(Item(0), Item(1)), CLng(Val(Item(2)))))
        Catch
            Reply(ProcessInfo, Crypt4, False)
        End Try
    End Sub
#End Region

#Region "MESSAGE"
    ''' <summary>
    ''' The frame goes on, with its command, to each destination that is on line, but its sender.
    ''' </summary>
    Private Sub Relay(ByVal ProcessInfo As ProcessInfoType, ByVal Destinations() As String)
        ' The payload is decrypted and encrypted again with Crypt3, so it goes on unchanged,
        ' destination list included, in the same plain-command layout that Answer uses.
        Dim Message As String = Command(ProcessInfo) & "1" & Crypt3.EncryptData(Data(ProcessInfo, Crypt3))
        For Each UserID As String In Destinations
            ' A destination listed twice gets the frame twice; users not on line are skipped by
            ' Tell.
            If UserID <> ProcessInfo.ProcessClass.UserID Then Tell(UserID, Message)
        Next
    End Sub

    ''' <summary>
    ''' The payload's first field lists the destinations, separated by vbETX.
    ''' </summary>
    Private Function Destinations(ByVal ProcessInfo As ProcessInfoType) As String()
        Return Split(Items(ProcessInfo, Crypt3)(0), vbETX)
    End Function

    Public Sub ProcessSendMessage(ByVal ProcessInfo As ProcessInfoType)
        ' These five commands are served alike; only the command characters differ in what goes
        ' on.
        Relay(ProcessInfo, Destinations(ProcessInfo))
    End Sub

    Public Sub ProcessMultiDialogExit(ByVal ProcessInfo As ProcessInfoType)
        Relay(ProcessInfo, Destinations(ProcessInfo))
    End Sub

    Public Sub ProcessMessageInput(ByVal ProcessInfo As ProcessInfoType)
        Relay(ProcessInfo, Destinations(ProcessInfo))
    End Sub

    Public Sub ProcessRequestFileWork(ByVal ProcessInfo As ProcessInfoType)
        Relay(ProcessInfo, Destinations(ProcessInfo))
    End Sub

    Public Sub ProcessEditMessage(ByVal ProcessInfo As ProcessInfoType)
        Relay(ProcessInfo, Destinations(ProcessInfo))
    End Sub

    ''' <summary>
    ''' The payload's first field names the shared document: the sender joins those who have it open
    ''' (DocUser), and the update goes on to the others.
    ''' </summary>
    Public Sub ProcessDataUpdate(ByVal ProcessInfo As ProcessInfoType)
        Dim Document As String = Items(ProcessInfo, Crypt3)(0)
        Dim Readers As New List(Of String)
        SyncLock DocUser
            ' Nothing here removes a reader, so a document's list only grows through this method.
            If Not DocUser.ContainsKey(Document) Then DocUser(Document) = New ArrayList
            If Not DocUser(Document).Contains(ProcessInfo.ProcessClass.UserID) Then DocUser(Document).Add(ProcessInfo.ProcessClass.UserID)
            ' The readers are copied under the lock so that Relay sends after it is released.
            For Each Reader As String In DocUser(Document)
                Readers.Add(Reader)
            Next
        End SyncLock
        Relay(ProcessInfo, Readers.ToArray)
    End Sub
#End Region

#Region "DIALOG"
    Public Sub ProcessDialogSave(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Items(ProcessInfo, Crypt2)
        ' The server stamps the save time as yyyyMMddHHmmss.
        Reply(ProcessInfo, Crypt2, Execute("Insert Into TB_Dialog (UserID, Title, Data, DialogDate) Values (@P0, @P1, @P2, @P3)", ProcessInfo.ProcessClass.UserID, Item(0), Item(1), Format(Now, "yyyyMMddHHmmss")) > 0)
    End Sub

    Public Sub ProcessDialogList(ByVal ProcessInfo As ProcessInfoType)
        ' Newest first, since DialogDate is yyyyMMddHHmmss text.
        Dim List As String = Rows("Select ID, Title, DialogDate, Data From TB_Dialog Where UserID = @P0 Order By DialogDate Desc", ProcessInfo.ProcessClass.UserID)
        Reply(ProcessInfo, Crypt2, List IsNot Nothing, List)
    End Sub

    Public Sub ProcessDialogDelete(ByVal ProcessInfo As ProcessInfoType)
        ' UserID keeps deletes to the user's own dialogs.
        Reply(ProcessInfo, Crypt2, Execute("Delete From TB_Dialog Where ID = @P0 And UserID = @P1", Items(ProcessInfo, Crypt2)(0), ProcessInfo.ProcessClass.UserID) > 0)
    End Sub
#End Region

#Region "FILE"
    Private Sub FileRequest(ByVal ProcessInfo As ProcessInfoType)
        ' All five file commands share this path; FileWork gets the command to choose the work,
        ' and the first character of its result, after the command, still goes plainly.
        Answer(ProcessInfo, Crypt4, Command(ProcessInfo) & FileWork(ServerInfo.FileStorageFolder1, Command(ProcessInfo), Items(ProcessInfo, Crypt4)))
    End Sub

    Public Sub ProcessUpload(ByVal ProcessInfo As ProcessInfoType)
        FileRequest(ProcessInfo)
    End Sub

    Public Sub ProcessDownload(ByVal ProcessInfo As ProcessInfoType)
        FileRequest(ProcessInfo)
    End Sub

    Public Sub ProcessDelete(ByVal ProcessInfo As ProcessInfoType)
        FileRequest(ProcessInfo)
    End Sub

    Public Sub ProcessFolder(ByVal ProcessInfo As ProcessInfoType)
        FileRequest(ProcessInfo)
    End Sub

    Public Sub ProcessFileList(ByVal ProcessInfo As ProcessInfoType)
        FileRequest(ProcessInfo)
    End Sub

    ''' <summary>
    ''' The user's files as FileA keeps them.
    ''' </summary>
    Public Sub ProcessFileListB(ByVal ProcessInfo As ProcessInfoType)
        ' Columns are number, name, size and record time, as ProcessFileRecord stores them.
        Dim List As String = Rows("Select F1, F2, F4, F5 From FileA Where F3 = @P0 Order By F1", ProcessInfo.ProcessClass.UserID)
        Reply(ProcessInfo, Crypt4, List IsNot Nothing, List)
    End Sub

    ''' <summary>
    ''' Records a stored file in FileA under the next number from MaxA, and answers the number.
    ''' </summary>
    Public Sub ProcessFileRecord(ByVal ProcessInfo As ProcessInfoType)
        Dim Name As String = Items(ProcessInfo, Crypt4)(0)
        Dim FilePath As String = StorePath(ServerInfo.FileStorageFolder1, Name)
        ' A refused name or a missing file answers 0 before a number is taken.
        If FilePath Is Nothing OrElse Not IO.File.Exists(FilePath) Then
            Reply(ProcessInfo, Crypt4, False)
            Exit Sub
        End If
        ' The number is taken before the insert, so a failed insert still uses it up.
        Dim Number As String = NextMaxA()
        ' The size is read from the stored file, not taken from the client.
        Reply(ProcessInfo, Crypt4, Execute("Insert Into FileA (F1, F2, F3, F4, F5) Values (@P0, @P1, @P2, @P3, @P4)", Number, Name, ProcessInfo.ProcessClass.UserID, CStr(New IO.FileInfo(FilePath).Length), Format(Now, "yyyyMMddHHmmss")) > 0, Number)
    End Sub
#End Region
End Class
