Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Common.DataLayer.DataAccess.SQL
    ''' <summary>
    ''' Answers a schema question with one scalar query per call and keeps no connection or state
    ''' between calls.
    ''' </summary>
    Public Class SQLDisconectedSchema
        ''' <summary>
        ''' TABLE_NAME is matched in any schema of the connection's current database. COUNT(*)
        ''' always yields one row, so the result is a plain greater-than-zero test.
        ''' </summary>
        Public Shared Function TableExists(ByVal TableName As String, ByVal ConnectionString As String) As Boolean
            Return CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @TableName",
                                                ConnectionString, New SqlParameter("@TableName", TableName))) > 0
        End Function
    End Class
End Namespace
