Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports Xunit

''' <summary>
''' Checks that session values are taken from the signed-in user stored in the shared
''' [GLOBAL].gUsuario, and that three small entity objects normalise what they hold. Each test that
''' depends on the user assigns gUsuario itself before anything reads it, so these tests do not rely
''' on run order. The first test also builds a fresh database so the subordinate lookups have a
''' USUARIOS table to read.
''' </summary>
Public Class EntityObjectsTests

    <Fact>
    Public Sub SessionVariablesComeFromTheSignedInUser()
        Dim cs As String = StandInDatabase.NewDatabase()
        ' IDJEFE links each user to a boss, read as the ids of the rows inserted first and second:
        ' aux points at jefe, becario at aux, and otro has none, so the lists below include an
        ' indirect subordinate and leave otro out.
        SqlHelper.ExecuteNonQuery("INSERT INTO USUARIOS (INICPW, LOGIN, IDJEFE) VALUES ('JE', 'jefe', NULL), ('AU', 'aux', 1), ('BE', 'becario', 2), ('OT', 'otro', NULL)", cs)
        [GLOBAL].gUsuario = New CLS_USUARIO With {.Login = "jefe", .Password = "pw", .Nombre = "Juan Estrada", .Iniciales = "JE"}

        Assert.Equal("jefe", CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.Usuario))
        Assert.Equal("pw", CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.Contraseña))
        Assert.Equal("Juan Estrada", CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.NombreDelUsuario))
        Assert.Equal("JE", CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.InicialesDelUsuario))
        ' The list is quoted and comma-separated, ready for an SQL IN clause; BE appears through
        ' AU, so the chain of bosses is followed past one level.
        Assert.Equal("'JE','AU','BE'", CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.InicialesYSusSubordinados))
        Assert.Equal("'jefe','aux','becario'", CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.LoginYSusSubordinados))
        Assert.InRange(CDate(CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.FechaActual)), Now.AddMinutes(-1), Now.AddMinutes(1))
        ' With this setup MesProcesoSinf yields Nothing rather than a value.
        Assert.Null(CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.MesProcesoSinf))
    End Sub

    <Fact>
    Public Sub SessionVariableFailureIsWrappedWithItsMessage()
        [GLOBAL].gUsuario = Nothing
        ' With no user signed in, the failure surfaces as a plain Exception whose message carries
        ' the fixed prefix below.
        Dim ex = Assert.Throws(Of Exception)(Function() CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.Usuario))
        Assert.StartsWith("Error al obtener el valor de la variable de entorno: ", ex.Message)
    End Sub

    <Fact>
    Public Sub CompanyRfcReadsBackWithoutDotsDashesOrOuterSpaces()
        Dim company As New CLS_CompaniaInfo With {.Rfc = " ABC-12.3 X "}
        ' Dots and dashes are removed and outer spaces trimmed, but the inner space stays, so "
        ' ABC-12.3 X " reads back as "ABC123 X".
        Assert.Equal("ABC123 X", company.Rfc)
    End Sub

    <Fact>
    Public Sub TemplateFieldsAreEqualByNameIgnoringCaseAndKeepTheirTypeTrimmedUpperCase()
        Dim a As New CLS_TemplateFieldInfo With {.FieldName = "Total", .FieldType = " text "}
        ' Equality looks only at FieldName and ignores case; the objects compared here have no
        ' FieldType at all.
        Assert.True(a.Equals(New CLS_TemplateFieldInfo With {.FieldName = "TOTAL"}))
        Assert.False(a.Equals(New CLS_TemplateFieldInfo With {.FieldName = "Subtotal"}))
        Assert.Equal("TEXT", a.FieldType)
    End Sub

    <Fact>
    Public Sub NewAppointmentTakesTheSessionUserAsAssignedUserAndSupervisor()
        [GLOBAL].gUsuario = New CLS_USUARIO With {.Login = "maria"}
        ' The constructor reads gUsuario.Login when the object is created, so the user must be set
        ' before this line.
        Dim appointment As New CLS_ScheduleAppointmentInfo()
        Assert.Equal("maria", appointment.AssignedUser)
        Assert.Equal("maria", appointment.Supervisor)
    End Sub

End Class
