Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Xunit

Public Class MenuOptionsTests
    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so every test gets its own database
    ''' through this field initializer.
    ''' </summary>
    Private ReadOnly Menu As New CLS_MENU_FILE(StandInDatabase.NewDatabase())

    ''' <summary>
    ''' Builds a fully filled option. FileFullPath is derived from the name, and FileSize matches
    ''' the three bytes of FileData.
    ''' </summary>
    Private Function NewOption(MenuId As Integer, Name As String) As CLS_MenuOptionInfo
        Return New CLS_MenuOptionInfo With {.MenuId = MenuId, .ItemType = 1, .ShortDescription = Name, .FileFullPath = "C:\apps\" & Name & ".exe",
                                            .ProgramCode = "EST", .FileData = {1, 2, 3}, .FileSize = 3}
    End Function

    <Fact>
    Public Sub SaveInsertsANewOptionAndUpdatesAnExistingOne()
        Dim Item = NewOption(10, "Ventas")
        ' Save returns the new id for an option without one, and the affected row count, 1, for an
        ' option that already has an id.
        Item.Id = Menu.Save(Item)
        Assert.True(Item.Id > 0)

        Item.LongDescription = "Ventas del mes"
        Assert.Equal(1, Menu.Save(Item))
        Dim Stored = Menu.GetEntityObject(Item.Id, False)
        Assert.Equal("Ventas del mes", Stored.LongDescription)
        ' Fields the update did not touch keep their stored values.
        Assert.Equal("C:\apps\Ventas.exe", Stored.FileFullPath)
        Assert.Equal(10, Stored.MenuId)
    End Sub

    <Fact>
    Public Sub GetEntityObjectReadsTheFileDataOnlyWhenAsked()
        Dim Id = Menu.Save(NewOption(10, "Ventas"))
        Assert.Equal(New Byte() {1, 2, 3}, Menu.GetEntityObject(Id, True).FileData)
        ' With False the bytes are not read and FileData is Nothing. Id + 1 was never saved, so it
        ' gives Nothing rather than an exception.
        Assert.Null(Menu.GetEntityObject(Id, False).FileData)
        Assert.Null(Menu.GetEntityObject(Id + 1, False))
    End Sub

    <Fact>
    Public Sub FindByMatchesTheFilledFields()
        Menu.Save(NewOption(10, "Ventas"))
        Menu.Save(NewOption(10, "Compras"))
        Menu.Save(NewOption(20, "Ventas"))

        ' Only the filled fields filter. MenuId 10 with ShortDescription Ventas matches one of the
        ' three rows, while an empty info matches all three.
        Dim Found = Menu.FindBy(New CLS_MenuOptionInfo With {.MenuId = 10, .ShortDescription = "Ventas"}, False)
        Assert.Single(Found)
        Assert.Equal(10, Found(0).MenuId)
        Assert.Equal(3, Menu.FindBy(New CLS_MenuOptionInfo, False).Count)
    End Sub

    <Fact>
    Public Sub GetMenuOptionGivesTheFirstOptionOfTheMenuOrFails()
        Menu.Save(NewOption(10, "Ventas"))
        Menu.Save(NewOption(10, "Compras"))
        ' With two options on menu 10, the first one saved, Ventas, is returned.
        Assert.Equal("Ventas", Menu.GetMenuOption(10).ShortDescription)

        Dim ex = Assert.Throws(Of Exception)(Function() Menu.GetMenuOption(99))
        ' A menu with no options throws a message that nests the method name twice before the
        ' text; only this prefix is checked.
        Assert.StartsWith("GetMenuOption: Strings:GetMenuOption: No se ha encontrado", ex.Message)
    End Sub

    <Fact>
    Public Sub GetOptionTableHoldsTheFileDataOnlyWhenAsked()
        Menu.Save(NewOption(10, "Ventas"))
        ' Without the flag the table has no FileData column at all. With True it holds the bytes,
        ' and columns can be indexed by the FieldName values.
        Assert.False(Menu.GetOptionTable().Columns.Contains("FileData"))
        Dim Table = Menu.GetOptionTable(True)
        Assert.Equal(New Byte() {1, 2, 3}, CType(Table.Rows(0)("FileData"), Byte()))
        Assert.Equal("Ventas", CStr(Table.Rows(0)(CLS_MenuOptionInfo.FieldName.ShortDescription)))
    End Sub
End Class
