' Stand-in for the vendor's web servers, reached as an HTTP proxy (http_proxy=http://127.0.0.1:PORT).
' Usage: WebHost PORT FOLDER. A GET is answered with FOLDER/<host>/<path>, or 404; a POST is recorded in
' FOLDER/posts.log. The licence gateway and the school licence look-ups are refused, always.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Each accepted connection is served once, on its own background thread, with a five-second
''' receive timeout. The header is read byte by byte up to the blank line and the body by
''' Content-Length. A file is sent only when its full path lies under the folder.
''' </summary>
Module Module_WebHost
    Private ReadOnly Refused() As String = {"sql-host.example", "schoolauth.example"}
    Private Folder As String

    Sub Main(ByVal Args() As String)
        Folder = Args(1)
        Dim Listener As New TcpListener(IPAddress.Loopback, CInt(Args(0)))
        Listener.Start()
        Do
            Dim Client As TcpClient = Listener.AcceptTcpClient
            Client.ReceiveTimeout = 5000
            Dim Worker As New Threading.Thread(Sub() Serve(Client)) With {.IsBackground = True}
            Worker.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal Client As TcpClient)
        Try
            Using Stream As NetworkStream = Client.GetStream
                Dim Head As New StringBuilder
                Do Until Head.ToString.EndsWith(vbCrLf & vbCrLf)
                    Dim Value As Integer = Stream.ReadByte
                    If Value < 0 Then Exit Sub
                    Head.Append(ChrW(Value))
                Loop
                Dim Lines() As String = Split(Head.ToString, vbCrLf)
                Dim Request() As String = Split(Lines(0), " ")
                Dim Length As Integer = 0
                For Each Line As String In Lines
                    If Line.ToLower.StartsWith("content-length:") Then Length = CInt(Mid(Line, 16))
                Next
                Dim Body(Length - 1) As Byte
                Dim Done As Integer = 0
                Do While Done < Length
                    Done += Stream.Read(Body, Done, Length - Done)
                Loop
                Dim Address As New Uri(Request(1), UriKind.RelativeOrAbsolute)
                If Not Address.IsAbsoluteUri Then Address = New Uri("http://localhost" & Request(1))
                Dim Status As String = "200 OK"
                Dim Answer() As Byte = {}
                Dim FilePath As String = IO.Path.Combine(Folder, Address.Host & Address.AbsolutePath)
                If Array.IndexOf(Refused, Address.Host) >= 0 Then
                    Status = "403 Forbidden"
                ElseIf Request(0) = "POST" Then
                    IO.File.AppendAllText(IO.Path.Combine(Folder, "posts.log"), Address.ToString & " " & Encoding.UTF8.GetString(Body) & vbLf)
                ElseIf IO.File.Exists(FilePath) AndAlso IO.Path.GetFullPath(FilePath).StartsWith(IO.Path.GetFullPath(Folder)) Then
                    Answer = IO.File.ReadAllBytes(FilePath)
                Else
                    Status = "404 Not Found"
                End If
                Dim Header() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & Status & vbCrLf & "Content-Length: " & Answer.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                Stream.Write(Header, 0, Header.Length)
                Stream.Write(Answer, 0, Answer.Length)
            End Using
        Catch
        End Try
    End Sub
End Module
