Imports Xunit

Public Class FileTests
    <Fact>
    Public Sub AFileIsUploadedListedDownloadedWholeAndDeletedInAStoreApartFromMemosAndPictures()
        StartServer()
        Dim Client As Class_Client = Class_Client.OnLine("file-a")
        ' The bound is inclusive, so the array holds PieceSize + 11 bytes and the upload takes a
        ' full piece, then 11 bytes.
        Dim Content(PieceSize + 10) As Byte
        Call New Random(3).NextBytes(Content)
        Assert.Equal("TD1", Client.Ask("TD", "자료"))
        ' TA takes the path, the byte offset and a Base64 piece, joined by Chr(2).
        Assert.Equal("TA1", Client.Ask("TA", "자료\보고서.bin" & Chr(2) & "0" & Chr(2) & Convert.ToBase64String(Content, 0, PieceSize)))
        Assert.Equal("TA1", Client.Ask("TA", "자료\보고서.bin" & Chr(2) & PieceSize & Chr(2) & Convert.ToBase64String(Content, PieceSize, 11)))
        ' WA lists a folder's entries as name, Chr(3), size, Chr(3) and more fields.
        Assert.StartsWith("WA1보고서.bin" & Chr(3) & Content.Length & Chr(3), Client.Ask("WA", "자료"))

        Dim Back As New List(Of Byte)
        Do
            ' TB returns the piece at the requested offset; a bare "TB1" with no data means the
            ' end of the file.
            Dim Piece As String = Client.Ask("TB", "자료\보고서.bin" & Chr(2) & Back.Count)
            If Piece = "TB1" Then Exit Do
            Back.AddRange(Convert.FromBase64String(Mid(Piece, 4)))
        Loop
        Assert.Equal(Content, Back.ToArray)
        Dim Number As String = Mid(Client.Ask("TE", "자료\보고서.bin"), 4)
        ' TE answers with a number above 10000, which the XA list below ties to the path and size.
        Assert.True(Val(Number) > 10000, Number)
        Assert.Contains(Number & Chr(2) & "자료\보고서.bin" & Chr(2) & Content.Length & Chr(2), Client.Ask("XA"))

        ' An empty name, "." and "자료\.." would all name the store itself, and each delete is
        ' refused.
        For Each Store As String In {"", ".", "자료\.."}
            Assert.Equal("TC0", Client.Ask("TC", Store))
        Next
        ' The file store lives under FileStorageFolder1, not the attachment folder.
        Assert.True(IO.File.Exists(IO.Path.Combine(ServerInfo.FileStorageFolder1, "자료", "보고서.bin")))
        Assert.Equal("TC1", Client.Ask("TC", "자료\보고서.bin"))
        Assert.Equal("WA1", Client.Ask("WA", "자료"))
        ' A second delete of the same file fails because it is gone.
        Assert.Equal("TC0", Client.Ask("TC", "자료\보고서.bin"))
        ' Names that climb out of the store are refused for upload and by TE.
        Assert.Equal("TA0", Client.Ask("TA", "..\밖.bin" & Chr(2) & "0" & Chr(2) & "AAAA"))
        Assert.Equal("TE0", Client.Ask("TE", "..\밖.bin"))

        Assert.Equal("CB1AQID", Client.Ask("CB", "AQID"))
        Assert.Equal("BH1", Client.Ask("BH", "M-file" & Chr(2) & "빈.txt" & Chr(2) & "0"))
        ' The file store must not reach profile pictures or memo attachments, even right after one
        ' is created with BH.
        Assert.Equal("TB0", Client.Ask("TB", "Profile\file-a.jpg" & Chr(2) & "0"))
        Assert.Equal("TB0", Client.Ask("TB", "M-file\빈.txt" & Chr(2) & "0"))
        Assert.Equal("TC0", Client.Ask("TC", "M-file"))
        Client.Close()
    End Sub

    <Fact>
    Public Sub ConvertFileMovesTheOldLayoutsAttachmentsAndDocumentsIntoTheirFoldersOnce()
        StartServer()
        ' Ticks make the memo ID unique, so files from earlier runs can't collide.
        Dim MemoID As String = "old-" & Now.Ticks
        ' The inclusive bound gives 40000 bytes, the size recorded for a.bin below.
        Dim Content(39999) As Byte
        Call New Random(5).NextBytes(Content)
        ' The old layout keeps attachments as MemoID_name files in FileStorageFolder and documents
        ' as timestamp plus MemoID in FileStorageFolder1.
        IO.File.WriteAllBytes(IO.Path.Combine(ServerInfo.FileStorageFolder, MemoID & "_a.bin"), Content)
        IO.File.WriteAllBytes(IO.Path.Combine(ServerInfo.FileStorageFolder, MemoID & "_b.bin"), {1, 2, 3})
        IO.File.WriteAllBytes(IO.Path.Combine(ServerInfo.FileStorageFolder1, "20261201120000" & MemoID & ".txt"), Content)
        ' TB_Convert is emptied so the first ConvertFile runs in full; the second call further
        ' down checks that it runs only once.
        Run("Delete From TB_Convert")
        ' The old FileName lists name and size pairs, each followed by Chr(3); after conversion
        ' only the names are kept, each prefixed with F.
        Run("Delete From TB_PLAN Where UserID = 'conv-a'; Insert Into TB_PLAN (UserID, Data4) Values ('conv-a', @P2); Insert Into TB_SendMemoBox (MemoID, SenderID, FileName, MemoDate) Values (@P0, 'kim', @P1, '20261201120000'); Insert Into TB_GetMemoBox (MemoID, DestinationID, SenderID, FileName, ReadFlag, MemoDate) Values (@P0, 'lee', 'kim', @P1, '0', '20261201120000')", MemoID, "a.bin" & Chr(3) & "40000" & Chr(3) & "b.bin" & Chr(3) & "3" & Chr(3), "20261201120000" & MemoID & ".txt")
        ConvertFile()
        Assert.Equal(Content, IO.File.ReadAllBytes(IO.Path.Combine(ServerInfo.FileStorageFolder, MemoID, "a.bin")))
        Assert.Equal(New Byte() {1, 2, 3}, IO.File.ReadAllBytes(IO.Path.Combine(ServerInfo.FileStorageFolder, MemoID, "b.bin")))
        ' No MemoID_ files may remain in the old place.
        Assert.Empty(IO.Directory.GetFiles(ServerInfo.FileStorageFolder, MemoID & "_*"))
        Dim Database As New Class_Database
        Database.Connect()
        For Each Box As String In {"TB_SendMemoBox", "TB_GetMemoBox"}
            Assert.Equal(1, Database.ExecuteCount("Select Count(*) From " & Box & " Where MemoID = '" & MemoID & "' And FileName = 'Fa.bin" & Chr(3) & "Fb.bin" & Chr(3) & "'"))
        Next
        Database.ExecuteRead("Select Data4 From TB_PLAN Where UserID = 'conv-a'")
        Database.ReadNext()
        Dim Folder As String = Database.Read(0)
        Database.Close()
        ' Data4 becomes a 36-character GUID-shaped string followed by "-conv-a", and that folder
        ' holds the moved document.
        Assert.Matches("^[0-9a-f-]{36}-conv-a$", Folder)
        Assert.Equal(Content, IO.File.ReadAllBytes(IO.Path.Combine(ServerInfo.FileStorageFolder1, Folder, MemoID & ".txt")))

        ConvertFile()
        ' A second run must not give another row that folder or change it.
        Assert.Equal(1, Database.ExecuteCount("Select Count(*) From TB_PLAN Where Data4 = '" & Folder & "'"))
        Database.Disconnect()
    End Sub
End Class
