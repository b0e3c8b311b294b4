Imports Xunit

Public Class MemoTests
    <Fact>
    Public Sub AMemoIsDeliveredToItsRecipientOnLine()
        StartServer()
        Dim Sender As Class_Client = Class_Client.OnLine("memo-a")
        Dim Recipient As Class_Client = Class_Client.OnLine("memo-b")
        Dim Fields As String = String.Join(Chr(2), {"M1", "memo-a", "", "font", "안녕하세요", "", "제목", "memo-b", "L"})
        Assert.Equal("AS1", Sender.Ask("AS", Fields))
        Assert.Equal("AS1" & String.Join(Chr(2), {"M1", "memo-a", "memo-b", "font", "안녕하세요", "", "제목", "memo-b", "L"}), Recipient.Receive)
        For Each Command As String In {"AU", "AW", "VA", "AX", "IA", "AY", "BA", "BB", "HA", "BC", "HB", "BO"}
            Assert.Equal(Command & "0", Sender.Ask(Command, "M1" & Chr(2) & "M2" & Chr(2) & "memo-b"))
        Next
        Sender.Close()
        Recipient.Close()
    End Sub

    <Fact>
    Public Sub AnAttachmentComesBackWholeAndNamesOutsideItsFolderAreRefused()
        StartServer()
        Dim Client As New Class_Client(TestPort)
        Dim Content(PieceSize + 1000) As Byte
        Call New Random(7).NextBytes(Content)
        Assert.Equal("BH1", Client.Ask("BH", "M7" & Chr(2) & "첨부.bin" & Chr(2) & Content.Length))
        Assert.Equal("BI1", Client.Ask("BI", "M7" & Chr(2) & Convert.ToBase64String(Content, 0, PieceSize)))
        Assert.True(MemoClassList.ContainsKey("M7"))
        Assert.Equal("BI1", Client.Ask("BI", "M7" & Chr(2) & Convert.ToBase64String(Content, PieceSize, Content.Length - PieceSize)))
        Assert.False(MemoClassList.ContainsKey("M7"))
        Assert.Equal(Content, IO.File.ReadAllBytes(IO.Path.Combine(ServerInfo.FileStorageFolder, "M7", "첨부.bin")))

        Assert.Equal("BJ1" & Content.Length, Client.Ask("BJ", "M7" & Chr(2) & "첨부.bin"))
        Dim Back As New List(Of Byte)
        Do
            Dim Piece As String = Client.Ask("BK", "M7" & Chr(2) & "첨부.bin" & Chr(2) & Back.Count)
            Assert.StartsWith("BK1", Piece)
            If Piece.Length = 3 Then Exit Do
            Back.AddRange(Convert.FromBase64String(Mid(Piece, 4)))
        Loop
        Assert.Equal(Content, Back.ToArray)

        Assert.Equal("BH0", Client.Ask("BH", "M7" & Chr(2) & "../../escape.bin" & Chr(2) & "4"))
        Assert.Equal("BH0", Client.Ask("BH", ".." & Chr(2) & "escape.bin" & Chr(2) & "4"))
        Assert.Equal("BJ0", Client.Ask("BJ", "M7" & Chr(2) & "../M7/첨부.bin/../../x"))
        Client.Close()
    End Sub
End Class
