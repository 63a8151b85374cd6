' Reads system records from [ADMIN].[SISTEMA]: a sorted listing, the code for an ID, and the ID
' for a code. Each one-argument lookup passes CONFIG.PassConnectionString to its two-argument
' overload, which runs the query; the listing uses CONFIG.CONN_STRING_PASS. Failures differ: the
' listing returns Nothing, the ID lookup returns 0, and the code lookup throws.
Imports [GLOBAL]

Namespace Classes

Public Class CLS_SISTEMA
    Public Property ID_SISTEMA As Integer
    Public Property CODIGO_SISTEMA As String
    Public Property NOMBRE_SISTEMA As String
    Public Shared Function GetAllSistemas_() As DataTable
        Dim dt As DataTable = Nothing
        Try
            ' CODIGO_SISTEMA_COMPLETO joins code, a space and name, so code "A1" and name "Ventas"
            ' give "A1 Ventas"; if the query fails, dt stays Nothing.
            dt = DataAccess.SqlHelper.ExecuteDatatable(
                "SELECT [ID_SISTEMA] ,[NOMBRE_SISTEMA] ,[CODIGO_SISTEMA] ,[CODIGO_SISTEMA] + ' ' + [NOMBRE_SISTEMA] AS  [CODIGO_SISTEMA_COMPLETO] FROM [ADMIN].[SISTEMA] order by NOMBRE_SISTEMA",
                CONFIG.CONN_STRING_PASS)
        Catch ex As Exception

        End Try

        Return dt
    End Function
    Public Shared Function GetClaveSistema(Id As Integer) As String
        Return GetClaveSistema(Id, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Obtiene la clave del sistema por su ID
    ''' </summary>
    ''' <param name="Id">ID del sistema</param>
    ''' <returns>String con la clave del sistema</returns>
    Public Shared Function GetClaveSistema(Id As Integer, PassConnectionString As String) As String
        Try
            Dim o = DataAccess.SqlHelper.ExecuteScalar(
                String.Format("Select CODIGO_SISTEMA From [ADMIN].[SISTEMA] where ID_SISTEMA = {0}", Id),
                PassConnectionString)

            ' Null, DBNull, empty and whitespace-only results all give Nothing rather than an
            ' empty string.
            If o Is Nothing OrElse IsDBNull(o) OrElse String.IsNullOrWhiteSpace(o.ToString()) Then
                Return Nothing
            Else
                Return o.Trim()
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener la CLAVE del sistema." & vbNewLine & "Message: {0}", ex.Message))
        End Try
    End Function
    Public Shared Function GetSistemaId(SystemCode As String) As Integer
        Return GetSistemaId(SystemCode, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Obtiene el ID del sistema a partir de su clave
    ''' </summary>
    ''' <param name="SystemCode">Clave del sistema</param>
    ''' <returns>Regresa el ID del sistema o 0 en caso de error</returns>
    Public Shared Function GetSistemaId(SystemCode As String, PassConnectionString As String) As Integer
        Try
            Dim o = DataAccess.SqlHelper.ExecuteScalar(
                String.Format("Select ID_SISTEMA From [ADMIN].[SISTEMA] where CODIGO_SISTEMA = '{0}'", If(SystemCode, "").Replace("'", "''")),
                PassConnectionString)

            If Not o Is Nothing AndAlso Not IsDBNull(o) AndAlso IsNumeric(o) Then
                ' Negative IDs are clamped to 0, which keeps 0 the only not-found value.
                Return Math.Max(0, CType(o, Integer))
            Else
                Return 0
            End If
        Catch ex As Exception
            ' Any failure also yields 0, including an ID too large for Integer.
            Return 0
        End Try
    End Function
End Class

End Namespace
