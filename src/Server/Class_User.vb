Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' One client on ServicePort. Each frame, ended by Chr(127), is queued for the ReceiveThread that
''' dispatches its command.
''' </summary>
Public Class Class_User
    Public UserSocket As Socket
    Public UserID As String = String.Empty
    Public Database As New Class_Database
    ''' <summary>
    ''' One buffer is reused for every read of up to 65536 bytes, so each read's bytes are copied
    ''' into Frame before the next BeginReceive overwrites it.
    ''' </summary>
    Private ReceiveBuffer(65535) As Byte
    ''' <summary>
    ''' Keeps the bytes of a frame that Chr(127) has not yet ended, so a frame split over two reads
    ''' is joined.
    ''' </summary>
    Private Frame As New List(Of Byte)

    Public Sub New(ByVal ClientSocket As Socket)
        UserSocket = ClientSocket
        ' Starts the read loop at once, and ReceiveComplete re-arms it after each read.
        UserSocket.BeginReceive(ReceiveBuffer, 0, ReceiveBuffer.Length, SocketFlags.None, AddressOf ReceiveComplete, Nothing)
    End Sub

    Private Sub ReceiveComplete(ByVal ar As IAsyncResult)
        Try
            Dim Length As Integer = UserSocket.EndReceive(ar)
            ' A zero-length read means the client closed the connection.
            If Length = 0 Then
                Close()
                Exit Sub
            End If
            ' Every complete frame is dispatched in arrival order before the next read is armed,
            ' so one client's frames are queued in the order sent.
            For Each Buffer As String In Frames(ReceiveBuffer, Length, Frame)
                Dispatch(Buffer)
            Next
            UserSocket.BeginReceive(ReceiveBuffer, 0, ReceiveBuffer.Length, SocketFlags.None, AddressOf ReceiveComplete, Nothing)
        Catch
            ' Any error, such as EndReceive on a closed socket, closes the connection and drops it
            ' from UserClassList.
            Close()
        End Try
    End Sub

    Private Sub Dispatch(ByVal Buffer As String)
        Dim ProcessInfo As ProcessInfoType
        ProcessInfo.ProcessClass = Me
        ProcessInfo.ProcessBuffer = Buffer
        ' Characters 3 and 4 of the frame choose the queue: a frame "xxMA…" goes to ProcessQueue4,
        ' and a frame under four characters gets a short code and falls to ProcessQueue2.
        Select Case Mid(Buffer, 3, 2)
            Case "AB", "AC"
                Enqueue(ProcessQueue1, ProcessEvent1, ProcessInfo)
            Case "AQ", "AV", "BD", "BE", "BF", "BG", "RA", "RB", "SA", "SB", "SC", "UA"
                Enqueue(ProcessQueue3, ProcessEvent3, ProcessInfo)
            Case "BH", "BI", "BJ", "BK", "MA", "MB", "MC", "MD", "ME", "MK", "MM", "MF", "MG", "ML", "MH", "MI", "MJ", "MX", "TA", "TB", "TC", "TD", "TE", "WA", "WB", "WC", "XA"
                Enqueue(ProcessQueue4, ProcessEvent4, ProcessInfo)
            Case Else
                Enqueue(ProcessQueue2, ProcessEvent2, ProcessInfo)
        End Select
    End Sub

    Private Shared Sub Enqueue(ByVal Queue As Queue(Of ProcessInfoType), ByVal Signal As Threading.ManualResetEvent, ByVal ProcessInfo As ProcessInfoType)
        SyncLock Queue
            Queue.Enqueue(ProcessInfo)
        End SyncLock
        ' The event is set after the lock is released, so a thread woken by it finds the item
        ' already queued.
        Signal.Set()
    End Sub

    Public Sub SendData(ByVal Message As String)
        Dim Data() As Byte = Encoding.UTF8.GetBytes("MS" & Message & Chr(127))
        ' The lock on this instance keeps two threads' sends to the same client from interleaving
        ' their bytes.
        SyncLock Me
            UserSocket.Send(Data)
        End SyncLock
    End Sub

    Public Overridable Sub Close()
        Try
            ' An error from closing an already closed socket is ignored so that Leave still runs.
            UserSocket.Close()
        Catch
        End Try
        Leave()
    End Sub

    ''' <summary>
    ''' Drops this connection from UserClassList, unless another one of its user took its place.
    ''' </summary>
    Public Sub Leave()
        SyncLock UserClassList
            If UserClassList.ContainsKey(UserID) AndAlso UserClassList(UserID) Is Me Then UserClassList.Remove(UserID)
        End SyncLock
    End Sub
End Class
