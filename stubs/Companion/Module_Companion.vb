' Stand-in for the companion programs that the manager launches (T-Drive server, T-Talk server, the
' messenger, user manager, remote, updaters): copied under their names, it appends its own name and
' arguments to Companion.log beside it, and ends. Companion.lock keeps launches at once from mixing lines.
Module Module_Companion
    Sub Main(ByVal Args() As String)
        Dim Self As String = Reflection.Assembly.GetEntryAssembly.Location
        Dim Folder As String = IO.Path.GetDirectoryName(Self)
        For Attempt As Integer = 1 To 100
            Try
                Using IO.File.Open(IO.Path.Combine(Folder, "Companion.lock"), IO.FileMode.CreateNew)
                End Using
            Catch ex As IO.IOException
                Threading.Thread.Sleep(50)
                Continue For
            End Try
            IO.File.AppendAllText(IO.Path.Combine(Folder, "Companion.log"), IO.Path.GetFileName(Self) & " " & String.Join(" ", Args) & Environment.NewLine)
            IO.File.Delete(IO.Path.Combine(Folder, "Companion.lock"))
            Exit For
        Next
    End Sub
End Module
