' Stand-in for the ADO COM library (ADODB.Recordset), which is not to be had off Windows:
' the manager only creates a Recordset and drops it.
Namespace ADODB
    Public Class Recordset
    End Class
End Namespace
