Imports LORVAVEX.EVRERA.DataAccess

Namespace Common.DataLayer
    Public Module Functions
        ''' <summary>
        ''' Fills the table and reports the rows read: ProgressMaximum and ProgressValue end at the row count.
        ''' </summary>
        Public Function GetDataTable(ByVal SQLStatement As String, ByVal ConnectionString As String, ByRef ProgressValue As Integer, ByRef ProgressMaximum As Integer) As DataTable
            ProgressValue = 0
            Dim tbl As DataTable = GetDataTable(SQLStatement, ConnectionString)
            ProgressMaximum = tbl.Rows.Count
            ProgressValue = tbl.Rows.Count
            Return tbl
        End Function

        Public Function GetDataTable(ByVal SQLStatement As String, ByVal ConnectionString As String) As DataTable
            Return SqlHelper.ExecuteDatatable(SQLStatement, ConnectionString)
        End Function

        ''' <summary>
        ''' Reads the given fields (all when none are given) of the table, filtered by FilterString when it is not blank.
        ''' </summary>
        Public Function GetDataTable(Fields As List(Of String), TableName As String, FilterString As String, ConnectionString As String, ByRef ProgressValue As Integer, ByRef ProgressMaximum As Integer) As DataTable
            Dim sql As String = "SELECT " & If(Fields Is Nothing OrElse Fields.Count = 0, "*", String.Join(", ", Fields)) & " FROM " & TableName
            If Not String.IsNullOrWhiteSpace(FilterString) Then sql &= " WHERE " & FilterString
            Return GetDataTable(sql, ConnectionString, ProgressValue, ProgressMaximum)
        End Function
    End Module
End Namespace
