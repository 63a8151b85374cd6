Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Common.DataLayer.DataAccess.SQL
    Public Class SQLFunctions
        ''' <summary>
        ''' The name the SQL server gives itself (@@SERVERNAME, e.g. "PC1\SQLEXPRESS").
        ''' </summary>
        Public Shared Function GetSQLServerName(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As String
            ' The connection is built from the four parts with UserID and Password set, so it
            ' signs in with a SQL login rather than the Windows account.
            Dim builder As New SqlConnectionStringBuilder()
            builder.DataSource = Server
            builder.InitialCatalog = Database
            builder.UserID = UserName
            builder.Password = Password
            ' The query reads only the server's own name. The database given matters only in that
            ' the connection must be able to open it.
            Return SqlHelper.ExecuteScalar("SELECT @@SERVERNAME", builder.ConnectionString).ToString()
        End Function
    End Class
End Namespace
