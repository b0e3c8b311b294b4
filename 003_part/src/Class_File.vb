Public Class Class_File
    Public Sub New(ByVal Socket As System.Net.Sockets.Socket)
        Throw New NotImplementedException("Class_File: written by the file-store issue (#9).")
    End Sub
End Class
