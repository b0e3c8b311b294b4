Module Module_Registry

    Public Function ReadRegKey(ByVal KeyString As String, ByVal KeyName As String, ByVal DefaultValue As Object) As Object
        Try
            ReadRegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyString).GetValue(KeyName)

            If ReadRegKey Is Nothing Then
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyString).SetValue(KeyName, DefaultValue)
                ReadRegKey = DefaultValue
            End If

            Microsoft.Win32.Registry.CurrentUser.Close()
        Catch
            ReadRegKey = DefaultValue
        End Try
    End Function
    Public Function WriteRegKey(ByVal KeyString As String, ByVal KeyName As String, ByVal KeyValue As Object) As Boolean
        Try
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyString).SetValue(KeyName, KeyValue)
            Microsoft.Win32.Registry.CurrentUser.Close()
            WriteRegKey = True
        Catch
            WriteRegKey = False
        End Try
    End Function

    Public Function DeleteRegKey(ByVal KeyString As String, ByVal KeyName As String) As Boolean
        Try
            'HKEY_CURRENT_USER트리안에 있는 키의 값을 삭제
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyString, True).DeleteValue(KeyName)

            Microsoft.Win32.Registry.CurrentUser.Close()
            DeleteRegKey = True
        Catch
            DeleteRegKey = False
        End Try
    End Function
    Public Function DeleteRegTree(ByVal KeyString As String) As Boolean
        Try

            Microsoft.Win32.Registry.CurrentUser.DeleteSubKey(KeyString)

            Microsoft.Win32.Registry.CurrentUser.Close()
            DeleteRegTree = True
        Catch
            DeleteRegTree = False
        End Try
    End Function


    Public Sub hwpReg(ByVal KeyString As String, ByVal KeyName As String)

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\HNC\HwpCtrl", True)

        regKey.CreateSubKey("Modules")

        regKey.Close()


        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\HNC\HwpCtrl\Modules", True)

        regKey.SetValue("FilePathCheckerModuleExample", Application.StartupPath & "\ProgramFile\hwpchecker.dll")

        regKey.Close()

    End Sub

End Module
