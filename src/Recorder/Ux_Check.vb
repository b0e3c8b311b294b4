Public Class Ux_Check

    Public Event UxChange(ByVal sender As Object)
    Private _Checked As Boolean
    Private _Image As Image

    ''' <summary>
    ''' Setting this property swaps the background image to match the new state but never raises
    ''' UxChange, so code that sets it directly gets no notification.
    ''' </summary>
    Public Property UxCheck() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal value As Boolean)
            _Checked = value
            If value = True Then
                Me.BackgroundImage = Resource_UI.체크박스_선택
            Else
                Me.BackgroundImage = Resource_UI.체크박스
            End If

        End Set
    End Property

    ''' <summary>
    ''' A click flips the state, picks the same image the setter would, then raises UxChange with
    ''' this control as sender.
    ''' </summary>
    Private Sub Ux_Check_Click(sender As Object, e As EventArgs) Handles Me.Click
        _Checked = Not _Checked
        If _Checked Then
            Me.BackgroundImage = Resource_UI.체크박스_선택
        Else
            Me.BackgroundImage = Resource_UI.체크박스
        End If
        RaiseEvent UxChange(Me)
    End Sub


End Class
