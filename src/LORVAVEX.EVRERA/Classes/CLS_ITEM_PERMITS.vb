' Reads and writes which items (menu options or report pages) each user group is allowed, and
' answers permission checks against a loaded list. The static getters build SQL text, run it
' through SqlHelper and turn the returned rows into CLS_ITEM_INFO entries. A CLS_ITEM_PERMITS
' instance holds those entries in Items, which the HasPermission overloads search. SavePermissions
' writes Items back for one group. Overloads without a connection string use
' [GLOBAL].CONFIG.PassConnectionString, and those without a login use [GLOBAL].gUsuario.Login.
Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
Public Class CLS_ITEM_PERMITS

#Region "Properties..."
    ''' <summary>
    ''' Stays Nothing until it is assigned. Both HasPermission overloads then return False, and
    ''' SavePermissions writes only the DELETE.
    ''' </summary>
    Public Property Items As List(Of CLS_ITEM_INFO)
#Region "CLS_ITEM_INFO class..."
    Public Class CLS_ITEM_INFO
        Public Property Type As String
        Public Property Code As String
        Public Property Description As String

        ''' <summary>
        ''' Only SavePermissions reads this flag. The HasPermission overloads ignore it, so an entry
        ''' with Permit False still counts as a match.
        ''' </summary>
        Public Property Permit As Boolean

        Public Property PageName As String
    End Class
#End Region
#End Region

#Region "Methods..."
    ''' <summary>
    ''' Matches on code alone, whatever the entry's Type. Both sides are trimmed and compared
    ''' without case, so an entry " mnu01 " matches "MNU01". A blank ItemCode or an empty list gives
    ''' False.
    ''' </summary>
    Public Function HasPermission(ItemCode As String)
        If Me.Items IsNot Nothing AndAlso Me.Items.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(ItemCode) Then
            Return Me.Items.Find(Function(item As CLS_ITEM_INFO) (Not String.IsNullOrWhiteSpace(item.Code)) AndAlso (item.Code.Trim().Equals(ItemCode.Trim(), StringComparison.OrdinalIgnoreCase))) IsNot Nothing
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Like the one-argument overload, but Type and Code must both match, each trimmed and compared
    ''' without case. An entry with a blank Type never matches here, even if its code does.
    ''' </summary>
    Public Function HasPermission(ItemType As String, ItemCode As String)
        If Me.Items IsNot Nothing AndAlso Me.Items.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(ItemType) AndAlso Not String.IsNullOrWhiteSpace(ItemCode) Then
            Return Me.Items.Find(Function(item As CLS_ITEM_INFO) (Not String.IsNullOrWhiteSpace(item.Type)) AndAlso _
                                                                 (Not String.IsNullOrWhiteSpace(item.Code)) AndAlso _
                                                                 (item.Type.Trim().Equals(ItemType.Trim(), StringComparison.OrdinalIgnoreCase)) AndAlso _
                                                                 (item.Code.Trim().Equals(ItemCode.Trim(), StringComparison.OrdinalIgnoreCase))) IsNot Nothing
        Else
            Return False
        End If
    End Function

    Public Function SavePermissions(GroupCode As String) As Integer
        ' Uses the connection string from global configuration.
        Return Me.SavePermissions(GroupCode, [GLOBAL].CONFIG.PassConnectionString)
    End Function
    ''' <summary>
    ''' Sends one batch: a comment line naming the group, a DELETE of the group's rows, then a single
    ''' multi-row INSERT of items with Permit set and a non-blank type and code. If none qualify, the
    ''' group is left with no rows. A blank group code runs nothing and returns 0.
    ''' </summary>
    Public Function SavePermissions(GroupCode As String, PassConnectionString As String) As Integer
        Try
            Dim sbQuery As System.Text.StringBuilder : Dim sbItems As System.Text.StringBuilder
            If Not String.IsNullOrWhiteSpace(GroupCode) Then
                sbQuery = New System.Text.StringBuilder()
                ' Carriage returns and line feeds in the group code become spaces, so the whole
                ' name stays on the single SQL comment line.
                sbQuery.AppendLine(String.Format("-- Save permissions for group: [{0}] --", GroupCode.Trim().Replace(vbCr, " ").Replace(vbLf, " ")))
                ' The DELETE is always sent for a non-blank group. Because it runs before the
                ' INSERT in the same batch, saving replaces the group's rows rather than adding to
                ' them.
                sbQuery.AppendLine("DELETE FROM ITEM_PERMITS WHERE [GROUP] = @GROUP")

                If Me.Items IsNot Nothing Then
                    If Me.Items.Count > 0 Then
                        sbItems = New System.Text.StringBuilder()
                        For Each itm In Me.Items
                            ' Items with Permit False, or with a blank type or code, are left out,
                            ' so after the DELETE they have no row.
                            If itm.Permit AndAlso Not String.IsNullOrWhiteSpace(itm.Type) AndAlso Not String.IsNullOrWhiteSpace(itm.Code) Then
                                ' A comma and line break go in front of every row except the
                                ' first. Two qualifying items therefore give "('G1','OPT','A'),",
                                ' a new line, then "('G1','OPT','B')".
                                If Not String.IsNullOrWhiteSpace(sbItems.ToString()) Then
                                    sbItems.AppendLine(",")
                                End If
                                ' Each value is trimmed and its single quotes are doubled before
                                ' it is placed in the literal. A type of O'P is written as 'O''P'.
                                sbItems.AppendFormat("('{0}','{1}','{2}')", GroupCode.Trim().Replace("'", "''"), itm.Type.Trim().Replace("'", "''"), itm.Code.Trim().Replace("'", "''"))
                            End If
                        Next

                        ' The INSERT header is only added when at least one row was built, because
                        ' an INSERT with an empty VALUES list would not parse.
                        If Not String.IsNullOrWhiteSpace(sbItems.ToString()) Then
                            sbQuery.AppendLine("INSERT INTO ITEM_PERMITS ( [GROUP], ITEM_TYPE, ITEM_CODE ) VALUES")
                            sbQuery.AppendLine(sbItems.ToString())
                        End If
                    End If
                End If

                ' Only the DELETE uses the @GROUP parameter, while the INSERT carries the group as
                ' a literal. The result is whatever SqlHelper.ExecuteNonQuery reports for the
                ' batch.
                Return SqlHelper.ExecuteNonQuery(sbQuery.ToString(), PassConnectionString, New SqlParameter("@GROUP", GroupCode.Trim()))
            End If
        Catch ex As Exception
            ' Only the caught exception's message is carried into the new exception.
            Throw New Exception(String.Format("Error saving permissions: {0}", ex.Message))
        End Try
    End Function

