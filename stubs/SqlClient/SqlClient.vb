' Stand-in for SQL Server (System.Data.SqlClient and System.Data.SqlDbType), used off Windows, where Mono's
' SqlClient cannot reach LocalDB. The database is the SQLite file that the connection string's AttachDbFileName
' names; Mono.Data.Sqlite does the work, and Translate turns the T-SQL that the project uses into SQLite's.
' Several connections may be open at once: readers block no writer (WAL), and a busy database is waited for. Run as a program, it lays a database
' from a script whose batches GO separates, as sqlcmd -i would: SqlClientStandIn.exe <database> <script>
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data
    Public Enum SqlDbType
        [Char]
        NVarChar
        [Text]
        VarChar
    End Enum
End Namespace

Namespace System.Data.SqlClient
    Public Module Module_Script
        Public Sub Main(ByVal Args() As String)
            If Not IO.File.Exists(Args(0)) Then SqliteConnection.CreateFile(Args(0))
            Using Connection As New SqlConnection("AttachDbFileName=" & Args(0))
                Connection.Open()
                Dim Command As SqlCommand = Connection.CreateCommand
                For Each Batch As String In Regex.Split(IO.File.ReadAllText(Args(1)), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    Command.CommandText = Batch
                    If Batch.Trim <> "" Then Command.ExecuteNonQuery()
                Next
            End Using
        End Sub

        ''' <summary>
        ''' The T-SQL of the project in SQLite's words: no [dbo] schema, an IDENTITY integer becomes a key that
        ''' numbers itself, SQL Server's storage clauses go, information_schema.tables reads sqlite_master, and a
        ''' column's change of type (SQLite's columns take any type) only checks that the column stands.
        ''' </summary>
        Public Function Translate(ByVal Sql As String) As String
            Sql = Regex.Replace(Sql, "\[dbo\]\.", "", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "\[int\]\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", "INTEGER", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "\bCLUSTERED\b", "", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "\)\s*WITH\s*\([^)]*\)", ")", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "\b(TEXTIMAGE_)?ON\s+\[PRIMARY\]", "", RegexOptions.IgnoreCase)
            Sql = Regex.Replace(Sql, "\binformation_schema\.tables\b", "(Select name As table_name From sqlite_master Where type = 'table')", RegexOptions.IgnoreCase)
            Return Regex.Replace(Sql, "^\s*ALTER\s+TABLE\s+(\S+)\s+ALTER\s+COLUMN\s+(\S+)[^;]*$", "Select $2 From $1 Limit 0", RegexOptions.IgnoreCase)
        End Function
    End Module

    Public Class SqlConnection
        Implements IDisposable

        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal ConnectionString As String)
            Dim File As String = Regex.Match(ConnectionString, "AttachDbFileName\s*=\s*([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim.Replace("\"c, "/"c)
            Connection = New SqliteConnection("Data Source=" & File & ";FailIfMissing=True;Journal Mode=Wal")
        End Sub

        Public Sub Open()
            Connection.Open()
            Using Command As SqliteCommand = Connection.CreateCommand
                Command.CommandText = "PRAGMA busy_timeout = 60000"
                Command.ExecuteNonQuery()
            End Using
        End Sub

        Public Function CreateCommand() As SqlCommand
            Return New SqlCommand(Connection.CreateCommand)
        End Function

        Public Sub Close()
            Connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.Dispose()
        End Sub
    End Class

    Public Class SqlCommand
        Implements IDisposable

        Private ReadOnly Command As SqliteCommand
        Public Property CommandText As String
        Public Property CommandTimeout As Integer
        Public ReadOnly Property Parameters As New SqlParameterCollection

        Friend Sub New(ByVal Command As SqliteCommand)
            Me.Command = Command
        End Sub

        Private Function Prepared() As SqliteCommand
            Command.CommandText = Translate(CommandText)
            Command.Parameters.Clear()
            For Each Parameter As SqlParameter In Parameters.List
                Command.Parameters.AddWithValue(Parameter.ParameterName, If(Parameter.Value, DBNull.Value))
            Next
            Return Command
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Prepared.ExecuteNonQuery
        End Function

        Public Function ExecuteScalar() As Object
            Return Prepared.ExecuteScalar
        End Function

        Public Function ExecuteReader() As SqlDataReader
            Return New SqlDataReader(Prepared.ExecuteReader)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Command.Dispose()
        End Sub
    End Class

    Public Class SqlParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class SqlParameterCollection
        Friend ReadOnly List As New List(Of SqlParameter)

        Public Function Add(ByVal ParameterName As String, ByVal DbType As SqlDbType, ByVal Size As Integer) As SqlParameter
            Return AddWithValue(ParameterName, Nothing)
        End Function

        Public Function AddWithValue(ByVal ParameterName As String, ByVal Value As Object) As SqlParameter
            Dim Parameter As New SqlParameter With {.ParameterName = ParameterName, .Value = Value}
            List.Add(Parameter)
            Return Parameter
        End Function

        Default Public ReadOnly Property Item(ByVal ParameterName As String) As SqlParameter
            Get
                Return List.Find(Function(Parameter) Parameter.ParameterName = ParameterName)
            End Get
        End Property

        Public Sub Clear()
            List.Clear()
        End Sub
    End Class

    Public Class SqlDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal Reader As SqliteDataReader)
            Me.Reader = Reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return Reader.GetValue(i)
        End Function

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Reader.FieldCount
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class
End Namespace
