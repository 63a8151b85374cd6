Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Xunit

Public Class OptionTypesTests
    ''' <summary>
    ''' Rebuilt for each test, so every test starts with an empty type table.
    ''' </summary>
    Private ReadOnly Types As New CLS_OptionType(StandInDatabase.NewDatabase())

    <Fact>
    Public Sub SaveInsertsANewTypeAndUpdatesAnExistingOne()
        Dim Info As New CLS_OptionTypeInfo With {.OptionType = "Book", .Path = "C:\books", .Icon = "book.png"}
        ' Save inserts when Id is unset and returns the new id. Once the id is set, Save updates
        ' and returns 1.
        Info.Id = Types.Save(Info)
        Assert.True(Info.Id > 0)

        Info.Path = "D:\books"
        Assert.Equal(1, Types.Save(Info))
        Assert.Equal("D:\books", Types.GetEntityObject(Info.Id).Path)
    End Sub

    <Fact>
    Public Sub SaveOfNothingFails()
        ' Save(Nothing) throws a plain Exception, and the whole nested message is checked, not
        ' just a prefix.
        Dim ex = Assert.Throws(Of Exception)(Function() Types.Save(Nothing))
        Assert.Equal("Save:Strings: Save:No hay información para procesar(Argumentos nulos)", ex.Message)
    End Sub

    <Fact>
    Public Sub ReadsATypeByIdOrByName()
        Types.Save(New CLS_OptionTypeInfo With {.OptionType = "Book", .Path = "C:\books"})
        Dim Id = Types.Save(New CLS_OptionTypeInfo With {.OptionType = "Vista", .Path = "C:\views", .Icon = "view.png"})

        Assert.Equal("Vista", Types.GetEntityObject(Id).OptionType)
        Assert.Equal("view.png", Types.GetEntityObject("Vista").Icon)
        ' For an unknown name, GetId gives 0 and GetEntityObject gives Nothing.
        Assert.Equal(Id, Types.GetId("Vista"))
        Assert.Equal(0, Types.GetId("Reporte"))
        Assert.Null(Types.GetEntityObject("Reporte"))
    End Sub

    <Fact>
    Public Sub ListsAndFindsTypes()
        Types.Save(New CLS_OptionTypeInfo With {.OptionType = "Book", .Path = "C:\shared"})
        Types.Save(New CLS_OptionTypeInfo With {.OptionType = "Vista", .Path = "C:\shared"})
        Types.Save(New CLS_OptionTypeInfo With {.OptionType = "Reporte", .Path = "C:\reports"})

        Assert.Equal(3, Types.GetOptionTypeTable().Rows.Count)
        Dim Found = Types.FindBy(New CLS_OptionTypeInfo With {.Path = "C:\shared"})
        ' FindBy on Path returns the two types that share the folder, in the order they were
        ' saved.
        Assert.Equal({"Book", "Vista"}, Found.Select(Function(t) t.OptionType))
    End Sub
End Class