#Region "Base static methods..."
    Public Shared Function GetMenuOptionGroupPermissions(GroupCode As String) As List(Of CLS_ITEM_INFO)
        Return CLS_ITEM_PERMITS.GetMenuOptionGroupPermissions(GroupCode, [GLOBAL].CONFIG.PassConnectionString)
    End Function
    ''' <summary>
    ''' A Nothing group code is sent as an empty string. When no rows come back, the result is an
    ''' empty list, not Nothing.
    ''' </summary>
    Public Shared Function GetMenuOptionGroupPermissions(GroupCode As String, PassConnectionString As String) As List(Of CLS_ITEM_INFO)
        Try
            Dim items As New List(Of CLS_ITEM_INFO)
            Dim sbQuery As New System.Text.StringBuilder()
            sbQuery.AppendLine(String.Format("SELECT * FROM ITEM_PERMITS WHERE [GROUP] = '{0}'", If(GroupCode, String.Empty).Replace("'", "''")))

            Dim dtItems As DataTable = SqlHelper.ExecuteDatatable(sbQuery.ToString(), PassConnectionString)

            If dtItems IsNot Nothing Then
                If dtItems.Rows.Count > 0 Then
                    For Each drItem As DataRow In dtItems.Rows
                        Dim itm As New CLS_ITEM_INFO()
                        With itm
                            ' Every row read from ITEM_PERMITS is marked as permitted. Description
                            ' and PageName stay unset.
                            .Permit = True
                            ' A NULL column leaves the property as Nothing, where ToString on
                            ' DBNull would have given an empty string.
                            If Not IsDBNull(drItem("ITEM_TYPE")) Then .Type = drItem("ITEM_TYPE").ToString()
                            If Not IsDBNull(drItem("ITEM_CODE")) Then .Code = drItem("ITEM_CODE").ToString()
                        End With
                        items.Add(itm)
                    Next
                End If
            End If

            Return items
        Catch ex As Exception
            Throw New Exception(String.Format("Error getting menu option group permissions: {0}", ex.Message))
        End Try
    End Function
    Public Shared Function GetMenuOptionPermissions(ItemType As String, OptionKey As String) As CLS_ITEM_PERMITS
        Return CLS_ITEM_PERMITS.GetMenuOptionPermissions([GLOBAL].gUsuario.Login, ItemType, OptionKey)
    End Function
    Public Shared Function GetMenuOptionPermissions(UserLogin As String, ItemType As String, OptionKey As String) As CLS_ITEM_PERMITS
        Return CLS_ITEM_PERMITS.GetMenuOptionPermissions(UserLogin, ItemType, OptionKey, [GLOBAL].CONFIG.PassConnectionString)
    End Function
    ''' <summary>
    ''' Always returns an instance whose Items list is not Nothing, so HasPermission can be called
    ''' on it at once.
    ''' </summary>
    Public Shared Function GetMenuOptionPermissions(UserLogin As String, ItemType As String, OptionKey As String, PassConnectionString As String) As CLS_ITEM_PERMITS
        Try
            Dim itemPermits As New CLS_ITEM_PERMITS()
            itemPermits.Items = New List(Of CLS_ITEM_INFO)

            Dim dtItems As DataTable = CLS_ITEM_PERMITS.GetMenuOptionPermissionsTable(UserLogin, ItemType, OptionKey, PassConnectionString)

            If dtItems IsNot Nothing Then
                If dtItems.Rows.Count > 0 Then
                    ' Rows from both halves of the union are added the same way. GROUP,
                    ' GROUP_DESCRIPTION and ITEM_GROUP_CONFIG are dropped, and Permit stays False.
                    For Each drItem As DataRow In dtItems.Rows
                        Dim itm As New CLS_ITEM_INFO()
                        ' No DBNull check here: a NULL column becomes an empty string through
                        ' ToString, and the HasPermission overloads then treat that as blank.
                        itm.Type = drItem("ITEM_TYPE").ToString()
                        itm.Code = drItem("ITEM_CODE").ToString()
                        itemPermits.Items.Add(itm)
                    Next
                End If
            End If

            Return itemPermits
        Catch ex As Exception
            Throw New Exception(String.Format("Error getting menu option permissions: {0}", ex.Message))
        End Try
    End Function

    Public Shared Function GetMenuOptionPermissionsTable(ItemType As String, OptionKey As String) As DataTable
        Return CLS_ITEM_PERMITS.GetMenuOptionPermissionsTable([GLOBAL].gUsuario.Login, ItemType, OptionKey)
    End Function
    Public Shared Function GetMenuOptionPermissionsTable(UserLogin As String, ItemType As String, OptionKey As String) As DataTable
        Return CLS_ITEM_PERMITS.GetMenuOptionPermissionsTable(UserLogin, ItemType, OptionKey, [GLOBAL].CONFIG.PassConnectionString)
    End Function
    ''' <summary>
    ''' Returns rows for one item and one user, or an empty table. The item code is looked up from
    ''' the page name passed as OptionKey.
    ''' </summary>
    Public Shared Function GetMenuOptionPermissionsTable(UserLogin As String, ItemType As String, OptionKey As String, PassConnectionString As String) As DataTable
        Try
            Dim sbQuery As System.Text.StringBuilder = New System.Text.StringBuilder()
            ' The login and the other values are embedded as quoted literals with single quotes
            ' doubled. Declared lengths apply, so a login longer than 15 characters is cut to 15.
            sbQuery.AppendLine(String.Format("DECLARE @LOGINUSER VARCHAR(15) = '{0}' -- --------------------------------------------------------------------------------------------------------------------------------------------------------", If(UserLogin, String.Empty).Replace("'", "''")))
            sbQuery.AppendLine(String.Format("DECLARE @OPTNKEY VARCHAR(50) = '{0}' -- ---------- SUSTITUTIR VALOR PARA NOMBRE PÁGINA EN EL SISTEMA -------------------------------------", If(OptionKey, String.Empty).Replace("'", "''")))
            sbQuery.AppendLine(String.Format("DECLARE @ITMTYPE VARCHAR(3) = '{0}' -- --------------------------------------------------------------------------------------------------------------------------------------------------------", If(ItemType, String.Empty).Replace("'", "''")))
            sbQuery.AppendLine("DECLARE @OPTNITM VARCHAR(5) -- ----- OPCIÓN DEL SISTEMA PARA LA QUE SE QUIERE VERIFICAR LA CONFIGURACIÓN EN LA BASE DE DATOS --------------------------")
            ' Only item types 'OPT' and 'RPT' set @OPTNITM. For any other type it stays NULL, and
            ' under default null comparison the later equality tests on ITEM_CODE then match no
            ' rows.
            sbQuery.AppendLine("IF (@ITMTYPE = 'OPT') BEGIN SELECT @OPTNITM = [OPTN_ITM] FROM [MENU_OPTIONS] WHERE [OPTN_NM_MSTR_PAGE] = @OPTNKEY END -- --------------------------------------------------")
            sbQuery.AppendLine("ELSE IF (@ITMTYPE = 'RPT') BEGIN SELECT @OPTNITM = [ITEM] FROM [PRINT_ITEMS] WHERE [NAME_PAGE] = @OPTNKEY END -- ------------------------------------------------------------")
            ' First branch: the item's permit rows for each group the user belongs to, each tagged
            ' with 1 in ITEM_GROUP_CONFIG. A row only appears when the user's DLT_STTS reads
            ' 'FALSE' in any case.
            sbQuery.AppendLine("SELECT [IP].[ITEM_TYPE], [IP].[ITEM_CODE], [IP].[GROUP], [IG].[DSCRPTN] AS [GROUP_DESCRIPTION], 1 AS [ITEM_GROUP_CONFIG]")
            sbQuery.AppendLine("FROM [USERS] AS [U] INNER JOIN [USERS_GROUPS] AS [UG] WITH(NOLOCK) ON [U].[USR_LGN] = [UG].[USR_LGN] INNER JOIN [ITEM_PERMITS] AS [IP] WITH(NOLOCK) ON [UG].[CD] = [IP].[GROUP] INNER JOIN [ITEMS_GROUPS] AS [IG] WITH(NOLOCK) ON [IP].[GROUP] = [IG].[CODE]")
            sbQuery.AppendLine("WHERE [IP].[ITEM_CODE] = @OPTNITM AND [IP].[ITEM_TYPE] = @ITMTYPE AND UPPER([U].[DLT_STTS]) = 'FALSE' AND [U].[USR_LGN] = @LOGINUSER")
            sbQuery.AppendLine("UNION ALL")
            ' Second branch: every ITEMS_GROUPS row for the item, whatever the user. Its
            ' ITEM_GROUP_CONFIG comes from the table, and callers that read only type and code
            ' cannot tell the two branches apart.
            sbQuery.AppendLine("SELECT [IG].[ITEM_TYPE], [IG].[ITEM_CODE], [IG].[GROUP], [IG].[DSCRPTN] AS [GROUP_DESCRIPTION], [IG].[GROUP_CONFIG] AS [ITEM_GROUP_CONFIG] FROM [ITEMS_GROUPS] AS [IG]")
            sbQuery.AppendLine("WHERE [IG].[ITEM_TYPE] = @ITMTYPE AND [IG].[ITEM_CODE] = @OPTNITM")

            Return SqlHelper.ExecuteDatatable(sbQuery.ToString(), PassConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("Error getting menu option permissions table: {0}", ex.Message))
        End Try
    End Function
#End Region
#End Region

End Class
End Namespace
