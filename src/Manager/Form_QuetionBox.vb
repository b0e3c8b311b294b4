''' <summary>
''' A yes/no prompt that stores the user's answer in Result and then closes itself. Enter, the OK
''' picture and its link label set Result to True, while Escape, the cancel picture, its link label
''' and the close picture set it to False. Closing by any other route leaves the initial False, so
''' callers should treat that as a refusal and read Result after the form has closed. On load the
''' title label is layered over the title picture, both buttons are clipped to their images and a
''' notification sound plays.
''' </summary>
Public Class Form_QuetionBox

    Public Result As Boolean = False

    Private Sub Form_QuetionBox_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ReduceMemory()
        ' Result is a plain field, so callers can still read it after Dispose.
        Dispose()

    End Sub

    Private Sub Form_QuetionBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            Result = True
            Close()
        ElseIf e.KeyCode = Keys.Escape Then
            Result = False
            Close()
        End If
    End Sub

    Private Sub Form_QuetionBox_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Moving the label into the picture box makes its Location relative to that box. A
        ' transparent label background then draws over the picture instead of the form.
        Label_Title.Parent = PictureBox_Title

        ' Each region is built once from the image set at load, and the hover images later reuse
        ' that outline.
        Ok_Button.Region = GetRegion(Ok_Button.Image, False)
        Close_Button.Region = GetRegion(Close_Button.Image, False)
        ' Background mode returns at once, so the sound never delays showing the form.
        My.Computer.Audio.Play(Resource_Messenger.효과음_알림, AudioPlayMode.Background)

    End Sub

    Private Sub PictureBox_Ok_Click(sender As Object, e As EventArgs) Handles Ok_Button.Click
        Result = True
        Close()
    End Sub

    Private Sub PictureBox_Cancel_Click(sender As Object, e As EventArgs) Handles Close_Button.Click
        Result = False
        Close()
    End Sub

#Region "BUTTON_MOUSE_EVENT"

    Private Sub Ok_Button_MouseHover(sender As Object, e As EventArgs) Handles Ok_Button.MouseHover
        Ok_Button.Image = Resource_Messenger.확인_흐림
    End Sub

    Private Sub Ok_Button_MouseLeave(sender As Object, e As EventArgs) Handles Ok_Button.MouseLeave
        Ok_Button.Image = Resource_Messenger.확인
    End Sub

    Private Sub Close_Button_MouseHover(sender As Object, e As EventArgs) Handles Close_Button.MouseHover
        Close_Button.Image = Resource_Messenger.취소_흐림
    End Sub

    Private Sub Close_Button_MouseLeave(sender As Object, e As EventArgs) Handles Close_Button.MouseLeave
        Close_Button.Image = Resource_Messenger.취소
    End Sub

    Private Sub PictureBox_Close_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox_Close.MouseDown
        PictureBox_Close.Image = Resource_Messenger.닫기3
    End Sub

    Private Sub PictureBox_Close_MouseHover(sender As Object, e As EventArgs) Handles PictureBox_Close.MouseHover
        PictureBox_Close.Image = Resource_Messenger.닫기2
    End Sub

    Private Sub PictureBox_Close_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox_Close.MouseLeave
        PictureBox_Close.Image = Resource_Messenger.닫기1
    End Sub

    ''' <summary>
    ''' The control that was pressed captures the mouse, so releasing outside it still closes with
    ''' False.
    ''' </summary>
    Private Sub PictureBox_Close_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox_Close.MouseUp
        PictureBox_Close.Image = Resource_Messenger.닫기1
        Result = False
        Close()
    End Sub

#End Region

#Region "LINK_EVENT"
    Private Sub LinkLabel_Ok_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_Ok.LinkClicked
        ' Both link labels forward to the picture-button handlers, so either control of a pair
        ' gives the same answer.
        PictureBox_Ok_Click(sender, e)
    End Sub

    Private Sub LinkLabel_Cancel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_Cancel.LinkClicked
        PictureBox_Cancel_Click(sender, e)
    End Sub


    Private Sub PictureBox_Icon_DoubleClick(sender As Object, e As EventArgs)
        Result = False
        Close()
    End Sub

#End Region
End Class
