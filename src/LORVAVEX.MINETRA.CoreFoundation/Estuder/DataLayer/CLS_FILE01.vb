Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Estuder.DataLayer
    ''' <summary>
    ''' Menu options (table FILE01). The file data is read only when asked for.
    ''' </summary>
    Public Class CLS_FILE01
        ''' <summary>
        ''' Column list shared by FindBy and GetOptionTable. It leaves out FileData, which those
        ''' methods add only on request. Each name here must match what ToInfo looks up, either
        ''' directly or through CLS_MenuOptionInfo.FieldName.
        ''' </summary>
        Private Const Columns As String = "Id, IdPadre01, Tipo01, archivo01, DescCt01, DescLg01, Param01, Icon, CreationDate, ModificationDate, CreationUser, ModificationUser, FileDate, FileSize, UrlDocumentation, ProgramCode, Clave01"

        ''' <summary>
        ''' Every query in the class runs on this string. The parameterless constructor leaves it
        ''' Nothing when [GLOBAL].CONFIG is Nothing, so it must then be assigned before any call.
        ''' </summary>
        Public Property ConnectionString As String

        Public Sub New()
            If [GLOBAL].CONFIG IsNot Nothing Then ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        End Sub

        Public Sub New(ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' Looks the option up through FindBy with only the Id filled in, so the same column list
        ''' and row mapping apply. IncludeFile decides whether FileData is read.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer, IncludeFile As Boolean) As CLS_MenuOptionInfo
            Dim Result = FindBy(New CLS_MenuOptionInfo With {.Id = Id}, IncludeFile)
            ' With Id 0, FindBy drops the Id filter and reads every option; the Id check turns
            ' that case into Nothing rather than the first option. An unknown Id gives an empty
            ' list and also Nothing.
            If Id <> 0 AndAlso Result.Count > 0 Then Return Result(0)
            Return Nothing
        End Function

        ''' <summary>
        ''' Adds the row and returns its new identity. The Id column is not written because the
        ''' database assigns it.
        ''' </summary>
        Public Function Insert(Item As CLS_MenuOptionInfo) As Integer
            Dim Sql As String = "INSERT INTO FILE01 (IdPadre01, Tipo01, archivo01, DescCt01, DescLg01, Param01, Icon, CreationDate, ModificationDate, CreationUser, ModificationUser, FileDate, FileSize, FileData, UrlDocumentation, ProgramCode, Clave01) " &
                "VALUES (@IdPadre01, @Tipo01, @archivo01, @DescCt01, @DescLg01, @Param01, @Icon, @CreationDate, @ModificationDate, @CreationUser, @ModificationUser, @FileDate, @FileSize, @FileData, @UrlDocumentation, @ProgramCode, @Clave01); SELECT SCOPE_IDENTITY()"
            ' SCOPE_IDENTITY() returns a numeric value, hence CInt. It reports only the identity
            ' made by the INSERT in this batch.
            Return CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, Parameters(Item)))
        End Function

        ''' <summary>
        ''' Rewrites every column of the row with the item's Id; returns the number of rows changed.
        ''' </summary>
        Public Function Update(Item As CLS_MenuOptionInfo) As Integer
            ' FileData, the user columns and the date columns are all in the SET list, so they
            ' take whatever the item holds. An item read with IncludeFile False has FileData
            ' Nothing, which Parameters sends as DBNull.
            Dim Sql As String = "UPDATE FILE01 SET IdPadre01 = @IdPadre01, Tipo01 = @Tipo01, archivo01 = @archivo01, DescCt01 = @DescCt01, DescLg01 = @DescLg01, Param01 = @Param01, Icon = @Icon, " &
                "CreationDate = @CreationDate, ModificationDate = @ModificationDate, CreationUser = @CreationUser, ModificationUser = @ModificationUser, FileDate = @FileDate, FileSize = @FileSize, " &
                "FileData = @FileData, UrlDocumentation = @UrlDocumentation, ProgramCode = @ProgramCode, Clave01 = @Clave01 WHERE Id = @Id"
            Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters(Item))
        End Function

        ''' <summary>
        ''' Filters on the item's Id, MenuId and ItemType when not 0, and on its file path, short description,
        ''' program code and key when not empty; an empty item returns every option.
        ''' </summary>
        Public Function FindBy(Item As CLS_MenuOptionInfo, IncludeFile As Boolean) As List(Of CLS_MenuOptionInfo)
            Dim Conditions As New List(Of String)
            Dim Values As New List(Of SqlParameter)
            ' Each filter adds its condition and its parameter together, which keeps the two lists
            ' matched. A value of 0 or empty means no filter, so options with MenuId 0 or ItemType
            ' 0 cannot be selected this way.
            If Item.Id <> 0 Then Conditions.Add("Id = @Id") : Values.Add(New SqlParameter("@Id", Item.Id))
            If Item.MenuId <> 0 Then Conditions.Add("IdPadre01 = @IdPadre01") : Values.Add(New SqlParameter("@IdPadre01", Item.MenuId))
            If Item.ItemType <> 0 Then Conditions.Add("Tipo01 = @Tipo01") : Values.Add(New SqlParameter("@Tipo01", Item.ItemType))
            If Not String.IsNullOrEmpty(Item.FileFullPath) Then Conditions.Add("archivo01 = @archivo01") : Values.Add(New SqlParameter("@archivo01", Item.FileFullPath))
            If Not String.IsNullOrEmpty(Item.ShortDescription) Then Conditions.Add("DescCt01 = @DescCt01") : Values.Add(New SqlParameter("@DescCt01", Item.ShortDescription))
            If Not String.IsNullOrEmpty(Item.ProgramCode) Then Conditions.Add("ProgramCode = @ProgramCode") : Values.Add(New SqlParameter("@ProgramCode", Item.ProgramCode))
            If Not String.IsNullOrEmpty(Item.Clave) Then Conditions.Add("Clave01 = @Clave01") : Values.Add(New SqlParameter("@Clave01", Item.Clave))

            ' FileData joins the select list only under IncludeFile, and ToInfo reads it only
            ' under the same flag. Both must therefore get the same value, or the column lookup in
            ' ToInfo throws.
            Dim Sql As String = "SELECT " & Columns & If(IncludeFile, ", FileData", "") & " FROM FILE01"
            ' Example: for an item with only MenuId 5 and ProgramCode set, the text becomes "...
            ' FROM FILE01 WHERE IdPadre01 = @IdPadre01 AND ProgramCode = @ProgramCode ORDER BY
            ' Id".
            If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)
            Sql &= " ORDER BY Id"

            Dim Result As New List(Of CLS_MenuOptionInfo)
            ' Rows come back in Id order, so the first element that GetEntityObject takes is the
            ' lowest matching Id.
            For Each Row As DataRow In SqlHelper.ExecuteDatatable(Sql, ConnectionString, Values.ToArray()).Rows
                Result.Add(ToInfo(Row, IncludeFile))
            Next
            Return Result
        End Function

        Public Function GetOptionTable() As DataTable
            ' Without the flag, the table omits FileData.
            Return GetOptionTable(False)
        End Function

        Public Function GetOptionTable(IncludeFileData As Boolean) As DataTable
            ' Returns the raw table of every option in Id order, with the columns FindBy reads and
            ' without mapping to CLS_MenuOptionInfo.
            Return SqlHelper.ExecuteDatatable("SELECT " & Columns & If(IncludeFileData, ", FileData", "") & " FROM FILE01 ORDER BY Id", ConnectionString)
        End Function

        ''' <summary>
        ''' Builds the full parameter set shared by Insert and Update; each statement refers only to
        ''' the names it needs. String and byte-array properties that are Nothing are replaced by
        ''' DBNull.Value, because SqlClient treats a parameter whose Value is Nothing as not
        ''' supplied. Icon and FileData are typed VarBinary with size -1, so even a DBNull goes out
        ''' as varbinary(max).
        ''' </summary>
        Private Shared Function Parameters(Item As CLS_MenuOptionInfo) As SqlParameter()
            Return {
                New SqlParameter("@Id", Item.Id),
                New SqlParameter("@IdPadre01", Item.MenuId),
                New SqlParameter("@Tipo01", Item.ItemType),
                New SqlParameter("@archivo01", If(CObj(Item.FileFullPath), DBNull.Value)),
                New SqlParameter("@DescCt01", If(CObj(Item.ShortDescription), DBNull.Value)),
                New SqlParameter("@DescLg01", If(CObj(Item.LongDescription), DBNull.Value)),
                New SqlParameter("@Param01", If(CObj(Item.Parameters), DBNull.Value)),
                New SqlParameter("@Icon", SqlDbType.VarBinary, -1) With {.Value = If(CObj(Item.Icon), DBNull.Value)},
                New SqlParameter("@CreationDate", SqlDbType.DateTime) With {.Value = Item.CreationDate},
                New SqlParameter("@ModificationDate", SqlDbType.DateTime) With {.Value = Item.ModificationDate},
                New SqlParameter("@CreationUser", If(CObj(Item.CreationUser), DBNull.Value)),
                New SqlParameter("@ModificationUser", If(CObj(Item.ModificationUser), DBNull.Value)),
                New SqlParameter("@FileDate", SqlDbType.DateTime) With {.Value = Item.FileDate},
                New SqlParameter("@FileSize", Item.FileSize),
                New SqlParameter("@FileData", SqlDbType.VarBinary, -1) With {.Value = If(CObj(Item.FileData), DBNull.Value)},
                New SqlParameter("@UrlDocumentation", If(CObj(Item.UrlDocumentation), DBNull.Value)),
                New SqlParameter("@ProgramCode", If(CObj(Item.ProgramCode), DBNull.Value)),
                New SqlParameter("@Clave01", If(CObj(Item.Clave), DBNull.Value))}
        End Function

        ''' <summary>
        ''' Maps one row to an option. A column holding DBNull leaves the property at the value a
        ''' new CLS_MenuOptionInfo has.
        ''' </summary>
        Private Shared Function ToInfo(Row As DataRow, IncludeFile As Boolean) As CLS_MenuOptionInfo
            Dim Info As New CLS_MenuOptionInfo
            Info.Id = CInt(Row(CLS_MenuOptionInfo.FieldName.Id))
            If Not IsDBNull(Row(CLS_MenuOptionInfo.FieldName.MenuId)) Then Info.MenuId = CInt(Row(CLS_MenuOptionInfo.FieldName.MenuId))
            If Not IsDBNull(Row(CLS_MenuOptionInfo.FieldName.TypeId)) Then Info.ItemType = CInt(Row(CLS_MenuOptionInfo.FieldName.TypeId))
            If Not IsDBNull(Row(CLS_MenuOptionInfo.FieldName.FileFullPath)) Then Info.FileFullPath = CStr(Row(CLS_MenuOptionInfo.FieldName.FileFullPath))
            If Not IsDBNull(Row(CLS_MenuOptionInfo.FieldName.ShortDescription)) Then Info.ShortDescription = CStr(Row(CLS_MenuOptionInfo.FieldName.ShortDescription))
            If Not IsDBNull(Row(CLS_MenuOptionInfo.FieldName.LongDescription)) Then Info.LongDescription = CStr(Row(CLS_MenuOptionInfo.FieldName.LongDescription))
            If Not IsDBNull(Row(CLS_MenuOptionInfo.FieldName.Parameters)) Then Info.Parameters = CStr(Row(CLS_MenuOptionInfo.FieldName.Parameters))
            ' Some columns are looked up through FieldName constants and others by literal name.
            ' Both kinds must equal the names in Columns.
            If Not IsDBNull(Row("Icon")) Then Info.Icon = CType(Row("Icon"), Byte())
            If Not IsDBNull(Row("CreationDate")) Then Info.CreationDate = CDate(Row("CreationDate"))
            If Not IsDBNull(Row("ModificationDate")) Then Info.ModificationDate = CDate(Row("ModificationDate"))
            If Not IsDBNull(Row("CreationUser")) Then Info.CreationUser = CStr(Row("CreationUser"))
            If Not IsDBNull(Row("ModificationUser")) Then Info.ModificationUser = CStr(Row("ModificationUser"))
            If Not IsDBNull(Row("FileDate")) Then Info.FileDate = CDate(Row("FileDate"))
            If Not IsDBNull(Row("FileSize")) Then Info.FileSize = CInt(Row("FileSize"))
            ' FileData is read only under IncludeFile because the column is absent from the row
            ' otherwise, and looking it up would throw.
            If IncludeFile AndAlso Not IsDBNull(Row("FileData")) Then Info.FileData = CType(Row("FileData"), Byte())
            If Not IsDBNull(Row(CLS_MenuOptionInfo.FieldName.UrlDocumentation)) Then Info.UrlDocumentation = CStr(Row(CLS_MenuOptionInfo.FieldName.UrlDocumentation))
            If Not IsDBNull(Row(CLS_MenuOptionInfo.FieldName.ProgramCode)) Then Info.ProgramCode = CStr(Row(CLS_MenuOptionInfo.FieldName.ProgramCode))
            If Not IsDBNull(Row(CLS_MenuOptionInfo.FieldName.Clave)) Then Info.Clave = CStr(Row(CLS_MenuOptionInfo.FieldName.Clave))
            Return Info
        End Function
    End Class
End Namespace
