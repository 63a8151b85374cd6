Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports Xunit

Public Class ItemPermitsTests

    <Fact>
    Public Sub SavedGroupPermissionsReadBackForThatGroup()
        StandInDatabase.NewDatabase()
        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO) From {
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "OPT", .Code = "M01", .Permit = True},
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "RPT", .Code = "R07", .Permit = True},
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "OPT", .Code = "M02", .Permit = False}}}

        ' Only permitted items are saved, so 2 means M01 and R07 but not M02.
        Assert.Equal(2, permits.SavePermissions("ADMINS"))

        Dim items = CLS_ITEM_PERMITS.GetMenuOptionGroupPermissions("ADMINS")
        ' The results are sorted because the read order is not asserted.
        Assert.Equal({"OPT M01", "RPT R07"}, items.Select(Function(i) i.Type & " " & i.Code).OrderBy(Function(s) s).ToArray())
        Assert.True(items.All(Function(i) i.Permit))
        ' Another group gets none of these rows.
        Assert.Empty(CLS_ITEM_PERMITS.GetMenuOptionGroupPermissions("OTHERS"))

        ' Saving again replaces the group's rows: an unchecked item is no longer permitted.
        permits.Items(1).Permit = False
        permits.SavePermissions("ADMINS")
        ' After the second save only M01 is left, so the group's earlier rows were dropped.
        Assert.Equal({"OPT M01"}, CLS_ITEM_PERMITS.GetMenuOptionGroupPermissions("ADMINS").Select(Function(i) i.Type & " " & i.Code).ToArray())
    End Sub

    <Fact>
    Public Sub HasPermissionMatchesTrimmedCodeAndTypeIgnoringCase()
        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO) From {
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "OPT", .Code = " m01 "}}}

        ' Codes are compared trimmed and ignoring case. The one-argument form accepts any type.
        Assert.True(permits.HasPermission("M01"))
        Assert.False(permits.HasPermission("M02"))
        ' A blank code matches nothing.
        Assert.False(permits.HasPermission(" "))
        ' The two-argument form also compares the type ignoring case.
        Assert.True(permits.HasPermission("opt", "M01"))
        Assert.False(permits.HasPermission("RPT", "M01"))
    End Sub

    <Fact>
    Public Sub MenuOptionPermissionsJoinTheUsersGroupsAndTheItemsOwnGroups()
        Dim cs As String = StandInDatabase.NewDatabase()
        ' ana is active and bob deleted, and both are in G1. G1 permits M01 and R07. M01 belongs
        ' to item groups G1 and G2, and the pages lead to M01 and R07.
        SqlHelper.ExecuteNonQuery(
            "INSERT INTO USERS (USR_LGN, DLT_STTS) VALUES ('ana', 'False'), ('bob', 'TRUE');" &
            "INSERT INTO USERS_GROUPS (USR_LGN, CD) VALUES ('ana', 'G1'), ('bob', 'G1');" &
            "INSERT INTO ITEM_PERMITS ([GROUP], ITEM_TYPE, ITEM_CODE) VALUES ('G1', 'OPT', 'M01'), ('G1', 'RPT', 'R07');" &
            "INSERT INTO ITEMS_GROUPS (CODE, DSCRPTN, ITEM_TYPE, ITEM_CODE, [GROUP], GROUP_CONFIG) VALUES ('G1', 'Ventas', 'OPT', 'M01', 'G1', 0), ('G2', 'Caja', 'OPT', 'M01', 'G2', 0);" &
            "INSERT INTO MENU_OPTIONS (OPTN_ITM, OPTN_NM_MSTR_PAGE) VALUES ('M01', 'ventas.aspx');" &
            "INSERT INTO PRINT_ITEMS (ITEM, NAME_PAGE) VALUES ('R07', 'reporte.aspx')", cs)

        ' ventas.aspx leads through MENU_OPTIONS to M01.
        Dim table As DataTable = CLS_ITEM_PERMITS.GetMenuOptionPermissionsTable("ana", "OPT", "ventas.aspx")
        ' First comes ana's group G1 with config 1, then the item's own groups G1 and G2 with the
        ' GROUP_CONFIG 0 they were inserted with.
        Assert.Equal({"G1:1", "G1:0", "G2:0"}, table.Rows.Cast(Of DataRow)().Select(Function(r) r("GROUP").ToString() & ":" & r("ITEM_GROUP_CONFIG").ToString()).ToArray())

        ' A deleted user gets only the item's own groups; a report is found through its page.
        Assert.Equal(2, CLS_ITEM_PERMITS.GetMenuOptionPermissionsTable("bob", "OPT", "ventas.aspx").Rows.Count)
        Assert.True(CLS_ITEM_PERMITS.GetMenuOptionPermissions("ana", "RPT", "reporte.aspx").HasPermission("RPT", "R07"))
        ' An unknown item type gives no items.
        Assert.Empty(CLS_ITEM_PERMITS.GetMenuOptionPermissions("ana", "XYZ", "ventas.aspx").Items)

        ' The one-argument overloads read the session user.
        [GLOBAL].gUsuario = New CLS_USUARIO With {.Login = "ana"}
        ' Three items, one for each row of the table above.
        Assert.Equal(3, CLS_ITEM_PERMITS.GetMenuOptionPermissions("OPT", "ventas.aspx").Items.Count)
    End Sub

End Class
