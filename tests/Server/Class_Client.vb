Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' A client of the server's wire format: sends prefix, command and the encrypted payload, and reads
''' back the command, its digit and the decrypted payload of each answer.
''' </summary>
Public Class Class_Client
    Private ReadOnly Connection As New TcpClient
    Private ReadOnly Crypt As New Class_Crypt
    Public User As Class_User

    Public Sub New(ByVal Port As Integer)
        Connection.Connect("127.0.0.1", Port)
        Connection.ReceiveTimeout = 5000
    End Sub

    ''' <summary>
    ''' A client whose server side is a Class_User on line as UserID, as a login would leave it.
    ''' </summary>
    Public Shared Function OnLine(ByVal UserID As String) As Class_Client
        Dim Listener As New TcpListener(Net.IPAddress.Loopback, 0)
        Listener.Start()
        Dim Client As New Class_Client(CType(Listener.LocalEndpoint, Net.IPEndPoint).Port)
        Client.User = New Class_User(Listener.AcceptSocket) With {.UserID = UserID}
        Listener.Stop()
        SyncLock UserClassList
            UserClassList(UserID) = Client.User
        End SyncLock
        Return Client
    End Function

    Public Sub Send(ByVal Command As String, Optional ByVal Payload As String = "")
        Dim Data() As Byte = Encoding.UTF8.GetBytes("UC" & Command & Crypt.EncryptData(Payload) & Chr(127))
        Connection.GetStream.Write(Data, 0, Data.Length)
    End Sub

    Public Function Receive() As String
        Dim Frame As New List(Of Byte)
        Do
            Dim Value As Integer = Connection.GetStream.ReadByte
            If Value = 127 OrElse Value < 0 Then Exit Do
            Frame.Add(CByte(Value))
        Loop
        Dim Text As String = Encoding.UTF8.GetString(Frame.ToArray)
        Return Mid(Text, 3, 3) & Crypt.DecryptData(Mid(Text, 6))
    End Function

    Public Function Ask(ByVal Command As String, Optional ByVal Payload As String = "") As String
        Send(Command, Payload)
        Return Receive()
    End Function

    Public Sub Close()
        Connection.Close()
    End Sub
End Class
