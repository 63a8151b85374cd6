Imports System.Data.SqlClient

Namespace DataAccess
    ''' <summary>
    ''' Runs SQL on SQL Server through System.Data.SqlClient. New SQL passes its values as SqlParameters.
    ''' </summary>
    Public Class SqlHelper
        ''' <summary>
        ''' Fill opens and closes the connection itself, so no Open call is needed. A query with no
        ''' rows gives a DataTable with columns and no rows.
        ''' </summary>
        Public Shared Function ExecuteDatatable(Sql As String, ConnectionString As String, ParamArray Parameters() As SqlParameter) As DataTable
            Using cn As New SqlConnection(ConnectionString), cmd As New SqlCommand(Sql, cn), da As New SqlDataAdapter(cmd)
                ' With no parameters, ParamArray gives an empty array and AddRange adds nothing. A
                ' SqlParameter already in another command's collection throws.
                cmd.Parameters.AddRange(Parameters)
                Dim dt As New DataTable()
                da.Fill(dt)
                Return dt
            End Using
        End Function

        Public Shared Function ExecuteNonQuery(Sql As String, ConnectionString As String, ParamArray Parameters() As SqlParameter) As Integer
            Using cn As New SqlConnection(ConnectionString), cmd As New SqlCommand(Sql, cn)
                cmd.Parameters.AddRange(Parameters)
                cn.Open()
                ' Returns the affected-row count reported by the server, or -1 for statements that
                ' report no count.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Shared Function ExecuteScalar(Sql As String, ConnectionString As String, ParamArray Parameters() As SqlParameter) As Object
            Using cn As New SqlConnection(ConnectionString), cmd As New SqlCommand(Sql, cn)
                cmd.Parameters.AddRange(Parameters)
                cn.Open()
                ' Returns the first column of the first row, or Nothing when there is no row.
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Creates the database on the server, connecting to master with the given login. False when it fails.
        ''' </summary>
        Public Shared Function CreateDatabase(Server As String, UserName As String, Password As String, Database As String) As Boolean
            Dim builder As New SqlConnectionStringBuilder()
            builder.DataSource = Server
            builder.InitialCatalog = "master"
            builder.UserID = UserName
            builder.Password = Password
            Try
                ' Closing brackets are doubled so the name stays one bracketed identifier: a]b
                ' becomes [a]]b].
                ExecuteNonQuery("CREATE DATABASE [" & Database.Replace("]", "]]") & "]", builder.ConnectionString)
                Return True
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                Return False
            End Try
        End Function
    End Class
End Namespace
