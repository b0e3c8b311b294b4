''' <summary>
''' A memo attachment being received, kept in MemoClassList under its memo ID until its last piece.
''' </summary>
Public Class Class_Memo
    Private ReadOnly FileSize As Long
    Private ReadOnly Stream As IO.FileStream

    Public Sub New(ByVal FilePath As String, ByVal FileSize As Long)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FilePath))
        Stream = New IO.FileStream(FilePath, IO.FileMode.Create)
        Me.FileSize = FileSize
    End Sub

    ''' <summary>
    ''' Appends the piece, and answers True once the file is whole (and closed).
    ''' </summary>
    Public Function Write(ByVal Piece() As Byte) As Boolean
        Stream.Write(Piece, 0, Piece.Length)
        If Stream.Length < FileSize Then Return False
        Stream.Close()
        Return True
    End Function
End Class
