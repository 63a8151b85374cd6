Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports Xunit

''' <summary>
''' Checks the system and topic catalogue readers, which take no connection string and read the
''' database that NewDatabase has just put into the global config.
''' </summary>
Public Class SistemaTemaTests

    <Fact>
    Public Sub SystemsCatalogueJoinsCodeAndNameAndFindsIdsAndCodes()
        Dim cs As String = StandInDatabase.NewDatabase()
        ' The two systems get ids 1 and 2 in insertion order, which the lookups below depend on.
        SqlHelper.ExecuteNonQuery("INSERT INTO [ADMIN].[SISTEMA] (NOMBRE_SISTEMA, CODIGO_SISTEMA) VALUES ('Ventas', 'A1'), ('Compras', 'B2')", cs)

        Dim dt As DataTable = CLS_SISTEMA.GetAllSistemas_()
        Assert.Equal(2, dt.Rows.Count)
        ' The combined value is the code, a space and the name; Compras comes before Ventas, which
        ' follows the names, not the codes.
        Assert.Equal("B2 Compras", dt.Rows(0)("CODIGO_SISTEMA_COMPLETO"))
        Assert.Equal("A1 Ventas", dt.Rows(1)("CODIGO_SISTEMA_COMPLETO"))

        Dim id As Integer = CLS_SISTEMA.GetSistemaId("A1")
        Assert.Equal(1, id)
        Assert.Equal("A1", CLS_SISTEMA.GetClaveSistema(id))
        ' An unknown code gives 0, and an unknown id gives Nothing.
        Assert.Equal(0, CLS_SISTEMA.GetSistemaId("ZZ"))
        Assert.Null(CLS_SISTEMA.GetClaveSistema(99))
    End Sub

    <Fact>
    Public Sub TopicsComeInNameOrder()
        Dim cs As String = StandInDatabase.NewDatabase()
        ' The topics are inserted out of order, so the sorted result shows the reader does the
        ' sorting.
        SqlHelper.ExecuteNonQuery("INSERT INTO ADMIN.TEMAS (TEMA) VALUES ('Zeta'), ('Alfa')", cs)

        Dim dt As DataTable = CLS_TEMA.GetAllSubjects_()
        Assert.Equal({"Alfa", "Zeta"}, dt.Rows.Cast(Of DataRow)().Select(Function(r) r("TEMA").ToString()).ToArray())
    End Sub

End Class
