''' <summary>
''' Wraps reads, writes and deletions of values under HKEY_CURRENT_USER, and turns exceptions into a
''' default value or False instead of throwing. A read creates the key and stores the default when
''' the value is missing, so the first read also seeds the registry. hwpReg separately writes a
''' module DLL path under a fixed control key in the same hive.
''' </summary>
Module Module_Registry

    Public Function ReadRegKey(ByVal KeyString As String, ByVal KeyName As String, ByVal DefaultValue As Object) As Object
        Try
            ' CreateSubKey opens an existing key or creates a missing path, so a first-time read
            ' does not fail on an absent key.
            Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyString)
                ReadRegKey = Key.GetValue(KeyName)

                ' Only a missing value triggers the write. An existing value is returned
                ' unchanged.
                If ReadRegKey Is Nothing Then
                    Key.SetValue(KeyName, DefaultValue)
                    ReadRegKey = DefaultValue
                End If
            End Using

            Microsoft.Win32.Registry.CurrentUser.Close()
        Catch
            ' Any exception, such as denied access, returns DefaultValue without storing it.
            ReadRegKey = DefaultValue
        End Try
    End Function
    Public Function WriteRegKey(ByVal KeyString As String, ByVal KeyName As String, ByVal KeyValue As Object) As Boolean
        Try
            Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyString)
                Key.SetValue(KeyName, KeyValue)
            End Using
            Microsoft.Win32.Registry.CurrentUser.Close()
            WriteRegKey = True
        Catch
            WriteRegKey = False
        End Try
    End Function

    Public Function DeleteRegKey(ByVal KeyString As String, ByVal KeyName As String) As Boolean
        Try
            'HKEY_CURRENT_USER트리안에 있는 키의 값을 삭제
            Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyString, True)
                ' A missing key makes OpenSubKey return Nothing, and a missing value makes
                ' DeleteValue throw. Both cases end in the Catch and return False.
                Key.DeleteValue(KeyName)
            End Using

            Microsoft.Win32.Registry.CurrentUser.Close()
            DeleteRegKey = True
        Catch
            DeleteRegKey = False
        End Try
    End Function
    Public Function DeleteRegTree(ByVal KeyString As String) As Boolean
        Try

            ' Removes the key with all its subkeys. A key that does not exist throws and returns
            ' False.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KeyString)

            Microsoft.Win32.Registry.CurrentUser.Close()
            DeleteRegTree = True
        Catch
            DeleteRegTree = False
        End Try
    End Function


    ''' <summary>
    ''' Has no Try, unlike the routines above, so any exception reaches the caller. The value points
    ''' at hwpchecker.dll under ProgramFile in the startup folder.
    ''' </summary>
    Public Sub hwpReg(ByVal KeyString As String, ByVal KeyName As String)

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\HNC\HwpCtrl", True)

        ' The key returned here is not kept. Modules is reopened with write access below before
        ' the value is set.
        regKey.CreateSubKey("Modules")

        regKey.Close()


        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\HNC\HwpCtrl\Modules", True)

        regKey.SetValue("FilePathCheckerModuleExample", Application.StartupPath & "\ProgramFile\hwpchecker.dll")

        regKey.Close()

    End Sub

End Module
