Imports System.IO
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess

''' <summary>
''' Short example: mono Example.exe 127.0.0.1,PORT [database]
''' Sets the session configuration, loads the suite's tables into a new database and calls a few jobs.
''' </summary>
Module Example
    Sub Main(args As String())
        ' Without a second argument the database is named "example" plus the local time to the
        ' second (yyyyMMddHHmmss), so runs started in different seconds get different names.
        Dim database As String = If(args.Length > 1, args(1), "example" & DateTime.Now.ToString("yyyyMMddHHmmss"))
        ' args(0) is required, because with no arguments this indexing throws. The same string
        ' then serves as both connection strings in CONFIG.
        Dim cs As String = String.Format("Data Source={0};Initial Catalog={1};User ID=sa;Password=sa", args(0), database)
        ' CONFIG must be set before any library call, because CLS_GROUP and CLS_USUARIO read their
        ' connection strings from it.
        [GLOBAL].CONFIG = New CLS_Config99 With {.PassConnectionString = cs, .SystemConnectionString = cs}
        [GLOBAL].gUsuario = New CLS_USUARIO With {.Login = "ana"}

        ' The path climbs four folders from the executable's directory, so the program must run
        ' from a folder four levels below the one that holds src.
        Dim script As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "LORVAVEX.EVRERA", "Database", "LORVAVEX.sql")
        ' The whole script goes as one command on a connection opened to the database in Initial
        ' Catalog, so that database must already exist.
        SqlHelper.ExecuteNonQuery(File.ReadAllText(script), cs)
        SqlHelper.ExecuteNonQuery("INSERT INTO [ADMIN].[SISTEMA] (NOMBRE_SISTEMA, CODIGO_SISTEMA) VALUES ('Ventas', 'VT')", cs)

        ' Rows are read by column name, so the returned table must contain ID_SISTEMA and
        ' CODIGO_SISTEMA_COMPLETO.
        For Each row As DataRow In CLS_SISTEMA.GetAllSistemas_().Rows
            Console.WriteLine("System {0}: {1}", row("ID_SISTEMA"), row("CODIGO_SISTEMA_COMPLETO"))
        Next
        Console.WriteLine("Id of VT: {0}", CLS_SISTEMA.GetSistemaId("VT"))

        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO) From {
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "OPT", .Code = "M01", .Permit = True}}}
        permits.SavePermissions("ADMINS")
        For Each item In CLS_ITEM_PERMITS.GetMenuOptionGroupPermissions("ADMINS")
            Console.WriteLine("Group ADMINS may use {0} {1}", item.Type, item.Code)
        Next
    End Sub
End Module
