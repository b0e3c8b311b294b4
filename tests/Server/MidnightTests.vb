Imports Xunit

''' <summary>
''' MemoDel works at midnight only: test.sh runs these under faketime from 00:00.
''' </summary>
<Trait("Clock", "Midnight")>
Public Class MidnightTests
    <Fact>
    Public Sub MemoDelDeletesTheMemosOlderThanKeepDay()
        StartServer()
        Assert.Equal("0000", Format(Now, "HHmm"))
        WriteRegKey("Software\LanlenixInfo\LanlenixTogetherServer", "KeepDay", 15)
        Dim MemoID As String = "del-" & Now.Ticks
        For Each Age As Integer In {16, 14}
            Run("Insert Into TB_GetMemoBox (MemoID, DestinationID, SenderID, ReadFlag, MemoDate) Values (@P0, 'b', 'a', '0', @P1); Insert Into TB_SendDetailMemoBox (MemoID, DestinationID, ReadFlag, MemoDate) Values (@P0, 'b', '0', @P1); Insert Into TB_SendMemoBox (MemoID, SenderID, MemoDate) Values (@P0, 'a', @P1)", MemoID, Format(Now.AddDays(-Age), "yyyyMMddHHmmss"))
        Next
        Run("Insert Into TB_Log (xDate) Values (@P0)", Format(Now.AddMonths(-7), "yyyyMMddHHmmss"))
        GetType(Module_Server).GetMethod("MemoDel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {Nothing, Nothing})
        Dim Database As New Class_Database
        Database.Connect()
        For Each Box As String In {"TB_GetMemoBox", "TB_SendDetailMemoBox", "TB_SendMemoBox"}
            Assert.Equal(1, Database.ExecuteCount("Select Count(*) From " & Box & " Where MemoID = '" & MemoID & "' And MemoDate > '" & Format(Now.AddDays(-15), "yyyyMMdd") & "'"))
            Assert.Equal(1, Database.ExecuteCount("Select Count(*) From " & Box & " Where MemoID = '" & MemoID & "'"))
        Next
        Assert.Equal(0, Database.ExecuteCount("Select Count(*) From TB_Log Where xDate < '" & Format(Now.AddMonths(-6), "yyyyMMdd") & "'"))
        Database.Disconnect()
    End Sub
End Class
