Imports Xunit

Public Class CoreTests
    <Fact>
    Public Sub ServesTheManagerOnBothPorts()
        StartServer()
        Dim Client As New Class_Client(TestPort)
        Dim Extend As New Class_Client(TestPort + 1)
        Assert.Equal("MA0", Client.Ask("MA"))
        Assert.Equal("MX1", Client.Ask("MX", "Administrator" & Chr(2) & "비밀1234"))
        Assert.Equal("MX0", Client.Ask("MX", "Administrator" & Chr(2) & "틀린암호"))
        Client.Send("ZZ", "unknown")
        Assert.Equal("MF0", Client.Ask("MF", "Select Count(*) From TB_User"))
        Assert.Equal("MA0", Extend.Ask("MA"))
    End Sub
End Class
