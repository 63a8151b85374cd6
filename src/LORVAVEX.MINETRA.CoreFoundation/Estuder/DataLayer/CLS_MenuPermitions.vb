Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess

Namespace Estuder.DataLayer
    ''' <summary>
    ''' Permissions on menu options (FILE01 ids), kept in MENU_PERMITIONS for a user's initials (KEY_TYPE 'USER'),
    ''' a position code ('POSITION') or a group code ('GROUP'). The tables returned have columns ITEM_ID and PERMITION.
    ''' </summary>
    Public Class CLS_MenuPermitions
        ''' <summary>
        ''' Used by every statement. The constructor fills it from [GLOBAL].CONFIG when that is set;
        ''' otherwise it stays Nothing until assigned.
        ''' </summary>
        Public Property ConnectionString As String

        Public Sub New()
            If [GLOBAL].CONFIG IsNot Nothing Then ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        End Sub

        ''' <summary>
        ''' Each Save wrapper fixes KEY_TYPE, so a row is identified by KEY_TYPE, KEY_CODE and
        ''' ITEM_ID together.
        ''' </summary>
        Public Function SaveMenuPermition(Initials As String, ItemId As Integer, Permition As Boolean) As Boolean
            Return Save("USER", Initials, ItemId, Permition)
        End Function

        Public Function SavePositionMenuPermition(PositionCode As String, ItemId As Integer, Permition As Boolean) As Boolean
            Return Save("POSITION", PositionCode, ItemId, Permition)
        End Function

        Public Function SaveGroupMenuPermition(GroupCode As String, ItemId As Integer, Permition As Boolean) As Boolean
            Return Save("GROUP", GroupCode, ItemId, Permition)
        End Function

        Public Function GetMenuPermitionsByUser(Initials As String) As DataTable
            Return GetPermitions("USER", Initials)
        End Function

        Public Function GetMenuPermitionByPositionCode(PositionCode As String) As DataTable
            Return GetPermitions("POSITION", PositionCode)
        End Function

        Public Function GetMenuPermitionByGroupCode(GroupCode As String) As DataTable
            Return GetPermitions("GROUP", GroupCode)
        End Function

        ''' <summary>
        ''' One row per menu option: the user's own permission when there is one, else the position's, else the group's.
        ''' </summary>
        Public Function GetAllUserPermitions(Initials As String, PositionCode As String, GroupCode As String) As DataTable
            ' Precedence comes from the NOT IN subqueries. A position row is dropped when the user
            ' has a row for that item, and a group row is dropped when the user or the position
            ' has one. Example: item 7 with USER 0 and GROUP 1 gives only (7, 0). UNION also
            ' removes identical rows.
            Dim Sql As String =
                "SELECT ITEM_ID, PERMITION FROM MENU_PERMITIONS WHERE KEY_TYPE = 'USER' AND KEY_CODE = @Initials " &
                "UNION SELECT ITEM_ID, PERMITION FROM MENU_PERMITIONS WHERE KEY_TYPE = 'POSITION' AND KEY_CODE = @PositionCode " &
                "AND ITEM_ID NOT IN (SELECT ITEM_ID FROM MENU_PERMITIONS WHERE KEY_TYPE = 'USER' AND KEY_CODE = @Initials) " &
                "UNION SELECT ITEM_ID, PERMITION FROM MENU_PERMITIONS WHERE KEY_TYPE = 'GROUP' AND KEY_CODE = @GroupCode " &
                "AND ITEM_ID NOT IN (SELECT ITEM_ID FROM MENU_PERMITIONS WHERE (KEY_TYPE = 'USER' AND KEY_CODE = @Initials) OR (KEY_TYPE = 'POSITION' AND KEY_CODE = @PositionCode)) " &
                "ORDER BY ITEM_ID"
            ' A Nothing argument is sent as DBNull. KEY_CODE = NULL matches no row, so that level
            ' adds nothing and shadows nothing.
            Return SqlHelper.ExecuteDatatable(Sql, ConnectionString,
                                              New SqlParameter("@Initials", If(CObj(Initials), DBNull.Value)),
                                              New SqlParameter("@PositionCode", If(CObj(PositionCode), DBNull.Value)),
                                              New SqlParameter("@GroupCode", If(CObj(GroupCode), DBNull.Value)))
        End Function

        ''' <summary>
        ''' Grants the user every menu option: existing user permissions are set on and the missing ones added.
        ''' </summary>
        Public Function ActivateMenuForUser(Initials As String) As Boolean
            ' This parameter serves only the UPDATE. The INSERT builds its own, as Save does per
            ' statement, because SqlClient lets a SqlParameter belong to only one command's
            ' collection at a time.
            Dim Code As New SqlParameter("@Initials", If(CObj(Initials), DBNull.Value))
            ' Existing rows are turned on first, and only items without a user row are inserted
            ' after. Each FILE01 option thus ends with a user row at 1, and existing rows are
            ' updated rather than duplicated.
            SqlHelper.ExecuteNonQuery("UPDATE MENU_PERMITIONS SET PERMITION = 1 WHERE KEY_TYPE = 'USER' AND KEY_CODE = @Initials", ConnectionString, Code)
            SqlHelper.ExecuteNonQuery("INSERT INTO MENU_PERMITIONS (KEY_TYPE, KEY_CODE, ITEM_ID, PERMITION) SELECT 'USER', @Initials, Id, 1 FROM FILE01 " &
                                      "WHERE Id NOT IN (SELECT ITEM_ID FROM MENU_PERMITIONS WHERE KEY_TYPE = 'USER' AND KEY_CODE = @Initials)",
                                      ConnectionString, New SqlParameter("@Initials", If(CObj(Initials), DBNull.Value)))
            ' Returns True whatever the two statements changed, including when FILE01 is empty.
            Return True
        End Function

        Private Function Save(KeyType As String, KeyCode As String, ItemId As Integer, Permition As Boolean) As Boolean
            ' Values is a function, so each statement gets new SqlParameter objects instead of
            ' sharing one set.
            Dim Values = Function() New SqlParameter() {New SqlParameter("@KeyType", KeyType), New SqlParameter("@KeyCode", If(CObj(KeyCode), DBNull.Value)),
                                                        New SqlParameter("@ItemId", ItemId), New SqlParameter("@Permition", Permition)}
            ' Update runs first, and insert runs only when no row matched. A save on an existing
            ' key changes PERMITION in place, while a new key gets a row. The result is True when
            ' either statement touched a row.
            Dim Count As Integer = SqlHelper.ExecuteNonQuery("UPDATE MENU_PERMITIONS SET PERMITION = @Permition WHERE KEY_TYPE = @KeyType AND KEY_CODE = @KeyCode AND ITEM_ID = @ItemId",
                                                             ConnectionString, Values())
            If Count = 0 Then
                Count = SqlHelper.ExecuteNonQuery("INSERT INTO MENU_PERMITIONS (KEY_TYPE, KEY_CODE, ITEM_ID, PERMITION) VALUES (@KeyType, @KeyCode, @ItemId, @Permition)",
                                                  ConnectionString, Values())
            End If
            Return Count > 0
        End Function

        ''' <summary>
        ''' KeyType is always one of the literals passed by the public wrappers.
        ''' </summary>
        Private Function GetPermitions(KeyType As String, KeyCode As String) As DataTable
            Return SqlHelper.ExecuteDatatable("SELECT ITEM_ID, PERMITION FROM MENU_PERMITIONS WHERE KEY_TYPE = @KeyType AND KEY_CODE = @KeyCode ORDER BY ITEM_ID", ConnectionString,
                                              New SqlParameter("@KeyType", KeyType), New SqlParameter("@KeyCode", If(CObj(KeyCode), DBNull.Value)))
        End Function
    End Class
End Namespace
