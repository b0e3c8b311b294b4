Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Starts the application with the default instance of Form_Main as its main form.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Form_Main
        End Sub
    End Class
End Namespace
