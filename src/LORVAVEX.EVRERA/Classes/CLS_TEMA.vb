' Lists topic IDs and names from ADMIN.TEMAS sorted by name; if the query fails it shows a message
' box with the error text and returns Nothing.
Imports [GLOBAL]

Namespace Classes

Public Class CLS_TEMA
    Public Property ID_TEMA As Integer
    Public Property TEMA As String
    Public Shared Function GetAllSubjects_() As DataTable
        Dim dt As DataTable = Nothing
        Try
            dt = DataAccess.SqlHelper.ExecuteDatatable(
                "Select ID_TEMA, TEMA From ADMIN.TEMAS order by TEMA",
               CONFIG.CONN_STRING_PASS)
        Catch ex As Exception
            MessageBox.Show("An error occurred while obtaining topics" & ex.Message)
        End Try

        Return dt
    End Function
End Class

End Namespace
