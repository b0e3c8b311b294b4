' Stand-in for the Windows Service Control Manager (System.ServiceProcess.ServiceController), used off Windows.
' A service counts as installed when <name>.exe stands in the program's folder; Start runs it under mono-service
' with the lock file <name>.lock, Stop sends it SIGTERM (its OnStop runs), and Status reads the lock file's process,
' which counts as start-pending for its first three seconds, while the service's OnStart runs. Mono writes registry
' values to disk on a three-second timer, so Start first waits that long for the settings the service reads.
Imports System.IO

Namespace System.ServiceProcess
    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController
        Implements IDisposable

        Private ReadOnly Name As String
        Private Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property DisplayName As String
            Get
                Return Name
            End Get
        End Property

        Private ReadOnly Property LockFile As String
            Get
                Return Path.Combine(Folder, Name & ".lock")
            End Get
        End Property

        Public Shared Function GetServices() As ServiceController()
            Dim Services As New List(Of ServiceController)
            For Each Exe As String In Directory.GetFiles(Folder, "*.exe")
                Services.Add(New ServiceController(Path.GetFileNameWithoutExtension(Exe)))
            Next
            Return Services.ToArray
        End Function

        Private Function ProcessID() As Integer
            Try
                Return CInt(Val(File.ReadAllText(LockFile)))
            Catch
                Return 0
            End Try
        End Function

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                If Not File.Exists(Path.Combine(Folder, Name & ".exe")) Then Throw New InvalidOperationException("Service " & Name & " was not found.")
                Dim ID As Integer = ProcessID()
                If ID > 0 AndAlso Directory.Exists("/proc/" & ID) Then
                    If Now.Subtract(Process.GetProcessById(ID).StartTime).TotalSeconds < 3 Then Return ServiceControllerStatus.StartPending
                    Return ServiceControllerStatus.Running
                End If
                Return ServiceControllerStatus.Stopped
            End Get
        End Property

        Public Sub Start()
            If Status = ServiceControllerStatus.Running Then Throw New InvalidOperationException("Service " & Name & " is already running.")
            Threading.Thread.Sleep(3500)
            Using Runner As Process = Process.Start(New ProcessStartInfo("mono-service", "-l:""" & LockFile & """ -d:""" & Folder & """ """ & Path.Combine(Folder, Name & ".exe") & """") With {.UseShellExecute = False})
                Runner.WaitForExit()
            End Using
        End Sub

        Public Sub [Stop]()
            If Status <> ServiceControllerStatus.Running Then Throw New InvalidOperationException("Service " & Name & " is not running.")
            Using Killer As Process = Process.Start(New ProcessStartInfo("kill", "-TERM " & ProcessID()) With {.UseShellExecute = False})
                Killer.WaitForExit()
            End Using
        End Sub

        Public Sub WaitForStatus(ByVal Desired As ServiceControllerStatus, ByVal Timeout As TimeSpan)
            Dim Limit As Date = Now.Add(Timeout)
            Do Until Status = Desired
                If Now > Limit Then Throw New TimeoutException("Time out has expired and the operation has not been completed.")
                Threading.Thread.Sleep(250)
            Loop
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
