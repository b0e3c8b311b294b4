''' <summary>
''' Serves the commands that Module_Server's ReceiveThreads dispatch. Each answers with the crypt of
''' its queue: Answer sends the command and one digit plainly, and the rest encrypted.
''' </summary>
Public Class Class_Process
    Private Function Data(ByVal ProcessInfo As ProcessInfoType, ByVal Crypt As Class_Crypt) As String
        Return Crypt.DecryptData(Mid(ProcessInfo.ProcessBuffer, 5))
    End Function

    Private Sub Answer(ByVal ProcessInfo As ProcessInfoType, ByVal Crypt As Class_Crypt, ByVal Result As String)
        Try
            ProcessInfo.ProcessClass.SendData(Mid(Result, 1, 3) & Crypt.EncryptData(Mid(Result, 4)))
        Catch
        End Try
    End Sub

    Private Function Flag(ByVal Value As Boolean) As String
        Return If(Value, "1", "0")
    End Function

    Public Sub ProcessCreateFolder()
        For Each Folder As String In New String() {ServerInfo.FileStorageFolder, ServerInfo.FileStorageFolder1}
            Try
                My.Computer.FileSystem.CreateDirectory(Folder)
            Catch
            End Try
        Next
    End Sub

    Public Sub ProcessAllLogout()
        Dim SqlCommand As New Class_Database
        If SqlCommand.Connect Then SqlCommand.Execute("Update TB_User Set LoginFlag = '0'")
        SqlCommand.Disconnect()
    End Sub

