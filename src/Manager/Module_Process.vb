' Defines the names, folder and service identifiers for the installed server, plus the routines
' that act on them. ProcessKill stops and uninstalls the Windows service and ends its processes,
' and Delay waits while keeping the UI responsive. RegisterFirewall and UnRegisterFirewall run a
' netsh firewall command through a hidden cmd.exe. The constants decide which service, folder and
' process names these routines target.
Imports System.ServiceProcess
Imports System.Runtime.InteropServices

Module Module_Process
    Public Const ProgramVersion As String = "2.1.0.0"
    Public Const ProgramCompany As String = "LanlenixInfo"
    Public Const ProgramSite As String = "www.product-site.example"
    Public Const ProgramName As String = "이지에듀 투게더 서버"
    ''' <summary>
    ''' Takes the GUID from the first GuidAttribute on the assembly holding Form_Main and passes it
    ''' through System.Guid, so it comes out in the standard lowercase hyphenated form. An assembly
    ''' without that attribute makes the index fail when the module first initializes.
    ''' </summary>
    Public ProgramID As String = New System.Guid(CType(Form_Main.GetType.Assembly.GetCustomAttributes(GetType(GuidAttribute), False)(0), GuidAttribute).Value).ToString
    Public Const LinkGroup As String = "이지에듀 투게더 서버"
    Public Const LinkName As String = "이지에듀 투게더 서버"
    Public Const ProgramFolder As String = "LanlenixTogetherServer"
    Public Const ProgramFile As String = "SolsaDex.exe"
    Public Const ServiceName As String = "LanlenixTogetherServer"
    Public Const ServiceFile As String = "LanlenixTogetherServer.exe"
    Public Const FileWallFile As String = "LanlenixTogetherServer.exe"
    Public Enum CurrentInfo
        [Normal] = 0
        [Installing] = 1
        [Complete] = 2
        [Fail] = 3
    End Enum
    Public IsCurrent As CurrentInfo
    Public Isinstall As Boolean = True
    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="SendMessageA")> _
    Private Function SendMessage(ByVal hWnd As Int32, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As Int32) As Int32
    End Function
    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="ReleaseCapture")> _
    Private Function ReleaseCapture() As Int32
    End Function
    ''' <summary>
    ''' Busy-waits until more than DelayTime milliseconds have passed, calling DoEvents on each pass
    ''' so the form keeps painting and handling input; Delay(500) returns after just over half a
    ''' second. The loop keeps a core busy, and because it uses the wall clock, a system time change
    ''' during the wait lengthens or shortens it.
    ''' </summary>
    Public Sub Delay(ByVal DelayTime As Single)
        Dim xCurTime As Date

        xCurTime = Now
        Do While Now.Subtract(xCurTime).TotalMilliseconds <= DelayTime
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Stops the service, runs the service executable with -uninstall, then kills any leftover
    ''' service and console processes. Each step catches its own errors, so a missing service or
    ''' file does not stop the steps after it, nor one process that cannot be killed the others.
    ''' </summary>
    Public Sub ProcessKill()
        If ServiceName.Length > 0 Then
            Try
                ' Only a running service is stopped, and a stopped or pending one is left as it
                ' is. Asking for the status of a service that does not exist throws, and that is
                ' skipped.
                Using SC As New ServiceController(ServiceName)
                    If SC.Status = ServiceControllerStatus.Running Then
                        SC.Stop()
                        ' Waits at most 20 seconds. If the service has not stopped by then, the wait
                        ' throws, and the process kill below still runs.
                        SC.WaitForStatus(ServiceControllerStatus.Stopped, New TimeSpan(0, 0, 20))
                    End If
                End Using
            Catch
            End Try
        End If
        If ServiceFile.Length > 0 Then
            Try
                ' Runs the service executable from its folder under Program Files and blocks, with
                ' no time limit, until it exits.
                Using Uninstall As Process = System.Diagnostics.Process.Start(My.Computer.FileSystem.SpecialDirectories.ProgramFiles & ".\" & ProgramFolder & "\" & ServiceFile, "-uninstall")
                    Uninstall.WaitForExit()
                End Using
            Catch
            End Try

            ' The uninstall run has ended, since the kill loop below matches its name too; half a second more.
            Call Delay(500)

            Try
                ' Process names carry no extension, so "LanlenixTogetherServer.exe" becomes
                ' "LanlenixTogetherServer" for the comparison.
                Dim xProcess As String = Mid(ServiceFile, 1, InStrRev(ServiceFile, ".") - 1)

                ' Each killed process gets up to 5 seconds to exit. WaitForExit with a timeout
                ' returns False rather than throwing, so the loop moves on either way.
                For Each PROC As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses()
                    Try
                        If PROC.ProcessName = xProcess Then
                            PROC.Kill()
                            PROC.WaitForExit(5000)
                        End If
                    Catch
                    End Try
                    ' Every process object from GetProcesses is disposed, matched or not, to
                    ' release its handle.
                    PROC.Dispose()
                Next
            Catch
            End Try
        End If

        Try
            ' Strips the extension the same way for the program file, so "SolsaDex.exe" is matched
            ' as "SolsaDex". This loop runs even when the service steps above were skipped.
            Dim xProcess As String = Mid(ProgramFile, 1, InStrRev(ProgramFile, ".") - 1)

            For Each PROC As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses()
                Try
                    If PROC.ProcessName = xProcess Then
                        PROC.Kill()
                        PROC.WaitForExit(5000)
                    End If
                Catch
                End Try
                PROC.Dispose()
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Builds a netsh command with the path first ({1}) and the name second ({0}), after removing
    ''' double quotes from both so each value stays inside its quoted field. The command is typed
    ''' into a hidden cmd.exe, and closing standard input makes cmd exit after running it. Output is
    ''' read and discarded, so True means only that cmd ran, whatever netsh reported; False means an
    ''' exception occurred.
    ''' </summary>
    Public Function RegisterFirewall(ByVal ProgramName As String, ByVal ProgramPath As String) As Boolean
        Dim RegisterData As String = "netsh firewall add allowedprogram ""{1}"" ""{0}"" ENABLE"

        Try
            Dim CommandString As String = String.Format(RegisterData, Replace(ProgramName, """", ""), Replace(ProgramPath, """", ""))

            Dim ProcessInformation As New ProcessStartInfo
            With ProcessInformation
                .CreateNoWindow = True
                .FileName = "cmd.exe"
                .UseShellExecute = False
                .RedirectStandardInput = True
                .RedirectStandardOutput = True
                .RedirectStandardError = True
            End With

            Dim ProcessClass As New Process
            With ProcessClass
                .EnableRaisingEvents = False
                .StartInfo = ProcessInformation
                .Start()
                .StandardInput.Write(CommandString & System.Environment.NewLine)
                .StandardInput.Close()
            End With

            Dim ProcessOutput As String = ProcessClass.StandardOutput.ReadToEnd()
            Dim ProcessError As String = ProcessClass.StandardError.ReadToEnd()

            ProcessClass.WaitForExit()
            ProcessClass.Close()

            Return True
        Catch
            Return False
        End Try
    End Function
    Public Function UnRegisterFirewall(ByVal ProgramName As String, ByVal ProgramPath As String) As Boolean
        ' The delete command names the entry by its path alone ({1}). Running cmd and the return
        ' values work as in RegisterFirewall.
        Dim UnRegisterData As String = "netsh firewall delete allowedprogram ""{1}"""

        Try
            Dim CommandString As String = String.Format(UnRegisterData, Replace(ProgramName, """", ""), Replace(ProgramPath, """", ""))

            Dim ProcessInformation As New ProcessStartInfo
            With ProcessInformation
                .CreateNoWindow = True
                .FileName = "cmd.exe"
                .UseShellExecute = False
                .RedirectStandardInput = True
                .RedirectStandardOutput = True
                .RedirectStandardError = True
            End With

            Dim ProcessClass As New Process
            With ProcessClass
                .EnableRaisingEvents = False
                .StartInfo = ProcessInformation
                .Start()
                .StandardInput.Write(CommandString & System.Environment.NewLine)
                .StandardInput.Close()
            End With

            Dim ProcessOutput As String = ProcessClass.StandardOutput.ReadToEnd()
            Dim ProcessError As String = ProcessClass.StandardError.ReadToEnd()

            ProcessClass.WaitForExit()
            ProcessClass.Close()

            Return True
        Catch
            Return False
        End Try
    End Function
End Module
