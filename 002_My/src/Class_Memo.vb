''' <summary>
''' A memo attachment being received, kept in MemoClassList under its memo ID until its last piece.
''' </summary>
Public Class Class_Memo
End Class
