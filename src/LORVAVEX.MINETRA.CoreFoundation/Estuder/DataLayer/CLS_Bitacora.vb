Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Estuder.DataLayer
    ''' <summary>
    ''' The audit log table BITACORA (columns from CLS_BitacoraInfo.FieldName).
    ''' </summary>
    Public Class CLS_Bitacora
        ''' <summary>
        ''' Takes the system connection string from [GLOBAL].CONFIG only when that configuration
        ''' exists and its string is not empty; otherwise ConnectionString stays Nothing until a
        ''' caller sets it, and every query below runs against whatever it holds.
        ''' </summary>
        Public Sub New()
            If [GLOBAL].CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then
                ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            End If
        End Sub
        Public Property ConnectionString As String

        ''' <summary>
        ''' Writes a row and returns its new Id.
        ''' </summary>
        Public Function PushBitacora(ByVal UserId As Integer, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal StationName As String) As Integer
            ' The INSERT and SELECT SCOPE_IDENTITY() run as one batch, so the identity read back
            ' belongs to this insert; FhaBita takes the database server's clock through GETDATE(),
            ' not the caller's.
            Dim sql As String = "INSERT INTO BITACORA (UserBita, FhaBita, TipoBita, DescBita, NetBita) VALUES (@UserId, GETDATE(), @LogType, @LogMessage, @StationName); SELECT SCOPE_IDENTITY();"
            ' SCOPE_IDENTITY() comes back as a decimal, which CInt turns into the Integer Id; a
            ' Nothing message or station is sent as an empty string, so DescBita and NetBita never
            ' receive NULL from here.
            Return CInt(SqlHelper.ExecuteScalar(sql, ConnectionString,
                New SqlParameter("@UserId", UserId), New SqlParameter("@LogType", CInt(LogType)),
                New SqlParameter("@LogMessage", If(LogMessage, String.Empty)), New SqlParameter("@StationName", If(StationName, String.Empty))))
        End Function

        ''' <summary>
        ''' Writes a row for the user (UserBita is the user's Id in USUARIOS, 0 when the login is not there) and returns its new Id.
        ''' </summary>
        Public Function PushBitacora(ByVal User As LORVAVEX.EVRERA.Classes.CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal StationName As String,
                                     ByVal ProductName As String, ByVal FormName As String, ByVal Element As CLS_OptionTypeInfo.eMinetraElement, ByVal Version As String) As Integer
            ' UserBita is looked up by login inside the same statement, so no separate round trip
            ' is needed; ISNULL turns a login with no USUARIOS row into 0, while UsrNameBita keeps
            ' the login text itself.
            Dim sql As String = "INSERT INTO BITACORA (UserBita, FhaBita, TipoBita, DescBita, NetBita, ModuBita, FormBita, UsriniBita, ElmtBita, Version, UsrNameBita)" &
                " VALUES (ISNULL((SELECT Id FROM USUARIOS WHERE LOGIN = @Login), 0), GETDATE(), @LogType, @LogMessage, @StationName, @ProductName, @FormName, @Iniciales, @Element, @Version, @Login);" &
                " SELECT SCOPE_IDENTITY();"
            ' User is read for Login and Iniciales before anything is sent, so passing Nothing
            ' fails with a NullReferenceException; both enums are sent as their Integer values.
            Return CInt(SqlHelper.ExecuteScalar(sql, ConnectionString,
                New SqlParameter("@Login", If(User.Login, String.Empty)), New SqlParameter("@LogType", CInt(LogType)),
                New SqlParameter("@LogMessage", If(LogMessage, String.Empty)), New SqlParameter("@StationName", If(StationName, String.Empty)),
                New SqlParameter("@ProductName", If(ProductName, String.Empty)), New SqlParameter("@FormName", If(FormName, String.Empty)),
                New SqlParameter("@Iniciales", If(User.Iniciales, String.Empty)), New SqlParameter("@Element", CInt(Element)),
                New SqlParameter("@Version", If(Version, String.Empty))))
        End Function

        ''' <summary>
        ''' Both ends are inclusive and compared against the full date and time, so a FinalDate with
        ''' no time part stops at that day's midnight; ordering by date and then Id fixes the order
        ''' of rows sharing a timestamp.
        ''' </summary>
        Public Function GetSimpleReport(ByVal InitialDate As Date, ByVal FinalDate As Date) As DataTable
            Dim sql As String = "SELECT Id, FhaBita, UserBita, UsrNameBita, TipoBita, DescBita, NetBita, ModuBita, FormBita FROM BITACORA" &
                " WHERE FhaBita >= @InitialDate AND FhaBita <= @FinalDate ORDER BY FhaBita, Id"
            Return SqlHelper.ExecuteDatatable(sql, ConnectionString, New SqlParameter("@InitialDate", InitialDate), New SqlParameter("@FinalDate", FinalDate))
        End Function

        ''' <summary>
        ''' UserId is turned into an Integer with CInt, so a non-numeric string throws before the
        ''' query runs; the filter is on UserBita, which holds 0 for rows written for a login
        ''' missing from USUARIOS.
        ''' </summary>
        Public Function GetSimpleReport(ByVal InitialDate As Date, ByVal FinalDate As Date, ByVal UserId As String) As DataTable
            Dim sql As String = "SELECT Id, FhaBita, UserBita, UsrNameBita, TipoBita, DescBita, NetBita, ModuBita, FormBita FROM BITACORA" &
                " WHERE FhaBita >= @InitialDate AND FhaBita <= @FinalDate AND UserBita = @UserId ORDER BY FhaBita, Id"
            Return SqlHelper.ExecuteDatatable(sql, ConnectionString, New SqlParameter("@InitialDate", InitialDate), New SqlParameter("@FinalDate", FinalDate),
                New SqlParameter("@UserId", CInt(UserId)))
        End Function

        Public Function ExisteEnBitacora(ByVal InitialDate As Date, ByVal FinalDate As Date, ByVal TipoBitacora As CLS_BitacoraInfo.eType) As Boolean
            Dim sql As String = "SELECT COUNT(*) FROM BITACORA WHERE FhaBita >= @InitialDate AND FhaBita <= @FinalDate AND TipoBita = @LogType"
            ' COUNT(*) without grouping returns exactly one row, so the scalar is always a number;
            ' True means at least one row of the type lies in the inclusive range.
            Return CInt(SqlHelper.ExecuteScalar(sql, ConnectionString, New SqlParameter("@InitialDate", InitialDate), New SqlParameter("@FinalDate", FinalDate),
                New SqlParameter("@LogType", CInt(TipoBitacora)))) > 0
        End Function

        ''' <summary>
        ''' The rows of the type between the dates whose message is exactly Mensaje.
        ''' </summary>
        Public Function GetBitacora(ByVal InitialDate As Date, ByVal FinalDate As Date, ByVal TipoBitacora As CLS_BitacoraInfo.eType, ByVal Mensaje As String) As List(Of CLS_BitacoraInfo)
            ' DescBita is compared with equality, not LIKE, so the whole message must match; a
            ' Nothing Mensaje is sent as an empty string.
            Dim sql As String = "SELECT * FROM BITACORA WHERE FhaBita >= @InitialDate AND FhaBita <= @FinalDate AND TipoBita = @LogType AND DescBita = @Mensaje ORDER BY FhaBita, Id"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString, New SqlParameter("@InitialDate", InitialDate), New SqlParameter("@FinalDate", FinalDate),
                New SqlParameter("@LogType", CInt(TipoBitacora)), New SqlParameter("@Mensaje", If(Mensaje, String.Empty)))
            Dim list As New List(Of CLS_BitacoraInfo)
            For Each dr As DataRow In dt.Rows
                Dim info As New CLS_BitacoraInfo
                info.Id = CInt(dr(CLS_BitacoraInfo.FieldName.Id))
                ' UserBita and ElmtBita may be NULL and read as 0; Id, FhaBita and TipoBita are
                ' converted directly, so a NULL in any of them throws.
                info.UserId = CInt(If(IsDBNull(dr(CLS_BitacoraInfo.FieldName.UserId)), 0, dr(CLS_BitacoraInfo.FieldName.UserId)))
                info.CreationDate = CDate(dr(CLS_BitacoraInfo.FieldName.CreationDate))
                info.LogType = CType(CInt(dr(CLS_BitacoraInfo.FieldName.LogType)), CLS_BitacoraInfo.eType)
                ' ToString on DBNull yields an empty string, so a NULL text column reaches the
                ' entity as empty, never as Nothing.
                info.Message = dr(CLS_BitacoraInfo.FieldName.Message).ToString()
                info.Station = dr(CLS_BitacoraInfo.FieldName.Station).ToString()
                info.ModuBita = dr(CLS_BitacoraInfo.FieldName.ModuBita).ToString()
                info.FormBita = dr(CLS_BitacoraInfo.FieldName.FormBita).ToString()
                info.UsriniBita = dr(CLS_BitacoraInfo.FieldName.UsriniBita).ToString()
                info.ElmtBita = CInt(If(IsDBNull(dr(CLS_BitacoraInfo.FieldName.ElmtBita)), 0, dr(CLS_BitacoraInfo.FieldName.ElmtBita)))
                info.Version = dr(CLS_BitacoraInfo.FieldName.Version).ToString()
                info.UsrNameBita = dr(CLS_BitacoraInfo.FieldName.UsrNameBita).ToString()
                list.Add(info)
            Next
            Return list
        End Function

        ''' <summary>
        ''' Megabytes taken by the rows older than Dias days (the rows CleanBitacora(Dias) deletes): 24 bytes of numbers and
        ''' date per row plus two bytes per character of its texts.
        ''' </summary>
        Public Function SpaceUsed(ByVal Dias As Integer) As Single
            ' Only the seven text columns are read; the fixed-size columns are covered by the flat
            ' 24 bytes per row. The cutoff uses the client's Now like CleanBitacora, but each call
            ' takes its own Now.
            Dim sql As String = "SELECT DescBita, NetBita, ModuBita, FormBita, UsriniBita, Version, UsrNameBita FROM BITACORA WHERE FhaBita < @Fecha"
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, ConnectionString, New SqlParameter("@Fecha", Now.AddDays(-Dias)))
            Dim bytes As Long = 0
            For Each dr As DataRow In dt.Rows
                bytes += 24
                For Each value As Object In dr.ItemArray
                    ' NULL columns add nothing. Example: a row with DescBita 'Login' and NetBita
                    ' 'PC01', other texts empty, counts 24 + 2 * (5 + 4) = 42 bytes.
                    bytes += 2 * value.ToString().Length
                Next
            Next
            ' 1048576 is 1024 * 1024, so 2,097,152 counted bytes return 2.0.
            Return CSng(bytes / 1048576)
        End Function

        ''' <summary>
        ''' Deletes the rows older than Dias days. False when the delete fails.
        ''' </summary>
        Public Function CleanBitacora(ByVal Dias As Integer) As Boolean
            Try
                ' Dias of 0 deletes every row dated before the current moment, and a negative Dias
                ' moves the cutoff into the future.
                SqlHelper.ExecuteNonQuery("DELETE FROM BITACORA WHERE FhaBita < @Fecha", ConnectionString, New SqlParameter("@Fecha", Now.AddDays(-Dias)))
                Return True
            Catch ex As Exception
                ' Any failure, connection or SQL, is written to the console and reported only
                ' through the False return; nothing is rethrown.
                Console.WriteLine(ex.Message)
                Return False
            End Try
        End Function
    End Class
End Namespace
