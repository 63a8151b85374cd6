Imports System.IO
Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Xunit

Public Class BitacoraTests
    ''' <summary>
    ''' Inserts two users with ana second, so the tests expect her to have user id 2 in a fresh
    ''' table. The returned object carries the same login, name and initials as her row.
    ''' </summary>
    Private Shared Function NewUser(cs As String) As Classes.CLS_USUARIO
        SqlHelper.ExecuteNonQuery("INSERT INTO USUARIOS (INICPW, NOMBREPW, LOGIN) VALUES ('XX', 'Otro', 'otro'); INSERT INTO USUARIOS (INICPW, NOMBREPW, LOGIN) VALUES ('AP', 'Ana Pérez', 'ana');", cs)
        Return New Classes.CLS_USUARIO With {.Login = "ana", .Nombre = "Ana Pérez", .Iniciales = "AP"}
    End Function

#Disable Warning BC40000 ' the obsolete user-id forms are part of the job
    <Fact>
    Public Sub AuditLog_EveryFormWritesAndReadsBack()
        Dim cs As String = StandInDatabase.NewDatabase()
        Dim user As Classes.CLS_USUARIO = NewUser(cs)
        ' ProjectCode becomes ProjectId in the statistics rows (42 below), and SateliteProductName
        ' becomes ModuBita in the log rows.
        [GLOBAL].CONFIG.ProjectCode = "42"
        [GLOBAL].SateliteProductName = "Estuder"
        Dim log As New CLS_Bitacora()

        ' The overloads that take a numeric user id store the machine name when one is given and
        ' the current computer name when it is not, as the NetBita check below shows.
        Dim byId As Integer = log.PushBitacora(7, CLS_BitacoraInfo.eType.Login, "entrada", "PC-1")
        Dim byIdHere As Integer = log.PushBitacora(7, CLS_BitacoraInfo.eType.Logout, "salida")
        ' The user overloads accept a form name, an element, both or neither. Each returns the new
        ' row id, which grows with every insert.
        Dim byUser As Integer = log.PushBitacora(user, CLS_BitacoraInfo.eType.Form, "abre libro", "FrmLibro", CLS_OptionTypeInfo.eMinetraElement.Book)
        log.PushBitacora(user, CLS_BitacoraInfo.eType.Process, "proceso", CLS_OptionTypeInfo.eMinetraElement.Reporte)
        log.PushBitacora(user, CLS_BitacoraInfo.eType.ClickABoton, "clic", "FrmVista")
        log.PushBitacora(user, CLS_BitacoraInfo.eType.Execute, "ejecuta")

        Assert.True(byId > 0 AndAlso byIdHere > byId AndAlso byUser > byIdHere)
        Dim all As DataTable = log.GetSimpleReport(Now.AddDays(-1), Now.AddDays(1))
        ' All six rows fall inside the window. Filtering by user id gives 2 rows for id 7 and 4
        ' for ana's id 2.
        Assert.Equal(6, all.Rows.Count)
        ' The second row was written without a machine name, so it holds this computer's name.
        Assert.Equal(System.Windows.Forms.SystemInformation.ComputerName, all.Rows(1)("NetBita").ToString())
        Assert.Equal(2, log.GetSimpleReport(Now.AddDays(-1), Now.AddDays(1), "7").Rows.Count)
        Assert.Equal(4, log.GetSimpleReport(Now.AddDays(-1), Now.AddDays(1), "2").Rows.Count)
        ' A window two to three days back holds nothing, which shows the date range bounds the
        ' rows.
        Assert.Empty(log.GetSimpleReport(Now.AddDays(-3), Now.AddDays(-2)).Rows)

        Assert.True(log.ExisteEnBitacora(Now.AddDays(-1), Now.AddDays(1), CLS_BitacoraInfo.eType.Login))
        Assert.False(log.ExisteEnBitacora(Now.AddDays(-1), Now.AddDays(1), CLS_BitacoraInfo.eType.Backup))

        ' GetBitacora matches both the type and the exact message; any other message gives an
        ' empty list.
        Dim found As List(Of CLS_BitacoraInfo) = log.GetBitacora(Now.AddDays(-1), Now.AddDays(1), CLS_BitacoraInfo.eType.Form, "abre libro")
        Assert.Equal(1, found.Count)
        Dim row As CLS_BitacoraInfo = found(0)
        ' UserId is ana's 2, ModuBita is the product name set above, initials and login come from
        ' the user, and ElmtBita is the Book element as an integer.
        Assert.Equal(Tuple.Create(byUser, 2, "FrmLibro", "Estuder", "AP", "ana", "Strix", CInt(CLS_OptionTypeInfo.eMinetraElement.Book)),
                     Tuple.Create(row.Id, row.UserId, row.FormBita, row.ModuBita, row.UsriniBita, row.UsrNameBita, row.Version, row.ElmtBita))
        Assert.Empty(log.GetBitacora(Now.AddDays(-1), Now.AddDays(1), CLS_BitacoraInfo.eType.Form, "otro mensaje"))

        ' One statistics row for each of the four user forms, with the project code as project id.
        Dim stats As DataTable = SqlHelper.ExecuteDatatable("SELECT Login, Forma, Elemento, ProjectId FROM BITACORA_ESTADISTICAS ORDER BY Id", cs)
        Assert.Equal(4, stats.Rows.Count)
        ' The first statistics row joins login, form, element and project id, with the Book
        ' element stored as 1.
        Assert.Equal("ana|FrmLibro|1|42", String.Join("|", stats.Rows(0).ItemArray))
    End Sub

    <Fact>
    Public Sub ProjectCodeThatIsNotNumericGivesProjectZero()
        Dim cs As String = StandInDatabase.NewDatabase()
        ' A code containing a letter does not parse as a number, so ProjectId falls back to 0
        ' instead of the push failing.
        [GLOBAL].CONFIG.ProjectCode = "A12"
        Call New CLS_Bitacora().PushBitacora(NewUser(cs), CLS_BitacoraInfo.eType.Form, "abre", "FrmLibro")
        Assert.Equal(0, CInt(SqlHelper.ExecuteScalar("SELECT ProjectId FROM BITACORA_ESTADISTICAS", cs)))
    End Sub

    <Fact>
    Public Sub OldRows_SpaceUsedAndClean()
        Dim cs As String = StandInDatabase.NewDatabase()
        Dim log As New CLS_Bitacora()
        Dim oldId As Integer = log.PushBitacora(1, CLS_BitacoraInfo.eType.Backup, "respaldo antiguo", "PC-1")
        Dim newId As Integer = log.PushBitacora(1, CLS_BitacoraInfo.eType.Backup, "respaldo", "PC-1")
        ' The first row is moved 40 days back, so it is the only one older than the 30-day limit.
        SqlHelper.ExecuteNonQuery("UPDATE BITACORA SET FhaBita = @Fecha WHERE Id = @Id", cs, New SqlParameter("@Fecha", Now.AddDays(-40)), New SqlParameter("@Id", oldId))

        ' SpaceUsed(30) is positive while an old row exists and 0 after CleanBitacora removes it.
        ' The newer row survives as the only one left.
        Assert.True(log.SpaceUsed(30) > 0)
        Assert.True(log.CleanBitacora(30))
        Assert.Equal(0.0F, log.SpaceUsed(30))
        Assert.Equal(newId, CInt(SqlHelper.ExecuteScalar("SELECT Id FROM BITACORA", cs)))
    End Sub

    <Fact>
    Public Sub WhileUpgrading_NothingIsWritten()
        Dim cs As String = StandInDatabase.NewDatabase()
        Dim user As Classes.CLS_USUARIO = NewUser(cs)
        File.WriteAllText("C:\upgr.pcm", "")
        Try
            Dim log As New CLS_Bitacora()
            Assert.Equal(0, log.PushBitacora(1, CLS_BitacoraInfo.eType.Login, "entrada", "PC-1"))
            Assert.Equal(0, log.PushBitacora(1, CLS_BitacoraInfo.eType.Login, "entrada"))
            Assert.Equal(0, log.PushBitacora(user, CLS_BitacoraInfo.eType.Login, "entrada"))
        Finally
            File.Delete("C:\upgr.pcm")
        End Try
        ' Both the log table and the statistics table stay empty.
        Assert.Equal(0, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM BITACORA", cs)))
        Assert.Equal(0, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM BITACORA_ESTADISTICAS", cs)))
    End Sub
#Enable Warning BC40000
End Class
