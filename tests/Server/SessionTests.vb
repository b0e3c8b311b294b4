Imports Xunit

Public Class SessionTests
    <Fact>
    Public Sub EachCommandAnswersAndTheDatabaseOnesFailWithoutTheDatabase()
        StartServer()
        Dim Client As New Class_Client(TestPort)
        Assert.Equal("AA1", Client.Ask("AA"))
        For Each Command As String In {"AB", "AD", "AE", "AG", "AI", "QI", "AJ", "AK", "AN", "AO", "AP", "OA", "AT", "CC", "CA"}
            Assert.Equal(Command & "0", Client.Ask(Command, "kim" & Chr(2) & "1234" & Chr(2) & "3"))
        Next
        Client.Close()
    End Sub

    <Fact>
    Public Sub ProfileImageIsStoredAndAnswered()
        StartServer()
        Dim Client As Class_Client = Class_Client.OnLine("lee")
        Dim Picture As String = Convert.ToBase64String(New Byte() {1, 2, 3, 4})
        Assert.Equal("CB1" & Picture, Client.Ask("CB", Picture))
        Assert.Equal(New Byte() {1, 2, 3, 4}, IO.File.ReadAllBytes(IO.Path.Combine(ServerInfo.FileStorageFolder, "Profile", "lee.jpg")))
        Assert.Equal("CB0", Client.Ask("CB", "not Base64!"))
        Client.Close()
    End Sub

    <Fact>
    Public Sub LogoutTakesTheConnectionOffLine()
        StartServer()
        Dim Client As Class_Client = Class_Client.OnLine("park")
        Client.Send("AC")
        Dim Limit As Date = Now.AddSeconds(5)
        Do While UserClassList.ContainsKey("park") AndAlso Now < Limit
            Threading.Thread.Sleep(50)
        Loop
        Assert.False(UserClassList.ContainsKey("park"))
        Client.Close()
    End Sub
End Class
