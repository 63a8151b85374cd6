Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Field = LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_EstuderConfigurationInfo.FieldName

' The configuration table's data class. It sits in Estuder.BusinessLayer, not Estuder.DataLayer: CLS_ClientConfiguration
' imports both Estuder.DataLayer and LORVAVEX.EVRERA.BusinessLayer, whose CLS_Config99 would make the name ambiguous.
Namespace Estuder.BusinessLayer
    ''' <summary>
    ''' The client configuration table CONFIG99 (columns from CLS_EstuderConfigurationInfo.FieldName). The system's record
    ''' is the one with an empty UserName; a user's own record carries the user's name.
    ''' </summary>
    Public Class CLS_CONFIG99
        ''' <summary>
        ''' Used by both GetConfig paths: ISNULL makes a NULL UserName count as empty, and TOP(1)
        ''' with ORDER BY Id picks the lowest Id when several rows share a user name.
        ''' </summary>
        Private Const SelectConfig As String = "SELECT TOP(1) * FROM CONFIG99 WHERE ISNULL(UserName, '') = @UserName ORDER BY Id"
        ''' <summary>
        ''' Appended to UPDATE and SELECT text to aim at the system's record; the leading space
        ''' separates it from the text before it. It has no TOP, so the UPDATEs that use it change
        ''' every row with an empty or NULL UserName.
        ''' </summary>
        Private Const SystemRecord As String = " WHERE ISNULL(UserName, '') = ''"

        ''' <summary>
        ''' Takes ConnectionString from [GLOBAL].CONFIG only when it exists with a non-empty system
        ''' string; otherwise it stays Nothing until set.
        ''' </summary>
        Public Sub New()
            If [GLOBAL].CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then
                ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            End If
        End Sub
        Public Property ConnectionString As String

        ''' <summary>
        ''' An empty user name selects the system's record through SelectConfig.
        ''' </summary>
        Public Function GetConfig() As CLS_EstuderConfigurationInfo
            Return GetConfig(String.Empty)
        End Function

        ''' <summary>
        ''' The record of the user; Nothing when there is none.
        ''' </summary>
        Public Function GetConfig(ByVal UserName As String) As CLS_EstuderConfigurationInfo
            ' Goes through the shared ReadConfig with this instance's ConnectionString; a Nothing
            ' UserName is sent as empty and so also returns the system's record.
            Return ReadConfig(ConnectionString, UserName)
        End Function

        ''' <summary>
        ''' The system's record as the Minetra database ([GLOBAL].CONFIG.PassConnectionString) holds it.
        ''' </summary>
        Public Function GetConfigDbMinetra() As CLS_EstuderConfigurationInfo
            ' Reads [GLOBAL].CONFIG at call time and ignores the instance's ConnectionString,
            ' which is why ReadConfig takes its connection as an argument.
            Return ReadConfig([GLOBAL].CONFIG.PassConnectionString, String.Empty)
        End Function

        ''' <summary>
        ''' Stores a new record and returns its Id.
        ''' </summary>
        Public Function Insert(ByVal Info As CLS_EstuderConfigurationInfo) As Integer
            ' The column list leaves out Id, so the new row's Id comes from the table's identity
            ' and Info.Id is not stored.
            Dim sql As String = "INSERT INTO CONFIG99 (Nombre, Direccion, Empresa, NombreImg, Imagen, SmtpServer, SmtpPort, SmtpLogin, SmtpPass, SmtpSSL, AdminEmail," &
                " RespAvisos, RespDias, RespDirect, BackupFrecuency, LogoFileName, LogoFileData, IsProxy, ProxyServer, ProxyPort, ProxyDomain, ProxyLogin, ProxyPass," &
                " IsTraining, LastProductionProjectId, OptionTypeId, UserName, CultureFormat, BitacoraDays, BitacoraStorage)" &
                " VALUES (@Nombre, @Direccion, @Empresa, @NombreImg, @Imagen, @SmtpServer, @SmtpPort, @SmtpLogin, @SmtpPass, @SmtpSSL, @AdminEmail," &
                " @RespAvisos, @RespDias, @RespDirect, @BackupFrecuency, @LogoFileName, @LogoFileData, @IsProxy, @ProxyServer, @ProxyPort, @ProxyDomain, @ProxyLogin, @ProxyPass," &
                " @IsTraining, @LastProductionProjectId, @OptionTypeId, @UserName, @CultureFormat, @BitacoraDays, @BitacoraStorage); SELECT SCOPE_IDENTITY();"
            ' SCOPE_IDENTITY() in the same batch returns this insert's identity as a decimal,
            ' which CInt converts.
            Return CInt(SqlHelper.ExecuteScalar(sql, ConnectionString, Parameters(Info)))
        End Function

        ''' <summary>
        ''' Rewrites the record with the Info's Id; returns the rows changed.
        ''' </summary>
        Public Function Update(ByVal Info As CLS_EstuderConfigurationInfo) As Integer
            ' Every column is overwritten from Info, so properties left Nothing become NULL, and
            ' UserName is rewritten too: changing it moves the record between the system's record
            ' and a user's.
            Dim sql As String = "UPDATE CONFIG99 SET Nombre = @Nombre, Direccion = @Direccion, Empresa = @Empresa, NombreImg = @NombreImg, Imagen = @Imagen," &
                " SmtpServer = @SmtpServer, SmtpPort = @SmtpPort, SmtpLogin = @SmtpLogin, SmtpPass = @SmtpPass, SmtpSSL = @SmtpSSL, AdminEmail = @AdminEmail," &
                " RespAvisos = @RespAvisos, RespDias = @RespDias, RespDirect = @RespDirect, BackupFrecuency = @BackupFrecuency, LogoFileName = @LogoFileName," &
                " LogoFileData = @LogoFileData, IsProxy = @IsProxy, ProxyServer = @ProxyServer, ProxyPort = @ProxyPort, ProxyDomain = @ProxyDomain," &
                " ProxyLogin = @ProxyLogin, ProxyPass = @ProxyPass, IsTraining = @IsTraining, LastProductionProjectId = @LastProductionProjectId," &
                " OptionTypeId = @OptionTypeId, UserName = @UserName, CultureFormat = @CultureFormat, BitacoraDays = @BitacoraDays, BitacoraStorage = @BitacoraStorage" &
                " WHERE Id = @Id"
            ' 0 means no row carried Info.Id; nothing is inserted in that case.
            Return SqlHelper.ExecuteNonQuery(sql, ConnectionString, Parameters(Info))
        End Function

        ''' <summary>
        ''' The background image bytes of the system's record.
        ''' </summary>
        Public Function GetImageData() As Byte()
            ' Reads the single column through Bytes instead of loading the whole record; Nothing
            ' when the column is NULL or there is no system record.
            Return Bytes(Field.ImageBytes)
        End Function

        ''' <summary>
        ''' The logo bytes of the system's record.
        ''' </summary>
        Public Function GetLogoFileData() As Byte()
            ' Same path as GetImageData, on the logo column.
            Return Bytes(Field.LogoFileData)
        End Function

        ''' <summary>
        ''' Stores the last production project in the system's record; False when there is no such record.
        ''' </summary>
        Public Function UpdateTrainingProject(ByVal LastProductionProjectId As Integer) As Boolean
            ' Every row with an empty or NULL UserName gets the value; True when at least one did.
            Return SqlHelper.ExecuteNonQuery("UPDATE CONFIG99 SET LastProductionProjectId = @LastProductionProjectId" & SystemRecord, ConnectionString,
                New SqlParameter("@LastProductionProjectId", LastProductionProjectId)) > 0
        End Function

        ''' <summary>
        ''' The OptionTypeId of the system's record (0 when there is none).
        ''' </summary>
        Public Function GetOptionType() As Integer
            ' ISNULL turns a NULL column into 0 inside the query, and the check below maps a
            ' Nothing or DBNull scalar to 0 as well.
            Dim value As Object = SqlHelper.ExecuteScalar("SELECT TOP(1) ISNULL(OptionTypeId, 0) FROM CONFIG99" & SystemRecord & " ORDER BY Id", ConnectionString)
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            Return CInt(value)
        End Function

        ''' <summary>
        ''' Adds one to the OptionTypeId of the system's record and returns the new value.
        ''' </summary>
        Public Function UpdateOptionTypeId() As Integer
            ' The increment runs in SQL, so a stored 4 becomes 5 and NULL becomes 1; the result is
            ' then read back in a second call from the lowest-Id system record.
            SqlHelper.ExecuteNonQuery("UPDATE CONFIG99 SET OptionTypeId = ISNULL(OptionTypeId, 0) + 1" & SystemRecord, ConnectionString)
            Return GetOptionType()
        End Function

        Private Function Bytes(ByVal Column As String) As Byte()
            ' Column is spliced into the SQL text rather than passed as a parameter, so it must be
            ' a column name, as the Field constants from both callers are; TOP(1) and ORDER BY Id
            ' pick the same row SelectConfig picks for the system.
            Dim value As Object = SqlHelper.ExecuteScalar("SELECT TOP(1) " & Column & " FROM CONFIG99" & SystemRecord & " ORDER BY Id", ConnectionString)
            If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
            Return CType(value, Byte())
        End Function

        ''' <summary>
        ''' Shared so it can read from either database; Nothing when no row matches. Each property
        ''' is filled through Value with the fresh entity's current value as the fallback, so a NULL
        ''' column leaves the entity's own default in place.
        ''' </summary>
        Private Shared Function ReadConfig(ByVal Connection As String, ByVal UserName As String) As CLS_EstuderConfigurationInfo
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(SelectConfig, Connection, New SqlParameter("@UserName", If(UserName, String.Empty)))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim dr As DataRow = dt.Rows(0)
            Dim info As New CLS_EstuderConfigurationInfo
            info.Id = Value(dr, Field.Id, 0)
            info.ClientName = Value(dr, Field.ClientName, info.ClientName)
            info.ClientAddress = Value(dr, Field.ClientAddress, info.ClientAddress)
            info.RazonSocial = Value(dr, Field.CompanyName, info.RazonSocial)
            info.ImageName = Value(dr, Field.ImageName, info.ImageName)
            ' The byte columns name T explicitly, since a Nothing argument gives Value no type to
            ' infer.
            info.Image = Value(Of Byte())(dr, Field.ImageBytes, Nothing)
            info.SmtpServer = Value(dr, Field.SmtpServer, info.SmtpServer)
            info.SmtpPort = Value(dr, Field.SmtpPort, info.SmtpPort)
            info.SmtpLogin = Value(dr, Field.SmtpLogin, info.SmtpLogin)
            info.SmtpPass = Value(dr, Field.SmtpPassword, info.SmtpPass)
            info.SmtpSSL = Value(dr, Field.SmtpSSL, info.SmtpSSL)
            info.AdministratorEmail = Value(dr, Field.AdminEmail, info.AdministratorEmail)
            info.BackupNotification = Value(dr, Field.BackupNotification, info.BackupNotification)
            info.BackupNotificationDays = Value(dr, Field.BackupDays, info.BackupNotificationDays)
            info.BackupDirectory = Value(dr, Field.BackupDirectory, info.BackupDirectory)
            ' The enum is read as Integer, with the entity's default as fallback, then cast back;
            ' a stored number outside the enum still casts without error.
            info.BackupFrecuency = CType(Value(dr, Field.BackupFrecuency, CInt(info.BackupFrecuency)), CLS_EstuderConfigurationInfo.backupsFrecuency)
            info.LogoFileName = Value(dr, Field.LogoFileName, info.LogoFileName)
            info.LogoFileData = Value(Of Byte())(dr, Field.LogoFileData, Nothing)
            info.IsProxy = Value(dr, Field.IsProxy, info.IsProxy)
            info.ProxyServer = Value(dr, Field.ProxyServer, info.ProxyServer)
            info.ProxyPort = Value(dr, Field.ProxyPort, info.ProxyPort)
            info.ProxyDomain = Value(dr, Field.ProxyDomain, info.ProxyDomain)
            info.ProxyLogin = Value(dr, Field.ProxyLogin, info.ProxyLogin)
            info.ProxyPass = Value(dr, Field.ProxyPassword, info.ProxyPass)
            info.IsTraining = Value(dr, Field.IsTraining, info.IsTraining)
            info.LastProductionProjectId = Value(dr, Field.LastProductionProjectId, info.LastProductionProjectId)
            info.OptionTypeId = Value(dr, Field.OptionTypeId, info.OptionTypeId)
            info.UserName = Value(dr, Field.UserName, info.UserName)
            info.CultureFormat = Value(dr, Field.CultureFormat, info.CultureFormat)
            info.BitacoraDays = Value(dr, Field.BitacoraDays, info.BitacoraDays)
            info.BitacoraStorage = Value(dr, Field.BitacoraStorage, info.BitacoraStorage)
            Return info
        End Function

        ''' <summary>
        ''' The column's value as T; DefaultValue when it is NULL.
        ''' </summary>
        Private Shared Function Value(Of T)(ByVal dr As DataRow, ByVal Column As String, ByVal DefaultValue As T) As T
            ' The named column must be in the SELECT * result, or the row indexer throws.
            If IsDBNull(dr(Column)) Then Return DefaultValue
            ' Convert.ChangeType lets a stored type differ from the property's, such as a smallint
            ' into an Integer; a Byte array is not IConvertible but already matches T, so it
            ' passes through unchanged.
            Return CType(Convert.ChangeType(dr(Column), GetType(T)), T)
        End Function

        Private Shared Function Parameters(ByVal Info As CLS_EstuderConfigurationInfo) As SqlParameter()
            ' One array serves both Insert and Update, so a new column needs a parameter here and
            ' a matching name in both statements; texts and bytes go through Text and Binary so
            ' Nothing becomes a typed NULL, while enums go as Integer.
            Return New SqlParameter() {
                New SqlParameter("@Id", Info.Id),
                Text("@Nombre", Info.ClientName), Text("@Direccion", Info.ClientAddress), Text("@Empresa", Info.RazonSocial),
                Text("@NombreImg", Info.ImageName), Binary("@Imagen", Info.Image),
                Text("@SmtpServer", Info.SmtpServer), New SqlParameter("@SmtpPort", Info.SmtpPort), Text("@SmtpLogin", Info.SmtpLogin),
                Text("@SmtpPass", Info.SmtpPass), New SqlParameter("@SmtpSSL", Info.SmtpSSL), Text("@AdminEmail", Info.AdministratorEmail),
                New SqlParameter("@RespAvisos", Info.BackupNotification), New SqlParameter("@RespDias", Info.BackupNotificationDays),
                Text("@RespDirect", Info.BackupDirectory), New SqlParameter("@BackupFrecuency", CInt(Info.BackupFrecuency)),
                Text("@LogoFileName", Info.LogoFileName), Binary("@LogoFileData", Info.LogoFileData),
                New SqlParameter("@IsProxy", Info.IsProxy), Text("@ProxyServer", Info.ProxyServer), New SqlParameter("@ProxyPort", Info.ProxyPort),
                Text("@ProxyDomain", Info.ProxyDomain), Text("@ProxyLogin", Info.ProxyLogin), Text("@ProxyPass", Info.ProxyPass),
                New SqlParameter("@IsTraining", Info.IsTraining), New SqlParameter("@LastProductionProjectId", Info.LastProductionProjectId),
                New SqlParameter("@OptionTypeId", Info.OptionTypeId), Text("@UserName", Info.UserName), Text("@CultureFormat", Info.CultureFormat),
                New SqlParameter("@BitacoraDays", Info.BitacoraDays), New SqlParameter("@BitacoraStorage", Info.BitacoraStorage)}
        End Function

        Private Shared Function Text(ByVal Name As String, ByVal Value As String) As SqlParameter
            ' Only Nothing becomes NULL; an empty string is stored as empty, though SelectConfig
            ' and SystemRecord treat both alike for UserName.
            Return New SqlParameter(Name, SqlDbType.NVarChar) With {.Value = If(Value Is Nothing, CObj(DBNull.Value), Value)}
        End Function

        Private Shared Function Binary(ByVal Name As String, ByVal Value As Byte()) As SqlParameter
            ' A DBNull in an untyped SqlParameter is sent as nvarchar, which a varbinary column
            ' does not take implicitly, so the type is set here.
            Return New SqlParameter(Name, SqlDbType.VarBinary) With {.Value = If(Value Is Nothing, CObj(DBNull.Value), Value)}
        End Function
    End Class
End Namespace
