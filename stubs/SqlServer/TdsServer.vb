' Stand-in for Microsoft SQL Server (TDS over TCP, statements run on SQLite): the listener, the TDS
' messages (PRELOGIN, LOGIN7, SQL batch, RPC sp_executesql, transaction manager) and the tokens sent back.
' Byte layouts follow /work/shared/tds-notes.md (measured against Mono's System.Data.SqlClient).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' Accepts TCP connections on the loopback interface, gives each client its own thread and session,
''' and answers each TDS message with a reply built by the writer, running statements on one SQLite
''' file per database. The shared lock serialises message handling for every session, so only one
''' request runs at a time, unlike SQL Server, which serves sessions concurrently.
''' </summary>
Public Class TdsServer
    Friend Shared ReadOnly Gate As New Object()
    Private ReadOnly _listener As TcpListener
    Private ReadOnly _folder As String
    Private ReadOnly _clients As New List(Of TcpClient)
    Private _running As Boolean

    Public Sub New(port As Integer, dataFolder As String)
        _folder = Path.GetFullPath(dataFolder)
        Directory.CreateDirectory(_folder)
        ' Binds to the loopback address only, so only local clients can connect, whereas SQL
        ' Server can listen on other interfaces too.
        _listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    ''' <summary>The port listened on (known once Start has run).</summary>
    Public ReadOnly Property Port As Integer
        Get
            Return CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Function ConnectionString(database As String) As String
        Return String.Format("Data Source=127.0.0.1,{0};Initial Catalog={1};User ID=sa;Password=sa;Connect Timeout=5", Port, database)
    End Function

    Public Sub Start()
        _listener.Start()
        _running = True
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        _running = False
        _listener.Stop()
        SyncLock _clients
            For Each c In _clients
                c.Close()
            Next
            _clients.Clear()
        End SyncLock
    End Sub

    Private Sub AcceptLoop()
        While _running
            Dim client As TcpClient
            Try
                client = _listener.AcceptTcpClient()
            Catch
                Return
            End Try
            SyncLock _clients
                _clients.Add(client)
            End SyncLock
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        End While
    End Sub

    Private Sub Serve(client As TcpClient)
        Dim session As New TdsSession(_folder)
        Try
            client.NoDelay = True
            Dim ns = client.GetStream()
            Do
                Dim msgType As Byte, status As Byte
                Dim payload = ReadMessage(ns, msgType, status)
                If payload Is Nothing Then Exit Do
                Dim reply As Byte()
                SyncLock Gate
                    ' On the reset-connection bit, this only rolls back an open transaction and
                    ' returns to the login database; SQL Server's reset also clears other session
                    ' state, such as temporary tables and SET options.
                    If (status And &H8) <> 0 Then session.Reset()
                    Select Case msgType
                        ' The prelogin reply is the same fixed message whatever options the client
                        ' sends, while SQL Server builds its answer from the client's request and
                        ' its own settings.
                        Case &H12 : reply = New Byte() {0, 0, &H1A, 0, 6, 1, 0, &H20, 0, 1, 2, 0, &H21, 0, 1, 3, 0, &H22, 0, 0, 4, 0, &H22, 0, 1, &HFF,
                                                        &HF, 0, 7, &HD0, 0, 0, 2, 0, 0}
                        Case &H10 : reply = session.Login(payload)
                        Case &H1 : reply = session.Batch(payload)
                        Case &H3 : reply = session.Rpc(payload)
                        Case &HE : reply = session.Transaction(payload)
                        Case Else
                            Dim w As New TdsWriter()
                            w.Done(&H20, 0, 0)
                            reply = w.ToArray()
                    End Select
                End SyncLock
                WriteMessage(ns, reply)
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        Finally
            SyncLock Gate
                session.Dispose()
            End SyncLock
            client.Close()
            SyncLock _clients
                _clients.Remove(client)
            End SyncLock
        End Try
    End Sub

    Private Shared Function ReadMessage(s As Stream, ByRef msgType As Byte, ByRef status As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim first = True
        Do
            Dim h = ReadExact(s, 8)
            If h Is Nothing Then Return Nothing
            If first Then msgType = h(0) : status = h(1) : first = False
            Dim data = ReadExact(s, (h(2) * 256 + h(3)) - 8)
            If data Is Nothing Then Return Nothing
            body.Write(data, 0, data.Length)
            If (h(1) And 1) <> 0 Then Return body.ToArray()
        Loop
    End Function

    Private Shared Function ReadExact(s As Stream, n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim r = s.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    Private Shared Sub WriteMessage(s As Stream, data As Byte())
        ' Reply packets are always cut at 4096 bytes whatever packet size the login asked for,
        ' although Login reports the client's size back as the new value; SQL Server uses the
        ' negotiated size.
        Const Size As Integer = 4096 - 8
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(Size, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim pkt(n + 7) As Byte
            ' The SPID bytes of the header are left zero, where SQL Server puts the session id.
            pkt(0) = 4 : pkt(1) = CByte(If(last, 1, 0)) : pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF)
            pkt(6) = CByte(id And &HFF)
            Array.Copy(data, pos, pkt, 8, n)
            s.Write(pkt, 0, pkt.Length)
            pos += n : id += 1
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub
End Class

''' <summary>One client connection: its database (one SQLite file) and its transaction.</summary>
Friend Class TdsSession
    Implements IDisposable
    Friend ReadOnly Folder As String
    Friend Database As String = "master"
    Friend Conn As SqliteConnection
    Friend InTran As Boolean
    Private _loginDb As String = "master"
    Private _tranId As Long

    Public Sub New(folder As String)
        Me.Folder = folder
    End Sub

    Friend Function DbFile(name As String) As String
        Return Path.Combine(Folder, name & ".sqlite")
    End Function

    Friend Sub UseDatabase(name As String)
        If Conn IsNot Nothing Then Conn.Dispose()
        Database = If(String.IsNullOrEmpty(name), "master", name)
        Conn = New SqliteConnection("Data Source=" & DbFile(Database) & ";Version=3")
        Conn.Open()
        Using c = Conn.CreateCommand()
            c.CommandText = "PRAGMA foreign_keys = ON"
            c.ExecuteNonQuery()
        End Using
        InTran = False
    End Sub

    Friend Sub Reset()
        If InTran Then Exec("ROLLBACK")
        If Database <> _loginDb Then UseDatabase(_loginDb)
    End Sub

    Private Sub Exec(sql As String)
        Using c = Conn.CreateCommand()
            c.CommandText = sql
            c.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The login name and password are never read, so any credentials succeed; SQL Server checks
    ''' them and refuses a bad login with error 18456.
    ''' </summary>
    Friend Function Login(p As Byte()) As Byte()
        Dim str = Function(at As Integer) Encoding.Unicode.GetString(p, BitConverter.ToUInt16(p, at), 2 * BitConverter.ToUInt16(p, at + 2))
        Dim packetSize = BitConverter.ToInt32(p, 8)
        _loginDb = str(68)
        If _loginDb = "" Then _loginDb = "master"
        UseDatabase(_loginDb)
        Dim w As New TdsWriter()
        w.EnvChange(1, TdsWriter.BVarchar(Database), TdsWriter.BVarchar("master"))
        w.EnvChange(7, New Byte() {5, 9, 4, &HD0, 0, &H34}, New Byte() {0})
        w.EnvChange(4, TdsWriter.BVarchar(packetSize.ToString()), TdsWriter.BVarchar("4096"))
        Dim name = TdsWriter.BVarchar("Microsoft SQL Server")
        w.U8(&HAD) : w.U16(10 + name.Length) : w.U8(1)
        w.Bytes(New Byte() {&H74, 0, 0, 4}) : w.Bytes(name) : w.Bytes(New Byte() {&HF, 0, 7, &HD0})
        w.Done(0, 0, 0)
        Return w.ToArray()
    End Function

    Private Shared Function SkipHeaders(p As Byte()) As Integer
        Return BitConverter.ToInt32(p, 0)
    End Function

    Friend Function Batch(p As Byte()) As Byte()
        Dim h = SkipHeaders(p)
        Dim w As New TdsWriter()
        Call New TSqlBatch(Me, w).Run(Encoding.Unicode.GetString(p, h, p.Length - h), Nothing)
        Return w.ToArray()
    End Function

    Friend Function Rpc(p As Byte()) As Byte()
        Dim w As New TdsWriter()
        Dim r As New TdsReader(p, SkipHeaders(p))
        Dim nameLen = r.U16()
        ' Only sp_executesql is run, whether given by name or by procedure id 10; any other
        ' procedure gets error 2812 here, although SQL Server would run it.
        Dim proc = If(nameLen = &HFFFF, If(r.U16() = 10, "sp_executesql", "?"), r.Str(nameLen * 2))
        r.U16()
        Dim values As New List(Of Object)
        Dim names As New List(Of String)
        Try
            While r.Pos < p.Length AndAlso p(r.Pos) <> &H80 AndAlso p(r.Pos) <> &HFF
                names.Add(r.Str(r.U8() * 2))
                ' The parameter status byte is skipped, so output parameters are never sent back,
                ' unlike SQL Server, which returns them in RETURNVALUE tokens.
                r.U8()
                values.Add(r.Value())
            End While
            If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse values.Count = 0 Then
                w.Error(2812, "Could not find stored procedure '" & proc & "'.")
                Return w.ToArray()
            End If
        Catch ex As Exception
            w.Error(8000, "Unsupported RPC parameter: " & ex.Message)
            Return w.ToArray()
        End Try
        Dim params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i = 2 To values.Count - 1
            params(names(i).TrimStart("@"c)) = values(i)
        Next
        Call New TSqlBatch(Me, w).Run(CStr(values(0)), params)
        Return w.ToArray()
    End Function

    Friend Function Transaction(p As Byte()) As Byte()
        Dim w As New TdsWriter()
        Dim request = BitConverter.ToUInt16(p, SkipHeaders(p))
        Try
            ' Only begin, commit and rollback act, and the isolation level sent with begin is
            ' ignored; any other request, such as a save point, just gets a DONE and changes
            ' nothing.
            Select Case request
                Case 5
                    Exec("BEGIN")
                    InTran = True
                    _tranId += 1
                    w.EnvChange(8, TranBytes(), New Byte() {0})
                Case 7, 8
                    Dim wasOpen = InTran
                    InTran = False
                    If wasOpen Then Exec(If(request = 7, "COMMIT", "ROLLBACK"))
                    w.EnvChange(If(request = 7, 9, 10), New Byte() {0}, TranBytes())
            End Select
            w.Done(0, 0, 0)
        Catch ex As Exception
            w.Error(TSqlBatch.ErrorNumber(TSqlBatch.Message(ex)), TSqlBatch.Message(ex))
        End Try
        Return w.ToArray()
    End Function

    Private Function TranBytes() As Byte()
        Dim b(8) As Byte
        b(0) = 8
        Array.Copy(BitConverter.GetBytes(_tranId), 0, b, 1, 8)
        Return b
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Conn IsNot Nothing Then Conn.Dispose()
        Conn = Nothing
    End Sub
