Imports Xunit

Public Class CoreTests
    <Fact>
    Public Sub ServesTheManagerOnBothPorts()
        StartServer()
        Dim Client As New Class_Client(TestPort)
        Dim Extend As New Class_Client(TestPort + 1)
        ' A reply is the command, a digit and the payload: "MA11" is MA with digit 1 and payload
        ' "1".
        Assert.Equal("MA11", Client.Ask("MA"))
        ' MX takes the user and password joined by Chr(2); a right password answers payload 1, a
        ' wrong one 0, and both keep digit 1.
        Assert.Equal("MX11", Client.Ask("MX", "Administrator" & Chr(2) & "비밀1234"))
        Assert.Equal("MX10", Client.Ask("MX", "Administrator" & Chr(2) & "틀린암호"))
        ' No reply is read here, so the next Ask checks that an unknown command neither breaks the
        ' connection nor leaves an answer queued.
        Client.Send("ZZ", "unknown")
        ' Removes the row first so the insert succeeds on every run.
        Run("Delete From TB_CompanyGroup Where GroupID = @P0", "77777")
        Assert.Equal("MD11", Client.Ask("MD", "Insert Into TB_CompanyGroup (GroupID, GroupName, ParentGroupID, GroupOrder) Values ('77777', '교무부', '00000', 1)"))
        Assert.Equal("MF11", Client.Ask("MF", "Select Count(GroupID) From TB_CompanyGroup Where GroupID = '77777'"))
        ' MD runs a statement, answering 1 on success and 0 when the database rejects it.
        Assert.Equal("MD10", Client.Ask("MD", "Insert Into NoSuchTable Values (1)"))
        Assert.Equal("MA11", Extend.Ask("MA"))
    End Sub

    <Fact>
    Public Sub ClientsThatCloseAtOnceLeaveBothPortsServing()
        StartServer()
        For i As Integer = 1 To 300
            ' Each connection is reset at once because of the zero linger time; after 300 of them
            ' both ports must still answer.
            Dim Quick As New Net.Sockets.TcpClient("127.0.0.1", TestPort + 1)
            Quick.LingerState = New Net.Sockets.LingerOption(True, 0)
            Quick.Close()
        Next
        Threading.Thread.Sleep(500)
        Assert.Equal("MA11", New Class_Client(TestPort + 1).Ask("MA"))
        Assert.Equal("MA11", New Class_Client(TestPort).Ask("MA"))
    End Sub

    <Fact>
    Public Sub AStopClosesBothPortsAndAStartOnAPortInUseFails()
        StartServer()
        StopService()
        Threading.Thread.Sleep(500)
        ' After a stop, connecting to either port must fail.
        Assert.ThrowsAny(Of Net.Sockets.SocketException)(Sub() Call New Net.Sockets.TcpClient("127.0.0.1", TestPort).Close())
        Assert.ThrowsAny(Of Net.Sockets.SocketException)(Sub() Call New Net.Sockets.TcpClient("127.0.0.1", TestPort + 1).Close())
        Dim InUse As New Net.Sockets.TcpListener(Net.IPAddress.Any, TestPort + 1)
        InUse.Start()
        Try
            ' With the extended port taken, the start must fail, and the main port must not be
            ' left open either.
            Assert.ThrowsAny(Of Net.Sockets.SocketException)(Sub() StartService())
            Assert.ThrowsAny(Of Net.Sockets.SocketException)(Sub() Call New Net.Sockets.TcpClient("127.0.0.1", TestPort).Close())
        Finally
            InUse.Stop()
        End Try
        ' Once the port is free again, a start serves both ports.
        StartService()
        Assert.Equal("MA11", New Class_Client(TestPort).Ask("MA"))
        Assert.Equal("MA11", New Class_Client(TestPort + 1).Ask("MA"))
    End Sub
End Class
