''' <summary>
''' Holds the settings read at start-up, plus two helpers that send a mouse message to a window
''' given its handle.
''' </summary>
Public Module Module_App

    Public Software As SoftwareInfo
    Public Structure SoftwareInfo

        Public BitRate As Integer
        Public Mouse As Boolean
    End Structure

    Public Declare Auto Function SendMessage Lib "User32" (ByVal HWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Public Declare Auto Function ReleaseCapture Lib "user32" () As Integer

    Public Sub Initial()

        With Software

            ' Each setting falls back to its default, which ReadData also writes when the value is
            ' absent; the returned Object is converted to the field's type on assignment.
            .BitRate = ReadData("Software\Soltato\Record Tool", "BitRate", 10000000)
            .Mouse = ReadData("Software\Soltato\Record Tool", "Mouse", True)

        End With

    End Sub

    Public Sub xDrag(ByVal Handle As Integer)

        ' Capture is released before the message is sent; xResize differs only in passing 17
        ' instead of 2 as wParam.
        Call ReleaseCapture()
        Call SendMessage(Handle, &HA1, 2, 0)

    End Sub

    Public Sub xResize(ByVal Handle As Integer)

        Call ReleaseCapture()
        Call SendMessage(Handle, &HA1, 17, 0)

    End Sub

End Module
