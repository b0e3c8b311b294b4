''' <summary>
''' A dialog whose one button closes it, ending the caller's ShowDialog.
''' </summary>
Public Class Form_Keep
    Private Sub Button_Close_Click(sender As Object, e As EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub
End Class
