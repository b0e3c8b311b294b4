Imports Xunit

Public Class SessionTests
    <Fact>
    Public Sub ALoginRefusesAWrongPasswordAndPutsTheUserOnLine()
        StartServer()
        AddUser("login-a", "암호1")
        ' The access log is a daily file under a monthly folder named from the current date.
        Dim Log As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "접속로그" & Format(Now, "yyyyMM"), Format(Now, "yyyyMMdd") & ".Txt")
        ' The file may already hold text from earlier logins. Its length is recorded so only text
        ' added by this test is checked.
        Dim Before As Integer = If(IO.File.Exists(Log), IO.File.ReadAllText(Log).Length, 0)
        ' A bare client, not OnLine, so the login itself is exercised.
        Dim Client As New Class_Client(TestPort)
        Assert.Equal("AB0", Client.Ask("AB", "login-a" & Chr(2) & "틀린암호" & Chr(2) & "127.0.0.1"))
        Assert.False(UserClassList.ContainsKey("login-a"))
        ' AddUser sets the name to the ID, so the reply starts with the ID twice, then an empty
        ' field and "0".
        Assert.StartsWith("AB1login-a" & Chr(2) & "login-a" & Chr(2) & Chr(2) & "0" & Chr(2), Client.Ask("AB", "login-a" & Chr(2) & "암호1" & Chr(2) & "127.0.0.1"))
        Assert.True(UserClassList.ContainsKey("login-a"))
        ' The log line is written after the answer, so the test polls for the file to grow.
        WaitFor(Function() IO.File.Exists(Log) AndAlso IO.File.ReadAllText(Log).Length > Before)
        Assert.Contains("(127.0.0.1/127.0.0.1) [login-a] 로그인", Mid(IO.File.ReadAllText(Log), Before + 1))
        Client.Close()
    End Sub

    <Fact>
    Public Sub ANewNickNameIsToldAndListed()
        StartServer()
        AddUser("nick-a", "1")
        Dim Client As Class_Client = Class_Client.OnLine("nick-a")
        Assert.Equal("AD1nick-a" & Chr(2) & "별명", Client.Ask("AD", "별명"))
        Assert.Contains("nick-a" & Chr(2) & "0" & Chr(2) & "별명", Client.Ask("AG"))
        ' AddUser resets the password to "1" each run, so the wrong old password fails and the
        ' right one changes it to "2".
        Assert.Equal("CC0", Client.Ask("CC", "틀린암호" & Chr(2) & "2"))
        Assert.Equal("CC1", Client.Ask("CC", "1" & Chr(2) & "2"))
        Client.Close()
    End Sub

    <Fact>
    Public Sub APrivateGroupIsCreatedWithItsFriendsAndRenamedByTheIDItsCreationAnswers()
        StartServer()
        Run("Delete From TB_PrivateUser Where UserID = @P0; Delete From TB_PrivateGroup Where UserID = @P0", "group-a")
        Dim Client As Class_Client = Class_Client.OnLine("group-a")
        Dim Empty As String = Client.Ask("AI", "빈 그룹")
        Assert.Matches("^AI1\d+$", Empty)
        Dim Friends As String = Client.Ask("OA", "친구들" & Chr(2) & "friend-1" & Chr(3) & "friend-2")
        Assert.Matches("^OA1\d+$", Friends)
        ' The empty group and the friends group get different IDs. The rename then targets the
        ' friends group by the ID OA returned.
        Assert.NotEqual(Mid(Empty, 4), Mid(Friends, 4))
        Assert.Equal("AJ1", Client.Ask("AJ", Mid(Friends, 4) & Chr(2) & "동료들"))
        Assert.Equal("MA11", Client.Ask("MA"))
        ' The inner join lists only groups that have friends. The empty "빈 그룹" group has no
        ' TB_PrivateUser rows and does not appear.
        Dim Listed As String = Client.Ask("ME", "Select G.GroupName, U.FriendID From TB_PrivateGroup G Join TB_PrivateUser U On U.GroupID = G.GroupID Where G.UserID = 'group-a' Order By U.FriendID")
        ' Each returned value ends with Chr(4); both friends now show under the new name 동료들.
        Assert.Equal("ME11002동료들" & Chr(4) & "friend-1" & Chr(4) & "동료들" & Chr(4) & "friend-2" & Chr(4), Listed)
        Client.Close()
    End Sub

    <Fact>
    Public Sub ProfileImageIsStoredAndAnswered()
        StartServer()
        Dim Client As Class_Client = Class_Client.OnLine("lee")
        Dim Picture As String = Convert.ToBase64String(New Byte() {1, 2, 3, 4})
        Assert.Equal("CB1" & Picture, Client.Ask("CB", Picture))
        ' The Base64 text is decoded and its bytes are written to Profile\lee.jpg under the base
        ' directory.
        Assert.Equal(New Byte() {1, 2, 3, 4}, IO.File.ReadAllBytes(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Profile", "lee.jpg")))
        Assert.Equal("CB0", Client.Ask("CB", "not Base64!"))
        Client.Close()
    End Sub

    <Fact>
    Public Sub LogoutTakesTheConnectionOffLine()
        StartServer()
        Dim Client As Class_Client = Class_Client.OnLine("park")
        ' AC gets no reply, so the test waits for the server to drop the user. WaitFor does not
        ' fail on timeout, which is why the assertion follows it.
        Client.Send("AC")
        WaitFor(Function() Not UserClassList.ContainsKey("park"))
        Assert.False(UserClassList.ContainsKey("park"))
        Client.Close()
    End Sub
End Class
