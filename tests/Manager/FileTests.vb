Imports Xunit

''' <summary>
''' Runs on the UI thread with a fresh main window shown, sending file frames to ServerInfo.xPort
''' through Ask. It checks each reply and the file under ServerInfo.xFolder\보관 as a.txt is written,
''' listed, read back and deleted, and as a path climbing out with ..\ gets TB0. StopA runs first
''' and again in Finally.
''' </summary>
Public Class FileTests
    <Fact>
    Public Sub TheManagerStartsItsFileListenerOnTheFileStoreFolder()
        OnUI(Sub()
                 StopA()
                 Dim Main As Form_Main = NewMain()
                 Main.Show()
                 Try
                     Dim Port As Integer = ServerInfo.xPort
                     Dim Content As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes("학교 자료"))
                     Assert.Equal("TD1", Ask(Port, "TD보관"))
                     Assert.Equal("TA1", Ask(Port, "TA보관\a.txt" & Chr(2) & "0" & Chr(2) & Content))
                     ' 13 is the UTF-8 byte count of 학교 자료: two three-byte syllables, a space and
                     ' two more make 6 + 1 + 6.
                     Assert.StartsWith("WA1a.txt" & Chr(3) & "13" & Chr(3), Ask(Port, "WA보관"))
                     Assert.Equal("TB1" & Content, Ask(Port, "TB보관\a.txt" & Chr(2) & "0"))
                     Assert.True(IO.File.Exists(IO.Path.Combine(ServerInfo.xFolder, "보관", "a.txt")))
                     Assert.Equal("TC1", Ask(Port, "TC보관\a.txt"))
                     Assert.False(IO.File.Exists(IO.Path.Combine(ServerInfo.xFolder, "보관", "a.txt")))
                     Assert.Equal("TB0", Ask(Port, "TB..\LanlenixTogetherManager.exe" & Chr(2) & "0"))
                 Finally
                     StopA()
                     Main.Hide()
                 End Try
             End Sub)
    End Sub
End Class
