Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

Namespace ABCP.DataLayer
    ''' <summary>
    ''' The permission catalogue (table CATALOGO_PERMISOS): each system's permissions by index, with their description and
    ''' whether users hold them by default (USER_DEFAULT).
    ''' </summary>
    Public Class CLS_Permission
        Public Property ConnectionString As String

        ''' <summary>The permission, or Nothing when there is none.</summary>
        Public Function GetEntityObject(Id As Integer) As CLS_PermissionInfo
            ' ID is matched exactly, and only the first returned row is mapped.
            Return FirstOrNothing(SqlHelper.ExecuteDatatable("SELECT * FROM CATALOGO_PERMISOS WHERE ID = @Id", ConnectionString,
                                                             New SqlParameter("@Id", Id)))
        End Function

        Public Function GetEntityObject(SystemId As Integer, Index As Integer) As CLS_PermissionInfo
            ' Looks a permission up by system and bit index. If several rows share the pair, only
            ' the first one returned is used.
            Return FirstOrNothing(SqlHelper.ExecuteDatatable("SELECT * FROM CATALOGO_PERMISOS WHERE CVESIST = @SystemId AND PERMISO = @Index",
                                                             ConnectionString, New SqlParameter("@SystemId", SystemId), New SqlParameter("@Index", Index)))
        End Function

        ''' <summary>Returns the new Id.</summary>
        Public Function Insert(Info As CLS_PermissionInfo) As Integer
            ' Info.Id is ignored and USER_DEFAULT is always written as 0. Only
            ' CreateSystemPermission can set it to another value.
            Return CInt(SqlHelper.ExecuteScalar("INSERT INTO CATALOGO_PERMISOS (PERMISO, DESPERMIT, CVESIST, USER_DEFAULT) VALUES (@Index, @Description, @SystemId, 0); SELECT SCOPE_IDENTITY();",
                                                ConnectionString, New SqlParameter("@Index", Info.Index), New SqlParameter("@Description", Info.Description),
                                                New SqlParameter("@SystemId", Info.SystemId)))
        End Function

        ''' <summary>Returns the Id, or 0 when there is no permission with that Id.</summary>
        Public Function Update(Info As CLS_PermissionInfo) As Integer
            ' USER_DEFAULT is not in the SET list, so an update keeps the stored default.
            Dim rows As Integer = SqlHelper.ExecuteNonQuery("UPDATE CATALOGO_PERMISOS SET PERMISO = @Index, DESPERMIT = @Description, CVESIST = @SystemId WHERE ID = @Id",
                                                            ConnectionString, New SqlParameter("@Index", Info.Index), New SqlParameter("@Description", Info.Description),
                                                            New SqlParameter("@SystemId", Info.SystemId), New SqlParameter("@Id", Info.Id))
            ' An existing Id 12 returns 12 and a missing Id returns 0. The business-layer Save
            ' passes this value straight to its caller.
            Return If(rows > 0, Info.Id, 0)
        End Function

        ''' <summary>
        ''' Adds the system's permission at Index unless the system already has one there; returns its Id either way.
        ''' </summary>
        Public Function CreateSystemPermission(SystemId As Integer, Index As Integer, Description As String, UserDefault As Boolean) As Integer
            ' Reuses an existing row at the same system and index. Its description and
            ' USER_DEFAULT stay as stored, even when the arguments differ.
            Dim existing As CLS_PermissionInfo = GetEntityObject(SystemId, Index)
            If existing IsNot Nothing Then Return existing.Id
            ' Called with Index 3 for a system that has no index 3, this inserts a row and returns
            ' the identity that SCOPE_IDENTITY reports.
            Return CInt(SqlHelper.ExecuteScalar("INSERT INTO CATALOGO_PERMISOS (PERMISO, DESPERMIT, CVESIST, USER_DEFAULT) VALUES (@Index, @Description, @SystemId, @UserDefault); SELECT SCOPE_IDENTITY();",
                                                ConnectionString, New SqlParameter("@Index", Index), New SqlParameter("@Description", Description),
                                                New SqlParameter("@SystemId", SystemId), New SqlParameter("@UserDefault", UserDefault)))
        End Function

        Private Shared Function FirstOrNothing(dt As DataTable) As CLS_PermissionInfo
            ' No rows gives Nothing, which both GetEntityObject overloads and
            ' CreateSystemPermission rely on to mean "not found".
            If dt.Rows.Count = 0 Then Return Nothing
            Dim dr As DataRow = dt.Rows(0)
            ' Only Description is NULL-checked and becomes an empty string when NULL. A NULL in
            ' Id, Index or SystemId throws on conversion.
            Return New CLS_PermissionInfo With {
                .Id = CInt(dr(CLS_PermissionInfo.FieldName.Id)),
                .Index = CInt(dr(CLS_PermissionInfo.FieldName.Index)),
                .Description = If(IsDBNull(dr(CLS_PermissionInfo.FieldName.Description)), String.Empty, CStr(dr(CLS_PermissionInfo.FieldName.Description))),
                .SystemId = CInt(dr(CLS_PermissionInfo.FieldName.SystemId))}
        End Function
    End Class
End Namespace
