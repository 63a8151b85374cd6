Imports System.IO
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: starts the SQL Server stand-in once per test run and gives each caller a new database holding the
''' suite's tables (loaded through SqlHelper), with the session configuration pointing at it.
''' </summary>
Public Module StandInDatabase
    Private server As SqlServerStandIn.TdsServer

    Public ReadOnly Property RepositoryRoot As String
        Get
            Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not File.Exists(Path.Combine(dir.FullName, "LORVAVEX.sln"))
                dir = dir.Parent
            End While
            Return dir.FullName
        End Get
    End Property

    Public Function NewDatabase() As String
        If server Is Nothing Then
            Dim folder As String = Path.Combine(Path.GetTempPath(), "lorvavex-tests-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            server = New SqlServerStandIn.TdsServer(0, folder)
            server.Start()
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                                server.Stop()
                                                                Directory.Delete(folder, True)
                                                            End Sub
        End If
        Dim cs As String = server.ConnectionString("db" & Guid.NewGuid().ToString("N"))
        SqlHelper.ExecuteNonQuery(File.ReadAllText(Path.Combine(RepositoryRoot, "src", "LORVAVEX.EVRERA", "Database", "LORVAVEX.sql")), cs)
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99 With {.PassConnectionString = cs, .SystemConnectionString = cs}
        Return cs
    End Function
End Module
