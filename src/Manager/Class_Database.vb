Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

Public Class Class_Database

    Dim UserSocket As Socket
    Dim TotalReceiveBuffer() As Byte
    Dim TotalReceiveBufferSize As Integer
    ''' <summary>
    ''' Each Receive fills at most these 65536 bytes; longer frames build up across calls in
    ''' TotalReceiveBuffer.
    ''' </summary>
    Dim InternalReceiveBuffer(65535) As Byte '< Data Max = 65536
    Dim DES As New DESCryptoServiceProvider
    Dim DESKey() As Byte = Encoding.ASCII.GetBytes("ABCDEFGH")

    ''' <summary>
    ''' Key and IV are the same bytes, so both ends must use this pair to read each other's
    ''' payloads.
    ''' </summary>
    Public Sub New()
        DES.Key = DESKey
        DES.IV = DESKey
    End Sub

    ''' <summary>
    ''' DES-encrypts the UTF-8 bytes and returns Base64; any failure returns "", which leaves a
    ''' frame holding only its plain prefix.
    ''' </summary>
    Private Function EncryptData(ByVal Data As String) As String
        Try
            Dim tMemoryStream As New MemoryStream
            Dim tCryptoStream As New CryptoStream(tMemoryStream, DES.CreateEncryptor(), CryptoStreamMode.Write)
            Dim tByte() As Byte = UTF8Encoding.UTF8.GetBytes(Data)
            tCryptoStream.Write(tByte, 0, tByte.Length)
            tCryptoStream.FlushFinalBlock()
            tCryptoStream.Dispose()
            Return Convert.ToBase64String(tMemoryStream.ToArray())
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reverses EncryptData. GetBuffer returns the stream's whole internal array, which can be
    ''' longer than the bytes written, so the zero bytes past the end are stripped by the Chr(0)
    ''' replace.
    ''' </summary>
    Private Function DecryptData(ByVal Data As String) As String
        Try
            Dim tMemoryStream As New MemoryStream
            Dim tCryptoStream As New CryptoStream(tMemoryStream, DES.CreateDecryptor(), CryptoStreamMode.Write)
            Dim tByte() As Byte = Convert.FromBase64String(Data)
            tCryptoStream.Write(tByte, 0, tByte.Length)
            tCryptoStream.FlushFinalBlock()
            tCryptoStream.Dispose()
            Return Replace(Encoding.UTF8.GetString(tMemoryStream.GetBuffer()), Chr(0), "")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Each call makes a new socket to MessengerServerIP on ServicePort; it must run before Connect
    ''' and the other requests, which all use UserSocket.
    ''' </summary>
    Public Function ServerConnect() As Boolean
        Try
            UserSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            UserSocket.Connect(MessengerServerIP, ServicePort)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ServerDisconnect() As Boolean
        Try
            UserSocket.Close()
            UserSocket = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The first two characters stay plain and the rest is encrypted. Example: "MDselect 1" goes
    ''' out as "MCMD", the Base64 of "select 1", and byte 127. Send errors are swallowed, so the
    ''' receive that follows reports the failure.
    ''' </summary>
    Private Sub SocketSendData(ByVal Data As String)
        Try
            Data = Mid(Data, 1, 2) & EncryptData(Mid(Data, 3))
            Dim tByte() As Byte = Encoding.UTF8.GetBytes("MC" & Data & Chr(127))
            UserSocket.Send(tByte, 0, tByte.Length, SocketFlags.None)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Blocks until a chunk ends with byte 127, then treats everything gathered as one frame. Only
    ''' frames headed "MS" are returned; any other header is dropped and reading continues.
    ''' </summary>
    Private Function SocketReceiveData() As String
        Try
            Do While True
                If UserSocket Is Nothing Then Return Nothing
                If UserSocket.Connected = False Then
                    UserSocket.Close()
                    UserSocket = Nothing
                    Return Nothing
                End If
                Dim ReceiveLength As Integer = UserSocket.Receive(InternalReceiveBuffer, 0, InternalReceiveBuffer.Length, SocketFlags.None)
                ' Zero bytes means the peer closed; after this close, the next pass ends through
                ' the Connected check or the Catch.
                If ReceiveLength = 0 Then
                    UserSocket.Close()
                Else
                    TotalReceiveBufferSize += ReceiveLength
                    Array.Resize(TotalReceiveBuffer, TotalReceiveBufferSize)
                    Array.Copy(InternalReceiveBuffer, 0, TotalReceiveBuffer, TotalReceiveBufferSize - ReceiveLength, ReceiveLength)

                    If InternalReceiveBuffer(ReceiveLength - 1) = 127 Then
                        ' Only the counter resets; the array keeps its length until the next
                        ' Resize sets it from the counter.
                        TotalReceiveBufferSize = 0
                        Dim xData As String = Encoding.UTF8.GetString(TotalReceiveBuffer, 0, TotalReceiveBuffer.Length - 1)
                        Dim xHeader As String = Mid(xData, 1, 2)
                        ' Reply layout: a two-letter header, three plain characters, then Base64
                        ' from character 6. "MSMA1" plus a payload returns "MA1" and the decrypted
                        ' text, which callers read as command "MA" and status "1".
                        Dim xData2 As String = Mid(xData, 3, 3) & DecryptData(Mid(xData, 6))

                        Select Case xHeader
                            Case "MS"
                                Return xData2
                            Case Else
                        End Select
                    End If
                End If
            Loop
        Catch ex As Exception
            ' This path returns "" instead of Nothing, so callers pass their Nothing check and
            ' then fail on the header comparison.
            If Not UserSocket Is Nothing Then UserSocket.Close()
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Connect, DisConnect, Close and Execute share one pattern: send a command, then return True
    ''' only if the reply echoes it and its fourth character is "1"; Nothing means the socket was
    ''' gone.
    ''' </summary>
    Public Function Connect() As Boolean
        SocketSendData("MA")
        Dim ReceiveData As String = SocketReceiveData()
        If ReceiveData Is Nothing Then : Return False : End If
        If Mid(ReceiveData, 1, 2) = "MA" Then
            If Mid(ReceiveData, 4, 1) = "1" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function DisConnect() As Boolean
        SocketSendData("MB")
        Dim ReceiveData As String = SocketReceiveData()
        If ReceiveData Is Nothing Then : Return False : End If
        If Mid(ReceiveData, 1, 2) = "MB" Then
            If Mid(ReceiveData, 4, 1) = "1" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function Close() As Boolean
        SocketSendData("MC")
        Dim ReceiveData As String = SocketReceiveData()
        If ReceiveData Is Nothing Then : Return False : End If
        If Mid(ReceiveData, 1, 2) = "MC" Then
            If Mid(ReceiveData, 4, 1) = "1" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function Execute(ByVal SqlString As String) As Boolean
        ' The SQL follows the command letters and is encrypted with them as one payload.
        SocketSendData("MD" & SqlString)
        Dim ReceiveData As String = SocketReceiveData()
        If ReceiveData Is Nothing Then : Return False : End If
        If Mid(ReceiveData, 1, 2) = "MD" Then
            If Mid(ReceiveData, 4, 1) = "1" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Dim xField As Integer
    Dim xBuffer() As String
    Dim xAddrR, xAddrF As Integer

    Public Function ExecuteRead(ByVal SqlString As String) As Boolean
        SocketSendData("ME" & SqlString)
        Dim ReceiveData As String = SocketReceiveData()
        If ReceiveData Is Nothing Then : Return False : End If
        If Mid(ReceiveData, 1, 2) = "ME" Then
            If Mid(ReceiveData, 4, 1) = "1" Then
                xAddrR = 0
                ' After the status character, characters 5 to 7 hold the field count and the rest
                ' holds the Chr(4)-separated values; Val turns a non-numeric count into 0.
                xField = CInt(Val(Mid(ReceiveData, 5, 3)))
                xBuffer = Split(Mid(ReceiveData, 8), Chr(4))
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function ExecuteCount(ByVal SqlString As String) As Integer
        SocketSendData("MF" & SqlString)
        Dim ReceiveData As String = SocketReceiveData()
        ' -1 means no reply and 0 means a reply for another command; otherwise the count is
        ' everything from the fourth character. There is no Try here, so a non-numeric count
        ' throws to the caller.
        If ReceiveData Is Nothing Then : Return -1 : End If
        If Mid(ReceiveData, 1, 2) = "MF" Then
            Return CInt(Mid(ReceiveData, 4))
        Else
            Return 0
        End If
    End Function

    Public Function Read(ByVal FieldNumber As Integer) As String
        Try
            If FieldNumber > xField - 1 Then Return ""
            ' Rows are 1-based, so ReadNext must come before the first Read; a bad index lands in
            ' the Catch and gives "".
            Dim Index As Integer = (xAddrR - 1) * xField + FieldNumber
            Return xBuffer(Index)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function ReadNext() As Boolean
        Try
            xAddrR += 1
            ' True while the flat list reaches the first index after the current row, so the last
            ' row counts only when a trailing Chr(4) piece follows it.
            If xBuffer.Length - 1 >= xAddrR * xField Then Return True
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
