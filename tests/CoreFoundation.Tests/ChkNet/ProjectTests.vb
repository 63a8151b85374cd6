Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Corp.BusinessLayer
Imports Xunit

Public Class ProjectTests
    <Fact>
    Public Sub Project_ReadFromTheCorpDatabaseGivesTheConnectionOfItsEbookDatabase()
        Dim ebook As String = StandInDatabase.NewDatabase()
        ' A marker row that only the eBook database holds, so reading it back proves where the
        ' built connection points.
        SqlHelper.ExecuteNonQuery("INSERT INTO PRODUCT_INFO (EstuderVersion) VALUES ('en eBook')", ebook)
        Dim corp As String = StandInDatabase.NewDatabase()
        Dim b As New SqlConnectionStringBuilder(ebook)
        Dim id As Integer = CInt(SqlHelper.ExecuteScalar(
            "INSERT INTO PROJECTS (FHA_ALTA, PROJECTCODE, PROJECTNAME, EBOOKSERVER, EBOOKUSER, EBOOKPASSWORD, EBOOKDATABASE) " &
            "VALUES (@Fecha, 'P1', 'Proyecto uno', @Server, @User, @Password, @Database); SELECT SCOPE_IDENTITY()", corp,
            New SqlParameter("@Fecha", New Date(2024, 3, 1)), New SqlParameter("@Server", b.DataSource), New SqlParameter("@User", b.UserID),
            New SqlParameter("@Password", b.Password), New SqlParameter("@Database", b.InitialCatalog)))

        ' Without a connection argument the session's system database is read; for the row to be
        ' found here, that database must be corp, the one made last.
        Dim project As CLS_ProjectInfo = CLS_Projects_BAL.GetProject(id)
        Assert.Equal(Tuple.Create(id, "P1", "Proyecto uno", New Date(2024, 3, 1), b.InitialCatalog),
                     Tuple.Create(project.Id, project.ProjectCode, project.ProjectName, project.CreationDate, project.EbookDatabase))
        ' The result is an Object, so ConnectionString below is read late-bound.
        Dim conexion As Object = New CLS_Project().GetConnectionStringsObject(project)
        Assert.Equal("en eBook", CStr(SqlHelper.ExecuteScalar("SELECT EstuderVersion FROM PRODUCT_INFO", CStr(conexion.ConnectionString))))

        ' With the corporate connection given, the session's system database is not read.
        [GLOBAL].CONFIG.SystemConnectionString = ebook
        Assert.Null(CLS_Projects_BAL.GetProject(id))
        Assert.Equal("Proyecto uno", CLS_Projects_BAL.GetProject(id, corp).ProjectName)
    End Sub
End Class
