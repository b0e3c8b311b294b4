Imports System.Reflection

''' <summary>
''' Runs a form's private handler as a click would, and answers every message box and question box
''' that it opens (a question with Yes), the standby dialog and any MsgBox.
''' </summary>
Module Module_Test
    Private UI As Form

    ''' <summary>
    ''' Runs a test's body on the one thread that holds every window of the tests.
    ''' </summary>
    Public Sub OnUI(ByVal Body As Action)
        If UI Is Nothing Then
            Dim Ready As New Threading.ManualResetEvent(False)
            Dim Pump As New Threading.Thread(Sub()
                                                  ' Mono's HttpWebRequest resumes through the thread's context: under the windows'
                                                  ' one it waits for the very thread that waits for it, until the 100 s timeout.
                                                  WindowsFormsSynchronizationContext.AutoInstall = False
                                                  UI = New Form
                                                  Dim Handle As IntPtr = UI.Handle
                                                  Ready.Set()
                                                  Application.Run()
                                              End Sub)
            Pump.IsBackground = True
            Pump.Start()
            Ready.WaitOne()
        End If
        UI.Invoke(Body)
    End Sub

    ''' <summary>
    ''' Sends frames on one connection to a port, as the manager's Class_Database does to the server, and returns
    ''' the last answer.
    ''' </summary>
    Public Function Ask(ByVal Port As Integer, ByVal ParamArray Frames() As String) As String
        Using Client As New Net.Sockets.TcpClient("127.0.0.1", Port)
            Dim Answer As New List(Of Byte)
            For Each Frame As String In Frames
                Dim Data() As Byte = System.Text.Encoding.UTF8.GetBytes("MC" & Mid(Frame, 1, 2) & EncryptData(Mid(Frame, 3)) & Chr(127))
                Client.GetStream.Write(Data, 0, Data.Length)
            Next
            Client.ReceiveTimeout = 5000
            Do
                Dim Value As Integer = Client.GetStream.ReadByte
                If Value = 127 Then Exit Do
                Answer.Add(CByte(Value))
            Loop
            Dim Text As String = System.Text.Encoding.UTF8.GetString(Answer.ToArray)
            Return Mid(Text, 3, 3) & DecryptData(Mid(Text, 6))
        End Using
    End Function

    ''' <summary>
    ''' A new main window, the default instance as the program's own, whose timers stay still, so that
    ''' no tick of one test runs into another.
    ''' </summary>
    Public Function NewMain() As Form_Main
        My.MyProject.Forms.Form_Main = Nothing
        Dim Main As Form_Main = My.MyProject.Forms.Form_Main
        Main.Timer1.Stop()
        Main.Timer2.Stop()
        Main.Timer3.Stop()
        Return Main
    End Function

    Public ReadOnly Log As String = IO.Path.Combine(Application.StartupPath, "Companion.log")
    Public ReadOnly InstallerLog As String = IO.Path.Combine(Application.StartupPath, "Server Data", "Companion.log")

    ''' <summary>
    ''' The companion stand-in's logs (the installers log in Server Data, where they are fetched to), once
    ''' they name every one of Names or ten seconds have passed.
    ''' </summary>
    Public Function Launched(ByVal ParamArray Names() As String) As String
        Dim Limit As Date = Now.AddSeconds(10)
        Dim Text As String = ""
        Do
            Text = String.Concat(From Written In {Log, InstallerLog} Where IO.File.Exists(Written) Select IO.File.ReadAllText(Written))
            If Names.All(Function(Name) Text.Contains(Name)) OrElse Now > Limit Then Return Text
            Threading.Thread.Sleep(200)
        Loop
    End Function

    Public Answered As New List(Of String)

    Public Sub Click(ByVal Target As Form, ByVal Handler As String)
        Dim Answerer As New Timer With {.Interval = 100}
        AddHandler Answerer.Tick, Sub()
                                      For Each Box As Form In Application.OpenForms.Cast(Of Form).ToArray
                                          If TypeOf Box Is Form_QuetionBox Then CType(Box, Form_QuetionBox).Result = True
                                          If TypeOf Box Is Form_MessageBox OrElse TypeOf Box Is Form_QuetionBox OrElse TypeOf Box Is Form_Keep OrElse Box.GetType.Name = "MessageBoxForm" Then
                                              Answered.Add(Box.GetType.Name)
                                              Box.Close()
                                          End If
                                      Next
                                  End Sub
        Answerer.Start()
        Try
            Dim Method As MethodInfo = Target.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            Method.Invoke(Target, If(Method.GetParameters.Length = 0, Nothing, New Object() {Nothing, EventArgs.Empty}))
        Finally
            Answerer.Dispose()
        End Try
    End Sub
End Module
