Imports System.ServiceProcess
Imports System.Configuration.Install
Imports System.ComponentModel

Public Class Class_Service
    Inherits ServiceBase

    Public Sub New()
        ' The installed service is registered under this same name by Class_Installer, so the two
        ' strings must stay equal.
        ServiceName = "LanlenixTogetherServer"
    End Sub

    ''' <summary>
    ''' Runs the three setup calls in this fixed order each time the service starts.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        InitializeService()
        StartService()
        ConvertFile()
    End Sub

    Protected Overrides Sub OnStop()
        StopService()
    End Sub
End Class

<RunInstaller(True)>
Public Class Class_Installer
    Inherits Installer

    Public Sub New()
        ' The service runs under LocalSystem and, from the entry below, starts automatically at
        ' boot.
        Installers.Add(New ServiceProcessInstaller With {.Account = ServiceAccount.LocalSystem})
        Installers.Add(New ServiceInstaller With {.ServiceName = "LanlenixTogetherServer", .DisplayName = "LanlenixTogetherServer", .StartType = ServiceStartMode.Automatic})
    End Sub
End Class
