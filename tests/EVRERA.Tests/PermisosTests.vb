Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports Xunit

''' <summary>
''' Permission flags (users, positions, groups) and menu-option permissions of CLS_PERMISOS, through the stand-in database.
''' </summary>
Public Class PermisosTests

    ''' <summary>
    ''' Runs a statement against whichever database the last NewDatabase call created, because
    ''' StandInDatabase.NewDatabase points [GLOBAL].CONFIG.PassConnectionString at that new
    ''' database; calling it before any NewDatabase has nothing to connect to.
    ''' </summary>
    Private Shared Sub Exec(sql As String)
        SqlHelper.ExecuteNonQuery(sql, [GLOBAL].CONFIG.PassConnectionString)
    End Sub

    ''' <summary>The rows of a query, columns joined by commas and rows by semicolons, in the order asked.</summary>
    Private Shared Function Rows(sql As String) As String
        ' Returns an empty string when no rows match, so an assertion against "" checks that a
        ' table is empty; a null cell joins as an empty piece, because DBNull turns into an empty
        ' string.
        Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, [GLOBAL].CONFIG.PassConnectionString)
        ' Example: rows (7,2) and (8,9) come out as "7,2;8,9", and the ORDER BY in each query is
        ' what keeps these strings stable.
        Return String.Join(";", dt.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ''' <summary>
    ''' Sets each listed index to True through the default indexer of CLS_PERMISOS, so other indexes
    ''' keep the value a new instance has; a repeated index is simply set again.
    ''' </summary>
    Private Shared Function SetFlags(ParamArray flags() As Integer) As CLS_PERMISOS
        Dim p As New CLS_PERMISOS()
        For Each f As Integer In flags
            p(f) = True
        Next
        Return p
    End Function

    Private Shared Function Flags(p As CLS_PERMISOS) As String
        ' Range(0, 101) covers indexes 0 through 100, listed in ascending order whatever order
        ' they were set in: flags 1, 99 and 100 come out as "1,99,100", and no flags as "".
        Return String.Join(",", Enumerable.Range(0, 101).Where(Function(i) p(i)))
    End Function

    ' ---- Flags of users, positions and groups ----

    <Fact>
    Public Sub Save_ReplacesTheUsersRowsOfTheSystem()
        StandInDatabase.NewDatabase()
        ' User 10 holds permission 9 in both system '7' and system '8' before the save.
        Exec("INSERT INTO PERMISOS_USUARIOS(USUARIO, CVE_SIST, PERMISO) VALUES(10,'7',9); INSERT INTO PERMISOS_USUARIOS(USUARIO, CVE_SIST, PERMISO) VALUES(10,'8',9)")

        SetFlags(2, 5).Save(10, "7")

        ' The save for system '7' swaps that system's row 9 for one row per set flag (2 and 5),
        ' while the row of system '8' is left alone.
        Assert.Equal("7,2;7,5;8,9", Rows("SELECT CVE_SIST, PERMISO FROM PERMISOS_USUARIOS WHERE USUARIO = 10 ORDER BY CVE_SIST, PERMISO"))
    End Sub

    <Fact>
    Public Sub SavePermisos_WritesThroughTheGivenConnection()
        ' Keeps the first database's connection string; the second NewDatabase repoints the global
        ' config at another, empty database.
        Dim cs As String = StandInDatabase.NewDatabase()
        StandInDatabase.NewDatabase()
        Dim p As CLS_PERMISOS = SetFlags(3)
        p.Sistema = "7"

        ' SavePermisos writes into cs and is expected to return 1 here, with one flag set.
        Assert.Equal(1, p.SavePermisos(10, cs))
        Assert.Equal("10,7,3", String.Join(",", SqlHelper.ExecuteDatatable("SELECT USUARIO, CVE_SIST, PERMISO FROM PERMISOS_USUARIOS", cs).Rows(0).ItemArray))
        ' Rows reads through the global config, so the empty result shows that nothing reached the
        ' configured database.
        Assert.Equal("", Rows("SELECT USUARIO FROM PERMISOS_USUARIOS"))
    End Sub

    <Fact>
    Public Sub SetPermisosPuestoAndSetPermGroup_WriteThePositionsAndTheGroupsFlags()
        StandInDatabase.NewDatabase()
        ' Flag 100 is set as well, but the queries below expect only flags 1 and 99 in the
        ' position and group tables.
        Dim p As CLS_PERMISOS = SetFlags(1, 99, 100)
        p.Sistema = "7"

        p.SetPermisosPuesto_(4)
        p.SetPermGroup_(6)

        Assert.Equal("4,7,1;4,7,99", Rows("SELECT PUESTO, CVE_SIST, PERMISO FROM PERMISOS_PUESTOS ORDER BY PERMISO"))
        Assert.Equal("6,7,1;6,7,99", Rows("SELECT GRUPO, CVE_SIST, PERMISO FROM PERMISOS_GRUPOS ORDER BY PERMISO"))
    End Sub

    <Fact>
    Public Sub Save_ShowsAMessageAndReturnsZeroWhenTheDatabaseFails()
        StandInDatabase.NewDatabase()
        ' With the table gone, the write inside Save fails.
        Exec("DROP TABLE PERMISOS_USUARIOS")
        ' Starting at -1 shows that the action really ran and assigned the 0 it returns.
        Dim result As Integer = -1

        ' CloseWhileRunning closes every open form on each timer tick and counts it, so the error
        ' message box does not block the test; exactly one box is expected.
        Dim shown As Integer = MessageBoxes.CloseWhileRunning(Sub() result = SetFlags(2).Save(10, "7"))

        Assert.Equal(1, shown)
        Assert.Equal(0, result)
    End Sub

    <Fact>
    Public Sub Readers_GiveTheFlagsOfAUserAPositionAndAGroupInASystem()
        StandInDatabase.NewDatabase()
        ' User, position and group flags live in separate tables keyed by an integer system id;
        ' user 10's row in system 2 must not appear in the system 1 result.
        Exec("INSERT INTO USUARIO_PERMISOS(ID_USR, ID_SIST, ID_PERM) VALUES(10,1,2); INSERT INTO USUARIO_PERMISOS(ID_USR, ID_SIST, ID_PERM) VALUES(10,2,3);" &
             "INSERT INTO PUSS_PERMISOS(ID_PUES, ID_SIST, ID_PERM) VALUES(4,1,5); INSERT INTO GRUPO_PERMISOS(ID_GRUP, ID_SIST, ID_PERM) VALUES(6,1,100)")

        ' The system id comes first and the user id second; the result also carries the system as
        ' the string "1".
        Dim user As CLS_PERMISOS = CLS_PERMISOS.GetPermisosByUserAndSystem_(1, 10)

        Assert.Equal("2", Flags(user))
        Assert.Equal("1", user.Sistema)
        Assert.Equal("5", Flags(CLS_PERMISOS.GetPermisosByPuestoAndSystem_(1, 4)))
        Assert.Equal("100", Flags(CLS_PERMISOS.GetPermByGroupAndSystem_(1, 6)))
    End Sub

    <Fact>
    Public Sub GetAllPerms_JoinsTheUserThePositionAndTheUsersActiveGroups()
        StandInDatabase.NewDatabase()
        ' User 10 belongs to group 6 with Status 0 and to group 7 with Status 1.
        Exec("INSERT INTO USUARIO_PERMISOS(ID_USR, ID_SIST, ID_PERM) VALUES(10,1,2); INSERT INTO PUSS_PERMISOS(ID_PUES, ID_SIST, ID_PERM) VALUES(4,1,5);" &
             "INSERT INTO GRUPO_USUARIO(Group_Id, User_Id, Status) VALUES(6,10,0); INSERT INTO GRUPO_USUARIO(Group_Id, User_Id, Status) VALUES(7,10,1);" &
             "INSERT INTO GRUPO_PERMISOS(ID_GRUP, ID_SIST, ID_PERM) VALUES(6,1,8); INSERT INTO GRUPO_PERMISOS(ID_GRUP, ID_SIST, ID_PERM) VALUES(7,1,9)")

        ' Passes system 1, user 10, position 4 and a fourth argument of 0; the expected "2,5,8"
        ' joins the user's flag 2, the position's flag 5 and group 6's flag 8, and leaves out
        ' group 7's flag 9.
        Dim p As CLS_PERMISOS = CLS_PERMISOS.GetAllPerms_(1, 10, 4, 0)

        Assert.Equal("2,5,8", Flags(p))
        Assert.Equal("1", p.Sistema)
    End Sub

    <Fact>
    Public Sub DeleteByUser_RemovesTheUsersRowsOfEverySystem()
        StandInDatabase.NewDatabase()
        Exec("INSERT INTO PERMISOS_USUARIOS(USUARIO, CVE_SIST, PERMISO) VALUES(10,'7',1); INSERT INTO PERMISOS_USUARIOS(USUARIO, CVE_SIST, PERMISO) VALUES(10,'8',2);" &
             "INSERT INTO PERMISOS_USUARIOS(USUARIO, CVE_SIST, PERMISO) VALUES(11,'7',1)")

        ' Returns the number of rows removed: both of user 10's rows, across systems '7' and '8',
        ' while user 11's row stays.
        Assert.Equal(2, New CLS_PERMISOS().DeleteByUser(10))
        Assert.Equal("11", Rows("SELECT USUARIO FROM PERMISOS_USUARIOS"))
    End Sub

    <Fact>
    Public Sub CopyAndHasPermission()
        ' Needs no database: Copy and HasPermission work only on the flags in memory.
        Dim p As CLS_PERMISOS = SetFlags(0, 100)
        p.Sistema = "7"

        Dim c As CLS_PERMISOS = p.Copy()

        Assert.Equal("0,100", Flags(c))
        Assert.Equal("7", c.Sistema)
        ' Copy carries over both the flags and Sistema.
        Assert.True(c.HasPermission(100))
        Assert.False(c.HasPermission(101))
        ' An index outside 0 to 100, above or below, reads False rather than raising an error.
        Assert.False(c.HasPermission(-1))
    End Sub

    <Fact>
    Public Sub PermitCatalogue_ByIdBySystemAndByUser()
        StandInDatabase.NewDatabase()
        ' Two systems share permission key 2, so lookups have to match on both the system and the
        ' key; user 10's row has ID_PERM 3 and ID_TIP_PERM 2.
        Exec("INSERT INTO TIPOS_PERMISO(ID_SIST, CVE_PERM, NOMBRE) VALUES(1,2,'Alta'); INSERT INTO TIPOS_PERMISO(ID_SIST, CVE_PERM, NOMBRE) VALUES(1,3,'Baja');" &
             "INSERT INTO TIPOS_PERMISO(ID_SIST, CVE_PERM, NOMBRE) VALUES(2,2,'Otra'); INSERT INTO USUARIO_PERMISOS(ID_USR, ID_SIST, ID_PERM, ID_TIP_PERM) VALUES(10,1,3,2)")

        ' The arguments are the permission key, then the system: (2, 1) finds 'Alta', while the
        ' system 2 row 'Otra' does not match.
        Assert.Equal("Alta", CLS_PERMISOS.GetPermitById_(2, 1).Rows(0)("NOMBRE"))
        Assert.Equal(2, CLS_PERMISOS.GetAllPermisosBySystem_(1).Rows.Count)
        Dim byUser As DataTable = CLS_PERMISOS.GetAllPermisosByUser_(10)
        ' The single row is system 1, permission 3, 'Baja', so the name is found through ID_PERM
        ' 3, not through ID_TIP_PERM 2, which would give 'Alta'.
        Assert.Equal("1,3,Baja", String.Join(",", byUser.Rows.Cast(Of DataRow)().Single().ItemArray))
    End Sub

    ' ---- Menu-option permissions ----

    ''' <summary>System 7 (ADMIN id 1, STGSEGM id 1, named VENTAS) and two options of type 1: 3 (menu_tareasN) and 5.</summary>
    Private Shared Sub NewMenuDatabase()
        ' System code '7' is entered in both catalogues; as the first [ADMIN].[SISTEMA] row it
        ' gets id 1, which the Sistema values "1" below refer to.
        StandInDatabase.NewDatabase()
        Exec("INSERT INTO [ADMIN].[SISTEMA](NOMBRE_SISTEMA, CODIGO_SISTEMA) VALUES('Ventas','7');" &
             "INSERT INTO STGSEGM.SISTEMA(CVE_SIST, NB_SIST) VALUES('7','VENTAS');" &
             "INSERT INTO STGSEGM.MENU_OPCIONES(CVE_MENU_OPC, CVE_SIST, NB_MENU_OPC_KEY, TIPO_MENU_OPC) VALUES('3','7','menu_tareasN',1);" &
             "INSERT INTO STGSEGM.MENU_OPCIONES(CVE_MENU_OPC, CVE_SIST, NB_MENU_OPC_KEY, TIPO_MENU_OPC) VALUES('5','7','menu_ventas',1)")
        ' The overloads that take no login use the login of [GLOBAL].gUsuario, here "ana".
        [GLOBAL].gUsuario = New CLS_USUARIO With {.Login = "ana"}
    End Sub

    Private Shared Sub GiveUserOption(login As String, optionKey As String, permiso As Integer)
        ' The same login fills both NB_USR_LOGIN and ID_USR_WIN, and every right is granted in
        ' system '7'.
        Exec(String.Format("INSERT INTO STGSEGM.MENU_OPCIONES_PERM_USR(NB_USR_LOGIN, ID_USR_WIN, CVE_SIST, CVE_MENU_OPC, PERMISO) VALUES('{0}','{0}','7','{1}',{2})",
                           login, optionKey, permiso))
    End Sub

    <Fact>
    Public Sub SaveMenuOptionPermission_ReplacesTheGroupsRowsAndClearMenuOptionGroupsRemovesThem()
        NewMenuDatabase()
        Exec("INSERT INTO STGSEGM.MENU_OPCIONES_PERMISO(CON_CODE, CVE_SIST, CVE_MENU_OPC, PERMISO) VALUES('G1','7','12',9);" &
             "INSERT INTO STGSEGM.MENU_OPCIONES_PERMISO(CON_CODE, CVE_SIST, CVE_MENU_OPC, PERMISO) VALUES('G2','7','12',1)")
        Dim p As CLS_PERMISOS = SetFlags(2, 5)
        ' Sistema holds the [ADMIN] id "1", yet the rows checked below carry CVE_SIST '7', so the
        ' save turns the id into that system's code.
        p.Sistema = "1"

        p.SaveMenuOptionPermission("12", "G1")

        ' G1's old permission 9 becomes flags 2 and 5, and G2's row on the same option is left
        ' untouched.
        Assert.Equal("G1,7,2;G1,7,5;G2,7,1", Rows("SELECT CON_CODE, CVE_SIST, PERMISO FROM STGSEGM.MENU_OPCIONES_PERMISO WHERE CVE_MENU_OPC = '12' ORDER BY CON_CODE, PERMISO"))
        Assert.Equal("G1;G2", String.Join(";", CType(CLS_PERMISOS.GetMenuOptionGroups("12"), DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r(0)).OrderBy(Function(s) s)))
        ' Clears the rows of every group on option '12', not only G1's.
        CLS_PERMISOS.ClearMenuOptionGroups("12")
        Assert.Equal(0, CType(CLS_PERMISOS.GetMenuOptionGroups("12"), DataTable).Rows.Count)
    End Sub

    <Fact>
    Public Sub SaveMenuOptionPermission_DropsTheGroupsRowsOfUsersOutsideTheSystem()
        NewMenuDatabase()
        ' Only user 10 is linked to system 1; users 10 and 11 both have G1 rows on option '12'.
        Exec("INSERT INTO STGSEGM.USUARIO_SISTEMA(ID_USR, ID_SIST) VALUES(10,1);" &
             "INSERT INTO STGSEGM.MENU_OPCIONES_PERM_USR(ID_USR, CON_CODE, CVE_SIST, CVE_MENU_OPC, PERMISO) VALUES(10,'G1','7','12',1);" &
             "INSERT INTO STGSEGM.MENU_OPCIONES_PERM_USR(ID_USR, CON_CODE, CVE_SIST, CVE_MENU_OPC, PERMISO) VALUES(11,'G1','7','12',1)")
        ' No flags are set, so the save adds no group rows and only its clean-up of user rows is
        ' checked.
        Dim p As New CLS_PERMISOS()
        p.Sistema = "1"

        p.SaveMenuOptionPermission("12", "G1")

        ' The row of user 11, who is outside system 1, is removed, and the row of user 10 stays.
        Assert.Equal("10", Rows("SELECT ID_USR FROM STGSEGM.MENU_OPCIONES_PERM_USR"))
    End Sub

    <Fact>
    Public Sub GetMenuOptionGroupPermissions_ReadsWhatSaveMenuOptionPermissionSavedForTheSystem()
        NewMenuDatabase()
        ' 'CMP' gets [ADMIN] id 2, so Sistema "2" below refers to it.
        Exec("INSERT INTO [ADMIN].[SISTEMA](NOMBRE_SISTEMA, CODIGO_SISTEMA) VALUES('Compras','CMP')")
        Dim saved As CLS_PERMISOS = SetFlags(4)
        saved.Sistema = "2"
        saved.SaveMenuOptionPermission("12", "G1")
        saved = SetFlags(6)
        saved.Sistema = "1"
        saved.SaveMenuOptionPermission("13", "G1")

        ' Only option '12' was saved under id 2; option '13', saved under id 1 with flag 6, must
        ' not show up for 'CMP'.
        Dim p As CLS_PERMISOS = CLS_PERMISOS.GetMenuOptionGroupPermissions("G1", "CMP")

        Assert.Equal("4", Flags(p))
        Assert.Equal("2", p.Sistema)
        ' An unknown system code gives an object with no flags set, not an error.
        Assert.Equal("", Flags(CLS_PERMISOS.GetMenuOptionGroupPermissions("G1", "99")))
    End Sub

    <Fact>
    Public Sub UseMenuOptionPermissions_TrueOnlyWhenTheUserHasRowsForTheOption()
        NewMenuDatabase()
        GiveUserOption("ana", "5", 1)

        ' The one-argument overload checks the rows of the current user "ana".
        Assert.True(CLS_PERMISOS.UseMenuOptionPermissions("5"))
        ' Ana has no row for option '3', so the answer is False.
        Assert.False(CLS_PERMISOS.UseMenuOptionPermissions("ana", "3"))
        ' Luis has no row at all for option '5'.
        Assert.False(CLS_PERMISOS.UseMenuOptionPermissions("luis", "5"))
    End Sub

    <Fact>
    Public Sub GetPermissions_GivesTheUsersMenuTareasNRights()
        NewMenuDatabase()
        GiveUserOption("ana", "3", 1)
        GiveUserOption("ana", "5", 1)
        ' A menu_tareasN right of another system is not taken.
        Exec("INSERT INTO STGSEGM.MENU_OPCIONES(CVE_MENU_OPC, CVE_SIST, NB_MENU_OPC_KEY, TIPO_MENU_OPC) VALUES('4','8','menu_tareasN',1);" &
             "INSERT INTO STGSEGM.MENU_OPCIONES_PERM_USR(NB_USR_LOGIN, ID_USR_WIN, CVE_SIST, CVE_MENU_OPC, PERMISO) VALUES('ana','ana','8','4',1)")

        ' Option '3' is system 7's menu_tareasN option, and its key becomes the permission index,
        ' ID_PERM 3.
        Dim t As DataTable = CLS_PERMISOS.GetPermissionsTable("7")

        Assert.Contains(t.Rows.Cast(Of DataRow)(), Function(r) CInt(r("ID_PERM")) = 3 AndAlso CBool(r("VALOR")))
        ' Ana's right on option '5' is not a menu_tareasN right and is left out, as is her right
        ' on option '4' of system '8', leaving only flag 3.
        Assert.Equal("3", Flags(CLS_PERMISOS.GetPermissions("7")))
        ' An unknown system gives no flags.
        Assert.Equal("", Flags(CLS_PERMISOS.GetPermissions("ana", "99")))
    End Sub

    <Fact>
    Public Sub GetMenuOptionPermissions_GivesTheUsersRightOnTheOption()
        NewMenuDatabase()
        Exec("INSERT INTO [ADMIN].[SISTEMA](NOMBRE_SISTEMA, CODIGO_SISTEMA) VALUES('Compras','8');" &
             "INSERT INTO [ADMIN].[SISTEMA](NOMBRE_SISTEMA, CODIGO_SISTEMA) VALUES('Tareas','9');" &
             "INSERT INTO STGSEGM.SISTEMA(CVE_SIST, NB_SIST) VALUES('8','COMPRAS');" &
             "INSERT INTO STGSEGM.SISTEMA(CVE_SIST, NB_SIST) VALUES('9','TAREAS');" &
             "INSERT INTO STGSEGM.MENU_OPCIONES(CVE_MENU_OPC, CVE_SIST, NB_MENU_OPC_KEY, TIPO_MENU_OPC) VALUES('menu_ventas_d','7','menu_ventas_d',1);" &
             "INSERT INTO STGSEGM.MENU_OPCIONES_PERM_USR(NB_USR_LOGIN, CVE_SIST, CVE_MENU_OPC, PERMISO) VALUES('ana','9','menu_ventas_d',6)")
        ' Ana holds right 4 on the option in system '7', and right 6 on it in system '9'.
        GiveUserOption("ana", "menu_ventas_d", 4)
        GiveUserOption("luis", "menu_ventas_d", 0)

        ' The user's right on the option (PERMISO) is the flag; rights in TAREAS read 0.
        Dim t As DataTable = CLS_PERMISOS.GetMenuOptionPermissionsTable("7", "menu_ventas_d")

        Assert.Equal("1,4,4", String.Join(",", t.Rows.Cast(Of DataRow)().Single().ItemArray))
        ' The PERMISO value 4 becomes flag index 4.
        Assert.Equal("4", Flags(CLS_PERMISOS.GetMenuOptionPermissions("7", "menu_ventas_d")))
        ' Luis's right of 0 sets no flag at all, not even flag 0.
        Assert.Equal("", Flags(CLS_PERMISOS.GetMenuOptionPermissions("luis", "7", "menu_ventas_d")))
        Assert.Equal("", Flags(CLS_PERMISOS.GetMenuOptionPermissions("9", "menu_ventas_d")))
    End Sub

    <Fact>
    Public Sub GetGlobalPermissions_TakesTheOptionsRightsOnlyWhenTheUserHasThem()
        NewMenuDatabase()
        GiveUserOption("ana", "3", 1)
        GiveUserOption("ana", "5", 4)

        ' Ana holds option '5', so her right 4 on it is used, replacing rather than adding to her
        ' menu_tareasN flag 3.
        Assert.Equal("4", Flags(CLS_PERMISOS.GetGlobalPermissions("7", "5")))
        ' Ana does not hold option '6', so the result falls back to her menu_tareasN rights, flag
        ' 3.
        Assert.Equal("3", Flags(CLS_PERMISOS.GetGlobalPermissions("7", "6")))
        Assert.Equal("3", Flags(CLS_PERMISOS.GetGlobalPermissions("7")))
    End Sub

End Class
