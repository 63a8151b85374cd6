' One item of a task list, holding its description, type, parameter, position, status values, last
' run date and input and output variable text. The NextItemSucc and NextItemFail integers hold
' item ids chosen by the caller. FieldName gives the column name for each property.
Namespace Estuder.EntityObjects
Public Class CLS_TaskItemInfo
    Public Property TaskListId As Integer
    Public Property ItemId As Integer
    Public Property ItemDescription As String = String.Empty
    Public Property ItemTypeId As Integer
    Public Property ItemParam As String = String.Empty
    Public Property ItemOrder As Integer
    Public Property NextItemSucc As Integer
    Public Property NextItemFail As Integer
    Public Property EnabledStatus As Integer
    Public Property ExecutionStatus As Integer
    ''' <summary>
    ''' Defaults to today's date without a time, set when the instance is created, not when the item
    ''' actually runs.
    ''' </summary>
    Public Property LastExecution As Date = Today
    Public Property InputVariables As String = String.Empty
    Public Property OutputVariables As String = String.Empty

    Public Class FieldName
        Public Const TaskListId As String = "TaskList_Id"
        Public Const ItemId As String = "Item_Id"
        Public Const ItemDescription As String = "Item_Desc"
        Public Const ItemTypeId As String = "ItemTypeId"
        Public Const ItemParam As String = "ItemParam"
        Public Const ItemOrder As String = "Item_Order"
        Public Const NextItemSucc As String = "Next_Item_Succ"
        Public Const NextItemFail As String = "Next_Item_Fail"
        Public Const EnabledStatus As String = "EnabledStatus"
        ''' <summary>
        ''' The column for the ExecutionStatus property is listed under the name RunStatus.
        ''' </summary>
        Public Const RunStatus As String = "Run_Status"
        ''' <summary>
        ''' InputVariables and OutputVariables are stored in the Pre_Proc and Post_Proc columns.
        ''' </summary>
        Public Const InputVariables As String = "Pre_Proc"
        Public Const OutputVariables As String = "Post_Proc"
        Public Const LastExecution As String = "Last_Run"
    End Class
End Class
End Namespace
