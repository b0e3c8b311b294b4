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

    ''' <summary>
    ''' Runs SQL on the server's database, with Values as @P0, @P1, ...
    ''' </summary>
    Public Sub Run(ByVal Sql As String, ByVal ParamArray Values() As String)
        Dim Database As New Class_Database
        Database.Connect()
        For i As Integer = 0 To Values.Length - 1
            Database.DBCommand.Parameters.AddWithValue("@P" & i, Values(i))
        Next
        Database.Execute(Sql)
        Database.Disconnect()
    End Sub

    ''' <summary>
    ''' A user as the user manager writes one to TB_User, with the ID for a name.
    ''' </summary>
    Public Sub AddUser(ByVal UserID As String, ByVal Password As String)
        Run("Delete From TB_User Where UserID = @P0; Insert Into TB_User (UserID, Password, UserName, State, LoginFlag) Values (@P0, @P1, @P0, '0', '0')", UserID, Password)
    End Sub

    ''' <summary>
    ''' Waits up to 5 s for what the server does after its answer, or on its own threads.
    ''' </summary>
    Public Sub WaitFor(ByVal Done As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(5)
        Do Until Done() OrElse Now > Limit
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Runs one of Module_Server's timer handlers, as a tick of its timer would.
    ''' </summary>
    Public Sub Tick(ByVal Handler As String)
        GetType(Module_Server).GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {Nothing, Nothing})
    End Sub
End Module
