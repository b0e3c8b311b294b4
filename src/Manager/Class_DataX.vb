Imports System.Data.SqlClient

Public Class Class_DataX

    Public Connection As SqlConnection
    ''' <summary>
    ''' Connect must succeed before Execute or Exit, since both use this one command created from
    ''' the open connection.
    ''' </summary>
    Public Command As SqlCommand

    Public Function Connect(ByVal Data As String) As Boolean
        Try
            Connection = New SqlConnection(Data)
            Connection.Open()
            Command = Connection.CreateCommand
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False if Connect never ran, because Command is then Nothing.
    ''' </summary>
    Public Function [Exit]() As Boolean
        Try
            Command.Dispose()
            Connection.Close()
            Connection.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function Execute(ByVal Sql As String) As Boolean
        Try
            Command.CommandText = Sql
            ' The affected-row count is dropped; callers learn only whether the statement ran
            ' without an exception.
            Command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
