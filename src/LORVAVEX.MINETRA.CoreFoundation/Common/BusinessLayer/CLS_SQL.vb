' Offers shared SQL Server utilities. Table checks and database creation are passed straight to
' the data-access helpers, and one method decides whether the local machine is the database server
' by comparing names.
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.EVRERA.DataAccess

Namespace Common.BusinessLayer
    Public Class CLS_SQL

        Public Shared Function TableExists(ByVal TableName As String, ByVal ConnectionString As String) As Boolean
            Return LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.TableExists(TableName, ConnectionString)
        End Function

        Public Shared Function CreateDatabase(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As Boolean
            Return SqlHelper.CreateDatabase(Server, UserName, Password, Database)
        End Function

        ''' <summary>
        ''' The server name reported by SQL Server is cut to the machine name's length and compared
        ''' ignoring case. For machine "HOST1", "host1\SQLEXPRESS" gives True, and "HOST" gives
        ''' False because it is shorter. This is a prefix test, so "HOST12" also matches machine
        ''' "HOST1".
        ''' </summary>
        Public Shared Function MachineIsDatabaseServer(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As Boolean
            Dim Machine As String = Environment.MachineName
            Dim DBServer As String = LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLFunctions.GetSQLServerName(Server, UserName, Password, Database)
            If DBServer.Length >= Machine.Length Then
                DBServer = DBServer.Substring(0, Machine.Length)
            Else
                Return False
            End If
            If String.Compare(Machine, DBServer, True) <> 0 Then
                Return False
            Else
                Return True
            End If
        End Function

    End Class
End Namespace
