' Stand-in for Microsoft SQL Server (TDS over TCP, statements run on SQLite): splits a T-SQL batch into
' statements, runs the control flow itself (DECLARE/SET/SELECT @v =, IF/ELSE, WHILE, BEGIN..END,
' transactions, CREATE DATABASE) and rewrites every other statement into SQLite text (list in Program.vb).
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' Splits a T-SQL batch into typed tokens and runs it one statement at a time against the session's
''' SQLite connection. Run binds incoming parameters into Vars and calls Exec until the tokens run
''' out. Exec uses Boundary to find where each statement ends. It runs control flow and variable
''' statements itself and passes the rest to Plain, which rewrites them with Tr and sends rows or
''' DONE counts through the writer. IF, WHILE, SET and DECLARE expressions are worked out by running
''' them as SELECTs on SQLite. Tr rebuilds the Used set that Cmd binds as parameters, so each
''' command must be built right after its translation. RETURN, BREAK, CONTINUE and THROW set
''' Stopped, which skips every later statement.
''' </summary>
Friend Class Tok
    Public K As Char      ' w word, q quoted identifier, s string literal, n number, v @variable, o operator
    Public T As String    ' text; for q and s the unquoted content
    Public ReadOnly Property U As String
        Get
            Return If(K = "w"c OrElse K = "q"c, T.ToUpperInvariant(), T)
        End Get
    End Property
End Class

