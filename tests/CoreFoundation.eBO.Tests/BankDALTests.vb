Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports Xunit

Public Class BankDALTests

    <Fact>
    Public Sub NewBankDataObjectTakesTheConfiguredSystemConnection()
        ' CLS_BankDAL takes [GLOBAL].CONFIG.SystemConnectionString when it is constructed.
        [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = "Data Source=127.0.0.1,1;Initial Catalog=bank"}
        Assert.Equal("Data Source=127.0.0.1,1;Initial Catalog=bank", New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks.CLS_BankDAL().ConnectionString)
        [GLOBAL].CONFIG = Nothing
        ' Without a config, the connection string is Nothing and no exception is raised.
        Assert.Null(New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks.CLS_BankDAL().ConnectionString)
    End Sub

End Class
