Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Xunit

''' <summary>
''' Each test works on its own data. xUnit builds a new instance of this class for every test, and
''' field initializers run in declaration order. So Cs creates a new database before Ribbon is
''' constructed.
''' </summary>
Public Class RibbonTests
    Private ReadOnly Cs As String = StandInDatabase.NewDatabase()
    ''' <summary>
    ''' Ribbon gets no connection string. The assertions read through it the rows that AddOption
    ''' writes through Cs, so it works on the database Cs has just created.
    ''' </summary>
    Private ReadOnly Ribbon As New CLS_RibbonConfiguration

    ''' <summary>
    ''' Saves a menu option under program "EST" and returns the id that Save gives back. Tests
    ''' compare that id with an item's MenuOptionId or with the Id column of unassigned options.
    ''' </summary>
    Private Function AddOption(Name As String) As Integer
        Return New CLS_MENU_FILE(Cs).Save(New CLS_MenuOptionInfo With {.ShortDescription = Name, .ProgramCode = "EST"})
    End Function

    ''' <summary>
    ''' Descriptions of every ribbon row, whether page, group or item. They are sorted so that
    ''' assertions don't depend on the table's row order.
    ''' </summary>
    Private Function Names() As String()
        Return Ribbon.GetSimpleTable().Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Description"))).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>
    ''' Finds an item in two steps. RibbonGetElementId matches program, ItemType 2 (the type
    ''' RibbonAddItems gives items; pages use 0), name and parent group to get an id.
    ''' RibbonGetElementById then loads that element.
    ''' </summary>
    Private Function Item(GroupId As Integer, Name As String) As CLS_RibbonConfigurationInfo
        Return Ribbon.RibbonGetElementById(Ribbon.RibbonGetElementId(New CLS_RibbonConfigurationInfo With {.ProgramCode = "EST", .ItemType = 2, .Descripcion = Name, .ParentId = GroupId}))
    End Function

    <Fact>
    Public Sub AddsPagesGroupsAndItemsOnceAndReordersOnASecondCall()
        ' Ventas exists as a menu option and Compras doesn't, yet RibbonAddItems still creates an
        ' item for Compras, as the Names assertion shows.
        Dim Ventas = AddOption("Ventas")
        Dim PageId = Ribbon.RibbonAddPage("Inicio", "EST")
        Dim GroupId = Ribbon.RibbonAddGroup(PageId, 0, "Operaciones", "EST")
        Ribbon.RibbonAddItems(GroupId, New List(Of String) From {"Ventas", "Compras"}, "EST")

        ' Adding a page or group that already exists returns the id it has instead of adding a
        ' row. The group call with order 2 updates the group's Order to 2.
        Assert.Equal(PageId, Ribbon.RibbonAddPage("Inicio", "EST"))
        Assert.Equal(GroupId, Ribbon.RibbonAddGroup(PageId, 2, "Operaciones", "EST"))
        ' Passing the same names in reverse order reorders them. Each item's Order is its index in
        ' the list, so Compras becomes 0 and Ventas 1.
        Ribbon.RibbonAddItems(GroupId, New List(Of String) From {"Compras", "Ventas"}, "EST")

        ' Only four names remain after every add was made twice, so no page, group or item was
        ' duplicated.
        Assert.Equal({"Compras", "Inicio", "Operaciones", "Ventas"}, Names())
        Assert.Equal(2, Ribbon.RibbonGetElementById(GroupId).Order)
        Assert.Equal(0, Item(GroupId, "Compras").Order)
        Assert.Equal(1, Item(GroupId, "Ventas").Order)
        ' The item is linked to the menu option of the same name.
        Assert.Equal(Ventas, Item(GroupId, "Ventas").MenuOptionId)
    End Sub

    <Fact>
    Public Sub CreateRibbonPageOptionsSkipsUnknownOptionNames()
        AddOption("Ventas")
        AddOption("Compras")
        ' Inventario has no menu option and is dropped. The kept names are numbered consecutively,
        ' so Compras gets 1, not 2. An empty list creates nothing and returns False.
        Assert.True(Ribbon.CreateRibbonPageOptions("Reportes", New List(Of String) From {"Ventas", "Inventario", "Compras"}, "EST"))
        Assert.False(Ribbon.CreateRibbonPageOptions("Otra", New List(Of String), "EST"))

        ' GetPageConfiguration returns an Object, hence the cast. Its rows carry the page's own
        ' name as the group name.
        Dim Page = CType(Ribbon.GetPageConfiguration("Reportes", "EST"), DataTable)
        Assert.Equal({"Ventas=0", "Compras=1"}, Page.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ItemName")) & "=" & CInt(r("ItemOrder"))))
        Assert.Equal("Reportes", CStr(Page.Rows(0)("GroupName")))
        Assert.True(Ribbon.PageAlreadyExists("Reportes"))
        ' The configuration is filtered by program code, so the same page asked for under OTRO has
        ' no rows.
        Assert.Equal(0, CType(Ribbon.GetPageConfiguration("Reportes", "OTRO"), DataTable).Rows.Count)
    End Sub

    <Fact>
    Public Sub GetMenuOptionIdFindsTheOptionByNameOrGivesZero()
        Dim Compras = AddOption("Compras")
        Dim Menu = Ribbon.GetOptionMenu()
        ' The name is searched in the table that GetOptionMenu returned. An unknown name, or
        ' Nothing in place of the table, gives 0 rather than an exception.
        Assert.Equal(Compras, Ribbon.GetMenuOptionId("Compras", Menu))
        Assert.Equal(0, Ribbon.GetMenuOptionId("Inventario", Menu))
        Assert.Equal(0, Ribbon.GetMenuOptionId("Compras", Nothing))
    End Sub

    <Fact>
    Public Sub SaveParentsAndSaveChildInsertOrUpdate()
        ' Saving Nothing returns 0. A new element returns its new id, and saving it again with
        ' that Id set updates it and returns 1.
        Assert.Equal(0, Ribbon.SaveParents(Nothing))
        Dim Page As New CLS_RibbonConfigurationInfo With {.Descripcion = "Inicio", .ItemType = 0, .ProgramCode = "EST"}
        Page.Id = Ribbon.SaveParents(Page)
        Dim Child As New CLS_RibbonConfigurationInfo With {.Descripcion = "Ventas", .ItemType = 2, .ParentId = Page.Id, .ProgramCode = "EST"}
        Child.Id = Ribbon.SaveChild(Child)

        Page.Descripcion = "Principal"
        Child.Order = 5
        Assert.Equal(1, Ribbon.SaveParents(Page))
        Assert.Equal(1, Ribbon.SaveChild(Child))
        Assert.Equal("Principal", Ribbon.RibbonGetElementById(Page.Id).Descripcion)
        Assert.Equal(5, Ribbon.RibbonGetElementById(Child.Id).Order)
    End Sub

    <Fact>
    Public Sub FindsAnElementAndItsProgramCode()
        Dim PageId = Ribbon.RibbonAddPage("Inicio", "EST")
        Dim Page = Ribbon.RibbonGetElementById(PageId)
        ' A loaded element leads RibbonGetElementId back to its own id.
        Assert.Equal(PageId, Ribbon.RibbonGetElementId(Page))
        Assert.Equal("EST", Ribbon.FindProgramCodeItem(PageId))
        ' The new database holds only this page, so the next id exists nowhere and both lookups
        ' give Nothing.
        Assert.Null(Ribbon.RibbonGetElementById(PageId + 1))
        Assert.Null(Ribbon.FindProgramCodeItem(PageId + 1))
    End Sub

    <Fact>
    Public Sub RemoveItemsDeletesTheGivenIdsOfAnyProgramOrOfOne()
        Dim Est = Ribbon.RibbonAddPage("Inicio", "EST")
        Dim Otro = Ribbon.RibbonAddPage("Inicio", "OTRO")
        ' With a program code, only the listed ids of that program are deleted, so the OTRO page,
        ' also named Inicio, survives.
        Ribbon.RibbonRemoveItems("EST", New List(Of Integer) From {Est, Otro})
        Assert.Equal({"Inicio"}, Names())
        ' Without a code, the listed ids are deleted whatever their program.
        Ribbon.RibbonRemoveItems(New List(Of Integer) From {Otro})
        Assert.Empty(Names())
    End Sub

    <Fact>
    Public Sub RemoveMissingItemsKeepsTheListedOptions()
        Dim GroupId = Ribbon.RibbonAddGroup(Ribbon.RibbonAddPage("Inicio", "EST"), 0, "Operaciones", "EST")
        Ribbon.RibbonAddItems(GroupId, New List(Of String) From {"Ventas", "Compras", "Inventario"}, "EST")
        ' Items of the group that are not in the list are deleted: Compras goes, while Ventas and
        ' Inventario stay with the page and group.
        Ribbon.RibbonRemoveMissingItems(GroupId, New List(Of String) From {"Ventas", "Inventario"})
        Assert.Equal({"Inicio", "Inventario", "Operaciones", "Ventas"}, Names())
    End Sub

    <Fact>
    Public Sub RemoveEmptyGroupsDeletesOnlyThePagesGroupsWithoutItems()
        Dim PageId = Ribbon.RibbonAddPage("Inicio", "EST")
        Ribbon.RibbonAddItems(Ribbon.RibbonAddGroup(PageId, 0, "Llena", "EST"), New List(Of String) From {"Ventas"}, "EST")
        Ribbon.RibbonAddGroup(PageId, 1, "Vacia", "EST")
        Ribbon.RibbonAddGroup(Ribbon.RibbonAddPage("Otra", "EST"), 0, "Ajena", "EST")

        ' Only the given page's groups without items go. Vacia is removed, while Ajena, just as
        ' empty but under another page, stays.
        Ribbon.RibbonRemoveEmptyGroups(PageId)
        Assert.Equal({"Ajena", "Inicio", "Llena", "Otra", "Ventas"}, Names())
    End Sub

    <Fact>
    Public Sub RemoveEmptyPagesAndGroupsLeavesOnlyFilledBranches()
        Dim PageId = Ribbon.RibbonAddPage("Inicio", "EST")
        Ribbon.RibbonAddItems(Ribbon.RibbonAddGroup(PageId, 0, "Llena", "EST"), New List(Of String) From {"Ventas"}, "EST")
        Ribbon.RibbonAddGroup(PageId, 1, "Vacia", "EST")
        Ribbon.RibbonAddGroup(Ribbon.RibbonAddPage("Otra", "EST"), 0, "Ajena", "EST")
        Ribbon.RibbonAddPage("Sola", "EST")

        ' This works across all pages. Both empty groups go, and so do Otra, whose only group was
        ' empty, and Sola, which never had one.
        Ribbon.RibbonRemoveEmtyPagesAndGroups()
        Assert.Equal({"Inicio", "Llena", "Ventas"}, Names())
    End Sub

    <Fact>
    Public Sub CleanObsoleteGroupEmptiesTheGroupAndMovesItLast()
        Dim PageId = Ribbon.RibbonAddPage("Inicio", "EST")
        Dim GroupId = Ribbon.RibbonAddGroup(PageId, 0, "Vieja", "EST")
        Ribbon.RibbonAddItems(GroupId, New List(Of String) From {"Ventas"}, "EST")

        ' The group's items are removed, but the group itself stays with Order 9999, after any
        ' realistic order. An unknown group name changes nothing and raises nothing.
        Ribbon.RibbonCleanObsoleteGroup(PageId, "Vieja", "EST")
        Ribbon.RibbonCleanObsoleteGroup(PageId, "Inexistente", "EST")
        Assert.Equal({"Inicio", "Vieja"}, Names())
        Assert.Equal(9999, Ribbon.RibbonGetElementById(GroupId).Order)
    End Sub

    <Fact>
    Public Sub FixGroupProgramCodeSetsTheCodeOfThePagesGroups()
        Dim PageId = Ribbon.RibbonAddPage("Inicio", "EST")
        Dim GroupId = Ribbon.RibbonAddGroup(PageId, 0, "Operaciones", "VIEJO")
        ' Groups under the page take the given code in place of the VIEJO they were created with.
        Ribbon.RibbonFixGroupProgramCode(PageId, "EST")
        Assert.Equal("EST", Ribbon.FindProgramCodeItem(GroupId))
    End Sub

    <Fact>
    Public Sub UnassignedOptionMenuListsOptionsWithoutARibbonItem()
        AddOption("Ventas")
        Dim Compras = AddOption("Compras")
        Ribbon.RibbonAddItems(Ribbon.RibbonAddGroup(Ribbon.RibbonAddPage("Inicio", "EST"), 0, "Operaciones", "EST"), New List(Of String) From {"Ventas"}, "EST")

        ' RibbonAddItems linked Ventas by its name, so only Compras is left without a ribbon item.
        Dim Unassigned = Ribbon.GetUnassignedOptionMenu()
        Assert.Equal(1, Unassigned.Rows.Count)
        Assert.Equal(Compras, CInt(Unassigned.Rows(0)("Id")))
    End Sub
End Class
