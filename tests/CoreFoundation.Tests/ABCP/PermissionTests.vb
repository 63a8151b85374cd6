Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports Xunit

''' <summary>
''' Tests the permission catalogue kept by CLS_Permission, where a permission is found by its
''' SystemId and Index, on a fresh database for each test instance.
''' </summary>
Public Class PermissionTests
    Private ReadOnly permissions As New CLS_Permission With {.ConnectionString = StandInDatabase.NewDatabase()}

    <Fact>
    Public Sub SavesAndReadsThePermissionCatalogue()
        Dim id As Integer = permissions.Save(New CLS_PermissionInfo With {.SystemId = 7, .Index = 3, .Description = "Imprimir"})
        Assert.True(id > 0)
        Assert.Equal("Imprimir", permissions.GetEntityObject(id).Description)

        ' Saving with an existing Id updates that row in place and returns the same Id, so the old
        ' key (7, 3) no longer finds anything.
        Assert.Equal(id, permissions.Save(New CLS_PermissionInfo With {.Id = id, .SystemId = 7, .Index = 4, .Description = "Exportar"}))
        Assert.Equal(id, permissions.GetEntityObject(7, 4).Id)
        Assert.Null(permissions.GetEntityObject(7, 3))
    End Sub

    <Fact>
    Public Sub CreatesASystemPermissionOnce()
        Dim id As Integer = permissions.CreateSystemPermission(7, 1, "Consultar", True)
        Assert.Equal("Consultar", permissions.GetEntityObject(7, 1).Description)
        ' A second call for the same system and index returns the existing id, while a different
        ' system gets a new one.
        Assert.Equal(id, permissions.CreateSystemPermission(7, 1, "Otra", False))
        Assert.NotEqual(id, permissions.CreateSystemPermission(8, 1, "Consultar", True))
    End Sub

    <Fact>
    Public Sub RefusesToSaveNothing()
        Dim ex As Exception = Assert.Throws(Of Exception)(Sub() permissions.Save(Nothing))
        Assert.Equal("CLS_Permission.Save => Al guardar el permiso indicado ha ocurrido un error. Error => El Objeto Destino no es válido", ex.Message)
    End Sub
End Class
