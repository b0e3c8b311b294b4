' Reads, writes and deletes named values under a key of HKEY_CURRENT_USER. Each function catches
' every exception and reports failure only through its return value.
Imports Microsoft.Win32

Module Module_Reg

    Public Function ReadData(ByVal Key As String, ByVal Name As String, ByVal Value As Object) As Object

        Try
            ' CreateSubKey opens the key or creates it, so a missing key is not an error; a
            ' missing value is written with the default so that later reads find it.
            Using SubKey As RegistryKey = Registry.CurrentUser.CreateSubKey(Key)
                ReadData = SubKey.GetValue(Name)

                If ReadData Is Nothing Then

                    SubKey.SetValue(Name, Value)

                    ReadData = Value
                Else

                    Registry.CurrentUser.Close()
                End If
            End Using

        Catch

            ReadData = Value ' 오류발생시 기본값
        End Try

    End Function

    Public Function WriteData(ByVal Key As String, ByVal Name As String, ByVal Value As Object) As Boolean

        Try
            Using SubKey As RegistryKey = Registry.CurrentUser.CreateSubKey(Key)
                SubKey.SetValue(Name, Value)
            End Using
            Registry.CurrentUser.Close()

            Return True
        Catch

            Return False
        End Try

    End Function

    Public Function DeleteData(ByVal Key As String, ByVal Name As String) As Boolean

        Try
            ' OpenSubKey returns Nothing for a missing key, and DeleteValue throws for a missing
            ' value; both cases end in the Catch and return False.
            Using SubKey As RegistryKey = Registry.CurrentUser.OpenSubKey(Key, True)
                SubKey.DeleteValue(Name)
            End Using
            Registry.CurrentUser.Close()

            Return True
        Catch

            Return False
        End Try

    End Function

End Module
