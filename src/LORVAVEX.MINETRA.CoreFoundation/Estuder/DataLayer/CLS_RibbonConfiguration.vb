Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Estuder.DataLayer
    ''' <summary>
    ''' The ribbon tree (table RIBBON_CONFIGURATION): ItemType 0 pages, 1 groups (ParentId a page), 2 items (ParentId a
    ''' group, MenuOptionId a FILE01 menu option, whose name is its short description DescCt01).
    ''' </summary>
    Public Class CLS_RibbonConfiguration
        Private Const Columns As String = "Id, ParentId, Description, MenuOptionId, [Order], ItemType, ProgramCode"

        Public Property ConnectionString As String

        Public Sub New()
            If [GLOBAL].CONFIG IsNot Nothing Then ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
        End Sub

        Public Function GetSimpleTable() As DataTable
            Return SqlHelper.ExecuteDatatable("SELECT " & Columns & " FROM RIBBON_CONFIGURATION ORDER BY ItemType, ParentId, [Order], Id", ConnectionString)
        End Function

        ''' <summary>
        ''' Menu options (Id, DescCt01) that no ribbon item points to.
        ''' </summary>
        Public Function GetUnassignedOptionMenu() As DataTable
            Return SqlHelper.ExecuteDatatable("SELECT Id, DescCt01 FROM FILE01 WHERE Id NOT IN (SELECT MenuOptionId FROM RIBBON_CONFIGURATION WHERE ItemType = 2) ORDER BY Id", ConnectionString)
        End Function

        ''' <summary>
        ''' Menu options: the id in the first column, the name in the second.
        ''' </summary>
        Public Function GetOptionMenu() As DataTable
            Return SqlHelper.ExecuteDatatable("SELECT Id, DescCt01 FROM FILE01 ORDER BY Id", ConnectionString)
        End Function

        ''' <summary>
        ''' The id of the program's menu option with the name, 0 when there is none.
        ''' </summary>
        Public Function GetOptionMenu(MenuOption As String, ProgramCode As String) As Integer
            Return ToInteger(SqlHelper.ExecuteScalar("SELECT Id FROM FILE01 WHERE DescCt01 = @MenuOption AND ProgramCode = @ProgramCode", ConnectionString,
                                                     Text("@MenuOption", MenuOption), Text("@ProgramCode", ProgramCode)))
        End Function

        Public Function PageAlreadyExists(PageName As String) As Boolean
            Return ToInteger(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM RIBBON_CONFIGURATION WHERE ItemType = 0 AND Description = @PageName", ConnectionString, Text("@PageName", PageName))) > 0
        End Function

        Public Function InsertParent(Info As CLS_RibbonConfigurationInfo) As Integer
            Return Insert(Info)
        End Function

        Public Function InsertChild(Info As CLS_RibbonConfigurationInfo) As Integer
            Return Insert(Info)
        End Function

        Public Function UpdateParent(Info As CLS_RibbonConfigurationInfo) As Integer
            Return Update(Info)
        End Function

        Public Function UpdateChild(Info As CLS_RibbonConfigurationInfo) As Integer
            Return Update(Info)
        End Function

        ''' <summary>
        ''' The groups of the page with their items, one row per item (a group without items gives one row with
        ''' empty item columns), in group and item order. A ProgramCode of Nothing matches a page of any program.
        ''' </summary>
        Public Function GetPageConfiguration(PageName As String, ProgramCode As String) As DataTable
            Dim Sql As String =
                "SELECT P.Id AS PageId, G.Id AS GroupId, G.Description AS GroupName, G.[Order] AS GroupOrder, " &
                "I.Id AS ItemId, I.Description AS ItemName, I.MenuOptionId, I.[Order] AS ItemOrder " &
                "FROM RIBBON_CONFIGURATION P INNER JOIN RIBBON_CONFIGURATION G ON G.ParentId = P.Id AND G.ItemType = 1 " &
                "LEFT JOIN RIBBON_CONFIGURATION I ON I.ParentId = G.Id AND I.ItemType = 2 " &
                "WHERE P.ItemType = 0 AND P.Description = @PageName AND (@ProgramCode IS NULL OR P.ProgramCode = @ProgramCode) " &
                "ORDER BY G.[Order], G.Id, I.[Order], I.Id"
            Return SqlHelper.ExecuteDatatable(Sql, ConnectionString, Text("@PageName", PageName), Text("@ProgramCode", ProgramCode))
        End Function

        ''' <summary>
        ''' The id of the element with the program code (Nothing matches Nothing), type, name and parent; 0 when there is none.
        ''' </summary>
        Public Function RibbonGetElementId(ProgramCode As String, ItemType As Integer, Descripcion As String, ParentId As Integer) As Integer
            Return ToInteger(SqlHelper.ExecuteScalar("SELECT Id FROM RIBBON_CONFIGURATION WHERE ISNULL(ProgramCode, '') = ISNULL(@ProgramCode, '') AND ItemType = @ItemType AND Description = @Description AND ParentId = @ParentId",
                                                     ConnectionString, Text("@ProgramCode", ProgramCode), New SqlParameter("@ItemType", ItemType),
                                                     Text("@Description", Descripcion), New SqlParameter("@ParentId", ParentId)))
        End Function

        ''' <summary>
        ''' The value of one column of the element; FieldName is a column name (CLS_RibbonConfigurationInfo.FieldName).
        ''' </summary>
        Public Function RibbonGetFieldValue(Id As Integer, FieldName As String) As Object
            Return SqlHelper.ExecuteScalar("SELECT [" & FieldName.Replace("]", "]]") & "] FROM RIBBON_CONFIGURATION WHERE Id = @Id", ConnectionString, New SqlParameter("@Id", Id))
        End Function

        Public Sub RibbonUpdateOrder(Id As Integer, Order As Integer)
            SqlHelper.ExecuteNonQuery("UPDATE RIBBON_CONFIGURATION SET [Order] = @Order WHERE Id = @Id", ConnectionString, New SqlParameter("@Order", Order), New SqlParameter("@Id", Id))
        End Sub

        ''' <summary>
        ''' Deletes the page's groups that hold no items.
        ''' </summary>
        Public Sub RibbonRemoveEmptyGroups(PageId As Integer)
            SqlHelper.ExecuteNonQuery("DELETE FROM RIBBON_CONFIGURATION WHERE ItemType = 1 AND ParentId = @PageId AND Id NOT IN (SELECT ParentId FROM RIBBON_CONFIGURATION WHERE ItemType = 2)",
                                      ConnectionString, New SqlParameter("@PageId", PageId))
        End Sub

        ''' <summary>
        ''' Deletes the group's items whose name is not in the list; a Nothing or empty list deletes them all.
        ''' </summary>
        Public Sub RibbonRemoveMissingItems(GroupId As Integer, CurrentOptionsList As List(Of String))
            Dim Values As New List(Of SqlParameter) From {New SqlParameter("@GroupId", GroupId)}
            Dim Sql As String = "DELETE FROM RIBBON_CONFIGURATION WHERE ItemType = 2 AND ParentId = @GroupId"
            If CurrentOptionsList IsNot Nothing AndAlso CurrentOptionsList.Count > 0 Then
                Dim Names As New List(Of String)
                For i As Integer = 0 To CurrentOptionsList.Count - 1
                    Names.Add("@Name" & i)
                    Values.Add(Text("@Name" & i, CurrentOptionsList(i)))
                Next
                Sql &= " AND Description NOT IN (" & String.Join(", ", Names) & ")"
            End If
            SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Values.ToArray())
        End Sub

        ''' <summary>
        ''' Gives the page's groups the program code.
        ''' </summary>
        Public Sub RibbonFixGroupProgramCode(PageId As Integer, ProgramCode As String)
            SqlHelper.ExecuteNonQuery("UPDATE RIBBON_CONFIGURATION SET ProgramCode = @ProgramCode WHERE ItemType = 1 AND ParentId = @PageId",
                                      ConnectionString, Text("@ProgramCode", ProgramCode), New SqlParameter("@PageId", PageId))
        End Sub

        ''' <summary>
        ''' Nothing when no element has the id.
        ''' </summary>
        Public Function RibbonGetElementById(Id As Integer) As CLS_RibbonConfigurationInfo
            Dim Table = SqlHelper.ExecuteDatatable("SELECT " & Columns & " FROM RIBBON_CONFIGURATION WHERE Id = @Id", ConnectionString, New SqlParameter("@Id", Id))
            If Table.Rows.Count = 0 Then Return Nothing
            Dim Row = Table.Rows(0)
            Return New CLS_RibbonConfigurationInfo With {
                .Id = CInt(Row(CLS_RibbonConfigurationInfo.FieldName.Id)),
                .ParentId = ToInteger(Row(CLS_RibbonConfigurationInfo.FieldName.ParentId)),
                .Descripcion = If(IsDBNull(Row(CLS_RibbonConfigurationInfo.FieldName.Description)), Nothing, CStr(Row(CLS_RibbonConfigurationInfo.FieldName.Description))),
                .MenuOptionId = ToInteger(Row(CLS_RibbonConfigurationInfo.FieldName.MenuOptionId)),
                .Order = ToInteger(Row(CLS_RibbonConfigurationInfo.FieldName.Order)),
                .ItemType = ToInteger(Row(CLS_RibbonConfigurationInfo.FieldName.ItemType)),
                .ProgramCode = If(IsDBNull(Row(CLS_RibbonConfigurationInfo.FieldName.ProgramCode)), Nothing, CStr(Row(CLS_RibbonConfigurationInfo.FieldName.ProgramCode)))}
        End Function

        ''' <summary>
        ''' The program code of the element; Nothing when there is no such element or it has none.
        ''' </summary>
        Public Function FindProgramCodeItem(ItemId As Integer) As String
            Dim Value = SqlHelper.ExecuteScalar("SELECT ProgramCode FROM RIBBON_CONFIGURATION WHERE Id = @Id", ConnectionString, New SqlParameter("@Id", ItemId))
            Return If(Value Is Nothing OrElse IsDBNull(Value), Nothing, CStr(Value))
        End Function

        Public Sub RibbonRemoveItems(ListItems As List(Of Integer))
            RibbonRemoveItems(Nothing, ListItems)
        End Sub

        ''' <summary>
        ''' Deletes the elements with the ids; with a program code, only those of that program.
        ''' </summary>
        Public Sub RibbonRemoveItems(ProgramCode As String, ListItems As List(Of Integer))
            Dim Values As New List(Of SqlParameter) From {Text("@ProgramCode", ProgramCode)}
            Dim Ids As New List(Of String)
            For i As Integer = 0 To ListItems.Count - 1
                Ids.Add("@Id" & i)
                Values.Add(New SqlParameter("@Id" & i, ListItems(i)))
            Next
            SqlHelper.ExecuteNonQuery("DELETE FROM RIBBON_CONFIGURATION WHERE (@ProgramCode IS NULL OR ProgramCode = @ProgramCode) AND Id IN (" & String.Join(", ", Ids) & ")",
                                      ConnectionString, Values.ToArray())
        End Sub

        ''' <summary>
        ''' Deletes the groups that hold no items, then the pages that hold no groups.
        ''' </summary>
        Public Sub RibbonRemoveEmtyPagesAndGroups()
            SqlHelper.ExecuteNonQuery("DELETE FROM RIBBON_CONFIGURATION WHERE ItemType = 1 AND Id NOT IN (SELECT ParentId FROM RIBBON_CONFIGURATION WHERE ItemType = 2)", ConnectionString)
            SqlHelper.ExecuteNonQuery("DELETE FROM RIBBON_CONFIGURATION WHERE ItemType = 0 AND Id NOT IN (SELECT ParentId FROM RIBBON_CONFIGURATION WHERE ItemType = 1)", ConnectionString)
        End Sub

        Private Function Insert(Info As CLS_RibbonConfigurationInfo) As Integer
            Return CInt(SqlHelper.ExecuteScalar("INSERT INTO RIBBON_CONFIGURATION (ParentId, Description, MenuOptionId, [Order], ItemType, ProgramCode) VALUES (@ParentId, @Description, @MenuOptionId, @Order, @ItemType, @ProgramCode); SELECT SCOPE_IDENTITY()",
                                                ConnectionString, Parameters(Info)))
        End Function

        Private Function Update(Info As CLS_RibbonConfigurationInfo) As Integer
            Return SqlHelper.ExecuteNonQuery("UPDATE RIBBON_CONFIGURATION SET ParentId = @ParentId, Description = @Description, MenuOptionId = @MenuOptionId, [Order] = @Order, ItemType = @ItemType, ProgramCode = @ProgramCode WHERE Id = @Id",
                                             ConnectionString, Parameters(Info))
        End Function

        Private Shared Function Parameters(Info As CLS_RibbonConfigurationInfo) As SqlParameter()
            Return {New SqlParameter("@Id", Info.Id), New SqlParameter("@ParentId", Info.ParentId), Text("@Description", Info.Descripcion),
                    New SqlParameter("@MenuOptionId", Info.MenuOptionId), New SqlParameter("@Order", Info.Order), New SqlParameter("@ItemType", Info.ItemType),
                    Text("@ProgramCode", Info.ProgramCode)}
        End Function

        Private Shared Function Text(Name As String, Value As String) As SqlParameter
            Return New SqlParameter(Name, SqlDbType.NVarChar, -1) With {.Value = If(CObj(Value), DBNull.Value)}
        End Function

        Private Shared Function ToInteger(Value As Object) As Integer
            Return If(Value Is Nothing OrElse IsDBNull(Value), 0, CInt(Value))
        End Function
    End Class
End Namespace