#Region "MANAGER"
    Public Sub ManagerDatabaseConnect(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MA" & Flag(ProcessInfo.ProcessClass.Database.Connect))
    End Sub

    Public Sub ManagerDatabaseDisConnect(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MB" & Flag(ProcessInfo.ProcessClass.Database.Disconnect))
    End Sub

    Public Sub ManagerDatabaseClose(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MC" & Flag(ProcessInfo.ProcessClass.Database.Close))
    End Sub

    Public Sub ManagerDatabaseExecute(ByVal ProcessInfo As ProcessInfoType)
        Dim Result As Boolean = False
        Try
            Result = ProcessInfo.ProcessClass.Database.Execute(Data(ProcessInfo, Crypt4))
        Catch
        End Try
        Answer(ProcessInfo, Crypt4, "MD" & Flag(Result))
    End Sub

    ''' <summary>
    ''' Answers every row: the field count in three digits, then each value followed by Chr(4).
    ''' </summary>
    Public Sub ManagerDatabaseExecuteRead(ByVal ProcessInfo As ProcessInfoType)
        With ProcessInfo.ProcessClass.Database
            If .ExecuteRead(Data(ProcessInfo, Crypt4)) Then
                Dim Rows As New Text.StringBuilder(Format(.FieldCount, "000"))
                Do While .ReadNext
                    For i As Integer = 0 To .FieldCount - 1
                        Rows.Append(.Read(i) & Chr(4))
                    Next
                Loop
                Answer(ProcessInfo, Crypt4, "ME1" & Rows.ToString)
            Else
                Answer(ProcessInfo, Crypt4, "ME0")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the reader and leaves its rows on the server, for MH, MG and ML to walk.
    ''' </summary>
    Public Sub ManagerDatabaseExecuteReadEx(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MK" & Flag(ProcessInfo.ProcessClass.Database.ExecuteRead(Data(ProcessInfo, Crypt4))))
    End Sub

    ''' <summary>
    ''' Answers the number of rows the query reads.
    ''' </summary>
    Public Sub ManagerDatabaseExecuteReadNo(ByVal ProcessInfo As ProcessInfoType)
        Dim Count As Integer = 0
        With ProcessInfo.ProcessClass.Database
            If .ExecuteRead(Data(ProcessInfo, Crypt4)) Then
                Do While .ReadNext
                    Count += 1
                Loop
            End If
        End With
        Answer(ProcessInfo, Crypt4, "MM" & Count)
    End Sub

    Public Sub ManagerDatabaseExecuteCount(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MF" & ProcessInfo.ProcessClass.Database.ExecuteCount(Data(ProcessInfo, Crypt4)))
    End Sub

    Public Sub ManagerDatabaseRead(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MG1" & ProcessInfo.ProcessClass.Database.Read(Val(Data(ProcessInfo, Crypt4))))
    End Sub

    ''' <summary>
    ''' Answers the current row, each value followed by Chr(4).
    ''' </summary>
    Public Sub ManagerDatabaseReadEx(ByVal ProcessInfo As ProcessInfoType)
        Dim Row As String = String.Empty
        With ProcessInfo.ProcessClass.Database
            For i As Integer = 0 To .FieldCount - 1
                Row &= .Read(i) & Chr(4)
            Next
        End With
        Answer(ProcessInfo, Crypt4, "ML1" & Row)
    End Sub

    Public Sub ManagerDatabaseReadNext(ByVal ProcessInfo As ProcessInfoType)
        Answer(ProcessInfo, Crypt4, "MH" & Flag(ProcessInfo.ProcessClass.Database.ReadNext))
    End Sub

    ''' <summary>
    ''' Hands out the next file number.
    ''' </summary>
    Public Sub ManagerDatabaseReadMaxA(ByVal ProcessInfo As ProcessInfoType)
        Dim Number As Integer
        SyncLock MaxB
            MaxA += 1
            Number = MaxA
        End SyncLock
        Answer(ProcessInfo, Crypt4, "MI" & Number)
    End Sub

    ''' <summary>
    ''' Hands out the next number of the series that the payload names.
    ''' </summary>
    Public Sub ManagerDatabaseReadMaxB(ByVal ProcessInfo As ProcessInfoType)
        Dim Series As Integer = Val(Data(ProcessInfo, Crypt4))
        Dim Number As Integer = 1
        SyncLock MaxB
            If MaxB.ContainsKey(Series) Then Number = MaxB(Series) + 1
            MaxB(Series) = Number
        End SyncLock
        Answer(ProcessInfo, Crypt4, "MJ" & Number)
    End Sub

    ''' <summary>
    ''' The payload is the manager ID and password, separated by vbSTX.
    ''' </summary>
    Public Sub ManagerLogIn(ByVal ProcessInfo As ProcessInfoType)
        Dim Item() As String = Split(Data(ProcessInfo, Crypt4), vbSTX)
        Answer(ProcessInfo, Crypt4, "MX" & Flag(Item.Length = 2 AndAlso ServerInfo.ManagerPassword <> "" AndAlso Item(0) = ServerInfo.ManagerID AndAlso Item(1) = ServerInfo.ManagerPassword))
    End Sub
#End Region

    Public Sub ProcessAllMemoDelete(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessChangeMyNickName(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessChangeMyState(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessCreatePrivateGroup(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessCreatePrivateGroupFriend(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessCreatePrivateUser(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessDataUpdate(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessDelete(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessDeletePrivateGroup(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessDeletePrivateUser(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessDialogDelete(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessDialogList(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessDialogSave(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessDownload(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessEditMessage(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessFileList(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessFileListB(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessFolder(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessLinkUpdate(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessLogin(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessLogout(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessMemoAllCheck(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessMemoDownFileData(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessMemoDownFileInfo(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessMemoFileData(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessMemoFileInfo(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessMemoReceiveCheck(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessMemoRelay(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessMessageInput(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessMultiDialogExit(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessPasswordChange(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessProfile(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessProfileImage(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessReceiveMemoDelete(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessReceiveMemoList(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessRefreshCheck(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessRefreshUserListInfo(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessRenamePrivateGroup(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessReplacePrivateUser(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessRequestFileWork(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessReserveMemoDelete(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessReserveSendMemoList(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessReservedSendMemo(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessSendMemo(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessSendMemoCancel(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessSendMemoDelete(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessSendMemoList(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessSendMessage(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub ProcessUpload(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub

    Public Sub VBDB(ByVal ProcessInfo As ProcessInfoType)
        Throw New NotImplementedException()
    End Sub
End Class
