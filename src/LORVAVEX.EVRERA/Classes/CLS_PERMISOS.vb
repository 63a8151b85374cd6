' Holds one set of numbered permission flags for a system, loads it from several permission
' tables, and writes it back by replacing the stored rows. Loaders build an instance whose flag
' indexes come from ID_PERM, PERMISO or menu option keys in query rows. Savers delete the rows for
' a user, position or group, then insert one row per True flag from 0 to 99. GetGlobalPermissions
' is the main entry point: it asks UseMenuOptionPermissions whether the login has per-option rows,
' then takes either the per-option query or the system-wide one. Shorter overloads fill in
' gUsuario.Login and CONFIG.PassConnectionString, and quoted text values pass through SqlText,
' which doubles single quotes.
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports ClosedXML
Imports ClosedXML.Excel
Imports System.Text
Namespace Classes
''' <summary>
''' Serializable, so an instance travels by .NET serialization with its flags, Sistema text and
''' system id together.
''' </summary>
<Serializable()> Public Class CLS_PERMISOS

    ''' <summary>
    ''' 101 flags with indexes 0 to 100. The savers persist only 0 to 99, while Copy copies all 101.
    ''' An index outside 0 to 100 throws IndexOutOfRangeException, which HasPermission turns into
    ''' False.
    ''' </summary>
    Private _PERMIT(100) As Boolean
    ''' <summary>
    ''' System reference as text. The id loaders store the numeric system id here, and
    ''' SaveMenuOptionPermission converts it back with CInt, so it must hold a number there. Save
    ''' and the other savers write it into CVE_SIST as it stands.
    ''' </summary>
    Private _SISTEMA As String
    ''' <summary>
    ''' Numeric system id from CLS_SISTEMA.GetSistemaId. Only the GetPermissions,
    ''' GetMenuOptionPermissions and GetMenuOptionGroupPermissions loaders set it, and Copy leaves
    ''' it at 0 in the new instance.
    ''' </summary>
    Private _IDSIST As Integer
    ''' <summary>
    ''' Default property, so perms(5) reads or writes flag 5 directly on the array.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As Boolean


        Get
            Item = _PERMIT(Index)
        End Get
        Set(value As Boolean)
            _PERMIT(Index) = value
        End Set
    End Property

    Public Property Sistema As String
        Get
            Return _SISTEMA
        End Get
        Set(value As String)
            _SISTEMA = value
        End Set
    End Property

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal. Nothing is
    ''' returned unchanged.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return Nothing
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Sets Sistema on this instance before saving, so the new system stays on the object after the
    ''' call.
    ''' </summary>
    Public Function Save(ByVal UserID As Integer, ByVal cSistema As String) As Integer
        _SISTEMA = cSistema
        Return Save(UserID)
    End Function

    ''' <summary>
    ''' Replaces the user's rows for Sistema with one DELETE, then one INSERT per True flag from 0
    ''' to 99. res ends as the count of the last statement run: with flags 3 and 7 set it is the
    ''' INSERT count for 7, and with no flags it is the number of rows deleted. Errors show a
    ''' message box and give 0.
    ''' </summary>
    Public Function Save(ByVal UserID As Integer) As Integer
        Dim i, res As Integer

        Try
            res = SqlHelper.ExecuteNonQuery("DELETE PERMISOS_USUARIOS WHERE CVE_SIST='" & SqlText(Me.Sistema) & "' AND USUARIO = " & UserID.ToString, CONFIG.CONN_STRING_PASS)
            For i = 0 To 99
                If Me.Item(i) = True Then
                    res = SqlHelper.ExecuteNonQuery("INSERT INTO PERMISOS_USUARIOS(USUARIO, CVE_SIST, PERMISO) VALUES(" & UserID.ToString & ",'" & SqlText(Me.Sistema) & "'," & i.ToString & ")", CONFIG.CONN_STRING_PASS)
                End If
            Next
            Return res

        Catch ex As Exception
            MessageBox.Show("No se puede salvar la informacion de permisos. " & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Removes the user's rows for every system, not only Sistema. On an error the message box
    ''' shows and the function falls through to its default result, 0.
    ''' </summary>
    Public Function DeleteByUser(ByVal UserId As Integer) As Integer
        Try
            Return SqlHelper.ExecuteNonQuery("DELETE FROM PERMISOS_USUARIOS WHERE USUARIO = " & UserId.ToString, CONFIG.CONN_STRING_PASS)

        Catch ex As Exception
            MessageBox.Show("No se puede borrar los permisos del usuario. " & ex.Message)

        End Try

    End Function
    ''' <summary>
    ''' Same delete-then-insert pattern as Save, against PERMISOS_PUESTOS keyed by position, with
    ''' the same result and error handling.
    ''' </summary>
    Public Function SetPermisosPuesto_(ByVal PuestoID As Integer) As Integer
        Dim i, res As Integer

        Try
            res = SqlHelper.ExecuteNonQuery("DELETE PERMISOS_PUESTOS WHERE CVE_SIST='" & SqlText(Me.Sistema) & "' AND PUESTO = " & PuestoID.ToString, CONFIG.CONN_STRING_PASS)
            For i = 0 To 99
                If Me.Item(i) = True Then
                    res = SqlHelper.ExecuteNonQuery("INSERT INTO PERMISOS_PUESTOS(PUESTO, CVE_SIST, PERMISO) VALUES(" & PuestoID.ToString & ",'" & SqlText(Me.Sistema) & "'," & i.ToString & ")", CONFIG.CONN_STRING_PASS)
                End If
            Next
            Return res

        Catch ex As Exception
            MessageBox.Show("No se puede salvar la informacion de permisos del perfil. " & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same pattern again, against PERMISOS_GRUPOS keyed by group.
    ''' </summary>
    Public Function SetPermGroup_(ByVal GroupID As Integer) As Integer
        'Salva los permisos asignados a este perfil, en particular, los permisos de este objeto
        Dim i, res As Integer

        Try
            res = SqlHelper.ExecuteNonQuery("DELETE PERMISOS_GRUPOS WHERE CVE_SIST='" & SqlText(Me.Sistema) & "' AND GRUPO = " & GroupID.ToString, CONFIG.CONN_STRING_PASS)
            For i = 0 To 99
                If Me.Item(i) = True Then
                    res = SqlHelper.ExecuteNonQuery("INSERT INTO PERMISOS_GRUPOS(GRUPO, CVE_SIST, PERMISO) VALUES(" & GroupID.ToString & ",'" & SqlText(Me.Sistema) & "'," & i.ToString & ")", CONFIG.CONN_STRING_PASS)
                End If
            Next
            Return res

        Catch ex As Exception
            MessageBox.Show("No se puede salvar la informacion de permisos del grupo. " & ex.Message)
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Builds a separate instance with the same Sistema and all 101 flags, so later changes to
    ''' either one do not affect the other. If anything throws, the message shows and the result is
    ''' Nothing.
    ''' </summary>
    Public Function Copy() As CLS_PERMISOS
        Dim n As CLS_PERMISOS = Nothing
        Dim i As Integer
        Try
            n = New CLS_PERMISOS
            n.Sistema = Me.Sistema
            For i = 0 To 100
                n(i) = Me(i)
            Next
            Copy = n
        Catch ex As Exception
            MessageBox.Show("No se han podido definir los permisos a copiar. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same as Save(UserID), but both statements run on the connection string the caller passes
    ''' instead of CONFIG.CONN_STRING_PASS.
    ''' </summary>
    Public Function SavePermisos(ByVal UserID As Integer, ConexionStringsP As String) As Integer
        Dim i, res As Integer

        Try
            res = SqlHelper.ExecuteNonQuery("DELETE PERMISOS_USUARIOS WHERE CVE_SIST='" & SqlText(Me.Sistema) & "' AND USUARIO = " & UserID.ToString, ConexionStringsP)
            For i = 0 To 99
                If Me.Item(i) = True Then
                    res = SqlHelper.ExecuteNonQuery("INSERT INTO PERMISOS_USUARIOS(USUARIO, CVE_SIST, PERMISO) VALUES(" & UserID.ToString & ",'" & SqlText(Me.Sistema) & "'," & i.ToString & ")", ConexionStringsP)
                End If
            Next
            Return res

        Catch ex As Exception
            MessageBox.Show("No se puede salvar la informacion de permisos. " & ex.Message)
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Returns False for any index outside 0 to 100, negatives included, by catching the array
    ''' error instead of letting it escape.
    ''' </summary>
    Public Function HasPermission(ByVal Permission As Integer) As Boolean
        Try
            Return Me.Item(Permission)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces the group's per-option rights in one batch. The system key comes from
    ''' CLS_SISTEMA.GetClaveSistema(CInt(Sistema)), so Sistema must hold the numeric id the loaders
    ''' store. A blank key skips the batch and returns 0. The result is what ExecuteNonQuery reports
    ''' for the whole batch, and any error, including a failed CInt, is rethrown with only its
    ''' message text.
    ''' </summary>
    Public Function SaveMenuOptionPermission(ByVal OptionKey As String, ByVal GroupCode As String) As Integer
        Try
            Dim systemCode As String = CLS_SISTEMA.GetClaveSistema(CInt(Sistema))
            Dim res As Integer = 0

            If Not String.IsNullOrWhiteSpace(systemCode) Then

                ' This first DELETE matches option and group only. The group's rows for this
                ' option in every system are removed, and the later INSERT adds rows for this
                ' system alone.
                Dim sql As New StringBuilder()
                sql.AppendFormat(
                    "DELETE FROM STGSEGM.MENU_OPCIONES_PERMISO WHERE CVE_MENU_OPC='{0}'{2}" &
                    " AND CON_CODE = '{1}';{2}",
                    SqlText(OptionKey),
                    SqlText(GroupCode),
                    Environment.NewLine)
                ' Drops the group's user rows in this system for users who have no USUARIO_SISTEMA
                ' link to a system with this key. The DELETE ... FROM alias dl lets the NOT EXISTS
                ' refer to the row being deleted.
                sql.AppendFormat(
                    "DELETE FROM STGSEGM.MENU_OPCIONES_PERM_USR" & Environment.NewLine &
                    " FROM STGSEGM.MENU_OPCIONES_PERM_USR dl" & Environment.NewLine &
                    " WHERE CON_CODE = '{0}'" & Environment.NewLine &
                    " AND CVE_SIST='{1}'" & Environment.NewLine &
                    " AND NOT EXISTS(" & Environment.NewLine &
                    " SELECT ID_USR" & Environment.NewLine &
                    " FROM STGSEGM.USUARIO_SISTEMA US" & Environment.NewLine &
                    " INNER JOIN STGSEGM.SISTEMA SIST ON SIST.ID_SIST = US.ID_SIST" & Environment.NewLine &
                    " WHERE US.ID_USR = dl.ID_USR" & Environment.NewLine &
                    " AND SIST.CVE_SIST = '{1}');",
                    SqlText(GroupCode),
                    SqlText(systemCode),
                    Environment.NewLine)
                ' @OptionKey is declared once so every generated SELECT row can refer to it.
                sql.AppendFormat(
                    "DECLARE @OptionKey VARCHAR(64) = '{0}';{2}",
                    SqlText(OptionKey),
                    SqlText(GroupCode),
                    Environment.NewLine)
                Dim permission As New StringBuilder()

                For i As Integer = 0 To 99
                    If Me.Item(i) Then
                        ' The text is non-empty only after a first SELECT, so UNION ALL goes
                        ' between rows and never before the first one.
                        If Not String.IsNullOrWhiteSpace(permission.ToString()) Then
                            permission.AppendFormat("    UNION ALL{0}", Environment.NewLine)
                        End If
                        ' The system code goes in as quoted text, like the group code. With flags 2
                        ' and 5 set this yields two SELECT rows joined by one UNION ALL, one row per
                        ' flag.
                        permission.AppendFormat(
                        "SELECT CAST('{0}' AS NVARCHAR(64)) AS CON_CODE, CAST('{1}' AS NVARCHAR(20)) AS CVE_SIST, @OptionKey AS CVE_MENU_OPC, CAST({2} AS INT) AS PERMISO",
                        SqlText(GroupCode),
                        SqlText(systemCode),
                        i.ToString())
                    End If
                Next

                ' With no True flag no INSERT is appended, and the batch only deletes.
                If Not String.IsNullOrWhiteSpace(permission.ToString()) Then
                    sql.AppendLine("INSERT INTO STGSEGM.MENU_OPCIONES_PERMISO(CON_CODE, CVE_SIST, CVE_MENU_OPC, PERMISO)")
                    sql.Append(permission.ToString())
                End If

                res = SqlHelper.ExecuteNonQuery(sql.ToString(), CONFIG.CONN_STRING_PASS)

            End If

            Return res

        Catch ex As Exception

            Throw New Exception(String.Format("No se puede salvar la informacion de permisos. {0}", ex.Message))

        End Try

    End Function

    ''' <summary>
    ''' Reads the TIPOS_PERMISO rows for one system id and CVE_PERM. Errors show a message box and
    ''' return Nothing.
    ''' </summary>
    Public Shared Function GetPermitById_(ByVal PermitId As Integer, nIDSIST As Integer) As DataTable

        Try
            Return SqlHelper.ExecuteDatatable("SELECT * FROM TIPOS_PERMISO WHERE ID_SIST = " & nIDSIST.ToString & " AND CVE_PERM = " & PermitId, CONFIG.CONN_STRING_PASS)

        Catch ex As Exception
            MessageBox.Show("No se puede leer la informacion de permisos del usuario. " & ex.Message)
            GetPermitById_ = Nothing
        End Try

    End Function

    ''' <summary>
    ''' No error handling here: database errors reach the caller.
    ''' </summary>
    Public Shared Function GetAllPermisosBySystem_(nIDSIST As Integer) As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT * FROM TIPOS_PERMISO WHERE ID_SIST = " & nIDSIST.ToString, CONFIG.CONN_STRING_PASS)
    End Function

    ''' <summary>
    ''' Joins the user's USUARIO_PERMISOS rows to TIPOS_PERMISO by ID_TIP_PERM and filters on ID_USR
    ''' only, so rows of all systems come back. Errors reach the caller.
    ''' </summary>
    Public Shared Function GetAllPermisosByUser_(nIDUSER As Integer) As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT USUARIO_PERMISOS.ID, TIPOS_PERMISO.CVE_PERM, TIPOS_PERMISO.NOMBRE FROM USUARIO_PERMISOS INNER JOIN TIPOS_PERMISO ON USUARIO_PERMISOS.ID_TIP_PERM = TIPOS_PERMISO.ID WHERE ID_USR = " & nIDUSER.ToString, CONFIG.CONN_STRING_PASS)
    End Function

    ''' <summary>
    ''' Merges the user, position and group flags into one instance. The loader only ever sets flags
    ''' to True, so the result is their union: user flag 3, position flag 7 and a group with 3 and 9
    ''' give flags 3, 7 and 9. A Nothing group list skips the group step.
    ''' </summary>
    Public Shared Function GetAllPerms_(ByVal nIDSIST As Integer, nIDUSER As Integer, ByVal PositionId As Integer, ByVal GroupId As Integer) As CLS_PERMISOS
        ' Retorna la instancia de permisos por sistema
        Dim n As New CLS_PERMISOS()
        ' GetAllPerms_FromTable_ swallows an error in any one query, so the other sources still
        ' load.
        GetAllPerms_FromTable_("SELECT * FROM USUARIO_PERMISOS WHERE ID_SIST = " & nIDSIST.ToString & " AND ID_USR = " & nIDUSER.ToString, nIDSIST, n)
        GetAllPerms_FromTable_("SELECT * FROM PUSS_PERMISOS WHERE ID_SIST = " & nIDSIST.ToString & " AND ID_PUES = " & PositionId, nIDSIST, n)
        Dim groupIds As List(Of Integer) = CLS_GROUP.GroupsIdsByUserId(nIDUSER)
        If groupIds IsNot Nothing Then
            For Each userGroupId As Integer In groupIds
                GetAllPerms_FromTable_("SELECT * FROM GRUPO_PERMISOS WHERE ID_SIST = " & nIDSIST.ToString & " AND ID_GRUP = " & userGroupId, nIDSIST, n)
            Next
        End If

        Return n
    End Function

    ''' <summary>
    ''' Single-source loader: it reads one table through GetPermisosFromTable, and errors reach the
    ''' caller. The two loaders below work the same way.
    ''' </summary>
    Public Shared Function GetPermisosByUserAndSystem_(nIDSIST As Integer, nIDUSER As Integer) As CLS_PERMISOS
        Dim sql As String = "SELECT * FROM USUARIO_PERMISOS WHERE ID_SIST = " & nIDSIST.ToString & " AND ID_USR = " & nIDUSER.ToString
        Return GetPermisosFromTable(sql, nIDSIST)
    End Function

    Public Shared Function GetPermisosByPuestoAndSystem_(nIDSIST As Integer, nID_PUES As Integer) As CLS_PERMISOS
        Dim sql As String = "SELECT * FROM PUSS_PERMISOS WHERE ID_SIST = " & nIDSIST.ToString & " AND ID_PUES = " & nID_PUES.ToString
        Return GetPermisosFromTable(sql, nIDSIST)
    End Function

    Public Shared Function GetPermByGroupAndSystem_(nIDSIST As Integer, GroupId As Integer) As CLS_PERMISOS
        Dim Sql As String = "SELECT * FROM GRUPO_PERMISOS WHERE ID_SIST = " & nIDSIST.ToString & " AND ID_GRUP = " & GroupId.ToString
        Return GetPermisosFromTable(Sql, nIDSIST)
    End Function

    ''' <summary>
    ''' Sets the flag named by each row's ID_PERM to True on a fresh instance whose Sistema is the
    ''' id as text. ID_PERM is converted implicitly to Integer, so a value over 100 throws out of
    ''' this method.
    ''' </summary>
    Private Shared Function GetPermisosFromTable(ByVal Sql As String, ByVal nIDSIST As Integer) As CLS_PERMISOS

        Dim t As DataTable = SqlHelper.ExecuteDatatable(Sql, CONFIG.CONN_STRING_PASS)
        Dim n As New CLS_PERMISOS
        Dim dr As DataRow

        n.Sistema = nIDSIST
        If t IsNot Nothing Then
            For Each dr In t.Rows
                n.Item(dr.Item("ID_PERM")) = True
            Next
        End If
        Return n

    End Function

    ''' <summary>
    ''' Like GetPermisosFromTable, but adds into the caller's instance. The empty Catch means a
    ''' failed query, or an ID_PERM out of range, ends this source quietly. Flags set before the
    ''' error stay.
    ''' </summary>
    Private Shared Sub GetAllPerms_FromTable_(ByVal Sql As String, ByVal nIDSIST As Integer, ByRef n As CLS_PERMISOS)
        Try
            Dim t As DataTable = SqlHelper.ExecuteDatatable(Sql, CONFIG.CONN_STRING_PASS)
            Dim dr As DataRow

            n.Sistema = nIDSIST
            If t IsNot Nothing Then
                For Each dr In t.Rows
                    n.Item(dr.Item("ID_PERM")) = True
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' With no option key the per-option check is skipped, so this overload always uses
    ''' GetPermissions.
    ''' </summary>
    Public Shared Function GetGlobalPermissions(ByVal SystemCode As String) As CLS_PERMISOS
        Return GetGlobalPermissions(gUsuario.Login, SystemCode, Nothing, CONFIG.PassConnectionString)
    End Function

    Public Shared Function GetGlobalPermissions(ByVal SystemCode As String,
                                                ByVal OptionKey As String) As CLS_PERMISOS
        Return GetGlobalPermissions(gUsuario.Login, SystemCode, OptionKey, CONFIG.PassConnectionString)
    End Function

    Public Shared Function GetGlobalPermissions(ByVal UserLogin As String,
                                                ByVal SystemCode As String,
                                                ByVal OptionKey As String) As CLS_PERMISOS
        Return GetGlobalPermissions(UserLogin, SystemCode, OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Picks the source: a non-blank OptionKey for which UseMenuOptionPermissions finds user rows
    ''' goes to GetMenuOptionPermissions, and anything else goes to GetPermissions. The result is
    ''' never Nothing, because an empty instance replaces a Nothing from the chosen loader.
    ''' </summary>
    Public Shared Function GetGlobalPermissions(ByVal UserLogin As String,
                                                ByVal SystemCode As String,
                                                ByVal OptionKey As String,
                                                ByVal PassConnectionString As String) As CLS_PERMISOS
        GetGlobalPermissions = Nothing
        If Not String.IsNullOrWhiteSpace(OptionKey) AndAlso
            UseMenuOptionPermissions(UserLogin, OptionKey, PassConnectionString) Then
            GetGlobalPermissions = GetMenuOptionPermissions(UserLogin, SystemCode, OptionKey, PassConnectionString)
        Else
            GetGlobalPermissions = GetPermissions(UserLogin, SystemCode, PassConnectionString)
        End If
        If GetGlobalPermissions Is Nothing Then GetGlobalPermissions = New CLS_PERMISOS
    End Function

    Public Shared Function GetPermissions(ByVal SystemCode As String) As CLS_PERMISOS
        Return GetPermissions(gUsuario.Login, SystemCode, CONFIG.PassConnectionString)
    End Function

    Public Shared Function GetPermissions(ByVal UserLogin As String,
                                          ByVal SystemCode As String) As CLS_PERMISOS
        Return GetPermissions(UserLogin, SystemCode, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Looks up the system id first. An unknown code (id 0 or less) returns an empty instance with
    ''' Sistema unset. Otherwise each row writes VALOR into flag ID_PERM by assignment, not OR, so a
    ''' later row for the same index wins. The trailing 0,0,0 row writes False to flag 0.
    ''' </summary>
    Public Shared Function GetPermissions(ByVal UserLogin As String,
                                          ByVal SystemCode As String,
                                          ByVal PassConnectionString As String) As CLS_PERMISOS
        GetPermissions = New CLS_PERMISOS()
        GetPermissions._IDSIST = CLS_SISTEMA.GetSistemaId(SystemCode, PassConnectionString)
        If GetPermissions._IDSIST > 0 Then
            ' Sistema gets the id as text, which is the form SaveMenuOptionPermission converts
            ' back with CInt.
            GetPermissions._SISTEMA = GetPermissions._IDSIST
            Dim t As DataTable = GetPermissionsTable(UserLogin, SystemCode, PassConnectionString)

            If t IsNot Nothing Then
                For Each dr As DataRow In t.Rows
                    GetPermissions.Item(dr.Item("ID_PERM")) = dr.Item("VALOR")
                Next
            End If
        End If

    End Function

    Public Shared Function GetPermissionsTable(ByVal SystemCode As String) As DataTable
        Return GetPermissionsTable(gUsuario.Login, SystemCode)
    End Function

    Public Shared Function GetPermissionsTable(ByVal UserLogin As String,
                                               ByVal SystemCode As String) As DataTable
        Return GetPermissionsTable(UserLogin, SystemCode, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' VALOR is forced to 0 when the user's row for the option belongs to the system named TAREAS,
    ''' and it is 0 when the user has no row. Otherwise it is the stored PERMISO. Only options of
    ''' SystemCode come back, systems named TAREAS are also left out by the WHERE, and a last row
    ''' 0,0,0 follows.
    ''' </summary>
    Public Shared Function GetPermissionsTable(ByVal UserLogin As String,
                                               ByVal SystemCode As String,
                                               ByVal PassConnectionString As String) As DataTable
        ' ID_SIST and ID_PERM are the text keys CVE_SIST and CVE_MENU_OPC cast to INT, so each
        ' menu option's key becomes the flag index that GetPermissions sets. Only options whose
        ' NB_MENU_OPC_KEY is menu_tareasN and whose TIPO_MENU_OPC is 1 are returned.
        Dim sql As New StringBuilder("WITH tSysModT AS(")
        sql.AppendLine()
        sql.AppendLine("  SELECT CVE_SIST FROM STGSEGM.SISTEMA WHERE NB_SIST = 'TAREAS'" & Environment.NewLine &
                       ")" & Environment.NewLine &
                       "SELECT CAST(MENU.CVE_SIST AS INT) AS ID_SIST, CAST(MENU.CVE_MENU_OPC AS INT) AS ID_PERM," & Environment.NewLine &
                       "CAST( CASE WHEN TareasPermT.CVE_SIST IN (SELECT SistModT.CVE_SIST FROM tSysModT as SistModT) THEN 0" & Environment.NewLine &
                       "ELSE ISNULL(PERM_USR.PERMISO,0) END AS BIT) AS VALOR" & Environment.NewLine &
                       "FROM STGSEGM.MENU_OPCIONES AS MENU")
        ' The login is matched on ID_USR_WIN for the value row. For the TAREAS check it is matched
        ' on NB_USR_LOGIN, with no filter on system.
        sql.AppendFormat("LEFT JOIN STGSEGM.MENU_OPCIONES_PERM_USR AS PERM_USR ON PERM_USR.CVE_MENU_OPC = MENU.CVE_MENU_OPC AND PERM_USR.CVE_SIST = MENU.CVE_SIST AND PERM_USR.ID_USR_WIN='{0}'{1}" &
                         "LEFT JOIN STGSEGM.MENU_OPCIONES_PERM_USR AS TareasPermT ON TareasPermT.CVE_MENU_OPC = MENU.CVE_MENU_OPC AND TareasPermT.NB_USR_LOGIN='{0}'{1}", SqlText(UserLogin), Environment.NewLine)
        sql.AppendLine("WHERE MENU.NB_MENU_OPC_KEY = 'menu_tareasN' AND MENU.TIPO_MENU_OPC = 1" & Environment.NewLine &
                       "AND MENU.CVE_SIST NOT IN (SELECT SistModT.CVE_SIST FROM tSysModT as SistModT)")
        sql.AppendFormat("AND MENU.CVE_SIST = '{0}'{1}", SqlText(SystemCode), Environment.NewLine)
        sql.AppendLine("UNION SELECT 0,0,0")
        sql.AppendLine("")
        sql.AppendLine("")
        sql.AppendLine("")
        sql.AppendLine("")
        sql.AppendLine("")
        sql.AppendLine("")
        sql.AppendLine("")
        GetPermissionsTable = SqlHelper.ExecuteDatatable(sql.ToString(), PassConnectionString)

    End Function

    Public Shared Function GetMenuOptionPermissions(ByVal SystemCode As String,
                                                    ByVal OptionKey As String) As CLS_PERMISOS
        Return GetMenuOptionPermissions(gUsuario.Login, SystemCode, OptionKey)
    End Function

    Public Shared Function GetMenuOptionPermissions(ByVal UserLogin As String,
                                                    ByVal SystemCode As String,
                                                    ByVal OptionKey As String) As CLS_PERMISOS
        Return GetMenuOptionPermissions(UserLogin, SystemCode, OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Same flow as GetPermissions, but rows come from GetMenuOptionPermissionsTable, where ID_PERM
    ''' is the permission number and VALOR is the stored number or 0. VALOR converts to Boolean,
    ''' with non-zero as True. Example: rows with PERMISO 4 and 9 set flags 4 and 9 to True; with no
    ''' rights, the single ID_PERM 0 row sets flag 0 to False.
    ''' </summary>
    Public Shared Function GetMenuOptionPermissions(ByVal UserLogin As String,
                                                    ByVal SystemCode As String,
                                                    ByVal OptionKey As String,
                                                    ByVal PassConnectionString As String) As CLS_PERMISOS
        GetMenuOptionPermissions = New CLS_PERMISOS()
        GetMenuOptionPermissions._IDSIST = CLS_SISTEMA.GetSistemaId(SystemCode, PassConnectionString)
        If GetMenuOptionPermissions._IDSIST > 0 Then
            GetMenuOptionPermissions._SISTEMA = GetMenuOptionPermissions._IDSIST
            Dim t As DataTable = GetMenuOptionPermissionsTable(UserLogin, SystemCode, OptionKey, PassConnectionString)

            If t IsNot Nothing Then
                For Each dr As DataRow In t.Rows
                    GetMenuOptionPermissions.Item(dr.Item("ID_PERM")) = dr.Item("VALOR")
                Next
            End If
        End If

    End Function

    ''' <summary>
    ''' With no As clause, these overloads return an Object that holds the DataTable.
    ''' </summary>
    Public Shared Function GetMenuOptionPermissionsTable(ByVal SystemCode As String,
                                                         ByVal OptionKey As String)
        Return GetMenuOptionPermissionsTable(gUsuario.Login, SystemCode, OptionKey)
    End Function

    Public Shared Function GetMenuOptionPermissionsTable(ByVal UserLogin As String, ByVal SystemCode As String, ByVal OptionKey As String)
        GetMenuOptionPermissionsTable = GetMenuOptionPermissionsTable(UserLogin, SystemCode, OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' The rows carry the rights (PERMISO, given as ID_PERM) that the user holds on the option in the
    ''' system asked for (@SystemCode), or one row with ID_PERM 0 when there is none. Among the CASE
    ''' conditions, VALOR is 0 when the user has no non-zero row for this option in that system, or
    ''' when the system is TAREAS. Otherwise it is the user's PERMISO.
    ''' </summary>
    Public Shared Function GetMenuOptionPermissionsTable(ByVal UserLogin As String,
                                                         ByVal SystemCode As String,
                                                         ByVal OptionKey As String,
                                                         ByVal PassConnectionString As String)
        ' Errors are rethrown as a new Exception that carries only the message text.
        Try

            Dim sql As New StringBuilder()

            ' The three values are set once as T-SQL variables, which the later subqueries reuse.
            sql.AppendLine(String.Format("DECLARE @UserLogin VARCHAR(64) = '{0}';", SqlText(UserLogin)))
            sql.AppendLine(String.Format("DECLARE @SystemCode VARCHAR(64) = '{0}';", SqlText(SystemCode)))
            sql.AppendLine(String.Format("DECLARE @OptionKey VARCHAR(64) = '{0}';", SqlText(OptionKey)))
            sql.AppendLine("WITH tSysModT AS(")
            sql.AppendLine("  SELECT CVE_SIST FROM STGSEGM.SISTEMA WHERE NB_SIST = 'TAREAS'")
            sql.AppendLine(")")
            ' ID_PERM is BIGINT here, and the loader narrows it to an Integer index.
            sql.AppendLine("SELECT CAST(sist.ID_SIST AS INT) AS ID_SIST" & Environment.NewLine &
                           "  ,CAST(ISNULL(mp.PERMISO, 0) AS BIGINT) AS ID_PERM" & Environment.NewLine &
                           "  ,CASE WHEN dl.CVE_MENU_OPC IS NULL OR ui.CVE_SIST IS NOT NULL OR sist.CVE_SIST IN (SELECT SistModT.CVE_SIST FROM tSysModT as SistModT) THEN 0" & Environment.NewLine &
                           "  ELSE mp.PERMISO END AS VALOR")
            ' sist is joined on 1=1, which pairs the option with every system. The WHERE then
            ' keeps only @SystemCode.
            sql.AppendLine("  FROM STGSEGM.MENU_OPCIONES mop" & Environment.NewLine &
                           "  LEFT JOIN (SELECT ID_SIST, CVE_SIST FROM STGSEGM.SISTEMA) sist ON 1=1")
            ' mp takes the user's rows for all options, minus this option's rows whose PERMISO is
            ' 0. Joined on option and system, it gives one output row per remaining PERMISO.
            sql.AppendLine("  LEFT JOIN(" & Environment.NewLine &
                           "  SELECT CVE_SIST, CVE_MENU_OPC, PERMISO FROM STGSEGM.MENU_OPCIONES_PERM_USR AS mopu WHERE mopu.NB_USR_LOGIN = @UserLogin" & Environment.NewLine &
                           "  EXCEPT" & Environment.NewLine &
                           "  SELECT mopb.CVE_SIST, mopb.CVE_MENU_OPC, mopb.PERMISO FROM STGSEGM.MENU_OPCIONES_PERM_USR AS mopb WHERE mopb.NB_USR_LOGIN = @UserLogin AND mopb.CVE_MENU_OPC=@OptionKey AND mopb.PERMISO=0" & Environment.NewLine &
                           "  ) mp ON mop.CVE_MENU_OPC = mp.CVE_MENU_OPC AND sist.CVE_SIST = mp.CVE_SIST")
            ' dl is the same set limited to this option. When nothing matches, VALOR is 0.
            sql.AppendLine("  LEFT JOIN(" & Environment.NewLine &
                           "  SELECT CVE_SIST, CVE_MENU_OPC, PERMISO FROM STGSEGM.MENU_OPCIONES_PERM_USR AS mopu WHERE mopu.NB_USR_LOGIN = @UserLogin AND mopu.CVE_MENU_OPC=@OptionKey" & Environment.NewLine &
                           "  EXCEPT" & Environment.NewLine &
                           "  SELECT mopb.CVE_SIST, mopb.CVE_MENU_OPC, mopb.PERMISO FROM STGSEGM.MENU_OPCIONES_PERM_USR AS mopb WHERE mopb.NB_USR_LOGIN = @UserLogin AND mopb.CVE_MENU_OPC=@OptionKey AND mopb.PERMISO=0" & Environment.NewLine &
                           "  ) dl ON mop.CVE_MENU_OPC = dl.CVE_MENU_OPC AND sist.CVE_SIST = dl.CVE_SIST")
            ' ui yields 'SIGEQ' only for system code SIGEQ or SIGE, one of two option keys, and a
            ' login outside a fixed list. It can match only the system SIGEQ, where it forces
            ' VALOR to 0.
            sql.AppendLine("  LEFT JOIN(" & Environment.NewLine &
                           "  SELECT 'SIGEQ' as CVE_SIST WHERE @SystemCode IN ('SIGEQ', 'SIGE') AND @OptionKey IN ('menu_smq_d', 'sigq_p_s') AND @UserLogin NOT IN ('usuario.uno','usuario.dos','usuario.tres','usuario.cuatro')" & Environment.NewLine &
                           "  ) ui ON sist.CVE_SIST = ui.CVE_SIST AND ui.CVE_SIST IN ('SIGEQ', 'SIGE')")
            sql.AppendLine("")
            sql.AppendLine("  LEFT JOIN STGSEGM.SISTEMA_PERSONAL AS sp ON sp.ID_USR = NULL AND sp.ID_SIST = sist.ID_SIST" & Environment.NewLine &
                           "  LEFT JOIN STGSEGM.DATOS_LBR_USR AS clbr ON clbr.ID_INF = sp.ID_INF AND clbr.ID_USR = sp.ID_USR")
            ' The option must have TIPO_MENU_OPC 1, the same filter UseMenuOptionPermissions
            ' applies.
            sql.AppendLine("  WHERE mop.CVE_MENU_OPC = @OptionKey AND mop.TIPO_MENU_OPC = 1 AND sist.CVE_SIST = @SystemCode")

            GetMenuOptionPermissionsTable = SqlHelper.ExecuteDatatable(sql.ToString(), PassConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("No se puede leer la informacion de permisos. {0}", ex.Message))
        End Try
    End Function

    Public Shared Function GetMenuOptionGroupPermissions(ByVal GroupCode As String,
                                                         ByVal SystemCode As String) As CLS_PERMISOS
        Return GetMenuOptionGroupPermissions(GroupCode, SystemCode, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Reads the rows that SaveMenuOptionPermission writes, for every option, by group code and
    ''' system code as text, not by id. Each PERMISO row sets its flag to True. An unknown system
    ''' gives an empty instance, and errors are rethrown with the message wrapped.
    ''' </summary>
    Public Shared Function GetMenuOptionGroupPermissions(ByVal GroupCode As String,
                                                         ByVal SystemCode As String,
                                                         ByVal PassConnectionString As String) As CLS_PERMISOS
        Try
            GetMenuOptionGroupPermissions = New CLS_PERMISOS()
            GetMenuOptionGroupPermissions._IDSIST = CLS_SISTEMA.GetSistemaId(SystemCode, PassConnectionString)
            If GetMenuOptionGroupPermissions._IDSIST > 0 Then
                GetMenuOptionGroupPermissions._SISTEMA = GetMenuOptionGroupPermissions._IDSIST
                Dim sql As New StringBuilder()
                sql.AppendFormat("SELECT * FROM STGSEGM.MENU_OPCIONES_PERMISO WHERE CON_CODE = '{0}' AND CVE_SIST='{1}'", SqlText(GroupCode), SqlText(SystemCode))
                Dim t As DataTable = SqlHelper.ExecuteDatatable(sql.ToString(), PassConnectionString)

                If t IsNot Nothing Then
                    For Each dr As DataRow In t.Rows
                        ' PERMISO is the flag index, so a value over 100 throws here and is
                        ' rethrown with its message wrapped.
                        GetMenuOptionGroupPermissions.Item(dr.Item("PERMISO")) = True
                    Next
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("No se puede leer la informacion de permisos. {0}", ex.Message))
        End Try

    End Function

    Public Shared Function UseMenuOptionPermissions(ByVal OptionKey As String) As Boolean
        Return UseMenuOptionPermissions(gUsuario.Login, OptionKey)
    End Function

    Public Shared Function UseMenuOptionPermissions(ByVal UserLogin As String, ByVal OptionKey As String) As Boolean
        Return UseMenuOptionPermissions(UserLogin, OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' True when the login has any row for the option in a system other than TAREAS, whatever the
    ''' system and whatever the PERMISO, so rows with 0 count too. The first ID_SIST found converts
    ''' to Boolean, so an id of 0 reads as False, and a Nothing result converts to False.
    ''' </summary>
    Public Shared Function UseMenuOptionPermissions(ByVal UserLogin As String,
                                                         ByVal OptionKey As String,
                                                         ByVal PassConnectionString As String) As Boolean
        Try
            Dim sql As New StringBuilder()
            sql.AppendLine(String.Format("DECLARE @UserLogin VARCHAR(64) = '{0}';", SqlText(UserLogin)))
            sql.AppendLine(String.Format("DECLARE @OptionKey VARCHAR(64) = '{0}';", SqlText(OptionKey)))
            sql.AppendLine("WITH tSysModT AS(")
            sql.AppendLine("  SELECT CVE_SIST FROM STGSEGM.SISTEMA WHERE NB_SIST = 'TAREAS'")
            sql.AppendLine(")")
            sql.AppendLine("SELECT TOP(1) CAST(sist.ID_SIST AS INT) AS ID_SIST")
            sql.AppendLine("  FROM STGSEGM.MENU_OPCIONES mop")
            ' The 1=1 join pairs the option with every system, and the inner join below keeps only
            ' pairs that have a user row.
            sql.AppendLine("  LEFT JOIN (SELECT ID_SIST, CVE_SIST FROM STGSEGM.SISTEMA) sist ON 1=1")
            sql.AppendLine("  JOIN STGSEGM.MENU_OPCIONES_PERM_USR mopu ON mop.CVE_MENU_OPC = mopu.CVE_MENU_OPC AND sist.CVE_SIST = mopu.CVE_SIST")
            sql.AppendLine("  WHERE mopu.NB_USR_LOGIN = @UserLogin AND mopu.CVE_MENU_OPC=@OptionKey AND mop.TIPO_MENU_OPC = 1")
            sql.AppendLine("  AND sist.CVE_SIST NOT IN (SELECT SistModT.CVE_SIST FROM tSysModT as SistModT)")
            sql.AppendLine("")
            UseMenuOptionPermissions = SqlHelper.ExecuteScalar(sql.ToString(), PassConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("No se puede leer la informacion de permisos. {0}", ex.Message))
        End Try
    End Function

    Public Shared Function GetMenuOptionGroups(ByVal OptionKey As String)
        GetMenuOptionGroups = GetMenuOptionGroups(OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Lists the distinct group codes that hold rows for the option in any system. The result is an
    ''' Object holding the DataTable.
    ''' </summary>
    Public Shared Function GetMenuOptionGroups(ByVal OptionKey As String, ByVal PassConnectionString As String)
        Try
            Dim sql As New StringBuilder()
            sql.AppendFormat("SELECT DISTINCT CON_CODE FROM STGSEGM.MENU_OPCIONES_PERMISO WHERE CVE_MENU_OPC='{0}'", SqlText(OptionKey))
            GetMenuOptionGroups = SqlHelper.ExecuteDatatable(sql.ToString(), PassConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("No se puede leer la informacion de permisos. {0}", ex.Message))
        End Try
    End Function

    Public Shared Sub ClearMenuOptionGroups(ByVal OptionKey As String)
        ClearMenuOptionGroups(OptionKey, CONFIG.PassConnectionString)
    End Sub

    ''' <summary>
    ''' Deletes every group's rows for the option across all systems. The DELETE runs through
    ''' ExecuteDatatable, and its result is discarded.
    ''' </summary>
    Public Shared Sub ClearMenuOptionGroups(ByVal OptionKey As String, ByVal PassConnectionString As String)
        Try
            SqlHelper.ExecuteDatatable(String.Format("DELETE FROM  STGSEGM.MENU_OPCIONES_PERMISO WHERE CVE_MENU_OPC='{0}'", SqlText(OptionKey)), PassConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("No se puede eliminar la informacion de permisos. {0}", ex.Message))
        End Try
    End Sub

End Class

End Namespace
