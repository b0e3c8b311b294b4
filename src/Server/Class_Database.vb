Imports System.Data.SqlClient

''' <summary>
''' Wraps one SQL Server connection with a single command and reader that every method shares, so
''' calls must go Connect, then ExecuteRead, ReadNext and Read, then Close and Disconnect; failures
''' come back as False, 0 or "" instead of an exception.
''' </summary>
Public Class Class_Database
    Public DBConnection As SqlConnection
    Public DBCommand As SqlCommand
    Public DBReader As SqlDataReader
    ''' <summary>
    ''' Only Connect and Disconnect set it; no other method reads or changes it.
    ''' </summary>
    Public IsConnectionFlag As Boolean = False
    '// 데이터 베이스에 연결한다.
    Public Function Connect() As Boolean
        Try
            With ServerInfo
                DBConnection = New SqlConnection(.ConnectionString)
            End With
            DBConnection.Open()
            DBCommand = DBConnection.CreateCommand
            IsConnectionFlag = True
            Return True
        Catch ex As Exception
            ' DBConnection may still hold the unopened connection here, and DBCommand keeps any
            ' earlier command.
            IsConnectionFlag = False
            Return False
        End Try
    End Function

    '// 데이터 베이스 연결을 해제한다.
    Public Function Disconnect() As Boolean
        Try
            If Not DBCommand Is Nothing Then DBCommand.Dispose()
            If Not DBConnection Is Nothing Then
                DBConnection.Close()
                DBConnection.Dispose()
            End If
            IsConnectionFlag = False
            Return True
        Catch ex As Exception
            ' Reaching here means closing threw, so the connection is counted as still open.
            IsConnectionFlag = True
            Return False
        End Try
    End Function

    '// SQl 문을 실행한다.
    Public Function ExecuteRead(ByVal SqlString As String) As Boolean
        Try
            DBCommand.CommandText = SqlString
            ' No timeout is set here, so the command keeps whatever Execute last set, or the
            ' default of 30 seconds.
            DBReader = DBCommand.ExecuteReader
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '// SQl 문을 실행한다.
    Public Function Execute(ByVal SqlString As String) As Boolean
        Try
            DBCommand.CommandText = SqlString
            ' Zero means no time limit, and the setting stays on the shared command, so later
            ' reads and counts run without a limit too.
            DBCommand.CommandTimeout = 0
            DBCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '// 검색된 횟수를 리턴한다.
    Public Function ExecuteCount(ByVal SqlString As String) As Integer
        Try
            DBCommand.CommandText = SqlString
            ' This is the first column of the first row; no rows give 0, and a NULL value makes
            ' CInt throw, which also gives 0.
            ExecuteCount = CInt(DBCommand.ExecuteScalar)
        Catch ex As Exception
            ExecuteCount = 0
        End Try
    End Function

    '// 해당 컬럼의 값을 읽는다.
    Public Function Read(ByVal FieldNumber As Integer) As String
        Try
            ' A NULL column makes CStr throw, so it reads as "", as a bad index does; values come
            ' back trimmed.
            Read = Trim(CStr(DBReader.GetValue(FieldNumber)))
        Catch ex As Exception
            Read = ""
        End Try
    End Function

    '// 읽은 후, 다음 행으로 넘어간다.
    Public Function ReadNext() As Boolean
        Try
            ReadNext = DBReader.Read
        Catch ex As Exception
            Return False
        End Try
    End Function

    '// 전체 컬럼의 수를 알아낸다.
    Public Function FieldCount() As Integer
        Try
            FieldCount = DBReader.FieldCount
        Catch ex As Exception
            FieldCount = 0
        End Try
    End Function

    '// 리더를 닫는다.
    Public Function Close() As Boolean
        Try
            If Not DBReader Is Nothing Then DBReader.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
