Imports System.Net
Imports System.Collections.Specialized

''' <summary>
''' The registration database, reached through the web gateway sqlUrl: each call posts its SQL and
''' reads the gateway's answer. A read answers the field count in three digits, then each value
''' followed by Chr(4).
''' </summary>
Public Class Class_Data
    ''' <summary>
    ''' Cursor shared by ExecuteRead, Read and ReadNext; the row is 1-based, with 0 meaning before
    ''' the first row.
    ''' </summary>
    Dim xField As Integer
    Dim xBuffer() As String
    Dim xAddrR As Integer

    ''' <summary>
    ''' Error responses are closed before rethrowing, and each public caller's Catch turns the
    ''' exception into its failure value.
    ''' </summary>
    Private Function Request(ByVal Mode As String, ByVal SqlString As String) As String
        Dim Client As New WebClient
        Dim Data As New NameValueCollection
        Data.Add("mode", Mode)
        Data.Add("sql", SqlString)
        Try
            Return Text.Encoding.UTF8.GetString(Client.UploadValues(sqlUrl, Data))
        Catch ex As WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Throw
        End Try
    End Function

    Public Function Close() As Boolean
        xField = 0
        xBuffer = Nothing
        xAddrR = 0
        Return True
    End Function

    Public Function Execute(ByVal SqlString As String) As Boolean
        Try
            ' Only a reply of exactly "1" counts as success.
            Return Request("execute", SqlString) = "1"
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ExecuteCount(ByVal SqlString As String) As Integer
        Try
            ' A non-numeric reply returns 0, the same as a real zero count.
            Return CInt(Request("count", SqlString))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function ExecuteRead(ByVal SqlString As String) As Boolean
        Try
            Dim ReceiveData As String = Request("read", SqlString)
            ' "002a<4>b<4>c<4>d<4>", with <4> for Chr(4), gives xField 2 and the pieces a, b, c
            ' and d, plus an empty last one.
            xField = CInt(Mid(ReceiveData, 1, 3))
            xBuffer = Split(Mid(ReceiveData, 4), Chr(4))
            xAddrR = 0
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Read(ByVal FieldNumber As Integer) As String
        Try
            If FieldNumber > xField - 1 Then Return ""
            ' Row 2, field 1 reads index (2-1)*2+1 = 3, which is "d"; before the first ReadNext
            ' the index is negative, and the Catch gives "".
            Return xBuffer((xAddrR - 1) * xField + FieldNumber)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function ReadNext() As Boolean
        Try
            xAddrR += 1
            ' With those five pieces, row 2 passes (4 >= 4) and row 3 fails (4 >= 6).
            Return xBuffer.Length - 1 >= xAddrR * xField
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
