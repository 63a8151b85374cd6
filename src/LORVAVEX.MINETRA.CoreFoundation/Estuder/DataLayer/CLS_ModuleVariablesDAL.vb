Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Estuder.DataLayer
    ''' <summary>
    ''' Variables of the minetra modules (table MODULE_VARIABLES). A variable is keyed by its module name and
    ''' variable name; the module name is the option type the variable belongs to.
    ''' </summary>
    Public Class CLS_ModuleVariablesDAL
        ''' <summary>
        ''' Shared by every method and filled from [GLOBAL].CONFIG when that is set.
        ''' </summary>
        Public Property ConnectionString As String

        Public Sub New()
            If [GLOBAL].CONFIG IsNot Nothing Then ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        End Sub

        ''' <summary>
        ''' A CreateDate never set (Date.MinValue) is stored as the current date and time.
        ''' </summary>
        Public Function Insert(Info As CLS_ModuleVariablesInfo) As Integer
            ' Returns the count from ExecuteNonQuery, which is 1 when the row is added. The module
            ' name and variable name pair is what Update and Delete later match on.
            Return SqlHelper.ExecuteNonQuery("INSERT INTO MODULE_VARIABLES (MODULE_NAME, VAR_NAME, VAR_DESC, VAR_TYPE, CREATE_DATE, VAR_MODE) VALUES (@MODULE_NAME, @VAR_NAME, @VAR_DESC, @VAR_TYPE, @CREATE_DATE, @VAR_MODE)",
                                             ConnectionString, Parameters(Info))
        End Function

        ''' <summary>
        ''' Updates the description, type and mode of the variable with the same module and variable name.
        ''' </summary>
        Public Function Update(Info As CLS_ModuleVariablesInfo) As Integer
            ' CREATE_DATE is not in the SET list, so an update keeps the stored creation date
            ' whatever the item holds. Returns 0 when no variable has that module and name.
            Return SqlHelper.ExecuteNonQuery("UPDATE MODULE_VARIABLES SET VAR_DESC = @VAR_DESC, VAR_TYPE = @VAR_TYPE, VAR_MODE = @VAR_MODE WHERE MODULE_NAME = @MODULE_NAME AND VAR_NAME = @VAR_NAME",
                                             ConnectionString, Parameters(Info))
        End Function

        Public Function Delete(Info As CLS_ModuleVariablesInfo) As Integer
            ' Only the module and variable name decide which row is removed; the other properties
            ' of Info play no part. Returns 0 when nothing matched.
            Return SqlHelper.ExecuteNonQuery("DELETE FROM MODULE_VARIABLES WHERE MODULE_NAME = @MODULE_NAME AND VAR_NAME = @VAR_NAME", ConnectionString, Parameters(Info))
        End Function

        ''' <summary>
        ''' Filters on each text property that is not Nothing or empty; an empty filter returns every variable.
        ''' </summary>
        Public Function findBy(Info As CLS_ModuleVariablesInfo) As CLS_ModuleVariablesInfo()
            Dim Conditions As New List(Of String)
            Dim Values As New List(Of SqlParameter)
            ' Each pair is a two-string array holding the column name, then the filter value. The
            ' column name doubles as the parameter name, so this relies on the FieldName constants
            ' equalling the table's column names, as the row reads below also do. CreateDate is
            ' not among the pairs and cannot be filtered on.
            For Each Pair In {({CLS_ModuleVariablesInfo.FieldName.ModuleName, Info.ModuleName}), ({CLS_ModuleVariablesInfo.FieldName.VariableName, Info.VariableName}),
                              ({CLS_ModuleVariablesInfo.FieldName.Description, Info.Description}), ({CLS_ModuleVariablesInfo.FieldName.Type, Info.Type}),
                              ({CLS_ModuleVariablesInfo.FieldName.Mode, Info.Mode})}
                If Not String.IsNullOrEmpty(Pair(1)) Then
                    ' Example: with only ModuleName and Mode set, the WHERE becomes MODULE_NAME =
                    ' @MODULE_NAME AND VAR_MODE = @VAR_MODE.
                    Conditions.Add(Pair(0) & " = @" & Pair(0))
                    Values.Add(New SqlParameter("@" & Pair(0), Pair(1)))
                End If
            Next
            Dim Sql As String = "SELECT MODULE_NAME, VAR_NAME, VAR_DESC, VAR_TYPE, CREATE_DATE, VAR_MODE FROM MODULE_VARIABLES"
            If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)

            Dim Result As New List(Of CLS_ModuleVariablesInfo)
            ' Rows are sorted by module, then by variable name. A column holding DBNull leaves the
            ' item's property at its default.
            For Each Row As DataRow In SqlHelper.ExecuteDatatable(Sql & " ORDER BY MODULE_NAME, VAR_NAME", ConnectionString, Values.ToArray()).Rows
                Dim Item As New CLS_ModuleVariablesInfo
                If Not IsDBNull(Row(CLS_ModuleVariablesInfo.FieldName.ModuleName)) Then Item.ModuleName = CStr(Row(CLS_ModuleVariablesInfo.FieldName.ModuleName))
                If Not IsDBNull(Row(CLS_ModuleVariablesInfo.FieldName.VariableName)) Then Item.VariableName = CStr(Row(CLS_ModuleVariablesInfo.FieldName.VariableName))
                If Not IsDBNull(Row(CLS_ModuleVariablesInfo.FieldName.Description)) Then Item.Description = CStr(Row(CLS_ModuleVariablesInfo.FieldName.Description))
                If Not IsDBNull(Row(CLS_ModuleVariablesInfo.FieldName.Type)) Then Item.Type = CStr(Row(CLS_ModuleVariablesInfo.FieldName.Type))
                If Not IsDBNull(Row(CLS_ModuleVariablesInfo.FieldName.CreateDate)) Then Item.CreateDate = CDate(Row(CLS_ModuleVariablesInfo.FieldName.CreateDate))
                If Not IsDBNull(Row(CLS_ModuleVariablesInfo.FieldName.Mode)) Then Item.Mode = CStr(Row(CLS_ModuleVariablesInfo.FieldName.Mode))
                Result.Add(Item)
            Next
            ' Returns an empty array, not Nothing, when no variable matches.
            Return Result.ToArray()
        End Function

        ''' <summary>
        ''' Variable name, description, type and mode of every variable, with the module name, for a help list.
        ''' </summary>
        Public Function GetSimpleHelpTable() As DataTable
            ' MODULE_NAME comes last in the select list, so callers that read columns by position
            ' see the variable name first.
            Return SqlHelper.ExecuteDatatable("SELECT VAR_NAME, VAR_DESC, VAR_TYPE, VAR_MODE, MODULE_NAME FROM MODULE_VARIABLES ORDER BY MODULE_NAME, VAR_NAME", ConnectionString)
        End Function

        Public Function GetSimpleHelpTable(OptionType As String) As DataTable
            ' A Nothing OptionType is sent as DBNull, and MODULE_NAME = NULL matches no row. The
            ' result is an empty table rather than every variable.
            Return SqlHelper.ExecuteDatatable("SELECT VAR_NAME, VAR_DESC, VAR_TYPE, VAR_MODE, MODULE_NAME FROM MODULE_VARIABLES WHERE MODULE_NAME = @OptionType ORDER BY VAR_NAME",
                                              ConnectionString, New SqlParameter("@OptionType", If(CObj(OptionType), DBNull.Value)))
        End Function

        ''' <summary>
        ''' One parameter set serves Insert, Update and Delete. Text properties that are Nothing
        ''' become DBNull.Value so SqlClient sends NULL instead of treating the parameter as
        ''' missing. A CreateDate left at Date.MinValue lies below the range of SQL DateTime, so it
        ''' is replaced by Now, the local time, before sending.
        ''' </summary>
        Private Shared Function Parameters(Info As CLS_ModuleVariablesInfo) As SqlParameter()
            Return {New SqlParameter("@MODULE_NAME", If(CObj(Info.ModuleName), DBNull.Value)),
                    New SqlParameter("@VAR_NAME", If(CObj(Info.VariableName), DBNull.Value)),
                    New SqlParameter("@VAR_DESC", If(CObj(Info.Description), DBNull.Value)),
                    New SqlParameter("@VAR_TYPE", If(CObj(Info.Type), DBNull.Value)),
                    New SqlParameter("@CREATE_DATE", SqlDbType.DateTime) With {.Value = If(Info.CreateDate = Date.MinValue, Now, Info.CreateDate)},
                    New SqlParameter("@VAR_MODE", If(CObj(Info.Mode), DBNull.Value))}
        End Function
    End Class
End Namespace
