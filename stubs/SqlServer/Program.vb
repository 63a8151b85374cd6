' Stand-in for Microsoft SQL Server (TDS over TCP, statements run on SQLite). Not the real product: a small
' server for tests and the example. It listens on 127.0.0.1, speaks the TDS that Mono's SqlClient speaks
' (PRELOGIN, LOGIN7, SQL batch, RPC sp_executesql, BEGIN/COMMIT/ROLLBACK TRANSACTION requests) and keeps
' one SQLite file per database (<dataFolder>/<Initial Catalog>.sqlite, made on first use; no catalog = master).
' Any user and password are accepted.
'
' T-SQL forms it handles (by text rewriting, case-insensitive, never inside string literals):
'   [name] -> "name"; dbo.t -> t; other schema prefixes (ADMIN. / STGSEGM. / schemas made by CREATE SCHEMA, and any
'     two-part name after FROM/JOIN/INTO/UPDATE/TABLE/DELETE) keep the table apart as "SCHEMA.t"; db..t and db.dbo.t -> t
'   DECLARE @v T [= expr] [, ...]; SET @v = expr; SELECT @v = expr, ... FROM ... (last row wins);
'     (N)VARCHAR(n) variables are cut to n characters
'   IF cond stmt|BEGIN..END [ELSE ...], IF [NOT] EXISTS(...), WHILE, BEGIN..END, BEGIN TRY..END TRY
'     BEGIN CATCH..END CATCH (ERROR_MESSAGE()), RETURN, PRINT (ignored), RAISERROR/THROW, GO lines
'   BEGIN TRAN / COMMIT / ROLLBACK; USE db; CREATE DATABASE x / DROP DATABASE x (a file in the folder);
'     CREATE SCHEMA x and ALTER TABLE ... CONSTRAINT ... are accepted and do nothing
'   SELECT [DISTINCT] TOP n / TOP (n) [PERCENT] -> LIMIT n; WITH(NOLOCK) and (NOLOCK) table hints removed
'   ISNULL -> IFNULL; LEN -> LENGTH; GETDATE()/SYSDATETIME()/CURRENT_TIMESTAMP -> local time text
'     'yyyy-MM-dd HH:mm:ss.fff' (GETUTCDATE() in UTC); N'..' -> '..'; 0x0102 -> X'0102'
'   a + b -> a || b when an operand is a string literal, a text column (declared CHAR/TEXT in any table),
'     a string variable or a string function / CAST to a char type
'   SCOPE_IDENTITY() / @@IDENTITY -> last_insert_rowid() (typed numeric(38,0)); IDENT_CURRENT('t')
'   DELETE t WHERE -> DELETE FROM t WHERE; TRUNCATE TABLE t -> DELETE FROM t
'   DELETE [FROM] t FROM table [AS] alias WHERE (one table) -> DELETE FROM table AS alias WHERE
'   CAST/CONVERT(x AS (N)VARCHAR(n)) -> CAST(x AS TEXT); AS BIT -> 0/1; AS INT/BIGINT -> INTEGER;
'     AS DECIMAL/FLOAT -> REAL; AS DATETIME/DATE -> date text. A select item that is such a CAST, a
'     variable, GETDATE() or SCOPE_IDENTITY() gets that SQL type in the result.
'   DATEADD(part, n, d), DATEDIFF(part, a, b), YEAR/MONTH/DAY(d), CHARINDEX, LEFT, RIGHT, CONCAT, NEWID()
'   INFORMATION_SCHEMA.TABLES / COLUMNS, sys.tables / objects / databases / schemas -> sqlite_master queries
'   OBJECT_ID('x'), DB_ID('x'), @@SERVERNAME, SERVERPROPERTY('MachineName'), HOST_NAME() (the host name),
'     @@ROWCOUNT, @@TRANCOUNT, @@VERSION
'   CREATE TABLE: INT IDENTITY(1,1) [PRIMARY KEY] -> INTEGER PRIMARY KEY AUTOINCREMENT; (MAX) sizes;
'     DEFAULT GETDATE() -> DEFAULT (...); CLUSTERED, ON [PRIMARY], WITH (...) options and COLLATE dropped;
'     text columns get COLLATE NOCASE (SQL Server's default collation ignores case); #temp tables
' Everything else (CTEs, UNION/EXCEPT, CASE, joins, subqueries, @parameters) goes to SQLite as written.
'
' Usage: mono SqlServerStandIn.exe <port> <dataFolder>   (prints "listening on 127.0.0.1:<port>", runs until killed)
Imports System.Threading

Module Program
    Sub Main(args As String())
        Dim server As New TdsServer(If(args.Length > 0, Integer.Parse(args(0)), 1433), If(args.Length > 1, args(1), "."))
        server.Start()
        Console.WriteLine("listening on 127.0.0.1:" & server.Port)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
