Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
    Public Class CLS_GROUP
        ''' <summary>
        ''' The ids of the active groups (Status 0) the user belongs to, from GRUPO_USUARIO.
        ''' </summary>
        Public Shared Function GroupsIdsByUserId(UserId As Integer) As List(Of Integer)
            Dim ids As New List(Of Integer)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT Group_Id FROM GRUPO_USUARIO WHERE User_Id = @UserId AND Status = 0",
                                                             [GLOBAL].CONFIG.CONN_STRING_PASS, New SqlParameter("@UserId", UserId))
            For Each dr As DataRow In dt.Rows
                ids.Add(CInt(dr("Group_Id")))
            Next
            Return ids
        End Function
    End Class
End Namespace
