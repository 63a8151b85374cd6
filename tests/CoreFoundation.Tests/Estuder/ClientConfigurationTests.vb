Imports System.IO
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports Xunit

''' <summary>
''' Each test gets a fresh temporary folder as the current directory, because published images are
''' written to and read from the current folder. Dispose restores the directory, switches
''' LoadFromDbMinetra back off and deletes the folder with its contents.
''' </summary>
Public Class ClientConfigurationTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "clientconfig-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly previousDirectory As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = previousDirectory
        [GLOBAL].LoadFromDbMinetra = False
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Saves a minimal record so the image and project methods that need an existing configuration
    ''' record have one; InstallWithoutConfigurationRecord_Throws shows the failure without it.
    ''' </summary>
    Private Shared Function NewConfiguration() As CLS_ClientConfiguration
        Dim config As New CLS_ClientConfiguration()
        config.Save(New CLS_EstuderConfigurationInfo With {.ClientName = "Cliente"})
        Return config
    End Function

    <Fact>
    Public Sub Configuration_SaveAndGet()
        ' The first database gets a record named "Desde Minetra" and is then set as
        ' PassConnectionString. The second, newer database is where the rest of the test writes
        ' and reads.
        Dim minetraDb As String = StandInDatabase.NewDatabase()
        Call New CLS_ClientConfiguration().Save(New CLS_EstuderConfigurationInfo With {.ClientName = "Desde Minetra"})
        StandInDatabase.NewDatabase()
        [GLOBAL].CONFIG.PassConnectionString = minetraDb
        Dim config As New CLS_ClientConfiguration()

        Dim info As New CLS_EstuderConfigurationInfo With {.ClientName = "Cliente", .SmtpPort = 25, .SmtpSSL = True, .BackupFrecuency = CLS_EstuderConfigurationInfo.backupsFrecuency.PorDia}
        ' Saving a record without an Id inserts it and returns the new id. Saving with the Id set
        ' updates it and returns 1, the row count.
        Dim id As Integer = config.Save(info)
        Assert.True(id > 0)
        info.Id = id
        info.ClientAddress = "Calle 1"
        Assert.Equal(1, config.Save(info))
        ' A record with a UserName is kept apart from the general one. GetConfig() still returns
        ' the first record, GetConfig("ana") returns this one, and an unknown user gives Nothing.
        config.Save(New CLS_EstuderConfigurationInfo With {.ClientName = "De Ana", .UserName = "ana"})

        Dim stored As CLS_EstuderConfigurationInfo = config.GetConfig()
        ' BitacoraDays was never set and reads back as -1.
        Assert.Equal(Tuple.Create(id, "Cliente", "Calle 1", 25, True, CLS_EstuderConfigurationInfo.backupsFrecuency.PorDia, -1),
                     Tuple.Create(stored.Id, stored.ClientName, stored.ClientAddress, stored.SmtpPort, stored.SmtpSSL, stored.BackupFrecuency, stored.BitacoraDays))
        Assert.Equal("De Ana", config.GetConfig("ana").ClientName)
        Assert.Null(config.GetConfig("nadie"))
        ' With LoadFromDbMinetra on, GetConfig reads from the PassConnectionString database
        ' instead and returns that database's record.
        [GLOBAL].LoadFromDbMinetra = True
        Assert.Equal("Desde Minetra", config.GetConfig().ClientName)
    End Sub

    <Fact>
    Public Sub BackgroundImage_InstallPublishAndClear()
        StandInDatabase.NewDatabase()
        Dim config As CLS_ClientConfiguration = NewConfiguration()
        Dim source As String = Path.Combine(folder, "fondo.png")
        File.WriteAllBytes(source, New Byte() {1, 2, 3})

        ' Nothing published yet (the default name has no file and no bytes), so the file is installed; an installed image is kept.
        Assert.True(config.InstallBackgroundImage(source))
        Assert.False(config.InstallBackgroundImage(New Byte() {9}, "otra.png"))
        ' When installed from a path, the published name is the source path itself.
        Assert.Equal(source, config.GetPublishedImageName(config.GetConfig()))

        ' Cleared: installing first publishes the default background, a JPEG written to DefaultBackground.jpg; the bytes
        ' install under a Windows path, which is published in the current folder from the stored bytes.
        config.ClearImage()
        Assert.True(config.InstallBackgroundImage(New Byte() {4, 5, 6}, "D:\img\logo fondo.jpg"))
        Assert.Equal(New Byte() {&HFF, &HD8}, File.ReadAllBytes(Path.Combine(folder, "DefaultBackground.jpg")).Take(2).ToArray())
        Dim published As String = config.GetPublishedImageName(config.GetConfig())
        Assert.Equal(Path.Combine(folder, "logo fondo.jpg"), published)
        Assert.Equal(New Byte() {4, 5, 6}, File.ReadAllBytes(published))
        ' A file of that name already in the current folder is taken as it is.
        File.WriteAllBytes(published, New Byte() {7})
        Assert.Equal(published, config.GetPublishedImageName(config.GetConfig()))
        Assert.Equal(New Byte() {7}, File.ReadAllBytes(published))
    End Sub

    <Fact>
    Public Sub LogoImage_InstallPublishAndClear()
        StandInDatabase.NewDatabase()
        Dim config As CLS_ClientConfiguration = NewConfiguration()
        Dim logo As String = Path.Combine(folder, "logo.png")
        File.WriteAllBytes(logo, New Byte() {7, 8})

        Assert.True(config.InstallLogoImage(logo))
        Assert.Equal(New Byte() {7, 8}, config.GetLogoFileData())
        ' The logo file is deleted, so publishing must rewrite it at the same path from the stored
        ' bytes.
        File.Delete(logo)
        Assert.Equal(logo, config.GetPublishedLogoImageName(config.GetConfig()))
        Assert.Equal(New Byte() {7, 8}, File.ReadAllBytes(logo))

        config.ClearLogoImage()
        ' After clearing, the published name is the literal "<< none >>", and the stored data is
        ' an empty array rather than Nothing.
        Assert.Equal("<< none >>", config.GetPublishedLogoImageName(config.GetConfig()))
        Assert.Empty(config.GetLogoFileData())
    End Sub

    <Fact>
    Public Sub TrainingProjectAndOptionType()
        StandInDatabase.NewDatabase()
        Dim config As CLS_ClientConfiguration = NewConfiguration()
        ' UpdateTrainingProject stores the id in LastProductionProjectId.
        Assert.True(config.UpdateTrainingProject(15))
        Assert.Equal(15, config.GetConfig().LastProductionProjectId)
        ' The option type starts at 0. UpdateOptionTypeId returns 1, and afterwards GetOptionType
        ' reads 1.
        Assert.Equal(0, config.GetOptionType())
        Assert.Equal(1, config.UpdateOptionTypeId())
        Assert.Equal(1, config.GetOptionType())
    End Sub

    <Fact>
    Public Sub InstallWithoutConfigurationRecord_Throws()
        StandInDatabase.NewDatabase()
        ' With no configuration record the install throws a plain Exception whose message puts the
        ' operation text before the reason.
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() New CLS_ClientConfiguration().InstallBackgroundImage(New Byte() {1}, "x.png"))
        Assert.Equal("Error al instalar imagen de fondo: No se encontró el registro de configuración.", ex.Message)
    End Sub
End Class
