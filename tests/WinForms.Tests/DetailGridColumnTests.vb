Imports Xunit
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Interfaces
Imports LORVAVEX.MINETRA.WinForms.eBook.Controls

Public Class DetailGridColumnTests

    <Fact>
    Public Sub HoldsAFieldDefinitionCopiedInThroughIField()
        Dim field As New CLS_TemplateFieldInfo With {.FieldName = "CLIENTE", .Description = "Cliente", .Width = 140,
                                                     .DisplayFormat = "n2", .ReadOnly = True, .View = 3, .IsKeyField = True}
        Dim column As New CLS_DetailGridColumn()
        ' Copies, by reflection, only the properties declared on iField from the field object into
        ' the column, so the column is filled just as any iField source would fill it.
        For Each p In GetType(iField).GetProperties()
            p.SetValue(column, p.GetValue(field))
        Next
        Assert.Equal("CLIENTE", column.FieldName)
        Assert.Equal("Cliente", column.Description)
        Assert.Equal(140, column.Width)
        Assert.Equal("n2", column.DisplayFormat)
        Assert.True(column.ReadOnly)
        Assert.Equal(3, column.View)
        Assert.True(column.IsKeyField)
        ' Length was never set on the field, yet it reads 50 after the copy.
        Assert.Equal(50, column.Length)
    End Sub

End Class
