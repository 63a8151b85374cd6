Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Corp.BusinessLayer
    ''' <summary>
    ''' Usage statistics: one BITACORA_ESTADISTICAS row per logged user action, on [GLOBAL].CONFIG.SystemConnectionString.
    ''' </summary>
    Public Class CLS_BitacoraEstadisticas_BAL
        ''' <summary>
        ''' Writes exactly one statistics row per call. ProjectId is stored as given, and the enum
        ''' arguments are stored as their integer values.
        ''' </summary>
        Public Sub PushBitacora(ByVal User As LORVAVEX.EVRERA.Classes.CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal FormName As String,
                                ByVal Element As CLS_OptionTypeInfo.eMinetraElement, ByVal ProjectId As Integer)
            ' Every failure is caught and rethrown with a Spanish message, including a Nothing
            ' User, which fails when Login is read.
            Try
                ' Fecha comes from the database server's clock through GETDATE(). Nothing strings
                ' are sent as empty strings, not NULL.
                Dim sql As String = "INSERT INTO BITACORA_ESTADISTICAS (Login, Fecha, Tipo, Mensaje, Forma, Elemento, ProjectId) VALUES (@Login, GETDATE(), @LogType, @LogMessage, @FormName, @Element, @ProjectId);"
                SqlHelper.ExecuteNonQuery(sql, [GLOBAL].CONFIG.SystemConnectionString,
                    New SqlParameter("@Login", If(User.Login, String.Empty)), New SqlParameter("@LogType", CInt(LogType)),
                    New SqlParameter("@LogMessage", If(LogMessage, String.Empty)), New SqlParameter("@FormName", If(FormName, String.Empty)),
                    New SqlParameter("@Element", CInt(Element)), New SqlParameter("@ProjectId", ProjectId))
            Catch ex As Exception
                ' The new exception carries only the original message text. Its type, stack trace
                ' and inner exception are not kept, and the text is also written to the console.
                Dim errorMessage As String = String.Format("Error al registrar estadística de bitácora: {0}.", ex.Message)
                Console.WriteLine(errorMessage)
                Throw New Exception(errorMessage)
            End Try
        End Sub
    End Class
End Namespace
