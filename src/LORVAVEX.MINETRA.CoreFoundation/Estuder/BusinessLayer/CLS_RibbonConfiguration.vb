' Manages a three-level ribbon tree of pages (ItemType 0), groups (ItemType 1, parented to a page)
' and items (ItemType 2, parented to a group and linked to a menu option id). Simple lookups and
' deletes pass straight to one private data-layer object. The other methods build
' CLS_RibbonConfigurationInfo records and choose between insert and update. The RibbonAdd methods
' run in order page, group, items, and each returns the id the next level uses as ParentId. Each
' looks up an existing row by program code, item type, description and parent first, so repeated
' runs reuse rows instead of adding duplicates.
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Namespace Estuder.BusinessLayer
    Public Class CLS_RibbonConfiguration
        ''' <summary>
        ''' Created with the business object and shared by every method, so all data access in this
        ''' class goes through this one instance.
        ''' </summary>
        Private _objData As New DataLayer.CLS_RibbonConfiguration
        Public Function GetSimpleTable() As DataTable
            Return _objData.GetSimpleTable
        End Function
        Public Function GetUnassignedOptionMenu() As DataTable
            Return _objData.GetUnassignedOptionMenu()
        End Function
        Public Function GetOptionMenu() As DataTable
            Return _objData.GetOptionMenu()
        End Function
        Public Function PageAlreadyExists(ByVal PageName As String) As Boolean
            Return _objData.PageAlreadyExists(PageName)
        End Function
        ''' <summary>
        ''' Matches OptionName against the second column of Menu and returns the first column of the
        ''' first matching row. It returns 0 when Menu is Nothing, has no rows, or has no match,
        ''' because optionId is never assigned in those cases. For example, rows (7, "Customers")
        ''' and (9, "Orders") with "Orders" give 9.
        ''' </summary>
        Public Function GetMenuOptionId(ByVal OptionName As String, ByVal Menu As DataTable) As Integer
            Dim optionId As Integer
            If Menu IsNot Nothing AndAlso Menu.Rows.Count > 0 Then
                ' OptionName is placed between single quotes as given, so the filter is a literal
                ' equality on the option name column, and deleted rows are excluded by
                ' CurrentRows.
                Dim rows = Menu.Select(String.Format("{0}='{1}'", Menu.Columns(1).ColumnName, OptionName), String.Empty, DataViewRowState.CurrentRows)
                If rows IsNot Nothing Then
                    If rows.Length > 0 Then
                        optionId = CInt(rows(0).Item(0))
                    End If
                End If
            End If
            Return optionId
        End Function
        ''' <summary>
        ''' Builds a page, a group with the same name under it, and one item per option name found
        ''' in the menu. This happens only when the page does not exist yet. It returns True for any
        ''' non-empty list, even when the page already existed and nothing was written. For a
        ''' Nothing or empty list, no Return is reached and the function yields False.
        ''' </summary>
        Public Function CreateRibbonPageOptions(ByVal PageName As String, ByVal OptionNames As List(Of String), ProgramCode As String) As Boolean
            If OptionNames IsNot Nothing AndAlso OptionNames.Count > 0 Then
                If Not PageAlreadyExists(PageName) Then
                    Dim PageId = InsertParent(New CLS_RibbonConfigurationInfo With {.Descripcion = PageName, .ItemType = 0, .ParentId = 0, .ProgramCode = ProgramCode})

                    Dim GroupId = InsertParent(New CLS_RibbonConfigurationInfo With {.Descripcion = PageName, .ItemType = 1, .ParentId = PageId, .ProgramCode = ProgramCode})

                    Dim optionId As Integer

                    ' The menu is read once before the loop so that each option lookup is done in
                    ' memory against this table.
                    Dim TableMenu = GetOptionMenu()
                    Dim Order As Integer

                    ' Names missing from the menu are skipped without using an order slot, so
                    ' orders stay contiguous: A, X, B with X unknown give A order 0 and B order 1.
                    For Each OptionName In OptionNames
                        optionId = GetMenuOptionId(OptionName, TableMenu)
                        If optionId > 0 Then
                            InsertChild(New CLS_RibbonConfigurationInfo With {.Descripcion = OptionName, .ItemType = 2, .MenuOptionId = optionId, .Order = Order, .ParentId = GroupId, .ProgramCode = ProgramCode})
                            Order += 1
                        End If
                    Next

                End If
                Return True
            End If
        End Function
        Public Function InsertChild(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
            Return _objData.InsertChild(RibbonConfigurationInfo)
        End Function
        Public Function InsertParent(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
            Return _objData.InsertParent(RibbonConfigurationInfo)
        End Function
        Public Function GetPageConfiguration(ByVal PageName As String, Optional ProgramCode As String = Nothing)
            Return _objData.GetPageConfiguration(PageName, ProgramCode)
        End Function
        ''' <summary>
        ''' Finds or creates the page row, then returns its id for use as PageId in RibbonAddGroup.
        ''' An insert happens only when the lookup returns 0 or less.
        ''' </summary>
        Public Function RibbonAddPage(ByVal PageName As String, ByVal ProgramCode As String) As Integer
            Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
            With RibbonConfigurationInfo
                .Descripcion = PageName
                .ParentId = 0
                .Order = 0
                .ItemType = 0
                .ProgramCode = ProgramCode

                .Id = _objData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
                If .Id <= 0 Then
                    .Id = InsertParent(RibbonConfigurationInfo)
                End If
            End With

            Return RibbonConfigurationInfo.Id
        End Function
        ''' <summary>
        ''' Uses the same find-or-insert as RibbonAddPage. For a group that already exists, it reads
        ''' the stored order and writes the new one only when the two differ, so an unchanged group
        ''' costs one read and no update.
        ''' </summary>
        Public Function RibbonAddGroup(ByVal PageId As Integer, ByVal Order As Integer, ByVal GroupName As String, ProgramCode As String) As Integer
            Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
            With RibbonConfigurationInfo
                .Descripcion = GroupName
                .ParentId = PageId
                .Order = Order
                .ItemType = 1
                .ProgramCode = ProgramCode

                .Id = _objData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
            End With

            If RibbonConfigurationInfo.Id <= 0 Then
                RibbonConfigurationInfo.Id = InsertParent(RibbonConfigurationInfo)
            Else
                ' The value read here is the order currently stored for the existing group, and it
                ' is compared against the requested Order.
                Dim Neworder = CInt(_objData.RibbonGetFieldValue(RibbonConfigurationInfo.Id, CLS_RibbonConfigurationInfo.FieldName.Order))
                If RibbonConfigurationInfo.Order <> Neworder Then
                    _objData.RibbonUpdateOrder(RibbonConfigurationInfo.Id, RibbonConfigurationInfo.Order)
                End If
            End If

            Return RibbonConfigurationInfo.Id
        End Function
        ''' <summary>
        ''' Each item's order is its position in MenuOptions, so three options get 0, 1 and 2. Each
        ''' item's menu option id is resolved through the data layer by name and program code. Items
        ''' that already exist only have their order updated; their stored MenuOptionId is not
        ''' rewritten here.
        ''' </summary>
        Public Sub RibbonAddItems(ByVal GroupId As Integer, ByVal MenuOptions As List(Of String), ProgramCode As String)
            Dim order As Integer = 0
            For Each MenuOption In MenuOptions
                Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
                With RibbonConfigurationInfo
                    ' The lookup runs for every entry, even for items that turn out to exist
                    ' already, because the record is built in full before the existence check.
                    .MenuOptionId = _objData.GetOptionMenu(MenuOption, ProgramCode)
                    .Descripcion = MenuOption
                    .ItemType = 2
                    .Order = order
                    .ParentId = GroupId
                    .ProgramCode = ProgramCode

                    .Id = _objData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
                End With
                If RibbonConfigurationInfo.Id <= 0 Then
                    RibbonConfigurationInfo.Id = InsertChild(RibbonConfigurationInfo)
                Else
                    Dim NewOrder = CInt(_objData.RibbonGetFieldValue(RibbonConfigurationInfo.Id, CLS_RibbonConfigurationInfo.FieldName.Order))
                    If RibbonConfigurationInfo.Order <> NewOrder Then
                        _objData.RibbonUpdateOrder(RibbonConfigurationInfo.Id, RibbonConfigurationInfo.Order)
                    End If
                End If
                order += 1
            Next
        End Sub
        ''' <summary>
        ''' Passes the page id to the data layer, which decides which groups count as empty.
        ''' </summary>
        Public Sub RibbonRemoveEmptyGroups(ByVal PageId As Integer)
            _objData.RibbonRemoveEmptyGroups(PageId)
        End Sub
        ''' <summary>
        ''' CurrentOptionsList is passed through unchanged; RibbonCleanObsoleteGroup relies on this
        ''' when it passes Nothing.
        ''' </summary>
        Public Sub RibbonRemoveMissingItems(ByVal GroupId As Integer, ByVal CurrentOptionsList As List(Of String))
            _objData.RibbonRemoveMissingItems(GroupId, CurrentOptionsList)
        End Sub
        Public Sub RibbonFixGroupProgramCode(ByVal PageId As Integer, ByVal ProgramCode As String)
            _objData.RibbonFixGroupProgramCode(PageId, ProgramCode)
        End Sub

        ''' <summary>
        ''' clean no longer needed OR VOIDED remaining entities from db
        ''' </summary>
        Public Sub RibbonCleanObsoleteGroup(ByVal PageId As Integer, ByVal GroupName As String, ByVal ProgramCode As String)
            ' Looks up the group by name under the page. When no such group is found (id 0 or
            ' less), nothing is changed.
            Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
            With RibbonConfigurationInfo
                .Descripcion = GroupName
                .ItemType = 1
                .ParentId = PageId
                .Order = 9999
                .ProgramCode = ProgramCode

                .Id = _objData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
            End With

            If RibbonConfigurationInfo.Id > 0 Then
                ' Passes Nothing as the current options list for the group's items, then sets the
                ' group's order to 9999. The group row itself is not deleted here.
                RibbonRemoveMissingItems(RibbonConfigurationInfo.Id, Nothing)
                _objData.RibbonUpdateOrder(RibbonConfigurationInfo.Id, RibbonConfigurationInfo.Order)
            End If
        End Sub
        ''' <summary>
        ''' Any data-layer failure is rethrown as a plain Exception that carries only the original
        ''' message text.
        ''' </summary>
        Public Function RibbonGetElementById(ByVal Id As Integer) As CLS_RibbonConfigurationInfo
            Try
                Return _objData.RibbonGetElementById(Id)
            Catch ex As Exception
                Throw New Exception(String.Format("There was an error performing the operation:{0}", ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Uses the same four-field key that the RibbonAdd methods use to find existing rows.
        ''' </summary>
        Public Function RibbonGetElementId(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
            Try
                With RibbonConfigurationInfo
                    Return _objData.RibbonGetElementId(.ProgramCode, .ItemType, .Descripcion, .ParentId)
                End With
            Catch ex As Exception
                Throw New Exception(String.Format("There was an error performing the operation:{0}", ex.Message))
            End Try
        End Function
        Public Function FindProgramCodeItem(ByVal ItemId As Integer) As String
            Try
                Return _objData.FindProgramCodeItem(ItemId)
            Catch ex As Exception
                Throw New Exception(String.Format("There was an error performing the operation:{0}", ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' An Id greater than 0 means update and anything else means insert. A Nothing argument
        ''' skips both and returns 0.
        ''' </summary>
        Public Function SaveParents(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
            Try
                If RibbonConfigurationInfo IsNot Nothing Then
                    If RibbonConfigurationInfo.Id > 0 Then
                        Return _objData.UpdateParent(RibbonConfigurationInfo)
                    Else
                        Return _objData.InsertParent(RibbonConfigurationInfo)
                    End If
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("There was an error performing the operation:{0}", ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Unlike SaveParents, this does not check for Nothing, so a Nothing argument fails on the
        ''' Id read and surfaces as the wrapped exception.
        ''' </summary>
        Public Function SaveChild(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
            Try
                If RibbonConfigurationInfo.Id > 0 Then
                    Return _objData.UpdateChild(RibbonConfigurationInfo)
                Else
                    Return InsertChild(RibbonConfigurationInfo)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("There was an error performing the operation:{0}", ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' A Nothing or empty list skips the data call entirely, so no delete is attempted.
        ''' </summary>
        Public Sub RibbonRemoveItems(ByVal ListItems As List(Of Integer))
            Try
                If ListItems IsNot Nothing AndAlso ListItems.Count > 0 Then
                    _objData.RibbonRemoveItems(ListItems)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("There was an error performing the operation:{0}", ex.Message))
            End Try
        End Sub
        ''' <summary>
        ''' Same guard as the other overload, with the program code passed along to the data layer.
        ''' </summary>
        Public Sub RibbonRemoveItems(ByVal PrograCode As String, ByVal ListItems As List(Of Integer))
            Try
                If ListItems IsNot Nothing AndAlso ListItems.Count > 0 Then
                    _objData.RibbonRemoveItems(PrograCode, ListItems)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("There was an error performing the operation:{0}", ex.Message))
            End Try
        End Sub
        ''' <summary>
        ''' Cleans up pages and groups across the whole ribbon and takes no page or program filter,
        ''' unlike RibbonRemoveEmptyGroups.
        ''' </summary>
        Public Sub RibbonRemoveEmtyPagesAndGroups()
            Try
                _objData.RibbonRemoveEmtyPagesAndGroups()
            Catch ex As Exception
                Throw New Exception(String.Format("There was an error performing the operation:{0}", ex.Message))
            End Try
        End Sub
    End Class
End Namespace
