Imports System.Net.Sockets

''' <summary>
''' One client on ExtendPort, kept in ExtendClassList under its address while it is connected; its
''' frames are served like those on ServicePort.
''' </summary>
Public Class Class_Extend
    Inherits Class_User

    Private ReadOnly Key As String

    Public Sub New(ByVal ClientSocket As Socket)
        MyBase.New(ClientSocket)
        SyncLock ExtendClassList
            Try
                Key = ClientSocket.RemoteEndPoint.ToString
                ExtendClassList(Key) = Me
            Catch ' the connection ended before it was listed: Close runs, or ran, without Key
            End Try
        End SyncLock
    End Sub

    Public Overrides Sub Close()
        MyBase.Close()
        SyncLock ExtendClassList
            If Key IsNot Nothing Then ExtendClassList.Remove(Key)
        End SyncLock
    End Sub
End Class
