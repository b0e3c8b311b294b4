Public Class Form_Area

    '// 기 본 설 정 //
    Private Sub Form_Area_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Private Sub Form_Area_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing here means this instance cannot be shown again after closing.
        Me.Dispose()
    End Sub

End Class
