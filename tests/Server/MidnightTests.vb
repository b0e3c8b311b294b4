Imports Xunit

''' <summary>
''' MemoDel works at midnight only: test.sh runs these under faketime from 00:00.
''' </summary>
<Trait("Clock", "Midnight")>
Public Class MidnightTests
    <Fact>
    Public Sub MemoDelDeletesTheMemosOlderThanKeepDay()
        StartServer()
        ' The test only holds when the clock reads 00:00.
        Assert.Equal("0000", Format(Now, "HHmm"))
        WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "KeepDay", 15)
        ' Ticks give each run a fresh MemoID, so rows left by earlier runs are not counted.
        Dim MemoID As String = "del-" & Now.Ticks
        ' One memo is written 16 days old and one 14 days old into all three boxes. With KeepDay
        ' 15, only the 16-day row is past the limit.
        For Each Age As Integer In {16, 14}
            Run("Insert Into TB_GetMemoBox (MemoID, DestinationID, SenderID, ReadFlag, MemoDate) Values (@P0, 'b', 'a', '0', @P1); Insert Into TB_SendDetailMemoBox (MemoID, DestinationID, ReadFlag, MemoDate) Values (@P0, 'b', '0', @P1); Insert Into TB_SendMemoBox (MemoID, SenderID, MemoDate) Values (@P0, 'a', @P1)", MemoID, Format(Now.AddDays(-Age), "yyyyMMddHHmmss"))
        Next
        ' A log row seven months old, older than the six-month cut checked below.
        Run("Insert Into TB_Log (xDate) Values (@P0)", Format(Now.AddMonths(-7), "yyyyMMddHHmmss"))
        Tick("MemoDel")
        Dim Database As New Class_Database
        Database.Connect()
        For Each Box As String In {"TB_GetMemoBox", "TB_SendDetailMemoBox", "TB_SendMemoBox"}
            ' Comparing the 14-digit MemoDate with an 8-digit day string keeps rows from that day
            ' and later. The 14-day row is counted, and the total of 1 then shows the 16-day row
            ' was removed.
            Assert.Equal(1, Database.ExecuteCount("Select Count(*) From " & Box & " Where MemoID = '" & MemoID & "' And MemoDate > '" & Format(Now.AddDays(-15), "yyyyMMdd") & "'"))
            Assert.Equal(1, Database.ExecuteCount("Select Count(*) From " & Box & " Where MemoID = '" & MemoID & "'"))
        Next
        Assert.Equal(0, Database.ExecuteCount("Select Count(*) From TB_Log Where xDate < '" & Format(Now.AddMonths(-6), "yyyyMMdd") & "'"))
        Database.Disconnect()
    End Sub

    <Fact>
    Public Sub MemoDelDeletesOldMemoFoldersButNeitherTheFileStoreNorProfilePictures()
        StartServer()
        WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "KeepDay", 15)
        AddUser("keep-a", "1")
        Dim Client As Class_Client = Class_Client.OnLine("keep-a")
        Assert.Equal("CB1AQID", Client.Ask("CB", "AQID"))
        Assert.Equal("TD1", Client.Ask("TD", "보관함"))
        Assert.Equal("TA1", Client.Ask("TA", "보관함\문서.bin" & Chr(2) & "0" & Chr(2) & "AQID"))
        Assert.Equal("BH1", Client.Ask("BH", "M-old" & Chr(2) & "빈.txt" & Chr(2) & "0"))
        Dim Picture As String = Split(Client.Ask("AT", "keep-a"), Chr(2))(4)
        ' Every folder is backdated 16 days: the picture's folder and every subfolder of both
        ' storage folders. Age alone therefore cannot explain which folders MemoDel keeps.
        Dim Folders As New List(Of String) From {IO.Path.GetDirectoryName(Picture)}
        Folders.AddRange(IO.Directory.GetDirectories(ServerInfo.FileStorageFolder))
        Folders.AddRange(IO.Directory.GetDirectories(ServerInfo.FileStorageFolder1))
        For Each Folder As String In Folders
            IO.Directory.SetLastWriteTime(Folder, Now.AddDays(-16))
        Next
        Tick("MemoDel")
        ' The memo folder made by BH is removed. The profile picture and the file-store file
        ' written by TA remain.
        Assert.False(IO.Directory.Exists(IO.Path.Combine(ServerInfo.FileStorageFolder, "M-old")))
        Assert.True(IO.File.Exists(Picture))
        Assert.Equal("TB1AQID", Client.Ask("TB", "보관함\문서.bin" & Chr(2) & "0"))
        Client.Close()
    End Sub
End Class
