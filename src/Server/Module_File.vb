''' <summary>
''' The file store's work, shared by the server's file commands and the manager's Class_File. Each
''' request names a path under Root (Windows separators allowed); names that leave Root are refused.
''' The answer is one digit, then its data.
''' </summary>
Public Module Module_File
    Public Const PieceSize As Integer = 32768

    Public Function IsInsideFolder(ByVal BaseFolder As String, ByVal TargetPath As String) As Boolean
        Try
            If String.IsNullOrEmpty(BaseFolder) Then
                BaseFolder = "."
            End If
            Dim BasePath As String = System.IO.Path.GetFullPath(BaseFolder).TrimEnd("\"c, "/"c) & IO.Path.DirectorySeparatorChar
            Dim FullPath As String = System.IO.Path.GetFullPath(TargetPath)
            Return FullPath.StartsWith(BasePath, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The wire format's framing, shared by Class_User and Class_File: adds the received bytes to
    ''' Frame and answers, as text, each frame that Chr(127) ends.
    ''' </summary>
    Public Function Frames(ByVal Received() As Byte, ByVal Length As Integer, ByVal Frame As List(Of Byte)) As List(Of String)
        Dim Whole As New List(Of String)
        For i As Integer = 0 To Length - 1
            If Received(i) = 127 Then
                Whole.Add(Text.Encoding.UTF8.GetString(Frame.ToArray))
                Frame.Clear()
            Else
                Frame.Add(Received(i))
            End If
        Next
        Return Whole
    End Function

    Public Function StorePath(ByVal Root As String, ByVal Name As String) As String
        Dim FilePath As String = IO.Path.Combine(Root, Name.Replace("\"c, IO.Path.DirectorySeparatorChar))
        If Name = "" OrElse IsInsideFolder(Root, FilePath) Then Return FilePath
        Return Nothing
    End Function

    Public Function ReadPiece(ByVal FilePath As String, ByVal Offset As Long) As String
        Using Stream As New IO.FileStream(FilePath, IO.FileMode.Open, IO.FileAccess.Read)
            Dim Piece(PieceSize - 1) As Byte
            Stream.Position = Offset
            Return Convert.ToBase64String(Piece, 0, Stream.Read(Piece, 0, PieceSize))
        End Using
    End Function

    ''' <summary>
    ''' TA (name, offset, Base64 piece) writes the piece at the offset, offset 0 starting the file anew;
    ''' TB (name, offset) answers the piece there, empty past the end; TC (name) deletes a file or
    ''' folder; TD (name) makes a folder; WA, WB, WC (folder) answer its entries: name, size ("D" for a
    ''' folder) and date separated by Chr(3), the entries by Chr(2).
    ''' </summary>
    Public Function FileWork(ByVal Root As String, ByVal Command As String, ByVal Item() As String) As String
        Try
            Dim FilePath As String = StorePath(Root, Item(0))
            If FilePath Is Nothing Then Return "0"
            Select Case Command
                Case "TA"
                    Dim Piece() As Byte = Convert.FromBase64String(Item(2))
                    Using Stream As New IO.FileStream(FilePath, If(Val(Item(1)) = 0, IO.FileMode.Create, IO.FileMode.Open))
                        Stream.Position = CLng(Val(Item(1)))
                        Stream.Write(Piece, 0, Piece.Length)
                    End Using
                Case "TB"
                    Return "1" & ReadPiece(FilePath, CLng(Val(Item(1))))
                Case "TC"
                    If Not IsInsideFolder(Root, FilePath) Then
                        Return "0"
                    ElseIf IO.Directory.Exists(FilePath) Then
                        IO.Directory.Delete(FilePath, True)
                    ElseIf IO.File.Exists(FilePath) Then
                        IO.File.Delete(FilePath)
                    Else
                        Return "0"
                    End If
                Case "TD"
                    IO.Directory.CreateDirectory(FilePath)
                Case "WA", "WB", "WC"
                    Dim Entries As New List(Of String)
                    For Each Entry As IO.FileSystemInfo In New IO.DirectoryInfo(FilePath).GetFileSystemInfos
                        Entries.Add(Entry.Name & Chr(3) & If(TypeOf Entry Is IO.FileInfo, CStr(CType(Entry, IO.FileInfo).Length), "D") & Chr(3) & Format(Entry.LastWriteTime, "yyyyMMddHHmmss"))
                    Next
                    Return "1" & String.Join(Chr(2), Entries)
                Case Else
                    Return "0"
            End Select
            Return "1"
        Catch
            Return "0"
        End Try
    End Function
End Module