Friend Class TSqlBatch
    Private Shared ReadOnly Starters As New HashSet(Of String)(("SELECT INSERT UPDATE DELETE DECLARE SET IF ELSE BEGIN END CREATE DROP ALTER TRUNCATE PRINT EXEC " &
        "EXECUTE USE RETURN WHILE GO COMMIT ROLLBACK RAISERROR THROW WITH MERGE BREAK CONTINUE").Split(" "c))
    Private Shared ReadOnly CharTypes As New HashSet(Of String)("VARCHAR NVARCHAR CHAR NCHAR TEXT NTEXT SYSNAME UNIQUEIDENTIFIER".Split(" "c))
    Private Shared ReadOnly TextFns As New HashSet(Of String)("LTRIM RTRIM TRIM UPPER LOWER SUBSTRING SUBSTR REPLACE LEFT RIGHT CONCAT STR REPLICATE SPACE CHAR NCHAR QUOTENAME NEWID".Split(" "c))
    Private Shared ReadOnly NumFns As New HashSet(Of String)("COUNT SUM AVG MIN MAX ABS ROUND LEN LENGTH CHARINDEX DATEDIFF YEAR MONTH DAY FLOOR CEILING".Split(" "c))
    Private Shared ReadOnly Hints As New HashSet(Of String)("NOLOCK READUNCOMMITTED UPDLOCK HOLDLOCK ROWLOCK PAGLOCK TABLOCK TABLOCKX READPAST XLOCK NOWAIT".Split(" "c))
    Friend Shared ReadOnly Schemas As New HashSet(Of String)({"DBO", "ADMIN", "STGSEGM"})
    Private Const NowUtc As String = "strftime('%Y-%m-%d %H:%M:%f','now')"
    Private Const NowLocal As String = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"

    Private ReadOnly Ses As TdsSession
    Private ReadOnly Wr As TdsWriter
    Private Tk As List(Of Tok)
    Private ReadOnly Vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly VarTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly SkipAt As New HashSet(Of Integer)
    Private Used As New HashSet(Of String)
    Private TextCols As HashSet(Of String)
    Private RowCount As Long
    Private Stopped As Boolean

    Public Sub New(session As TdsSession, writer As TdsWriter)
        Ses = session : Wr = writer
    End Sub

    Friend Shared Function DateText(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A value as SQLite stores it: datetimes as text, bits as 0/1, decimals as REAL.</summary>
    Private Shared Function Norm(v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is DateTime Then Return DateText(CDate(v))
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return CDbl(v)
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return CLng(v)
        If TypeOf v Is Guid Then Return v.ToString().ToUpperInvariant()
        Return v
    End Function

    ''' <summary>The SQLite message without Mono.Data.Sqlite's first line (the result code's name).</summary>
    Friend Shared Function Message(ex As Exception) As String
        Dim m = ex.Message.Trim()
        Return If(TypeOf ex Is SqliteException AndAlso m.Contains(vbLf), m.Substring(m.IndexOf(vbLf) + 1).Trim(), m)
    End Function

    Friend Shared Function ErrorNumber(msg As String) As Integer
        If msg.Contains("UNIQUE constraint") Then Return 2627
        If msg.Contains("no such table") Then Return 208
        If msg.Contains("no such column") Then Return 207
        If msg.Contains("syntax error") Then Return 102
        If msg.Contains("NOT NULL constraint") Then Return 515
        If msg.Contains("FOREIGN KEY constraint") Then Return 547
        Return 50000
    End Function

    ' ================= running a batch =================

    Friend Sub Run(sql As String, params As Dictionary(Of String, Object))
        Tk = Tokenize(sql)
        If params IsNot Nothing Then
            For Each p In params
                Vars(p.Key) = Norm(p.Value)
            Next
        End If
        Dim i = 0
        Try
            While i < Tk.Count AndAlso Not Stopped
                i = Exec(i, True)
            End While
        Catch ex As Exception
            ' Any error ends the whole batch here, even where SQL Server would fail only that
            ' statement and go on, as with a unique key violation; messages not matched in
            ' ErrorNumber get number 50000.
            Wr.Error(ErrorNumber(Message(ex)), Message(ex))
        End Try
    End Sub

    Private Function U(i As Integer) As String
        Return If(i >= 0 AndAlso i < Tk.Count AndAlso Tk(i).K = "w"c, Tk(i).U, "")
    End Function
    Private Function Nm(i As Integer) As String
        Return If(i >= 0 AndAlso i < Tk.Count AndAlso (Tk(i).K = "w"c OrElse Tk(i).K = "q"c), Tk(i).U, "")
    End Function
    Private Function Is_(i As Integer, text As String) As Boolean
        Return i >= 0 AndAlso i < Tk.Count AndAlso Tk(i).K = "o"c AndAlso Tk(i).T = text
    End Function
    Private Shared Function Find(d As Dictionary(Of String, Object), k As String, Optional dflt As Object = Nothing) As Object
        Dim v As Object = Nothing
        Return If(d.TryGetValue(k, v), v, dflt)
    End Function
    Private Shared Function Find(d As Dictionary(Of String, String), k As String) As String
        Dim v As String = Nothing
        Return If(d.TryGetValue(k, v), v, Nothing)
    End Function
    Private Function Semi(e As Integer) As Integer
        Return If(Is_(e, ";"), e + 1, e)
    End Function
    Private Function Match(o As Integer) As Integer
        Dim d = 0
        For j = o To Tk.Count - 1
            If Is_(j, "(") Then d += 1
            If Is_(j, ")") Then d -= 1 : If d = 0 Then Return j
        Next
        Return Tk.Count
    End Function

    ''' <summary>Index where the statement starting at s ends (a ';', or the next statement keyword at depth 0).</summary>
    Private Function Boundary(s As Integer) As Integer
        Dim verb = U(s)     ' for WITH: the statement after the CTEs
        Dim depth = 0, caseDepth = 0
        Dim body = False    ' INSERT / CREATE VIEW: its VALUES or SELECT was seen
        For j = s + 1 To Tk.Count - 1
            If Is_(j, "(") Then depth += 1 : Continue For
            If Is_(j, ")") Then
                depth -= 1
                If depth < 0 Then Return j
                Continue For
            End If
            If depth > 0 Then Continue For
            If Is_(j, ";") Then Return j
            Dim w = U(j)
            If w = "" Then Continue For
            If w = "CASE" Then caseDepth += 1 : Continue For
            If caseDepth > 0 Then
                If w = "END" Then caseDepth -= 1
                Continue For
            End If
            If w = "VALUES" Then body = True
            If Not Starters.Contains(w) OrElse Is_(j - 1, ".") OrElse Is_(j + 1, ".") Then Continue For
            Dim prev = U(j - 1)
            If prev = "ON" AndAlso (w = "DELETE" OrElse w = "UPDATE") Then Continue For
            If w = "SELECT" AndAlso (prev = "UNION" OrElse prev = "ALL" OrElse prev = "EXCEPT" OrElse prev = "INTERSECT") Then Continue For
            If verb = "WITH" AndAlso {"SELECT", "INSERT", "UPDATE", "DELETE", "MERGE"}.Contains(w) Then verb = w : body = w = "SELECT" : Continue For
            If w = "SELECT" AndAlso (verb = "INSERT" OrElse verb = "CREATE") AndAlso Not body Then body = True : Continue For
            If w = "SET" AndAlso verb = "UPDATE" Then Continue For
            If w = "WITH" AndAlso Not (j + 2 < Tk.Count AndAlso (Tk(j + 1).K = "w"c OrElse Tk(j + 1).K = "q"c) AndAlso (U(j + 2) = "AS" OrElse Is_(j + 2, "("))) Then Continue For
            If w = "IF" AndAlso (prev = "TABLE" OrElse prev = "VIEW" OrElse prev = "INDEX") Then Continue For
            If verb = "ALTER" AndAlso (w = "DROP" OrElse w = "ALTER") Then Continue For
            Return j
        Next
        Return Tk.Count
    End Function

    ''' <summary>Runs (when run is set) the statement starting at i and returns the index after it.</summary>
    Private Function Exec(i As Integer, run As Boolean) As Integer
        run = run AndAlso Not Stopped
        If Is_(i, ";") Then Return i + 1
        Dim w = U(i), e As Integer
        Select Case w
            Case "GO" : Return i + 1
            Case "BEGIN"
                Dim n = U(i + 1)
                If n = "TRAN" OrElse n = "TRANSACTION" Then
                    e = Boundary(i)
                    ' A BEGIN TRAN inside an open transaction is ignored here. In SQL Server it
                    ' raises @@TRANCOUNT and only the outermost COMMIT commits; here the first
                    ' COMMIT or ROLLBACK ends everything.
                    If run AndAlso Not Ses.InTran Then Direct("BEGIN") : Ses.InTran = True
                    Return Semi(e)
                End If
                If n = "TRY" Then
                    Dim j = i + 2
                    Try
                        While j < Tk.Count AndAlso U(j) <> "END"
                            j = Exec(j, run)
                        End While
                        run = False
                    Catch ex As Exception When run
                        j = i + 2
                        While j < Tk.Count AndAlso U(j) <> "END"
                            j = Exec(j, False)
                        End While
                        Vars("__ERRMSG") = Message(ex)
                    End Try
                    Return Exec(j + 2, run)   ' END TRY, then BEGIN CATCH ... END CATCH
                End If
                Dim k = i + 1 + If(n = "CATCH", 1, 0)
                While k < Tk.Count AndAlso U(k) <> "END"
                    k = Exec(k, run)
                End While
                Return Semi(k + 1 + If(U(k + 1) = "CATCH" OrElse U(k + 1) = "TRY", 1, 0))
            Case "IF"
                e = Boundary(i)
                Dim cond = run AndAlso Truth(i + 1, e)
                Dim te = Exec(e, cond)
                If U(te) = "ELSE" Then Return Exec(te + 1, run AndAlso Not cond)
                Return te
            Case "WHILE"
                e = Boundary(i)
                Dim guard = 0
                Do
                    Dim cond = run AndAlso Not Stopped AndAlso Truth(i + 1, e)
                    Dim be = Exec(e, cond)
                    If Not cond Then Return be
                    guard += 1
                    ' SQL Server puts no cap on WHILE iterations; here the 100001st pass throws
                    ' and the batch ends with that error.
                    If guard > 100000 Then Throw New Exception("WHILE loop ran too long.")
                Loop
            Case "DECLARE"
                e = Boundary(i)
                If run Then DeclareVars(i + 1, e)
                Return Semi(e)
            Case "SET"
                e = Boundary(i)
                If run AndAlso Tk(i + 1).K = "v"c Then Assign(Tk(i + 1).T, Find(VarTypes, Key(i + 1)), Eval(i + 3, e))
                Return Semi(e)
            Case "COMMIT", "ROLLBACK"
                e = Boundary(i)
                If run AndAlso Ses.InTran Then Ses.InTran = False : Direct(w)
                Return Semi(e)
            Case "RETURN", "BREAK", "CONTINUE", "PRINT"
                e = Boundary(i)
                ' BREAK and CONTINUE set Stopped, so they end the whole batch, not just the loop
                ' as in SQL Server. PRINT sends no informational message here, where SQL Server
                ' sends one to the client.
                If run AndAlso w <> "PRINT" Then Stopped = True
                Return Semi(e)
            Case "RAISERROR", "THROW"
                e = Boundary(i)
                If run Then
                    Dim a = If(w = "THROW", ArgEnd(i + 1) + 1, i + 2)
                    Dim msg = Eval(a, ArgEnd(a))
                    ' The error number is always 50000 here, though SQL Server's THROW reports the
                    ' number it is given. RAISERROR's substitution arguments are ignored, and a
                    ' severity of 10 or less sends nothing, where SQL Server returns an
                    ' informational message.
                    If w = "THROW" OrElse Convert.ToInt64(Eval(ArgEnd(a) + 1, ArgEnd(ArgEnd(a) + 1))) > 10 Then Wr.Error(50000, Convert.ToString(msg))
                    If w = "THROW" Then Stopped = True
                End If
                Return Semi(e)
            Case "USE"
                e = Boundary(i)
                If run Then Ses.UseDatabase(Tk(i + 1).T)
                Return Semi(e)
            Case "CREATE", "DROP", "ALTER"
                e = Boundary(i)
                Dim n = U(i + 1)
                If n = "DATABASE" Then
                    If run Then
                        Dim f = Ses.DbFile(Tk(i + 2).T)
                        If w = "CREATE" AndAlso File.Exists(f) Then Throw New Exception("Database '" & Tk(i + 2).T & "' already exists. Choose a different database name.")
                        If w = "CREATE" Then File.WriteAllBytes(f, New Byte() {}) Else File.Delete(f)
                        Wr.Done(0, 0, 0)
                    End If
                    Return Semi(e)
                End If
                ' ALTER statements naming a CONSTRAINT are answered as done without changing
                ' anything, unlike SQL Server, which adds or drops the constraint; CREATE SCHEMA
                ' only records the name in Schemas.
                If n = "SCHEMA" OrElse (w = "ALTER" AndAlso Enumerable.Range(i, e - i).Any(Function(j) U(j) = "CONSTRAINT")) Then
                    If run AndAlso n = "SCHEMA" Then SyncLock Schemas : Schemas.Add(Tk(i + 2).U) : End SyncLock
                    If run Then Wr.Done(0, 0, 0)
                    Return Semi(e)
                End If
            Case "EXEC", "EXECUTE"
                e = Boundary(i)
                ' Stored procedures and dynamic SQL cannot run here, while SQL Server executes
                ' them.
                If run Then Throw New Exception("EXEC is not supported by the SQL Server stand-in.")
                Return Semi(e)
            Case "SELECT"
                e = Boundary(i)
                If run AndAlso SelectAssign(i, e) Then Return Semi(e)
                If run Then Plain(i, e)
                Return Semi(e)
        End Select
        e = Boundary(i)
        If run Then Plain(i, e)
        Return Semi(e)
    End Function

    Private Function Key(i As Integer) As String
        Return Tk(i).T.TrimStart("@"c)
    End Function

    Private Function ArgEnd(a As Integer) As Integer
        Dim d = 0
        For j = a To Tk.Count - 1
            If Is_(j, "(") Then d += 1
            If Is_(j, ")") Then d -= 1
            If d < 0 OrElse (d = 0 AndAlso Is_(j, ",")) Then Return j
        Next
        Return Tk.Count
    End Function

    ''' <summary>Top-level comma-separated argument ranges of the call whose name is at index f.</summary>
    Private Function Args(f As Integer) As List(Of Tuple(Of Integer, Integer))
        Dim r As New List(Of Tuple(Of Integer, Integer))
        Dim o = f + 1, m = Match(o), a = o + 1, d = 0
        For j = o + 1 To m
            If Is_(j, "(") Then d += 1
            If Is_(j, ")") AndAlso j < m Then d -= 1
            If (j = m OrElse (d = 0 AndAlso Is_(j, ","))) AndAlso j > a Then r.Add(Tuple.Create(a, j)) : a = j + 1
        Next
        Return r
    End Function

    Private Sub DeclareVars(a As Integer, e As Integer)
        Dim j = a
        While j < e
            Dim name = Tk(j).T
            j += 1
            If U(j) = "AS" Then j += 1
            Dim tb As New StringBuilder(Tk(j).U)
            If U(j) = "TABLE" Then Throw New Exception("Table variables are not supported by the SQL Server stand-in.")
            j += 1
            If Is_(j, "(") Then
                Dim m = Match(j)
                For x = j To m : tb.Append(Tk(x).T) : Next
                j = m + 1
            End If
            Dim init As Object = DBNull.Value
            Dim ae = ArgEnd(j)
            If ae > e Then ae = e
            If Is_(j, "=") Then init = Eval(j + 1, ae)
            VarTypes(name.TrimStart("@"c)) = tb.ToString()
            Assign(name, tb.ToString(), init)
            j = ae + 1
        End While
    End Sub

    ''' <summary>Stores a variable, converted to its declared type (strings are cut to the declared length).</summary>
    Private Sub Assign(name As String, type As String, value As Object)
        Dim v = Norm(value)
        Dim t = If(type, "").ToUpperInvariant()
        Dim m = Regex.Match(t, "^(\w+)(?:\((\d+)\))?")
        Try
            If Not IsDBNull(v) AndAlso m.Success Then
                Dim baseType = m.Groups(1).Value
                If CharTypes.Contains(baseType) Then
                    Dim s = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                    Dim n = If(m.Groups(2).Success, Integer.Parse(m.Groups(2).Value), If(t.Contains("MAX"), Integer.MaxValue, 1))
                    v = If(s.Length > n, s.Substring(0, n), s)
                ElseIf baseType = "BIT" Then
                    ' A string other than TRUE or 1 becomes 0 here, so '2' gives 0. SQL Server
                    ' gives 1 for '2' and fails on text that is not a number or TRUE/FALSE.
                    v = If(TypeOf v Is String, If(CStr(v).Trim().ToUpperInvariant() = "TRUE" OrElse CStr(v).Trim() = "1", 1L, 0L), If(Convert.ToDouble(v) <> 0, 1L, 0L))
                ElseIf baseType.Contains("INT") Then
                    ' A string such as '1.5' becomes 1 here; SQL Server refuses to convert it to
                    ' an integer type.
                    v = Convert.ToInt64(Math.Truncate(Convert.ToDouble(v, Globalization.CultureInfo.InvariantCulture)))
                ElseIf {"FLOAT", "REAL", "DECIMAL", "NUMERIC", "MONEY"}.Contains(baseType) Then
                    v = Convert.ToDouble(v, Globalization.CultureInfo.InvariantCulture)
                End If
            End If
        Catch ex As FormatException
            Throw New Exception("Conversion failed when converting the value '" & v.ToString() & "' to data type " & t & ".")
        End Try
        Vars(name.TrimStart("@"c)) = v
    End Sub

    ''' <summary>SELECT @a = x, @b = y FROM ...: runs SELECT x, y FROM ... and keeps the last row.</summary>
    Private Function SelectAssign(i As Integer, e As Integer) As Boolean
        Dim targets As New List(Of String)
        Dim d = 0, itemStart = True
        For j = i + 1 To e - 1
            If Is_(j, "(") Then d += 1
            If Is_(j, ")") Then d -= 1
            If d = 0 AndAlso {"FROM", "WHERE", "UNION", "ORDER", "GROUP"}.Contains(U(j)) Then Exit For
            If itemStart AndAlso d = 0 AndAlso Tk(j).K = "v"c AndAlso Is_(j + 1, "=") Then targets.Add(Tk(j).T) : SkipAt.Add(j) : SkipAt.Add(j + 1)
            itemStart = d = 0 AndAlso Is_(j, ",") OrElse (itemStart AndAlso {"DISTINCT", "TOP"}.Contains(U(j)))
        Next
        If targets.Count = 0 Then Return False
        Dim sql = Tr(i, e)
        SkipAt.Clear()
        Dim last As Object() = Nothing
        Dim n = 0
        Using c = Cmd(sql), r = c.ExecuteReader()
            While r.Read()
                last = New Object(r.FieldCount - 1) {}
                For x = 0 To r.FieldCount - 1
                    last(x) = Value(r, x)
                Next
                n += 1
            End While
        End Using
        If last IsNot Nothing Then
            For x = 0 To targets.Count - 1
                Assign(targets(x), Find(VarTypes, targets(x).TrimStart("@"c)), last(x))
            Next
        End If
        RowCount = n
        Return True
    End Function

    Private Shared Function Value(r As SqliteDataReader, x As Integer) As Object
        If r.IsDBNull(x) Then Return DBNull.Value
        Try
            Return r.GetValue(x)
        Catch ex As Exception
            Return r.GetString(x)
        End Try
    End Function

    Private Function Cmd(sql As String) As SqliteCommand
        Dim c = Ses.Conn.CreateCommand()
        c.CommandText = sql
        c.CommandTimeout = 2
        For Each v In Used
            c.Parameters.Add(New SqliteParameter("@" & v, If(v = "__ROWCOUNT", CObj(RowCount), Vars(v))))
        Next
        Return c
    End Function

    Private Sub Direct(sql As String)
        Using c = Ses.Conn.CreateCommand()
            c.CommandText = sql
            c.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Eval(a As Integer, b As Integer) As Object
        Dim sql = "SELECT " & Tr(a, b)
        Using c = Cmd(sql), r = c.ExecuteReader()
            Return If(r.Read(), Norm(Value(r, 0)), DBNull.Value)
        End Using
    End Function

    Private Function Truth(a As Integer, b As Integer) As Boolean
        Return Convert.ToInt64(Eval2("CASE WHEN " & Tr(a, b) & " THEN 1 ELSE 0 END")) = 1
    End Function
    Private Function Eval2(expr As String) As Object
        Using c = Cmd("SELECT " & expr), r = c.ExecuteReader()
            Return If(r.Read(), Value(r, 0), DBNull.Value)
        End Using
    End Function

    ''' <summary>Any other statement: translated, run on SQLite, answered with a result set or a DONE count.</summary>
    Private Sub Plain(a As Integer, b As Integer)
        Dim types = ItemTypes(a, b)
        Dim sql = Tr(a, b)
        Dim first = U(a)
        If first = "WITH" Then
            Dim d = 0
            For j = a To b - 1
                If Is_(j, "(") Then d += 1
                If Is_(j, ")") Then d -= 1
                If d = 0 AndAlso {"SELECT", "INSERT", "UPDATE", "DELETE"}.Contains(U(j)) Then first = U(j) : Exit For
            Next
        End If
        Using c = Cmd(sql), r = c.ExecuteReader()
            If r.FieldCount > 0 Then
                Dim n = r.FieldCount
                Dim names(n - 1) As String, decls(n - 1) As String
                Dim rows As New List(Of Object())
                For x = 0 To n - 1
                    names(x) = r.GetName(x)
                    decls(x) = r.GetDataTypeName(x)
                    If String.IsNullOrEmpty(decls(x)) AndAlso types.ContainsKey(x) Then decls(x) = types(x)
                    If String.IsNullOrEmpty(decls(x)) AndAlso names(x) = "last_insert_rowid()" Then decls(x) = "NUMERIC(38,0)"
                    If Not Regex.IsMatch(names(x), "^[\p{L}_#][\p{L}\p{N}_#@$ ]*$") Then names(x) = ""
                Next
                While r.Read()
                    Dim row(n - 1) As Object
                    For x = 0 To n - 1
                        row(x) = Value(r, x)
                    Next
                    rows.Add(row)
                End While
                Wr.Rows(names, decls, rows)
                Wr.Done(&H10, If(first = "INSERT", &HC3, If(first = "UPDATE", &HC5, If(first = "DELETE", &HC4, &HC1))), rows.Count)
                RowCount = rows.Count
            Else
                Dim cnt = Math.Max(0, r.RecordsAffected)
                Select Case first
                    Case "INSERT" : Wr.Done(&H10, &HC3, cnt)
                    Case "UPDATE" : Wr.Done(&H10, &HC5, cnt)
                    Case "DELETE", "TRUNCATE" : Wr.Done(&H10, &HC4, cnt)
                    Case Else : Wr.Done(0, 0, 0) : cnt = 0
                End Select
                RowCount = cnt
            End If
        End Using
    End Sub

    ''' <summary>Declared types of the first select list's items that are a CAST/CONVERT, GETDATE(), SCOPE_IDENTITY() or a variable.</summary>
    Private Function ItemTypes(a As Integer, b As Integer) As Dictionary(Of Integer, String)
        Dim r As New Dictionary(Of Integer, String)
        Dim d = 0, j = a
        While j < b AndAlso Not (d = 0 AndAlso U(j) = "SELECT")
            If Is_(j, "(") Then d += 1
            If Is_(j, ")") Then d -= 1
            j += 1
        End While
        j += 1
        If U(j) = "DISTINCT" OrElse U(j) = "ALL" Then j += 1
        If U(j) = "TOP" Then j = If(Is_(j + 1, "("), Match(j + 1) + 1, j + 2)
        Dim idx = 0
        While j < b
            Dim s = j
            d = 0
            While j < b
                If Is_(j, "(") Then d += 1
                If Is_(j, ")") Then d -= 1
                If d = 0 AndAlso (Is_(j, ",") OrElse {"FROM", "INTO", "WHERE", "UNION", "EXCEPT", "INTERSECT", "ORDER", "GROUP"}.Contains(U(j))) Then Exit While
                j += 1
            End While
            If Is_(s, "*") OrElse Is_(j - 1, "*") Then Exit While
            Dim f = U(s)
            Dim t As String = Nothing
            If Tk(s).K = "v"c Then
                If Is_(s + 1, ",") OrElse s + 1 = j OrElse U(s + 1) = "AS" Then t = If(Tk(s).T.ToUpperInvariant() = "@@IDENTITY", "NUMERIC(38,0)", Find(VarTypes, Key(s)))
            ElseIf Is_(s + 1, "(") AndAlso (Match(s + 1) + 1 = j OrElse Tk(Match(s + 1) + 1).K <> "o"c) Then
                Select Case f
                    Case "CAST", "TRY_CAST"
                        Dim m = Match(s + 1), asAt = -1, dd = 0
                        For x = s + 2 To m - 1
                            If Is_(x, "(") Then dd += 1
                            If Is_(x, ")") Then dd -= 1
                            If dd = 0 AndAlso U(x) = "AS" Then asAt = x
                        Next
                        If asAt > 0 Then t = Join(asAt + 1, m)
                    Case "CONVERT", "TRY_CONVERT" : t = Join(s + 2, Args(s)(0).Item2)
                    Case "GETDATE", "SYSDATETIME", "GETUTCDATE", "DATEADD" : t = "DATETIME"
                    Case "SCOPE_IDENTITY", "IDENT_CURRENT" : t = "NUMERIC(38,0)"
                End Select
            End If
            If t IsNot Nothing Then r(idx) = t
            If j >= b OrElse Not Is_(j, ",") Then Exit While
            idx += 1
            j += 1
        End While
        Return r
    End Function

    Private Function Join(a As Integer, b As Integer) As String
        Dim sb As New StringBuilder()
        For x = a To b - 1 : sb.Append(Tk(x).T) : Next
        Return sb.ToString().ToUpperInvariant()
    End Function

    ' ================= tokenizer =================

    Friend Shared Function Tokenize(s As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0
        While i < s.Length
            Dim c = s(i)
            Dim nx = If(i + 1 < s.Length, s(i + 1), ControlChars.NullChar)
            If Char.IsWhiteSpace(c) Then i += 1 : Continue While
            If c = "-"c AndAlso nx = "-"c Then
                Dim e = s.IndexOf(ControlChars.Lf, i)
                i = If(e < 0, s.Length, e + 1)
                Continue While
            End If
            If c = "/"c AndAlso nx = "*"c Then
                Dim e = s.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, s.Length, e + 2)
                Continue While
            End If
            Dim t As New Tok()
            If c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c <> "'"c Then i += 1
                t.K = "s"c : t.T = Quoted(s, i, "'"c)
            ElseIf c = "["c Then
                t.K = "q"c : t.T = Quoted(s, i, "]"c)
            ElseIf c = """"c Then
                t.K = "q"c : t.T = Quoted(s, i, """"c)
            ElseIf c = "@"c OrElse c = "_"c OrElse c = "#"c OrElse Char.IsLetter(c) Then
                Dim j = i + 1
                While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse "_@#$".IndexOf(s(j)) >= 0)
                    j += 1
                End While
                t.K = If(c = "@"c, "v"c, "w"c) : t.T = s.Substring(i, j - i) : i = j
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                Dim j = i + 1
                If c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                    j += 1
                    While j < s.Length AndAlso Uri.IsHexDigit(s(j)) : j += 1 : End While
                Else
                    While j < s.Length AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c OrElse ((s(j) = "e"c OrElse s(j) = "E"c) AndAlso j + 1 < s.Length AndAlso (Char.IsDigit(s(j + 1)) OrElse s(j + 1) = "-"c OrElse s(j + 1) = "+"c)))
                        j += If(s(j) = "e"c OrElse s(j) = "E"c, 2, 1)
                    End While
                End If
                t.K = "n"c : t.T = s.Substring(i, j - i) : i = j
            Else
                Dim two = If(i + 1 < s.Length, s.Substring(i, 2), "")
                t.K = "o"c
                t.T = If({"<=", ">=", "<>", "!=", "||", "!<", "!>"}.Contains(two), two, c.ToString())
                i += t.T.Length
            End If
            r.Add(t)
        End While
        Return r
    End Function

    Private Shared Function Quoted(s As String, ByRef i As Integer, close As Char) As String
        Dim sb As New StringBuilder()
        Dim j = i + 1
        While j < s.Length
            If s(j) = close Then
                If j + 1 < s.Length AndAlso s(j + 1) = close Then sb.Append(close) : j += 2 : Continue While
                Exit While
            End If
            sb.Append(s(j)) : j += 1
        End While
        i = j + 1
        Return sb.ToString()
    End Function

    ' ================= translation to SQLite =================

    Private Function Tr(a As Integer, b As Integer) As String
        Used = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        TextCols = Nothing
        Dim sb As New StringBuilder()
        If U(a) = "CREATE" AndAlso (U(a + 1) = "TABLE") Then CreateTable(a, b, sb) Else TrRange(a, b, sb)
        Return sb.ToString()
    End Function

    Private Function Sub_(a As Integer, b As Integer) As String
        Dim sb As New StringBuilder()
        TrRange(a, b, sb)
        Return sb.ToString()
    End Function

    Private Shared Function Emit(t As Tok) As String
        Select Case t.K
            Case "q"c : Return """" & t.T.Replace("""", """""") & """"
            Case "s"c : Return "'" & t.T.Replace("'", "''") & "'"
            Case "w"c : Return If(t.T.StartsWith("#"), """" & t.T & """", t.T)
            Case "n"c
                If t.T.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then
                    Dim h = t.T.Substring(2)
                    Return "X'" & If(h.Length Mod 2 = 1, "0", "") & h & "'"
                End If
                Return t.T
        End Select
        Return t.T
    End Function

    Private Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ''' <summary>The name in a string literal like '[ADMIN].[SISTEMA]' without brackets and schema.</summary>
    Private Function ObjName(i As Integer) As String
        Dim s = Tk(i).T.Replace("[", "").Replace("]", "")
        Return Lit(s.Substring(s.LastIndexOf("."c) + 1))
    End Function

    Private Sub TrRange(a As Integer, b As Integer, sb As StringBuilder)
        Dim limit As String = Nothing, returning As String = Nothing
        Dim k = a
        While k < b
            Dim t = Tk(k)
            Dim w = U(k)
            Dim tn = If(t.K = "w"c OrElse t.K = "q"c, t.U, "")
            Dim rep As String = Nothing
            If SkipAt.Contains(k) Then k += 1 : Continue While
            ' schema prefixes: [ADMIN].X, dbo.X, db..X, db.dbo.X; INFORMATION_SCHEMA and sys views
            If tn <> "" AndAlso Is_(k + 1, ".") AndAlso k + 2 < b Then
                If tn = "INFORMATION_SCHEMA" OrElse tn = "SYS" Then
                    Dim v = Tk(k + 2).U
                    Select Case v
                        Case "TABLES"
                            rep = If(tn = "SYS", "(SELECT name, rootpage AS object_id, 'U' AS type FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%')",
                                  "(SELECT CASE WHEN instr(name, '.') > 0 THEN substr(name, 1, instr(name, '.') - 1) ELSE 'dbo' END COLLATE NOCASE AS TABLE_SCHEMA, substr(name, instr(name, '.') + 1) COLLATE NOCASE AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%')")
                        Case "OBJECTS" : rep = "(SELECT name, rootpage AS object_id, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS type FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%')"
                        ' Every table is reported under schema dbo here, even tables created in
                        ' another schema, unlike SQL Server.
                        Case "COLUMNS" : rep = "(SELECT 'dbo' AS TABLE_SCHEMA, m.name COLLATE NOCASE AS TABLE_NAME, p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, lower(trim(CASE WHEN instr(p.type, '(') > 0 THEN substr(p.type, 1, instr(p.type, '(') - 1) ELSE p.type END)) AS DATA_TYPE, CASE p.""notnull"" WHEN 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table')"
                        ' Only dbo is listed here, even after CREATE SCHEMA has added names, while
                        ' SQL Server lists every schema.
                        Case "SCHEMAS" : rep = "(SELECT 'dbo' AS name)"
                        Case "DATABASES"
                            Dim names = Directory.GetFiles(Ses.Folder, "*.sqlite").Select(Function(f) Path.GetFileNameWithoutExtension(f)).Where(Function(f) f <> "master").ToList()
                            names.Insert(0, "master")
                            ' database_id is just the position in this list: master is 1, then the
                            ' files in directory order. This does not match the ids DB_ID gives.
                            rep = "(" & String.Join(" UNION ALL ", names.Select(Function(f, x) "SELECT " & Lit(f) & " AS name, " & (x + 1) & " AS database_id")) & ")"
                    End Select
                    If rep IsNot Nothing Then sb.Append(" ").Append(rep) : k += 3 : Continue While
                End If
                If Is_(k + 2, ".") Then k += 3 : Continue While
                If Is_(k + 3, ".") AndAlso Schemas.Contains(Tk(k + 2).U) Then k += 2 : Continue While
                If Schemas.Contains(tn) OrElse {"FROM", "JOIN", "INTO", "UPDATE", "TABLE", "REFERENCES", "VIEW", "DELETE"}.Contains(U(k - 1)) Then
                    ' dbo.X is X; another schema keeps its tables apart as "SCHEMA.X"
                    If tn <> "DBO" Then sb.Append(" ").Append(Emit(New Tok With {.K = "q"c, .T = tn & "." & Tk(k + 2).T})) : k += 3 : Continue While
                    k += 2 : Continue While
                End If
            End If
            Select Case t.K
                Case "w"c
                    Dim call_ = Is_(k + 1, "(")
                    Select Case w
                        Case "ISNULL" : If call_ Then rep = "IFNULL"
                        Case "LEN" : If call_ Then rep = "LENGTH"
                        Case "GETDATE", "SYSDATETIME", "CURRENT_TIMESTAMP", "GETUTCDATE", "SYSUTCDATETIME"
                            rep = If(w.Contains("UTC"), NowUtc, NowLocal)
                            If call_ Then k += 2
                        Case "SCOPE_IDENTITY" : If call_ Then rep = "last_insert_rowid()" : k += 2
                        Case "NEWID" : If call_ Then rep = "(hex(randomblob(4))||'-'||hex(randomblob(2))||'-'||hex(randomblob(2))||'-'||hex(randomblob(2))||'-'||hex(randomblob(6)))" : k += 2
                        Case "HOST_NAME" : If call_ Then rep = Lit(Environment.MachineName) : k += 2
                        ' Outside a CATCH block, SQL Server's ERROR_MESSAGE() gives NULL. Here the
                        ' last caught message stays in __ERRMSG for the rest of the batch, and
                        ' before any error the result is an empty string literal.
                        Case "ERROR_MESSAGE" : If call_ Then rep = Lit(Convert.ToString(Find(Vars, "__ERRMSG", ""))) : k += 2
                        Case "CAST", "TRY_CAST", "CONVERT", "TRY_CONVERT"
                            If call_ Then rep = Cast(k) : k = Match(k + 1)
                        Case "DATEADD", "DATEDIFF", "YEAR", "MONTH", "DAY", "CHARINDEX", "CONCAT", "DB_ID", "OBJECT_ID", "SERVERPROPERTY", "IDENT_CURRENT", "LEFT", "RIGHT"
                            If call_ Then rep = Fn(k) : k = Match(k + 1)
                        Case "TOP"
                            If {"SELECT", "DISTINCT", "ALL"}.Contains(U(k - 1)) Then
                                If Is_(k + 1, "(") Then
                                    Dim m = Match(k + 1)
                                    limit = Sub_(k + 2, m) : k = m
                                Else
                                    limit = Emit(Tk(k + 1)) : k += 1
                                    If Tk(k).K = "v"c Then limit = Sub_(k, k + 1)
                                End If
                                ' TOP n PERCENT becomes LIMIT n, so it returns n rows, not n
                                ' percent of the rows as in SQL Server.
                                If U(k + 1) = "PERCENT" Then k += 1
                                rep = ""
                            End If
                        Case "WITH"
                            If call_ Then k = Match(k + 1) : rep = ""
                        Case "CLUSTERED", "NONCLUSTERED" : rep = ""
                        Case "COLLATE"
                            If Not {"NOCASE", "BINARY", "RTRIM"}.Contains(U(k + 1)) Then k += 1 : rep = ""
                        Case "MAX" : If Not call_ Then rep = "2147483647"
                        Case "DEFAULT"
                            If Tk(k + 1).K = "w"c AndAlso Is_(k + 2, "(") Then
                                Dim m = Match(k + 2)
                                rep = "DEFAULT (" & Sub_(k + 1, m + 1) & ")" : k = m
                            End If
                        Case "ON", "TEXTIMAGE_ON"
                            If Nm(k + 1) = "PRIMARY" AndAlso U(k + 2) <> "KEY" Then k += 1 : rep = ""
                        Case "INCLUDE" : If call_ Then k = Match(k + 1) : rep = ""
                        ' The DELETE leaves SQLite's AUTOINCREMENT counter as it was, so new
                        ' identity values keep counting up. SQL Server's TRUNCATE TABLE resets the
                        ' identity seed.
                        Case "TRUNCATE" : If U(k + 1) = "TABLE" Then rep = "DELETE FROM" : k += 1
                        Case "DELETE"
                            If U(k + 1) <> "FROM" AndAlso Not Is_(k - 1, ".") Then rep = "DELETE FROM"
                            ' DELETE [FROM] t FROM table [AS] alias WHERE (one table) -> DELETE FROM table AS alias WHERE
                            Dim j = If(U(k + 1) = "FROM", k + 2, k + 1)
                            While j < b AndAlso (Nm(j) <> "" OrElse Is_(j, ".")) AndAlso U(j) <> "FROM" AndAlso U(j) <> "WHERE"
                                j += 1
                            End While
                            If U(j) = "FROM" AndAlso Not Is_(k - 1, ".") Then
                                Dim e = j + 2
                                While Is_(e, ".") : e += 2 : End While
                                Dim alias_ = U(e) <> "AS" AndAlso U(e) <> "WHERE" AndAlso Nm(e) <> ""
                                rep = "DELETE FROM " & Sub_(j + 1, e) & If(alias_, " AS", "") : k = e - 1
                            End If
                        Case "OUTPUT"
                            Dim j = k + 1
                            While j < b AndAlso Not {"VALUES", "SELECT", "FROM", "WHERE", "DEFAULT"}.Contains(U(j))
                                j = If(Is_(j, "("), Match(j) + 1, j + 1)
                            End While
                            returning = Regex.Replace(Sub_(k + 1, j), "\b(INSERTED|DELETED)\s*\.\s*", "", RegexOptions.IgnoreCase)
                            rep = "" : k = j - 1
                    End Select
                Case "v"c
                    Dim vk = t.T.TrimStart("@"c).ToUpperInvariant()
                    If t.T.StartsWith("@@") Then
                        Select Case vk
                            Case "IDENTITY" : rep = "last_insert_rowid()"
                            Case "ROWCOUNT" : rep = "@__ROWCOUNT" : Used.Add("__ROWCOUNT")
                            Case "SERVERNAME" : rep = Lit(Environment.MachineName)
                            Case "VERSION" : rep = Lit("Microsoft SQL Server 15.0.2000 (stand-in on SQLite)")
                            ' @@TRANCOUNT is only ever 0 or 1 here, because nested BEGIN TRAN is
                            ' not counted.
                            Case "TRANCOUNT" : rep = If(Ses.InTran, "1", "0")
                            ' Any other @@ function, such as @@ERROR or @@FETCH_STATUS, gives 0
                            ' here instead of its SQL Server value.
                            Case Else : rep = "0"
                        End Select
                    Else
                        If Not Vars.ContainsKey(vk) Then Throw New Exception("Must declare the scalar variable """ & t.T & """.")
                        Used.Add(vk)
                        rep = "@" & vk
                    End If
                Case "o"c
                    If t.T = "(" Then
                        Dim m = Match(k)
                        If Hints.Contains(U(k + 1)) AndAlso Nm(k - 1) <> "" Then
                            k = m + 1 : Continue While
                        End If
                        sb.Append(" (").Append(Sub_(k + 1, Math.Min(m, b))).Append(" )")
                        k = m + 1
                        Continue While
                    End If
                    If t.T = "+" AndAlso k > a AndAlso (TextAt(k - 1, True) OrElse TextAt(k + 1, False)) Then rep = "||"
            End Select
            sb.Append(" ").Append(If(rep, Emit(t)))
            k += 1
        End While
        If limit IsNot Nothing Then sb.Append(" LIMIT ").Append(limit)
        If returning IsNot Nothing Then sb.Append(" RETURNING ").Append(returning)
    End Sub

    ''' <summary>True when the operand next to a '+' is text: a literal, a text column, a string variable or a string function.</summary>
    Private Function TextAt(j As Integer, back As Boolean) As Boolean
        If j < 0 OrElse j >= Tk.Count Then Return False
        Dim t = Tk(j)
        Select Case t.K
            Case "s"c : Return True
            Case "v"c
                Dim vk = t.T.TrimStart("@"c)
                If VarTypes.ContainsKey(vk) Then Return CharTypes.Contains(VarTypes(vk).Split("("c)(0))
                Return TypeOf Find(Vars, vk) Is String
            Case "w"c, "q"c
                If Not back AndAlso Is_(j + 1, "(") Then Return TextGroup(j + 1, t.U)
                If Not back AndAlso Is_(j + 1, ".") Then Return TextAt(j + 2, False)
                If TextCols Is Nothing Then
                    TextCols = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                    Using c = Ses.Conn.CreateCommand()
                        c.CommandText = "SELECT p.name FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND (p.type LIKE '%CHAR%' OR p.type LIKE '%TEXT%' OR p.type LIKE '%CLOB%')"
                        Using r = c.ExecuteReader()
                            While r.Read() : TextCols.Add(r.GetString(0)) : End While
                        End Using
                    End Using
                End If
                Return TextCols.Contains(t.T)
            Case "o"c
                If back AndAlso t.T = ")" Then
                    Dim d = 0
                    For p = j To 0 Step -1
                        If Is_(p, ")") Then d += 1
                        If Is_(p, "(") Then d -= 1
                        If d = 0 Then Return TextGroup(p, If(p > 0, U(p - 1), ""))
                    Next
                End If
                If Not back AndAlso t.T = "(" Then Return TextGroup(j, "")
        End Select
        Return False
    End Function

    Private Function TextGroup(o As Integer, fn As String) As Boolean
        If TextFns.Contains(fn) Then Return True
        If NumFns.Contains(fn) Then Return False
        Dim m = Match(o)
        If fn = "CAST" OrElse fn = "CONVERT" Then Return Enumerable.Range(o, m - o).Any(Function(x) CharTypes.Contains(U(x)))
        Return Enumerable.Range(o + 1, Math.Max(0, m - o - 1)).Any(Function(x) Tk(x).K = "s"c OrElse (Is_(x + 1, "+") AndAlso TextAt(x, True)))
    End Function

    ''' <summary>CAST(x AS type) / CONVERT(type, x[, style]) in SQLite terms (style is ignored).</summary>
    Private Function Cast(k As Integer) As String
        Dim o = k + 1, m = Match(o)
        Dim ea, eb, ta, tb As Integer
        If U(k).EndsWith("CAST") Then
            Dim d = 0
            ea = o + 1 : eb = m : tb = m
            For x = o + 1 To m - 1
                If Is_(x, "(") Then d += 1
                If Is_(x, ")") Then d -= 1
                If d = 0 AndAlso U(x) = "AS" Then eb = x
            Next
            ta = eb + 1
        Else
            Dim ar = Args(k)
            ta = ar(0).Item1 : tb = ar(0).Item2 : ea = ar(1).Item1 : eb = ar(1).Item2
        End If
        Dim e = Sub_(ea, eb)
        Dim ty = U(ta)
        If CharTypes.Contains(ty) Then Return "CAST(" & e & " AS TEXT)"
        Select Case ty
            Case "BIT" : Return "(CASE WHEN (" & e & ") IS NULL THEN NULL WHEN (" & e & ") = 0 OR UPPER(" & e & ") = 'FALSE' THEN 0 ELSE 1 END)"
            Case "INT", "BIGINT", "SMALLINT", "TINYINT" : Return "CAST(" & e & " AS INTEGER)"
            Case "FLOAT", "REAL", "DECIMAL", "NUMERIC", "MONEY", "SMALLMONEY" : Return "CAST(" & e & " AS REAL)"
            Case "DATETIME", "DATETIME2", "SMALLDATETIME" : Return "strftime('%Y-%m-%d %H:%M:%f', " & e & ")"
            ' The result keeps a zero time part, while SQL Server's date type has no time part at
            ' all.
            Case "DATE" : Return "strftime('%Y-%m-%d 00:00:00.000', " & e & ")"
        End Select
        Return "CAST(" & e & " AS " & Join(ta, tb) & ")"
    End Function

    Private Function Fn(k As Integer) As String
        Dim ar = Args(k)
        Dim a = Function(x As Integer) Sub_(ar(x).Item1, ar(x).Item2)
        Dim w = U(k)
        Select Case w
            Case "DATEADD"
                Dim part = Tk(ar(0).Item1).T.ToUpperInvariant()
                Dim unitMul = New Dictionary(Of String, String()) From {
                    {"YEAR", {"years", "1"}}, {"YY", {"years", "1"}}, {"YYYY", {"years", "1"}}, {"QUARTER", {"months", "3"}}, {"MONTH", {"months", "1"}}, {"MM", {"months", "1"}}, {"M", {"months", "1"}},
                    {"WEEK", {"days", "7"}}, {"WK", {"days", "7"}}, {"HOUR", {"hours", "1"}}, {"HH", {"hours", "1"}}, {"MINUTE", {"minutes", "1"}}, {"MI", {"minutes", "1"}}, {"N", {"minutes", "1"}},
                    {"SECOND", {"seconds", "1"}}, {"SS", {"seconds", "1"}}, {"S", {"seconds", "1"}}, {"MILLISECOND", {"seconds", "0.001"}}, {"MS", {"seconds", "0.001"}}}
                ' A part missing from the table adds days. That is right for DAY, DD or D, but
                ' MICROSECOND and NANOSECOND also add whole days here, so DATEADD(microsecond, 1,
                ' x) moves x by one day.
                Dim um = If(unitMul.ContainsKey(part), unitMul(part), {"days", "1"})
                Return "strftime('%Y-%m-%d %H:%M:%f', " & a(2) & ", ((" & a(1) & ") * " & um(1) & ") || ' " & um(0) & "')"
            Case "DATEDIFF"
                Dim part = Tk(ar(0).Item1).T.ToUpperInvariant()
                Dim x = a(1), y = a(2)
                Dim yr = "(CAST(strftime('%Y', " & y & ") AS INTEGER) - CAST(strftime('%Y', " & x & ") AS INTEGER))"
                If {"YEAR", "YY", "YYYY"}.Contains(part) Then Return yr
                If {"MONTH", "MM", "M"}.Contains(part) Then Return "(" & yr & " * 12 + CAST(strftime('%m', " & y & ") AS INTEGER) - CAST(strftime('%m', " & x & ") AS INTEGER))"
                Dim fm = "%Y-%m-%d", mul = "1"
                If {"HOUR", "HH"}.Contains(part) Then fm = "%Y-%m-%d %H:00:00" : mul = "24"
                If {"MINUTE", "MI", "N"}.Contains(part) Then fm = "%Y-%m-%d %H:%M:00" : mul = "1440"
                If {"SECOND", "SS", "S"}.Contains(part) Then fm = "%Y-%m-%d %H:%M:%S" : mul = "86400"
                ' Parts not listed, such as WEEK, QUARTER or MILLISECOND, are counted in days
                ' here. DATEDIFF(week, ...) across 14 days gives 14, where SQL Server gives 2.
                Return "CAST(ROUND((julianday(strftime('" & fm & "', " & y & ")) - julianday(strftime('" & fm & "', " & x & "))) * " & mul & ") AS INTEGER)"
            Case "YEAR" : Return "CAST(strftime('%Y', " & a(0) & ") AS INTEGER)"
            Case "MONTH" : Return "CAST(strftime('%m', " & a(0) & ") AS INTEGER)"
            Case "DAY" : Return "CAST(strftime('%d', " & a(0) & ") AS INTEGER)"
            ' CHARINDEX's optional third argument, the start position, is dropped here; SQL Server
            ' honours it.
            Case "CHARINDEX" : Return "INSTR(" & a(1) & ", " & a(0) & ")"
            Case "LEFT" : Return "SUBSTR(" & a(0) & ", 1, " & a(1) & ")"
            Case "RIGHT" : Return "SUBSTR(" & a(0) & ", -(" & a(1) & "))"
            Case "CONCAT" : Return "(" & String.Join(" || ", ar.Select(Function(r, x) "IFNULL(CAST(" & a(x) & " AS TEXT), '')")) & ")"
            Case "DB_ID"
                Dim n = Tk(ar(0).Item1).T
                ' Every existing database other than master gets id 5 here, while SQL Server gives
                ' each database its own id.
                Return If(n.Equals("master", StringComparison.OrdinalIgnoreCase), "1", If(File.Exists(Ses.DbFile(n)), "5", "NULL"))
            Case "OBJECT_ID"
                Dim n = If(Tk(ar(0).Item1).K = "s"c, ObjName(ar(0).Item1), a(0))
                ' The result is SQLite's root page number, which is 0 for a view, where SQL Server
                ' returns a real object id. A second, object-type argument is ignored here, though
                ' SQL Server filters by it.
                Return "(SELECT rootpage FROM sqlite_master WHERE type IN ('table','view') AND name = " & n & " COLLATE NOCASE)"
            Case "IDENT_CURRENT" : Return "(SELECT seq FROM sqlite_sequence WHERE name = " & ObjName(ar(0).Item1) & " COLLATE NOCASE)"
            Case Else ' SERVERPROPERTY
                Dim p = Tk(ar(0).Item1).T.ToUpperInvariant()
                ' Only MachineName, ServerName and ProductVersion are answered. Other properties
                ' SQL Server defines, such as Edition, give NULL here.
                Return If(p = "MACHINENAME" OrElse p = "SERVERNAME", Lit(Environment.MachineName), If(p = "PRODUCTVERSION", "'15.0.2000.5'", "NULL"))
        End Select
    End Function

    ''' <summary>CREATE TABLE: IDENTITY columns become INTEGER PRIMARY KEY AUTOINCREMENT, text columns compare case-insensitively.</summary>
    Private Sub CreateTable(a As Integer, b As Integer, sb As StringBuilder)
        Dim o = a + 2
        While o < b AndAlso Not Is_(o, "(") : o += 1 : End While
        Dim temp = Tk(o - 1).T.StartsWith("#")
        sb.Append(If(temp, "CREATE TEMP TABLE", "CREATE TABLE"))
        TrRange(a + 2, o, sb)
        Dim m = Match(o)
        Dim parts As New List(Of String)
        Dim identity = False
        For Each ar In Args(o - 1)
            Dim s = ar.Item1, e = ar.Item2
            Dim first = U(s)
            If {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX"}.Contains(first) Then
                If first = "INDEX" Then Continue For
                Dim c = Sub_(s, e)
                If identity Then c = Regex.Replace(c, "PRIMARY\s+KEY", "UNIQUE", RegexOptions.IgnoreCase)
                parts.Add(c)
                Continue For
            End If
            Dim idAt = Enumerable.Range(s, e - s).FirstOrDefault(Function(x) U(x) = "IDENTITY")
            If idAt > s Then
                identity = True
                parts.Add(Emit(Tk(s)) & " INTEGER PRIMARY KEY AUTOINCREMENT")
                Continue For
            End If
            Dim col = Sub_(s, e)
            If CharTypes.Contains(U(s + 1)) AndAlso Not Enumerable.Range(s, e - s).Any(Function(x) {"NOCASE", "BINARY", "RTRIM"}.Contains(U(x))) Then col &= " COLLATE NOCASE"
            parts.Add(col)
        Next
        sb.Append(" (").Append(String.Join(",", parts)).Append(")")
    End Sub
End Class
