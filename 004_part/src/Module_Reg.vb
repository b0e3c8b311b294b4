Imports Microsoft.Win32

Module Module_Reg

    ''' <summary>
    ''' Returns the stored value. A missing value is saved as Value and returned, and any error also
    ''' returns Value.
    ''' </summary>
    Public Function ReadData(ByVal Key As String, ByVal Name As String, ByVal Value As Object) As Object

        Try
            ReadData = Registry.CurrentUser.CreateSubKey(Key).GetValue(Name)

            If ReadData Is Nothing Then

                Registry.CurrentUser.CreateSubKey(Key).SetValue(Name, Value)

                ReadData = Value
            Else

                Registry.CurrentUser.Close()
            End If

        Catch

            ReadData = Value ' 오류발생시 기본값
        End Try

    End Function

    Public Function WriteData(ByVal Key As String, ByVal Name As String, ByVal Value As Object) As Boolean

        Try
            Registry.CurrentUser.CreateSubKey(Key).SetValue(Name, Value)
            Registry.CurrentUser.Close()

            Return True
        Catch

            Return False
        End Try

    End Function

    Public Function DeleteData(ByVal Key As String, ByVal Name As String) As Boolean

        Try
            ' OpenSubKey returns Nothing for a missing key, so that case ends in the catch, like a
            ' missing value does.
            Registry.CurrentUser.OpenSubKey(Key, True).DeleteValue(Name)
            Registry.CurrentUser.Close()

            Return True
        Catch

            Return False
        End Try

    End Function

End Module
