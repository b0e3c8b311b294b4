Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Starts the application with the default instance of Form_Start as its main form.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Form_Start
        End Sub
    End Class
End Namespace
