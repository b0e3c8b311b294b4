''' <summary>
''' Shows the Software bit rate and mouse setting for editing. Button_01 stores them back in
''' Software and writes both under one key, while Escape and Ux_01 close without saving. Holding the
''' left button over the title label or panel drags the window.
''' </summary>
Public Class Form_Config

    '// 기 본 설 정 //
    Private Sub Form_Config_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    '// 버 튼 설 정 //
    Private Sub Ux_01_UxClick(sender As Object) Handles Ux_01.UxClick
        Me.Close()
    End Sub

    '// 이 동 설 정 //
    Private Sub Label_Title_MouseMove(sender As Object, e As MouseEventArgs) Handles Label_01.MouseMove
        ' xDrag runs on every move event while the left button is held.
        If e.Button = MouseButtons.Left Then xDrag(Me.Handle)
    End Sub

    Private Sub Panel_Title_MouseMove(sender As Object, e As MouseEventArgs) Handles Panel_Title.MouseMove
        If e.Button = MouseButtons.Left Then xDrag(Me.Handle)
    End Sub

    Private Sub Form_Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Resource_UI.Icon
        Text_01.Text = Software.BitRate
        Check_01.UxCheck = Software.Mouse
    End Sub

    Private Sub Form_Config_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    '// 환 경 설 정 //
    Private Sub Button_01_Click(sender As Object, e As EventArgs) Handles Button_01.Click
        ' Trim keeps spaces entered around the number out of the saved value, so " 8000 " is
        ' stored as "8000".
        Software.BitRate = Trim(Text_01.Text)
        Software.Mouse = Check_01.UxCheck
        ' Both values share one key path, so a later read finds them together.
        WriteData("Software\Soltato\Record Tool", "BitRate", Software.BitRate)
        WriteData("Software\Soltato\Record Tool", "Mouse", Software.Mouse)
        Me.Close()
    End Sub

End Class
