Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects
Imports Xunit

Public Class CommonTests

    <Fact>
    Public Sub GalleryAndUploadFoldersComeFromProjectVariablesAndTheRestFromTheSession()
        Dim cs As String = StandInDatabase.NewDatabase()
        Dim bal As New CLS_EnvironmentVariablesBAL()
        ' On a fresh database with no PROJECT_VARIABLES rows, the gallery folder comes back as
        ' Nothing rather than throwing.
        Assert.Null(bal.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.GalleryFolder))

        ' The gallery folder is read from variable GetGalleryFolder and the upload folder from
        ' GetFotosPath, both with PROGRAM_CODE as program and section name. Their NumeroValue of 3
        ' and 7 comes back as the Double values 3.0 and 7.0.
        SqlHelper.ExecuteNonQuery("INSERT INTO PROJECT_VARIABLES (ProgramName, SectionName, VariableName, NumeroValue) VALUES (@P, @P, 'GetGalleryFolder', 3), (@P, @P, 'GetFotosPath', 7)",
                                  cs, New SqlParameter("@P", CLS_EnvironmentVariables.PROGRAM_CODE))
        ' Compared as Object because the method returns Object; the boxed value must be a Double
        ' for 3.0 to be equal.
        Assert.Equal(Of Object)(3.0, bal.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.GalleryFolder))
        Assert.Equal(Of Object)(7.0, bal.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.UploadFolder))

        ' Usuario is not read from the table but from the global user's login.
        [GLOBAL].gUsuario = New CLS_USUARIO With {.Login = "ana"}
        Assert.Equal("ana", bal.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.Usuario))
    End Sub

    <Fact>
    Public Sub EnvironmentVariableFailureComesBackAsTheWrappedMessage()
        ' An unusable system connection string makes the read fail. The failure surfaces as a
        ' plain Exception whose message starts with the fixed prefix, followed by the underlying
        ' text.
        [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = "not a connection string"}
        Dim ex = Assert.Throws(Of Exception)(Function() New CLS_EnvironmentVariablesBAL().GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.UploadFolder))
        Assert.StartsWith("Error getting variable. ", ex.Message)
    End Sub

    <Fact>
    Public Sub SqlUtilitiesFindTablesCreateDatabasesAndNameTheServer()
        Dim cs As String = StandInDatabase.NewDatabase()
        Assert.True(CLS_SQL.TableExists("PROJECT_VARIABLES", cs))
        Assert.False(CLS_SQL.TableExists("NO_SUCH_TABLE", cs))

        Dim builder As New SqlConnectionStringBuilder(cs)
        ' A random name keeps the new database from clashing with ones left by earlier runs.
        Dim name As String = "created" & Guid.NewGuid().ToString("N")
        ' CreateDatabase takes server, user and password separately, so they are pulled out of the
        ' builder. The database is then proven to exist by running SELECT 1 against it.
        Assert.True(CLS_SQL.CreateDatabase(builder.DataSource, builder.UserID, builder.Password, name))
        Assert.Equal(1, CInt(SqlHelper.ExecuteScalar("SELECT 1", New SqlConnectionStringBuilder(cs) With {.InitialCatalog = name}.ConnectionString)))

        ' The stand-in runs on this machine, so it gives this machine's name.
        Assert.True(CLS_SQL.MachineIsDatabaseServer(builder.DataSource, builder.UserID, builder.Password, builder.InitialCatalog))
    End Sub

    <Fact>
    Public Sub GetDataTableFormsFillTheProgressValues()
        Dim cs As String = StandInDatabase.NewDatabase()
        SqlHelper.ExecuteNonQuery("INSERT INTO PROJECT_VARIABLES (ProgramName, VariableName) VALUES ('P', 'a'), ('P', 'b'), ('Q', 'c')", cs)

        Assert.Equal(3, ModCommonFunctions.GetDataTable("SELECT * FROM PROJECT_VARIABLES", cs).Rows.Count)

        ' value and maximum are passed ByRef to the progress overloads. After the query both equal
        ' the row count, 3 here.
        Dim value, maximum As Integer
        Assert.Equal(3, ModCommonFunctions.GetDataTable("SELECT * FROM PROJECT_VARIABLES", cs, value, maximum).Rows.Count)
        Assert.Equal({3, 3}, {value, maximum})

        ' This overload selects only the listed columns from the named table under the filter. 'P'
        ' matches 2 of the 3 rows, so the table has one column and both progress values are 2.
        Dim dt As DataTable = ModCommonFunctions.GetDataTable(New List(Of String) From {"VariableName"}, "PROJECT_VARIABLES", "ProgramName = 'P'", cs, value, maximum)
        Assert.Equal(1, dt.Columns.Count)
        Assert.Equal({2, 2}, {value, maximum})

        ' Both a blank query and a Nothing connection string surface as Exception.
        Assert.Throws(Of Exception)(Function() ModCommonFunctions.GetDataTable(" ", cs))
        Assert.Throws(Of Exception)(Function() ModCommonFunctions.GetDataTable("SELECT 1", Nothing, value, maximum))
    End Sub

    <Fact>
    Public Sub RemoveNotAllowedCharsDropsEachListedCharacterCaseSensitively()
        ' Every character listed in the second string is removed wherever it appears. The match is
        ' case-sensitive, so "a-b_Cc" loses '-', '_' and 'c' but keeps 'C', giving "abC". A
        ' Nothing list returns the text unchanged.
        Assert.Equal("abC", ModCommonFunctions.RemoveNotAllowedChars("a-b_Cc", "-_c"))
        Assert.Equal("a-b", ModCommonFunctions.RemoveNotAllowedChars("a-b", Nothing))
    End Sub

End Class
