Imports Xunit

Public Class MemoTests
    <Fact>
    Public Sub AMemoIsDeliveredToItsRecipientOnLine()
        StartServer()
        Dim Sender As Class_Client = Class_Client.OnLine("memo-a")
        Dim Recipient As Class_Client = Class_Client.OnLine("memo-b")
        ' Nine fields joined by Chr(2); the third, empty here, reaches the recipient filled with
        ' "memo-b".
        Dim Fields As String = String.Join(Chr(2), {"M1", "memo-a", "", "font", "안녕하세요", "", "제목", "memo-b", "L"})
        Assert.Equal("AS1", Sender.Ask("AS", Fields))
        ' The recipient receives the memo as an unrequested AS1 message on its own connection.
        Assert.Equal("AS1" & String.Join(Chr(2), {"M1", "memo-a", "memo-b", "font", "안녕하세요", "", "제목", "memo-b", "L"}), Recipient.Receive)
        Sender.Close()
        Recipient.Close()
    End Sub

    <Fact>
    Public Sub AMemoToAUserOffLineIsReadAfterLogin()
        StartServer()
        ' Creates the user so the plain connection below can log in as "memo-off" with password
        ' "1".
        AddUser("memo-off", "1")
        Dim MemoID As String = "M" & Now.Ticks
        Dim Sender As Class_Client = Class_Client.OnLine("memo-c")
        Assert.Equal("AS1", Sender.Ask("AS", String.Join(Chr(2), {MemoID, "memo-c", "", "font", "내용", "", "제목", "memo-off", "L"})))
        Dim Recipient As New Class_Client(TestPort)
        ' AB logs in with the user, the password and the address, joined by Chr(2).
        Assert.StartsWith("AB1", Recipient.Ask("AB", "memo-off" & Chr(2) & "1" & Chr(2) & "127.0.0.1"))
        ' Before reading, the inbox shows the memo with read flag 0.
        Assert.StartsWith("BA1" & MemoID & Chr(2) & "memo-c" & Chr(2) & "제목" & Chr(2) & "0" & Chr(2), Recipient.Ask("BA"))
        Assert.Equal("AW1", Recipient.Ask("AW", MemoID))
        ' AW marks the memo read, and the sender is told which user read it.
        Assert.Equal("AW1" & MemoID & Chr(2) & "memo-off", Sender.Receive)
        Assert.StartsWith("BA1" & MemoID & Chr(2) & "memo-c" & Chr(2) & "제목" & Chr(2) & "1" & Chr(2), Recipient.Ask("BA"))
        ' BB lists the sender's memos with the recipient in the second field.
        Assert.StartsWith("BB1" & MemoID & Chr(2) & "memo-off" & Chr(2) & "제목" & Chr(2), Sender.Ask("BB"))
        Sender.Close()
        Recipient.Close()
    End Sub

    <Fact>
    Public Sub MemosWithSeveralRecipientsAndAttachmentsListAsWholeRows()
        StartServer()
        ' Clears both boxes so the row count below covers only this run.
        Run("Delete From TB_GetMemoBox Where DestinationID = @P0; Delete From TB_SendMemoBox Where SenderID = @P1", "list-b", "list-a")
        Dim Sender As Class_Client = Class_Client.OnLine("list-a")
        For Each MemoID As String In {"L1", "L2"}
            ' Two recipients joined by a comma and two attachments, each ending in Chr(3).
            Assert.Equal("AS1", Sender.Ask("AS", String.Join(Chr(2), {MemoID, "list-a", "", "font", "내용", "Fa.bin" & Chr(3) & "Fb.txt" & Chr(3), "제목", "list-b,list-c", "L"})))
        Next
        Dim Recipient As Class_Client = Class_Client.OnLine("list-b")
        For Each List As String In {Recipient.Ask("BA"), Sender.Ask("BB")}
            ' Chr(4) separates rows: each memo must give exactly one row even with two recipients,
            ' all rows with the same field count and the attachment list as the last field.
            Dim Row() As String = Split(Mid(List, 4), Chr(4))
            Assert.Equal(2, Row.Length)
            Assert.Equal(Split(Row(0), Chr(2)).Length, Split(Row(1), Chr(2)).Length)
            Assert.EndsWith(Chr(2) & "Fa.bin" & Chr(3) & "Fb.txt" & Chr(3), Row(1))
        Next
        Sender.Close()
        Recipient.Close()
    End Sub

    <Fact>
    Public Sub AForwardedMemoHasItsOwnCopyOfTheAttachments()
        StartServer()
        Dim MemoID As String = "F" & Now.Ticks
        Dim Sender As Class_Client = Class_Client.OnLine("forward-a")
        ' BH declares a 3-byte attachment and BI sends its data in one piece.
        Assert.Equal("BH1", Sender.Ask("BH", MemoID & Chr(2) & "a.bin" & Chr(2) & "3"))
        Assert.Equal("BI1", Sender.Ask("BI", MemoID & Chr(2) & "AQID"))
        Assert.Equal("AS1", Sender.Ask("AS", String.Join(Chr(2), {MemoID, "forward-a", "", "font", "내용", "Fa.bin" & Chr(3), "제목", "forward-b", "L"})))
        Dim Forwarder As Class_Client = Class_Client.OnLine("forward-b")
        ' AY forwards the memo under a new ID to a third user.
        Assert.Equal("AY1", Forwarder.Ask("AY", MemoID & Chr(2) & MemoID & "-2" & Chr(2) & "forward-c"))
        ' The forwarded memo has its own copy: BJ reports 3 bytes and BK returns the same data
        ' from offset 0.
        Assert.Equal("BJ13", Forwarder.Ask("BJ", MemoID & "-2" & Chr(2) & "a.bin"))
        Assert.Equal("BK1AQID", Forwarder.Ask("BK", MemoID & "-2" & Chr(2) & "a.bin" & Chr(2) & "0"))
        Sender.Close()
        Forwarder.Close()
    End Sub

    <Fact>
    Public Sub AReservedMemoIsDeliveredWhenItsTimeComesAndNotBefore()
        StartServer()
        ' Clears FileC rows whose F3 is this sender, left over from earlier runs.
        Run("Delete From FileC Where F3 = @P0", "reserve-a")
        Dim Sender As Class_Client = Class_Client.OnLine("reserve-a")
        Dim Recipient As Class_Client = Class_Client.OnLine("reserve-b")
        Dim Fields() As String = {"R1", "reserve-a", "", "font", "예약", "", "제목", "reserve-b", "L"}
        ' AU adds a yyyyMMddHHmmss time after the nine fields; R1 was due a minute ago, R2 is due
        ' tomorrow.
        Assert.Equal("AU1", Sender.Ask("AU", String.Join(Chr(2), Fields) & Chr(2) & Format(Now.AddMinutes(-1), "yyyyMMddHHmmss")))
        Assert.Equal("AU1", Sender.Ask("AU", String.Join(Chr(2), Fields).Replace("R1", "R2") & Chr(2) & Format(Now.AddDays(1), "yyyyMMddHHmmss")))
        Run("Alter Table TB_SendMemoBox Rename To TB_SendMemoBoxAway") ' the sent box refuses the memo, which stays reserved
        Try
            ' Finally renames the table back even if the tick throws, so later tests still find
            ' TB_SendMemoBox.
            Tick("DatabaseProcess")
        Finally
            Run("Alter Table TB_SendMemoBoxAway Rename To TB_SendMemoBox")
        End Try
        ' After the failed delivery, HA still lists R1 among the pending memos.
        Assert.Contains(Chr(2) & "R1" & Chr(2), Sender.Ask("HA"))
        Tick("DatabaseProcess")
        Fields(2) = "reserve-b"
        ' The second tick delivers R1, with the third field filled with the recipient as for a
        ' direct send.
        Assert.Equal("AS1" & String.Join(Chr(2), Fields), Recipient.Receive)
        Dim Left As String = Sender.Ask("HA")
        Assert.Contains(Chr(2) & "R2" & Chr(2), Left)
        ' R2 is not due, so it is still pending and only R1 is gone.
        Assert.DoesNotContain(Chr(2) & "R1" & Chr(2), Left)
        Sender.Close()
        Recipient.Close()
    End Sub

    <Fact>
    Public Sub AnAttachmentComesBackWholeEvenEmptyAndNamesOutsideItsFolderAreRefused()
        StartServer()
        Dim Client As New Class_Client(TestPort)
        ' The inclusive bound gives PieceSize + 1001 bytes, so the data arrives in two pieces.
        Dim Content(PieceSize + 1000) As Byte
        Call New Random(7).NextBytes(Content)
        Assert.Equal("BH1", Client.Ask("BH", "M7" & Chr(2) & "첨부.bin" & Chr(2) & Content.Length))
        Assert.Equal("BI1", Client.Ask("BI", "M7" & Chr(2) & Convert.ToBase64String(Content, 0, PieceSize)))
        ' M7 stays in MemoClassList while bytes are missing and leaves it once the declared length
        ' has arrived.
        Assert.True(MemoClassList.ContainsKey("M7"))
        Assert.Equal("BI1", Client.Ask("BI", "M7" & Chr(2) & Convert.ToBase64String(Content, PieceSize, Content.Length - PieceSize)))
        Assert.False(MemoClassList.ContainsKey("M7"))
        Assert.Equal(Content, IO.File.ReadAllBytes(IO.Path.Combine(ServerInfo.FileStorageFolder, "M7", "첨부.bin")))

        Assert.Equal("BJ1" & Content.Length, Client.Ask("BJ", "M7" & Chr(2) & "첨부.bin"))
        Dim Back As New List(Of Byte)
        Do
            Dim Piece As String = Client.Ask("BK", "M7" & Chr(2) & "첨부.bin" & Chr(2) & Back.Count)
            Assert.StartsWith("BK1", Piece)
            ' A bare "BK1" marks the end; every piece before it carries data.
            If Piece.Length = 3 Then Exit Do
            Back.AddRange(Convert.FromBase64String(Mid(Piece, 4)))
        Loop
        Assert.Equal(Content, Back.ToArray)

        Assert.Equal("BH1", Client.Ask("BH", "M8" & Chr(2) & "빈.txt" & Chr(2) & "0"))
        ' A zero-length attachment is complete at once, so it never enters MemoClassList.
        Assert.False(MemoClassList.ContainsKey("M8"))
        ' Opening with FileShare.None would throw an IOException if the empty file were still held
        ' open.
        Using Unshared As New IO.FileStream(IO.Path.Combine(ServerInfo.FileStorageFolder, "M8", "빈.txt"), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
        End Using
        ' "BJ10" is digit 1 followed by the length 0.
        Assert.Equal("BJ10", Client.Ask("BJ", "M8" & Chr(2) & "빈.txt"))
        Assert.Equal("BK1", Client.Ask("BK", "M8" & Chr(2) & "빈.txt" & Chr(2) & "0"))

        ' Names that climb out of the memo folder, or a memo ID of "..", are refused.
        Assert.Equal("BH0", Client.Ask("BH", "M7" & Chr(2) & "../../escape.bin" & Chr(2) & "4"))
        Assert.Equal("BH0", Client.Ask("BH", ".." & Chr(2) & "escape.bin" & Chr(2) & "4"))
        Assert.Equal("BJ0", Client.Ask("BJ", "M7" & Chr(2) & "../M7/첨부.bin/../../x"))
        Client.Close()
    End Sub
End Class
