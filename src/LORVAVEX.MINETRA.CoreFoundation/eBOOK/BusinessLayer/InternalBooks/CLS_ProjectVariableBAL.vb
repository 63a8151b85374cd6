Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks
    ''' <summary>
    ''' Project variables (table PROJECT_VARIABLES) on the configured system connection.
    ''' </summary>
    Public Class CLS_ProjectVariableBAL
        ''' <summary>
        ''' The variable stored for the program, section and name, or Nothing when none is stored.
        ''' </summary>
        Public Function GetProjectVariable(ProgramName As String, SectionName As String, VariableName As String) As CLS_ProjectVariableInfo
            ' All three names must match as the server compares them. TOP(1) has no ORDER BY, so
            ' if several rows match, the server decides which one is returned.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT TOP(1) * FROM PROJECT_VARIABLES WHERE ProgramName = @ProgramName AND SectionName = @SectionName AND VariableName = @VariableName",
                                                             LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString, New SqlParameter("@ProgramName", ProgramName), New SqlParameter("@SectionName", SectionName), New SqlParameter("@VariableName", VariableName))
            ' No match gives Nothing rather than an empty object, so callers must check the result
            ' before reading it.
            If dt.Rows.Count = 0 Then Return Nothing
            Dim dr As DataRow = dt.Rows(0)
            Dim info As New CLS_ProjectVariableInfo()
            With info
                ' Columns are found by the names in CLS_ProjectVariableInfo.DBFieldName. ToString
                ' turns a DBNull text column into an empty string rather than Nothing. Id goes
                ' through CInt and has no such fallback.
                .Id = CInt(dr(CLS_ProjectVariableInfo.DBFieldName.Id))
                .ProgramName = dr(CLS_ProjectVariableInfo.DBFieldName.ProgramName).ToString()
                .SectionName = dr(CLS_ProjectVariableInfo.DBFieldName.SectionName).ToString()
                .VariableName = dr(CLS_ProjectVariableInfo.DBFieldName.VariableName).ToString()
                .VariableType = dr(CLS_ProjectVariableInfo.DBFieldName.VariableType).ToString()
                .ValueType = dr(CLS_ProjectVariableInfo.DBFieldName.ValueType).ToString()
                .ClaveValue = dr(CLS_ProjectVariableInfo.DBFieldName.ClaveValue).ToString()
                .TextoValue = dr(CLS_ProjectVariableInfo.DBFieldName.TextoValue).ToString()
                ' The number, date and file values are set only when their column is not DBNull.
                ' Otherwise they keep the defaults of a new CLS_ProjectVariableInfo, so the
                ' returned object cannot tell a stored NULL from those defaults.
                If Not IsDBNull(dr(CLS_ProjectVariableInfo.DBFieldName.NumeroValue)) Then .NumeroValue = CDbl(dr(CLS_ProjectVariableInfo.DBFieldName.NumeroValue))
                If Not IsDBNull(dr(CLS_ProjectVariableInfo.DBFieldName.FechaValue)) Then .FechaValue = CDate(dr(CLS_ProjectVariableInfo.DBFieldName.FechaValue))
                If Not IsDBNull(dr(CLS_ProjectVariableInfo.DBFieldName.FileValue)) Then .FileValue = dr(CLS_ProjectVariableInfo.DBFieldName.FileValue).ToString()
            End With
            Return info
        End Function
    End Class
End Namespace
