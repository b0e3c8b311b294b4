''' <summary>
''' A clickable control that swaps its background among four images as the mouse goes down, hovers,
''' leaves and comes up, and raises UxClick when clicked. The same handlers serve both the control
''' and Label_01, so the caption does not block the mouse. While UxLock is set, every handler exits
''' at once, so the background stays cleared and no click is raised.
''' </summary>
Public Class Ux_Button

    Public Event UxClick(sender As Object)

    Private _Down As Image
    Private _Over As Image
    Private _Leave As Image
    Private _Up As Image
    Private _Text As String
    Private _Lock As Boolean

    Public Property UxDown As Image
        Get
            Return _Down
        End Get
        Set(value As Image)
            _Down = value
        End Set
    End Property

    ''' <summary>
    ''' 마우스 오버
    ''' </summary>
    Public Property UxOver As Image
        Get
            Return _Over
        End Get
        Set(value As Image)
            _Over = value
        End Set
    End Property

    ''' <summary>
    ''' 마우스 벗어났을때
    ''' </summary>
    Public Property UxLeave As Image
        Get
            Return _Leave
        End Get
        Set(value As Image)
            _Leave = value
        End Set
    End Property

    Public Property UxUp As Image
        Get
            Return _Up
        End Get
        Set(value As Image)
            _Up = value
        End Set
    End Property

    Public Property UxText As String
        Get
            Return _Text
        End Get
        Set(value As String)
            _Text = value
            ' A Nothing or empty caption has length 0 and hides the label.
            If Len(value) > 0 Then Label_01.Visible = True Else Label_01.Visible = False
            Label_01.Text = value
        End Set
    End Property

    Public Property UxLock As Boolean
        Get
            Return _Lock
        End Get
        Set(value As Boolean)
            _Lock = value
            ' Locking clears the background; unlocking restores the UxLeave image rather than
            ' whichever image was showing before.
            If value = True Then Me.BackgroundImage = Nothing Else Me.BackgroundImage = _Leave
        End Set
    End Property

    Private Sub Ux_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown, Label_01.MouseDown

        If _Lock = True Then Exit Sub

        Me.BackgroundImage = _Down
    End Sub

    Private Sub Ux_MouseHover(sender As Object, e As EventArgs) Handles Me.MouseHover, Label_01.MouseHover

        If _Lock = True Then Exit Sub

        Me.BackgroundImage = _Over
    End Sub

    Private Sub Ux_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave, Label_01.MouseLeave

        If _Lock = True Then Exit Sub

        Me.BackgroundImage = _Leave
    End Sub

    Private Sub Ux_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp, Label_01.MouseUp

        If _Lock = True Then Exit Sub

        Me.BackgroundImage = _Up
    End Sub

    Private Sub Ux_Click(sender As Object, e As EventArgs) Handles Me.Click, Label_01.Click

        If _Lock = True Then Exit Sub

        ' Me is passed rather than sender, so a click on the label still reports the button
        ' itself.
        RaiseEvent UxClick(Me)
    End Sub
End Class
