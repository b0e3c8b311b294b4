Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' One connection accepted by StartA: serves the file store's requests (Module_File) on
''' ServerInfo.xFolder, in the messenger server's frame format.
''' </summary>
Public Class Class_File
    Private ReadOnly FileSocket As Socket
    Private ReadOnly ReceiveBuffer(65535) As Byte
    ''' <summary>
    ''' Frames takes this list along with the new bytes, so the bytes of an unfinished frame carry
    ''' over to the next read.
    ''' </summary>
    Private ReadOnly Frame As New List(Of Byte)

    Public Sub New(ByVal Socket As Socket)
        FileSocket = Socket
        ' The first read starts in the constructor and each completion starts the next, so one
        ' read is pending at a time.
        FileSocket.BeginReceive(ReceiveBuffer, 0, ReceiveBuffer.Length, SocketFlags.None, AddressOf ReceiveComplete, Nothing)
    End Sub

    Private Sub ReceiveComplete(ByVal ar As IAsyncResult)
        Try
            Dim Length As Integer = FileSocket.EndReceive(ar)
            If Length = 0 Then
                FileSocket.Close()
                Exit Sub
            End If
            ' One read can complete several requests, and each is served in order before reading
            ' again.
            For Each Buffer As String In Frames(ReceiveBuffer, Length, Frame)
                Serve(Buffer)
            Next
            FileSocket.BeginReceive(ReceiveBuffer, 0, ReceiveBuffer.Length, SocketFlags.None, AddressOf ReceiveComplete, Nothing)
        Catch
            FileSocket.Close()
        End Try
    End Sub

    Private Sub Serve(ByVal Buffer As String)
        ' Characters 3 and 4 name the command; the rest, once decrypted, splits on Chr(2) into
        ' arguments. The reply sends the result's first character plain and the rest encrypted.
        Dim Command As String = Mid(Buffer, 3, 2)
        Dim Result As String = FileWork(ServerInfo.xFolder, Command, Split(DecryptData(Mid(Buffer, 5)), Chr(2)))
        Dim Data() As Byte = Encoding.UTF8.GetBytes("MS" & Command & Mid(Result, 1, 1) & EncryptData(Mid(Result, 2)) & Chr(127))
        FileSocket.Send(Data)
    End Sub
End Class
