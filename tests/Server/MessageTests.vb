Imports Xunit

Public Class MessageTests
    <Fact>
    Public Sub AMessageIsRelayedToTheUserOnLineAndToNoOneElse()
        StartServer()
        Dim Sender As Class_Client = Class_Client.OnLine("talk-a")
        Dim Recipient As Class_Client = Class_Client.OnLine("talk-b")
        ' The first field lists recipients split by Chr(3) and includes the offline "nobody". Only
        ' talk-b is connected, and it gets the whole payload back behind the "AQ1" prefix.
        Sender.Send("AQ", "talk-b" & Chr(3) & "nobody" & Chr(2) & "talk-a" & Chr(2) & "반가워요")
        Assert.Equal("AQ1" & "talk-b" & Chr(3) & "nobody" & Chr(2) & "talk-a" & Chr(2) & "반가워요", Recipient.Receive)
        ' SC to an offline user gets no reply here, so the next answer the sender reads is the one
        ' to AA.
        Sender.Send("SC", "nobody" & Chr(2) & "edit")
        Assert.Equal("AA1", Sender.Ask("AA"))
        Sender.Send("BF", "talk-b" & Chr(2) & "typing")
        Assert.Equal("BF1" & "talk-b" & Chr(2) & "typing", Recipient.Receive)
        Sender.Close()
        Recipient.Close()
    End Sub

    <Fact>
    Public Sub ADocumentUpdateGoesToTheOthersWhoHaveItOpen()
        StartServer()
        Dim Writer As Class_Client = Class_Client.OnLine("doc-a")
        Dim Reader As Class_Client = Class_Client.OnLine("doc-b")
        Reader.Send("UA", "문서7" & Chr(2) & "열기")
        ' UA sends no answer, so the test polls DocUser until doc-b is registered for 문서7.
        ' Otherwise the writer's update could arrive before the reader had the document open. A
        ' timeout does not fail here; it falls through to Receive.
        WaitFor(Function() DocUser.ContainsKey("문서7") AndAlso DocUser("문서7").Contains("doc-b"))
        Writer.Send("UA", "문서7" & Chr(2) & "고침")
        Assert.Equal("UA1" & "문서7" & Chr(2) & "고침", Reader.Receive)
        Writer.Close()
        Reader.Close()
    End Sub

    <Fact>
    Public Sub ADialogIsSavedListedWithItsTextAndDeleted()
        StartServer()
        ' Clearing this user's dialogs makes the listing below hold only the one saved here.
        Run("Delete From TB_Dialog Where UserID = @P0", "dialog-a")
        Dim Client As Class_Client = Class_Client.OnLine("dialog-a")
        Assert.Equal("DA1", Client.Ask("DA", "회의" & Chr(2) & "대화 내용"))
        Dim Listed As String = Client.Ask("DB")
        Assert.Matches("^DB1\d+" & Chr(2) & "회의" & Chr(2) & "\d{14}" & Chr(2) & "대화 내용$", Listed)
        ' The ID runs from position 4 to just before the first Chr(2). For "DB17" & Chr(2) & ...,
        ' InStr gives 5, so Mid takes 1 character, "7".
        Dim ID As String = Mid(Listed, 4, InStr(Listed, Chr(2)) - 4)
        ' Another user cannot delete the dialog; only its owner gets DC1.
        Assert.Equal("DC0", Class_Client.OnLine("dialog-b").Ask("DC", ID))
        Assert.Equal("DC1", Client.Ask("DC", ID))
        Assert.Equal("DB1", Client.Ask("DB"))
        Client.Close()
    End Sub
End Class
