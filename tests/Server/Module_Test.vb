''' <summary>
''' Starts the server in this process once, on its own ports, with a known manager.
''' </summary>
Module Module_Test
    Public Const TestPort As Integer = 38100
    Private Started As Boolean

    Public Sub StartServer()
        If Started Then Exit Sub
        InitializeService()
        ServerInfo.ServicePort = TestPort
        ServerInfo.ExtendPort = TestPort + 1
        ServerInfo.ManagerID = "Administrator"
        ServerInfo.ManagerPassword = "비밀1234"
        ServerInfo.FileStorageFolder = IO.Path.Combine(IO.Path.GetTempPath, "Server Data")
        StartService()
        Started = True
    End Sub
End Module
