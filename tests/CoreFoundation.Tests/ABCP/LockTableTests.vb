Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.BusinessLayer
Imports Xunit

''' <summary>
''' Tests login retry counting by CLS_LockTable in table INTENTOS_LOGIN of a fresh database that the
''' constructor makes for each test. The same database is reached through
''' [GLOBAL].CONFIG.PassConnectionString, which is how the final step drops the table.
''' </summary>
Public Class LockTableTests
    Public Sub New()
        StandInDatabase.NewDatabase()
    End Sub

    <Fact>
    Public Sub CountsLoginRetriesPerMachine()
        Assert.True(CLS_LockTable.ExitsTable())
        Assert.Equal(0, CLS_LockTable.GetLoginRetries("00-11-22-33-44-55"))
        Assert.True(CLS_LockTable.IncreaseLoginRetries("00-11-22-33-44-55", "PC-1"))
        Assert.True(CLS_LockTable.IncreaseLoginRetries("00-11-22-33-44-55", "PC-1"))
        Assert.True(CLS_LockTable.IncreaseLoginRetries("AA-BB-CC-DD-EE-FF", "PC-2"))
        Assert.Equal(2, CLS_LockTable.GetLoginRetries("00-11-22-33-44-55"))

        Assert.True(CLS_LockTable.ResetLoginRetries("00-11-22-33-44-55", "PC-1"))
        Assert.Equal(0, CLS_LockTable.GetLoginRetries("00-11-22-33-44-55"))
        ' Resetting one machine leaves the other machine's count of 1 untouched.
        Assert.Equal(1, CLS_LockTable.GetLoginRetries("AA-BB-CC-DD-EE-FF"))

        LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery("DROP TABLE INTENTOS_LOGIN", LORVAVEX.EVRERA.[GLOBAL].CONFIG.PassConnectionString)
        Assert.False(CLS_LockTable.ExitsTable())
    End Sub
End Class
