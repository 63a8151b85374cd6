Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Estuder.DataLayer
    ''' <summary>
    ''' Option types (table EXEC02).
    ''' </summary>
    Public Class CLS_EXEC02
        Public Property ConnectionString As String

        Public Sub New()
            ' Copies the system connection string whenever [GLOBAL].CONFIG exists, even an empty
            ' one; without a configuration ConnectionString stays Nothing.
            If [GLOBAL].CONFIG IsNot Nothing Then ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        End Sub

        Public Sub New(ConnectionString As String)
            ' Lets the caller point the class at a database other than the configured system one.
            Me.ConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' Nothing when no row has the Id.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer) As CLS_OptionTypeInfo
            Dim Table = SqlHelper.ExecuteDatatable("SELECT Id, tipo02, ruta02, icon02 FROM EXEC02 WHERE Id = @Id", ConnectionString, New SqlParameter("@Id", Id))
            ' The row is mapped through ToInfo; when several rows match, only the first returned
            ' is used.
            Return If(Table.Rows.Count > 0, ToInfo(Table.Rows(0)), Nothing)
        End Function

        ''' <summary>
        ''' Nothing when no row has the option type.
        ''' </summary>
        Public Function GetEntityObject(OptionType As String) As CLS_OptionTypeInfo
            ' A Nothing OptionType is sent as DBNull, and tipo02 = NULL matches no row under the
            ' default ANSI_NULLS setting, so the result is Nothing.
            Dim Table = SqlHelper.ExecuteDatatable("SELECT Id, tipo02, ruta02, icon02 FROM EXEC02 WHERE tipo02 = @OptionType", ConnectionString, New SqlParameter("@OptionType", If(CObj(OptionType), DBNull.Value)))
            Return If(Table.Rows.Count > 0, ToInfo(Table.Rows(0)), Nothing)
        End Function

        ''' <summary>
        ''' 0 when no row has the option type.
        ''' </summary>
        Public Function GetId(OptionType As String) As Integer
            Dim Info = GetEntityObject(OptionType)
            ' Reuses the lookup by type and its Nothing rule; 0 stands for no match.
            Return If(Info Is Nothing, 0, Info.Id)
        End Function

        Public Function GetOptionTypeTable() As DataTable
            Return SqlHelper.ExecuteDatatable("SELECT Id, tipo02, ruta02, icon02 FROM EXEC02 ORDER BY Id", ConnectionString)
        End Function

        Public Function Insert(Info As CLS_OptionTypeInfo) As Integer
            ' INSERT and SCOPE_IDENTITY() run in one batch so the Id read back belongs to this
            ' row; Nothing texts are stored as NULL.
            Return CInt(SqlHelper.ExecuteScalar("INSERT INTO EXEC02 (tipo02, ruta02, icon02) VALUES (@tipo02, @ruta02, @icon02); SELECT SCOPE_IDENTITY()", ConnectionString, Parameters(Info)))
        End Function

        ''' <summary>
        ''' Returns the number of rows changed.
        ''' </summary>
        Public Function Update(Info As CLS_OptionTypeInfo) As Integer
            ' Every text column is rewritten, so a Nothing property clears it to NULL; 0 means no
            ' row had Info.Id.
            Return SqlHelper.ExecuteNonQuery("UPDATE EXEC02 SET tipo02 = @tipo02, ruta02 = @ruta02, icon02 = @icon02 WHERE Id = @Id", ConnectionString, Parameters(Info))
        End Function

        ''' <summary>
        ''' Filters on the Id when not 0 and on the option type, path and icon when not empty.
        ''' </summary>
        Public Function FindBy(Info As CLS_OptionTypeInfo) As List(Of CLS_OptionTypeInfo)
            Dim Conditions As New List(Of String)
            Dim Values As New List(Of SqlParameter)
            ' In a single-line If the statements after the colon belong to the Then, so each
            ' condition and its parameter are always added together.
            If Info.Id <> 0 Then Conditions.Add("Id = @Id") : Values.Add(New SqlParameter("@Id", Info.Id))
            If Not String.IsNullOrEmpty(Info.OptionType) Then Conditions.Add("tipo02 = @tipo02") : Values.Add(New SqlParameter("@tipo02", Info.OptionType))
            If Not String.IsNullOrEmpty(Info.Path) Then Conditions.Add("ruta02 = @ruta02") : Values.Add(New SqlParameter("@ruta02", Info.Path))
            If Not String.IsNullOrEmpty(Info.Icon) Then Conditions.Add("icon02 = @icon02") : Values.Add(New SqlParameter("@icon02", Info.Icon))

            Dim Sql As String = "SELECT Id, tipo02, ruta02, icon02 FROM EXEC02"
            ' Example: Id 0 and OptionType 'A' with empty path and icon give WHERE tipo02 =
            ' @tipo02; with no filters every row comes back, so Id 0 or an empty text can never be
            ' searched for.
            If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)
            Dim Result As New List(Of CLS_OptionTypeInfo)
            For Each Row As DataRow In SqlHelper.ExecuteDatatable(Sql & " ORDER BY Id", ConnectionString, Values.ToArray()).Rows
                Result.Add(ToInfo(Row))
            Next
            Return Result
        End Function

        Private Shared Function Parameters(Info As CLS_OptionTypeInfo) As SqlParameter()
            ' Shared by Insert and Update; Nothing texts become DBNull.
            Return {New SqlParameter("@Id", Info.Id),
                    New SqlParameter("@tipo02", If(CObj(Info.OptionType), DBNull.Value)),
                    New SqlParameter("@ruta02", If(CObj(Info.Path), DBNull.Value)),
                    New SqlParameter("@icon02", If(CObj(Info.Icon), DBNull.Value))}
        End Function

        Private Shared Function ToInfo(Row As DataRow) As CLS_OptionTypeInfo
            Dim Info As New CLS_OptionTypeInfo
            Info.Id = CInt(Row(CLS_OptionTypeInfo.FieldName.Id))
            ' Each text column is copied only when not NULL, so a NULL leaves the entity's own
            ' default; Id is converted directly and must not be NULL.
            If Not IsDBNull(Row(CLS_OptionTypeInfo.FieldName.Name)) Then Info.OptionType = CStr(Row(CLS_OptionTypeInfo.FieldName.Name))
            If Not IsDBNull(Row(CLS_OptionTypeInfo.FieldName.Path)) Then Info.Path = CStr(Row(CLS_OptionTypeInfo.FieldName.Path))
            If Not IsDBNull(Row(CLS_OptionTypeInfo.FieldName.IconPath)) Then Info.Icon = CStr(Row(CLS_OptionTypeInfo.FieldName.IconPath))
            Return Info
        End Function
    End Class
End Namespace
