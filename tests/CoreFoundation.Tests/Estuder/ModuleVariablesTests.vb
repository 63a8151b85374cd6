Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Xunit

Public Class ModuleVariablesTests
    ''' <summary>
    ''' Rebuilt for each test, so each test works on its own database.
    ''' </summary>
    Private ReadOnly Variables As New CLS_ModuleVariablesBAL With {.ConnectionString = StandInDatabase.NewDatabase()}

    Private Function NewVariable(ModuleName As String, Name As String) As CLS_ModuleVariablesInfo
        Return New CLS_ModuleVariablesInfo With {.ModuleName = ModuleName, .VariableName = Name, .Description = "Total " & Name, .Type = "Decimal", .Mode = "Entrada"}
    End Function

    <Fact>
    Public Sub InsertStoresTheVariableWithTodaysDateWhenNoneIsGiven()
        ' Insert returns the row count, 1. With no CreateDate given, the stored date is today;
        ' only the date part is compared, so the time of day does not matter.
        Assert.Equal(1, Variables.Insert(NewVariable("Book", "Importe")))
        ' findBy filters only on the filled fields, here the variable name alone.
        Dim Stored = Variables.findBy(New CLS_ModuleVariablesInfo With {.VariableName = "Importe"}).Single()
        Assert.Equal("Book", Stored.ModuleName)
        Assert.Equal("Entrada", Stored.Mode)
        Assert.Equal(Today, Stored.CreateDate.Date)
    End Sub

    <Fact>
    Public Sub UpdateChangesTheVariableOfTheSameModuleAndName()
        Variables.Insert(NewVariable("Book", "Importe"))
        Variables.Insert(NewVariable("Vista", "Importe"))
        Dim Changed = NewVariable("Book", "Importe")
        Changed.Description = "Importe neto"

        ' Update finds the row by module and variable name, so only the Book row changes and the
        ' Vista variable of the same name keeps its original description.
        Assert.Equal(1, Variables.Update(Changed))
        Assert.Equal("Importe neto", Variables.findBy(New CLS_ModuleVariablesInfo With {.ModuleName = "Book"}).Single().Description)
        Assert.Equal("Total Importe", Variables.findBy(New CLS_ModuleVariablesInfo With {.ModuleName = "Vista"}).Single().Description)
    End Sub

    <Fact>
    Public Sub DeleteRemovesOnlyThatVariable()
        Variables.Insert(NewVariable("Book", "Importe"))
        Variables.Insert(NewVariable("Book", "Cantidad"))

        ' Delete also matches on module and name, leaving the other Book variable as the only row.
        Assert.Equal(1, Variables.Delete(NewVariable("Book", "Importe")))
        Assert.Equal("Cantidad", Variables.findBy(New CLS_ModuleVariablesInfo).Single().VariableName)
    End Sub

    <Fact>
    Public Sub SimpleHelpTableListsAllVariablesOrThoseOfOneOptionType()
        Variables.Insert(NewVariable("Book", "Importe"))
        Variables.Insert(NewVariable("Vista", "Cantidad"))

        Assert.Equal(2, Variables.GetSimpleHelpTable().Rows.Count)
        ' Passing an option type name keeps only the variables whose module has that name, one row
        ' for Vista.
        Dim Table = Variables.GetSimpleHelpTable("Vista")
        Assert.Equal(1, Table.Rows.Count)
        Assert.Equal("Cantidad", CStr(Table.Rows(0)(CLS_ModuleVariablesInfo.FieldName.VariableName)))
    End Sub
End Class