End Class

''' <summary>Reads RPC parameter values by TYPE_INFO (tds-notes §5, §8) and turns them into SQLite values.</summary>
Friend Class TdsReader
    Private ReadOnly _p As Byte()
    Friend Pos As Integer

    Public Sub New(p As Byte(), pos As Integer)
        _p = p : Me.Pos = pos
    End Sub

    Friend Function U8() As Integer
        Pos += 1
        Return _p(Pos - 1)
    End Function
    Friend Function U16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(_p, Pos - 2)
    End Function
    Friend Function U32() As Long
        Pos += 4
        Return BitConverter.ToUInt32(_p, Pos - 4)
    End Function
    Friend Function Take(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(_p, Pos, b, 0, n)
        Pos += n
        Return b
    End Function
    Friend Function Str(nBytes As Integer) As String
        Return Encoding.Unicode.GetString(Take(nBytes))
    End Function

    Private Function Plp() As Byte()
        Dim total = BitConverter.ToUInt64(_p, Pos)
        Pos += 8
        If total = UInt64.MaxValue Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = CInt(U32())
            If n = 0 Then Exit Do
            ms.Write(Take(n), 0, n)
        Loop
        Return ms.ToArray()
    End Function

    Private Shared Function LeInt(b As Byte(), start As Integer, n As Integer) As Long
        Dim v As Long = 0
        For i = n - 1 To 0 Step -1
            v = (v << 8) Or b(start + i)
        Next
        Return v
    End Function

    Friend Function Value() As Object
        Dim t = U8()
        Dim b As Byte()
        Select Case t
            Case &H1F : Return DBNull.Value
            Case &H30, &H32, &H34, &H38, &H7F, &H3E, &H3B, &H3D, &H3A, &H3C, &H7A
                Dim n = If(t = &H30 OrElse t = &H32, 1, If(t = &H34, 2, If(t = &H7F OrElse t = &H3E OrElse t = &H3D OrElse t = &H3C, 8, 4)))
                Dim map = New Dictionary(Of Integer, Integer) From {{&H30, &H26}, {&H32, &H68}, {&H34, &H26}, {&H38, &H26}, {&H7F, &H26}, {&H3E, &H6D}, {&H3B, &H6D}, {&H3D, &H6F}, {&H3A, &H6F}, {&H3C, &H6E}, {&H7A, &H6E}}
                Return Fixed(map(t), Take(n))
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24
                U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Return Fixed(t, Take(n))
            Case &H6A, &H6C
                U8()
                U8()
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                b = Take(n)
                Dim mag(15) As Byte
                Array.Copy(b, 1, mag, 0, n - 1)
                Dim d As New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), b(0) = 0, CByte(scale))
                Return CDbl(d)
            Case &H28, &H29, &H2A, &H2B
                Dim scale = If(t = &H28, 0, U8())
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                b = Take(n)
                Dim tlen = If(t = &H28, 0, If(scale <= 2, 3, If(scale <= 4, 4, 5)))
                Dim ticks = If(t = &H28, 0L, LeInt(b, 0, tlen) * CLng(Math.Pow(10, 7 - scale)))
                If t = &H29 Then Return New TimeSpan(ticks).ToString()
                Dim dt = New DateTime(1, 1, 1).AddDays(LeInt(b, tlen, 3)).AddTicks(ticks)
                If t = &H2B Then dt = dt.AddMinutes(CShort(LeInt(b, tlen + 3, 2)))
                Return TSqlBatch.DateText(dt)
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                Dim maxLen = U16()
                If t = &HA7 OrElse t = &HAF OrElse t = &HE7 OrElse t = &HEF Then Take(5)
                If maxLen = &HFFFF Then
                    b = Plp()
                Else
                    Dim n = U16()
                    b = If(n = &HFFFF, Nothing, Take(n))
                End If
                Return Bytes(t, b)
            Case &H23, &H63, &H22
                U32()
                If t <> &H22 Then Take(5)
                Dim n = U32()
                Return Bytes(t, If(n = UInt32.MaxValue, Nothing, Take(CInt(n))))
            Case Else
                Throw New NotSupportedException("TDS type 0x" & t.ToString("X2"))
        End Select
    End Function

    Private Shared Function Bytes(t As Integer, b As Byte()) As Object
        If b Is Nothing Then Return DBNull.Value
        Select Case t
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(b)
            Case &HA7, &HAF, &H23
                Try
                    Return Encoding.GetEncoding(1252).GetString(b)
                Catch ex As Exception
                    Return Encoding.GetEncoding(28591).GetString(b)
                End Try
        End Select
        Return b
    End Function

    Private Shared Function Fixed(t As Integer, b As Byte()) As Object
        Select Case t
            Case &H26 : Return If(b.Length = 1, CLng(b(0)), If(b.Length = 2, CLng(BitConverter.ToInt16(b, 0)), If(b.Length = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
            Case &H68 : Return If(b(0) <> 0, 1L, 0L)
            Case &H6D : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H6E
                If b.Length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000.0
                Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000.0
            Case &H24 : Return New Guid(b).ToString().ToUpperInvariant()
            Case Else ' datetime / smalldatetime
                If b.Length = 4 Then Return TSqlBatch.DateText(New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)))
                Return TSqlBatch.DateText(New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0)))
        End Select
    End Function
End Class

''' <summary>Builds one reply message: DONE, ERROR, ENVCHANGE and result-set tokens (tds-notes §3, §4, §6).</summary>
Friend Class TdsWriter
    Private ReadOnly _ms As New MemoryStream()
    Private _lastDone As Long = -1
    Private Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}

    Friend Sub U8(v As Integer)
        _ms.WriteByte(CByte(v And &HFF))
    End Sub
    Friend Sub U16(v As Integer)
        U8(v) : U8(v >> 8)
    End Sub
    Friend Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Friend Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Friend Sub Bytes(b As Byte())
        _ms.Write(b, 0, b.Length)
    End Sub
    Friend Shared Function BVarchar(s As String) As Byte()
        Dim b = Encoding.Unicode.GetBytes(s)
        Dim r(b.Length) As Byte
        r(0) = CByte(s.Length)
        Array.Copy(b, 0, r, 1, b.Length)
        Return r
    End Function

    Friend Sub EnvChange(kind As Integer, newValue As Byte(), oldValue As Byte())
        U8(&HE3) : U16(1 + newValue.Length + oldValue.Length) : U8(kind)
        Bytes(newValue) : Bytes(oldValue)
    End Sub

    ''' <summary>A DONE token; the previous DONE gets its MORE bit, so only the last one lacks it.</summary>
    Friend Sub Done(status As Integer, curCmd As Integer, count As Long)
        If _lastDone >= 0 Then _ms.GetBuffer()(CInt(_lastDone)) = CByte(_ms.GetBuffer()(CInt(_lastDone)) Or 1)
        U8(&HFD)
        _lastDone = _ms.Position
        U16(status) : U16(curCmd) : I64(count)
    End Sub

    Friend Sub [Error](number As Integer, message As String)
        Dim msg = Encoding.Unicode.GetBytes(message)
        Dim server = BVarchar("sqlserver-standin")
        U8(&HAA) : U16(4 + 1 + 1 + 2 + msg.Length + server.Length + 1 + 4)
        I32(number) : U8(1) : U8(16)
        U16(message.Length) : Bytes(msg) : Bytes(server) : U8(0) : I32(1)
        Done(2, 0, 0)
    End Sub

    Friend Function ToArray() As Byte()
        If _lastDone < 0 Then Done(0, 0, 0)
        Return _ms.ToArray()
    End Function

    ' ---- result sets ----
    Private Enum K
        Int
        BigInt
        Bit
        Float
        Dec
        Dt
        Str
        Bin
    End Enum

    Private Shared Function DeclKind(decl As String) As K?
        Dim d = If(decl, "").ToUpperInvariant()
        If d = "" Then Return Nothing
        If d.Contains("BIGINT") Then Return K.BigInt
        If d = "BIT" OrElse d = "BOOLEAN" Then Return K.Bit
        If d.Contains("INT") Then Return K.Int
        If d.StartsWith("DEC") OrElse d.StartsWith("NUMERIC") OrElse d.Contains("MONEY") Then Return K.Dec
        If d.StartsWith("FLOAT") OrElse d.StartsWith("REAL") OrElse d.StartsWith("DOUBLE") Then Return K.Float
        If d.StartsWith("DATE") OrElse d = "SMALLDATETIME" Then Return K.Dt
        If d.Contains("BINARY") OrElse d.Contains("BLOB") OrElse d = "IMAGE" Then Return K.Bin
        Return K.Str
    End Function

    Private Shared Function ValueKind(v As Object) As K
        If TypeOf v Is Boolean Then Return K.Bit
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return K.Int
        If TypeOf v Is Long Then Return If(CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue, K.Int, K.BigInt)
        If TypeOf v Is Double OrElse TypeOf v Is Single Then Return K.Float
        If TypeOf v Is Decimal Then Return K.Dec
        If TypeOf v Is DateTime Then Return K.Dt
        If TypeOf v Is Byte() Then Return K.Bin
        Return K.Str
    End Function

    Private Shared Function Merge(a As K, b As K) As K
        If a = b Then Return a
        Dim nums = {K.Int, K.BigInt, K.Float, K.Dec, K.Bit}
        If Not nums.Contains(a) OrElse Not nums.Contains(b) Then Return K.Str
        If a = K.Float OrElse b = K.Float OrElse a = K.Dec OrElse b = K.Dec Then Return K.Float
        Return K.BigInt
    End Function

    ''' <summary>Converts v to the column kind; Nothing when it does not fit.</summary>
    Private Shared Function Conv(kind As K, v As Object) As Object
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Try
            Select Case kind
                Case K.Int, K.BigInt
                    Dim l As Long
                    If TypeOf v Is String Then
                        If Not Long.TryParse(CStr(v), l) Then Return Nothing
                    ElseIf TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single Then
                        If Math.Floor(CDec(v)) <> CDec(v) Then Return Nothing
                        l = CLng(v)
                    ElseIf TypeOf v Is DateTime OrElse TypeOf v Is Byte() Then
                        Return Nothing
                    Else
                        l = Convert.ToInt64(v)
                    End If
                    If kind = K.Int AndAlso (l < Integer.MinValue OrElse l > Integer.MaxValue) Then Return Nothing
                    Return l
                Case K.Bit
                    If TypeOf v Is String Then
                        Dim s = CStr(v).Trim().ToUpperInvariant()
                        Return If(s = "TRUE" OrElse s = "1", True, If(s = "FALSE" OrElse s = "0", CType(False, Object), Nothing))
                    End If
                    If TypeOf v Is DateTime OrElse TypeOf v Is Byte() Then Return Nothing
                    Return Convert.ToDouble(v) <> 0
                Case K.Float
                    Dim d As Double
                    If TypeOf v Is String Then Return If(Double.TryParse(CStr(v), Globalization.NumberStyles.Float, inv, d), CType(d, Object), Nothing)
                    If TypeOf v Is DateTime OrElse TypeOf v Is Byte() Then Return Nothing
                    Return Convert.ToDouble(v)
                Case K.Dec
                    If TypeOf v Is DateTime OrElse TypeOf v Is Byte() Then Return Nothing
                    If TypeOf v Is String Then Return Decimal.Parse(CStr(v), Globalization.NumberStyles.Float, inv)
                    Return Convert.ToDecimal(v)
                Case K.Dt
                    If TypeOf v Is DateTime Then Return v
                    Dim dt As DateTime
                    If TypeOf v Is String AndAlso DateTime.TryParse(CStr(v), inv, Globalization.DateTimeStyles.None, dt) Then Return dt
                    Return Nothing
                Case K.Bin
                    Return If(TypeOf v Is Byte(), v, Nothing)
                Case Else
                    If TypeOf v Is DateTime Then Return TSqlBatch.DateText(CDate(v))
                    If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
                    If TypeOf v Is Byte() Then Return "0x" & BitConverter.ToString(CType(v, Byte())).Replace("-", "")
                    If TypeOf v Is Double Then Return CDbl(v).ToString("R", inv)
                    Return Convert.ToString(v, inv)
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>COLMETADATA and ROW tokens. A column's type comes from its declared type, else from its values.</summary>
    Friend Sub Rows(names As String(), decls As String(), rows As List(Of Object()))
        Dim n = names.Length
        Dim kinds(n - 1) As K, sizes(n - 1) As Integer, scales(n - 1) As Integer
        For c = 0 To n - 1
            Dim col = c
            Dim vals = rows.Select(Function(r) r(col)).Where(Function(v) Not IsDBNull(v)).ToList()
            Dim byValue As K? = Nothing
            For Each v In vals
                byValue = If(byValue.HasValue, Merge(byValue.Value, ValueKind(v)), ValueKind(v))
            Next
            Dim kind = If(DeclKind(decls(c)), If(byValue, K.Str))
            If kind = K.Int AndAlso Not If(decls(c), "").ToUpperInvariant().Contains("BIGINT") AndAlso byValue = K.BigInt Then kind = K.BigInt
            For Each cand In {kind, If(byValue, K.Str), K.Str}
                kind = cand
                Dim k0 = cand
                If vals.All(Function(v) Conv(k0, v) IsNot Nothing) Then Exit For
            Next
            kinds(c) = kind
            If kind = K.Dec Then
                Dim m = Regex.Match(If(decls(c), ""), ",\s*(\d+)\s*\)")
                scales(c) = If(m.Success, Integer.Parse(m.Groups(1).Value), If(If(decls(c), "").ToUpperInvariant().Contains("MONEY"), 4,
                               vals.Select(Function(v) (Decimal.GetBits(CDec(Conv(K.Dec, v)))(3) >> 16) And &HFF).DefaultIfEmpty(0).Max()))
            End If
            If kind = K.Str Then
                Dim longest = vals.Select(Function(v) CStr(Conv(K.Str, v)).Length).DefaultIfEmpty(0).Max()
                Dim m = Regex.Match(If(decls(c), ""), "\(\s*(\d+)\s*\)")
                Dim declared = If(m.Success, Integer.Parse(m.Groups(1).Value), 4000)
                sizes(c) = If(longest > 4000, -1, If(declared >= longest AndAlso declared <= 4000 AndAlso declared > 0, declared, 4000))
            End If
        Next
        U8(&H81) : U16(n)
        For c = 0 To n - 1
            I32(0) : U16(9)
            Select Case kinds(c)
                Case K.Int : U8(&H26) : U8(4)
                Case K.BigInt : U8(&H26) : U8(8)
                Case K.Bit : U8(&H68) : U8(1)
                Case K.Float : U8(&H6D) : U8(8)
                ' Decimal columns always declare precision 38, rather than the column's own
                ' precision as SQL Server does.
                Case K.Dec : U8(&H6C) : U8(17) : U8(38) : U8(scales(c))
                ' Every date or time column is sent as an 8-byte datetime, so date, time and
                ' datetime2 values lose their own type and get datetime's 1/300-second rounding,
                ' unlike SQL Server.
                Case K.Dt : U8(&H6F) : U8(8)
                Case K.Str : U8(&HE7) : U16(If(sizes(c) < 0, &HFFFF, sizes(c) * 2)) : Bytes(Collation)
                Case K.Bin : U8(&HA5) : U16(&HFFFF)
            End Select
            Bytes(BVarchar(names(c)))
        Next
        For Each r In rows
            U8(&HD1)
            For c = 0 To n - 1
                Dim v = If(IsDBNull(r(c)), Nothing, Conv(kinds(c), r(c)))
                Select Case kinds(c)
                    Case K.Int : If v Is Nothing Then U8(0) Else U8(4) : I32(CInt(v))
                    Case K.BigInt : If v Is Nothing Then U8(0) Else U8(8) : I64(CLng(v))
                    Case K.Bit : If v Is Nothing Then U8(0) Else U8(1) : U8(If(CBool(v), 1, 0))
                    Case K.Float : If v Is Nothing Then U8(0) Else U8(8) : Bytes(BitConverter.GetBytes(CDbl(v)))
                    Case K.Dec
                        If v Is Nothing Then
                            U8(0)
                        Else
                            Dim d = Decimal.Round(CDec(v), scales(c))
                            Dim whole = Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, scales(c))))
                            Dim bits = Decimal.GetBits(whole)
                            U8(17) : U8(If(d < 0, 0, 1)) : I32(bits(0)) : I32(bits(1)) : I32(bits(2)) : I32(0)
                        End If
                    Case K.Dt
                        If v Is Nothing Then
                            U8(0)
                        Else
                            Dim dt = CDate(v)
                            U8(8) : I32(CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays))
                            I32(CInt(Math.Min(25919999, Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3))))
                        End If
                    Case K.Str
                        Dim b = If(v Is Nothing, Nothing, Encoding.Unicode.GetBytes(CStr(v)))
                        If sizes(c) >= 0 Then
                            If b Is Nothing Then U16(&HFFFF) Else U16(b.Length) : Bytes(b)
                        Else
                            Plp(b)
                        End If
                    Case K.Bin : Plp(CType(v, Byte()))
                End Select
            Next
        Next
    End Sub

    Private Sub Plp(b As Byte())
        If b Is Nothing Then I64(-1) : Return
        I64(b.Length)
        If b.Length > 0 Then I32(b.Length) : Bytes(b)
        I32(0)
    End Sub
End Class
