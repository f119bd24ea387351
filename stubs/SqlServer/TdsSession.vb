' Part of the SQL Server stand-in: one client connection. Speaks MS-TDS 7.4 as System.Data.SqlClient uses it
' (PRELOGIN without encryption, LOGIN7 with an SQL login, SQL batches, RPC by procedure name and sp_executesql, attention,
' begin, commit and rollback of a transaction)
' and runs every request on its own MariaDB connection, signed in with the login's user, password and database.
Public Class TdsSession
    Private Class RpcParam
        Public Name As String, Status As Byte, Type As TdsType, Value As Object
    End Class

    Private Class ProcParam
        Public Name, Mode, DataType, Dtd As String, CharLen As Long?, Prec, Scale As Integer
    End Class

    Private Shared ReadOnly SetRx As New Regex("\bSET\s+(FMTONLY|NO_BROWSETABLE|NOCOUNT|ANSI_\w+|QUOTED_IDENTIFIER|ARITHABORT|CONCAT_NULL_YIELDS_NULL|XACT_ABORT|IMPLICIT_TRANSACTIONS|NUMERIC_ROUNDABORT)\s+(ON|OFF)\b\s*;?|\bSET\s+(TEXTSIZE|DATEFORMAT|LANGUAGE|DATEFIRST|LOCK_TIMEOUT)\s+[\w@-]+\s*;?", RegexOptions.IgnoreCase)
    Private Shared ReadOnly ArgRx As String = "(?:N?'(?:[^']|'')*'|[-+\w.@]+)"
    Private Shared ReadOnly ProcRx As New Regex("^\s*(?:EXEC(?:UTE)?\s+)?\[?(\w+)\]?((?:\s+" & ArgRx & "(?:\s*,\s*" & ArgRx & ")*)?)\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From
        {"SELECT", "INSERT", "UPDATE", "DELETE", "SET", "CALL", "WITH", "CREATE", "DROP", "ALTER", "IF", "DECLARE", "BEGIN", "END", "USE",
         "TRUNCATE", "SHOW", "COMMIT", "ROLLBACK", "REPLACE", "GRANT", "REVOKE", "PRINT", "WHILE", "RETURN", "EXPLAIN", "DESCRIBE", "DO",
         "LOCK", "UNLOCK", "START", "SAVEPOINT", "RELEASE", "ANALYZE", "OPTIMIZE", "CHECK", "FLUSH", "KILL", "RENAME", "VALUES", "TABLE"}

    Private ReadOnly client As TcpClient
    Private ReadOnly net As NetworkStream
    Private packetSize As Integer = 4096
    Private db As MySqlConnection
    Private fmtOnly, browse, hadError As Boolean
    Private rowCount As Long
    Private ms As MemoryStream, w As BinaryWriter

    Public Sub New(c As TcpClient)
        client = c : net = c.GetStream() : client.NoDelay = True
        ms = New MemoryStream : w = New BinaryWriter(ms)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte = 0, status As Byte = 0
                Dim data = ReadMessage(type, status)
                If data Is Nothing Then Exit Do
                If (status And &H18) <> 0 Then fmtOnly = False : browse = False ' connection reset (pooled connection reused)
                hadError = False : rowCount = -1
                Dim ok = True
                Select Case type
                    Case 18 : PreLogin()
                    Case 16 : ok = Login(data)
                    Case 1 : Batch(data)
                    Case 3 : Rpc(data)
                    Case 14 : Transaction(data)
                    ' The attention is acknowledged with a DONE that carries the attention bit,
                    ' and nothing is cancelled. Each request here has already run to its end
                    ' before the next message is read, while SQL Server stops the request that is
                    ' still running.
                    Case 6 : w.Write(CByte(&HFD)) : w.Write(CUShort(&H20)) : w.Write(0US) : w.Write(0L) ' attention acknowledged
                    Case Else : Done(&HFD, False, 0)
                End Select
                Send()
                If Not ok Then Exit Do
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Log("session error: " & ex.ToString())
        Finally
            If db IsNot Nothing Then db.Dispose()
            client.Close()
        End Try
    End Sub

    ' ---- packets

    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim body As New MemoryStream, hdr(7) As Byte
        Do
            If Not ReadFull(hdr) Then Return Nothing
            type = hdr(0) : status = status Or hdr(1)
            Dim buf(((CInt(hdr(2)) << 8) Or hdr(3)) - 9) As Byte
            If Not ReadFull(buf) Then Return Nothing
            body.Write(buf, 0, buf.Length)
        Loop Until (hdr(1) And 1) <> 0
        Return body.ToArray()
    End Function

    Private Function ReadFull(buf As Byte()) As Boolean
        Dim pos = 0
        While pos < buf.Length
            Dim n = net.Read(buf, pos, buf.Length - pos)
            If n <= 0 Then Return False
            pos += n
        End While
        Return True
    End Function

    Private Sub Send()
        Dim data = ms.ToArray(), pos = 0, id = 1
        If Env("DMS_TDS_DUMP", "") = "1" Then Log("reply " & BitConverter.ToString(data))
        ms = New MemoryStream : w = New BinaryWriter(ms)
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos), last = pos + n >= data.Length
            Dim pkt(n + 7) As Byte
            ' Bytes 4 and 5 of each reply header hold the session id, and here they stay zero,
            ' whereas SQL Server fills in the connection's SPID. Byte 6 counts packets from 1 and
            ' wraps at 256.
            pkt(0) = 4 : pkt(1) = If(last, CByte(1), CByte(0)) : pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF) : pkt(6) = CByte(id And &HFF)
            Array.Copy(data, pos, pkt, 8, n)
            net.Write(pkt, 0, pkt.Length)
            pos += n : id += 1
            If last Then Exit Do
        Loop
    End Sub

    ' ---- tokens

    Private Shared Sub BVar(b As BinaryWriter, s As String)
        If s.Length > 128 Then s = s.Substring(0, 128)
        b.Write(CByte(s.Length)) : b.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Shared Sub UsVar(b As BinaryWriter, s As String)
        b.Write(CUShort(s.Length)) : b.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub Token(code As Byte, body As Action(Of BinaryWriter))
        Dim m As New MemoryStream, b As New BinaryWriter(m)
        body(b)
        w.Write(code) : w.Write(CUShort(m.Length)) : w.Write(m.ToArray())
    End Sub

    Private Sub EnvChange(kind As Byte, newValue As String, oldValue As String)
        Token(&HE3, Sub(b)
                        b.Write(kind) : BVar(b, newValue) : BVar(b, oldValue)
                    End Sub)
    End Sub

    Private Sub SqlError(num As Integer, msg As String, Optional cls As Byte = 16)
        hadError = True
        If Trace Then Log("error " & num & ": " & msg)
        If msg.Length > 4000 Then msg = msg.Substring(0, 4000)
        Token(&HAA, Sub(b)
                        ' State and line number are always sent as 1 and the procedure name as
                        ' empty. SQL Server instead reports where in the batch or procedure the
                        ' error arose.
                        b.Write(num) : b.Write(CByte(1)) : b.Write(cls) : UsVar(b, msg) : BVar(b, "(local)") : BVar(b, "") : b.Write(1)
                    End Sub)
    End Sub

    Private Sub Done(tok As Byte, more As Boolean, curCmd As Integer, Optional count As Long = -1)
        Dim st = If(more, 1, 0) Or If(count >= 0, &H10, 0) Or If(Not more AndAlso hadError, 2, 0)
        w.Write(tok) : w.Write(CUShort(st)) : w.Write(CUShort(curCmd)) : w.Write(Math.Max(count, 0L))
    End Sub

    ' ---- login

    Private Sub PreLogin()
        Dim ids As Byte() = {0, 1, 2, 4}
        Dim vals As Byte()() = {New Byte() {11, 0, 12, 56, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}} ' version, encryption NOT_SUP, instance, MARS off
        Dim off = ids.Length * 5 + 1
        For i = 0 To ids.Length - 1
            w.Write(ids(i)) : w.Write(CByte(off >> 8)) : w.Write(CByte(off And &HFF)) : w.Write(CByte(0)) : w.Write(CByte(vals(i).Length))
            off += vals(i).Length
        Next
        w.Write(CByte(&HFF))
        For Each v In vals : w.Write(v) : Next
    End Sub

    Private Shared Function LStr(d As Byte(), pos As Integer, Optional password As Boolean = False) As String
        Dim off = BitConverter.ToUInt16(d, pos), len = BitConverter.ToUInt16(d, pos + 2) * 2
        Dim b(len - 1) As Byte
        Array.Copy(d, off, b, 0, len)
        If password Then
            For i = 0 To b.Length - 1
                Dim x = b(i) Xor &HA5
                b(i) = CByte(((x << 4) And &HF0) Or (x >> 4))
            Next
        End If
        Return Encoding.Unicode.GetString(b)
    End Function

    Private Function Login(d As Byte()) As Boolean
        packetSize = BitConverter.ToInt32(d, 8)
        If packetSize < 512 OrElse packetSize > 32767 Then packetSize = 4096
        Dim user = LStr(d, 40), dbName = LStr(d, 68)
        If dbName = "" Then dbName = DefaultDatabase
        If (d(25) And &H80) <> 0 Then
            SqlError(18452, "Login failed. Windows authentication (Integrated Security) is not available on this server; use an SQL login.", 14)
            Done(&HFD, False, 0) : Return False
        End If
        Try
            Dim cs As New MySqlConnectionStringBuilder With {.Server = DbHost, .Port = CUInt(DbPort), .UserID = user, .Password = LStr(d, 44, True),
                .Database = dbName, .AllowUserVariables = True, .ConvertZeroDateTime = True, .DefaultCommandTimeout = 0,
                .SslMode = MySqlSslMode.None, .CharacterSet = "utf8mb4", .NoBackslashEscapes = True}
            db = New MySqlConnection(cs.ConnectionString)
            db.Open()
            ' SQL Server takes a backslash in a string literally (DOMAIN\user, file paths)
            Using c As New MySqlCommand("SET SESSION sql_mode = CONCAT(@@sql_mode, ',NO_BACKSLASH_ESCAPES')", db) : c.ExecuteNonQuery() : End Using
        Catch ex As MySqlException
            If ex.Number = 1049 Then
                SqlError(4060, "Cannot open database """ & dbName & """ requested by the login. The login failed. " & ex.Message, 11)
            Else
                SqlError(18456, "Login failed for user '" & user & "'. " & ex.Message, 14)
            End If
            Done(&HFD, False, 0) : Return False
        End Try
        If Trace Then Log("login " & user & " to " & dbName)
        EnvChange(1, dbName, "master")
        Token(&HE3, Sub(b)
                        b.Write(CByte(7)) : b.Write(CByte(5)) : b.Write(TdsType.Collation) : b.Write(CByte(0))
                    End Sub)
        EnvChange(2, "us_english", "")
        ' The TDS version and the server version in this acknowledgement are fixed. They stay the
        ' same whatever version the client's LOGIN7 offered.
        Token(&HAD, Sub(b)
                        b.Write(CByte(1)) : b.Write(New Byte() {&H74, 0, 0, 4}) : BVar(b, "SQL Server stand-in") : b.Write(New Byte() {11, 0, 12, 56})
                    End Sub)
        EnvChange(4, packetSize.ToString(), "4096")
        Done(&HFD, False, 0)
        Return True
    End Function

    ' ---- requests

    Private Shared Function SkipHeaders(d As Byte()) As Integer
        If d.Length < 8 Then Return 0
        Dim total = BitConverter.ToInt32(d, 0)
        If total >= 4 AndAlso total <= d.Length AndAlso BitConverter.ToInt32(d, 4) <= total - 4 Then Return total
        Return 0
    End Function

    Private Sub Batch(d As Byte())
        Dim s = SkipHeaders(d)
        RunText(Encoding.Unicode.GetString(d, s, d.Length - s), Nothing, False)
        Done(&HFD, False, 0, rowCount)
    End Sub

    ' A transaction manager request: begin (5), commit (7) or rollback (8) on the MariaDB connection; the ENVCHANGE
    ' (8 begun, 9 committed, 10 rolled back) carries the transaction's 8-byte descriptor.
    Private Sub Transaction(d As Byte())
        Dim kind = BitConverter.ToUInt16(d, SkipHeaders(d))
        Try
            Using c As New MySqlCommand(If(kind = 5, "START TRANSACTION", If(kind = 7, "COMMIT", "ROLLBACK")), db) : c.ExecuteNonQuery() : End Using
            Token(&HE3, Sub(b)
                            b.Write(CByte(If(kind = 5, 8, If(kind = 7, 9, 10))))
                            ' The transaction descriptor is the constant 1 for every transaction,
                            ' where SQL Server hands out a distinct one. On begin it goes in as
                            ' the new value, and on commit and rollback as the old one.
                            If kind = 5 Then b.Write(CByte(8)) : b.Write(1L)
                            b.Write(CByte(0))
                            If kind <> 5 Then b.Write(CByte(8)) : b.Write(1L)
                        End Sub)
        Catch ex As MySqlException
            SqlError(ex.Number, ex.Message)
        End Try
        Done(&HFD, False, 0)
    End Sub

    Private Sub Rpc(d As Byte())
        Dim r As New BinaryReader(New MemoryStream(d))
        r.BaseStream.Position = SkipHeaders(d)
        Do While r.BaseStream.Position < d.Length
            Dim nameLen = r.ReadUInt16(), proc As String
            If nameLen = &HFFFF Then
                Dim id = r.ReadUInt16()
                proc = If(id = 10, "sp_executesql", "special procedure " & id)
            Else
                proc = Encoding.Unicode.GetString(r.ReadBytes(nameLen * 2))
            End If
            ' The option flags of the call are read and ignored, so flags such as recompile or
            ' no-metadata have no effect here.
            r.ReadUInt16()
            Dim ps As New List(Of RpcParam)
            While r.BaseStream.Position < d.Length
                Dim b = d(CInt(r.BaseStream.Position))
                If b = &H80 OrElse b = &HFF OrElse b = &HFE Then r.ReadByte() : Exit While
                Dim p As New RpcParam With {.Name = TdsType.ReadBVar(r), .Status = r.ReadByte()}
                p.Type = TdsType.ReadInfo(r) : p.Value = p.Type.ReadValue(r)
                ps.Add(p)
            End While
            rowCount = -1
            Dim outs = CallRpc(proc, ps)
            ' The return status is always 0, whatever the MariaDB procedure does. SQL Server sends
            ' the value the procedure returned.
            w.Write(CByte(&H79)) : w.Write(0) ' return status
            If outs IsNot Nothing Then
                For Each o In outs
                    Dim p = ps(o.Key), t = p.Type.Writable()
                    w.Write(CByte(&HAC)) : w.Write(CUShort(o.Key)) : BVar(w, p.Name) : w.Write(CByte(1)) : w.Write(0UI) : w.Write(CUShort(1))
                    t.WriteInfo(w) : t.WriteValue(w, o.Value)
                Next
            End If
            Done(&HFE, r.BaseStream.Position < d.Length, 0, rowCount)
        Loop
    End Sub

    ' Runs one procedure call; returns the output parameters (index in ps, value).
    Private Function CallRpc(proc As String, ps As List(Of RpcParam)) As List(Of KeyValuePair(Of Integer, Object))
        Dim name = proc.Split("."c).Last().Trim("["c, "]"c, """"c)
        If Trace Then Log("rpc " & proc & "(" & String.Join(", ", ps.Select(Function(p) p.Name & "=" & Convert.ToString(p.Value))) & ")")
        Try
            Select Case name.ToLowerInvariant()
                Case "sp_executesql" ' SET options inside it last only for its statement, as on SQL Server
                    Dim f = fmtOnly, br = browse
                    RunText(CStr(ps(0).Value), ps.Skip(2).Select(Function(p) New KeyValuePair(Of String, Object)(p.Name, p.Value)).ToList(), True)
                    fmtOnly = f : browse = br
                    Return Nothing
                Case "sp_procedure_params_100_managed", "sp_procedure_params_managed", "sp_procedure_params_rowset"
                    DeriveParameters(CStr(ps.First(Function(p) p.Name.Equals("@procedure_name", StringComparison.OrdinalIgnoreCase)).Value))
                    Return Nothing
            End Select
            Dim decl = ProcParams(name)
            If decl Is Nothing Then SqlError(2812, "Could not find stored procedure '" & name & "'.") : Return Nothing
            For Each p In ps
                If p.Name <> "" AndAlso Not decl.Any(Function(x) Matches(p.Name, x.Name)) Then
                    SqlError(8145, p.Name & " is not a parameter for procedure " & name & ".") : Return Nothing
                End If
            Next
            Dim args As New List(Of String), pars As New List(Of KeyValuePair(Of String, Object)), outs As New List(Of KeyValuePair(Of Integer, Object))
            For i = 0 To decl.Count - 1
                Dim dp = decl(i)
                Dim ix = ps.FindIndex(Function(p) Matches(p.Name, dp.Name))
                If ix < 0 AndAlso i < ps.Count AndAlso ps(i).Name = "" Then ix = i
                If ix < 0 Then args.Add("NULL") : Continue For
                If dp.Mode = "IN" Then
                    args.Add("@a" & i) : pars.Add(New KeyValuePair(Of String, Object)("@a" & i, ps(ix).Value))
                Else
                    Using c As New MySqlCommand("SET @o" & i & " = @v", db)
                        c.Parameters.AddWithValue("@v", ps(ix).Value) : c.ExecuteNonQuery()
                    End Using
                    args.Add("@o" & i)
                    If (ps(ix).Status And 1) <> 0 Then outs.Add(New KeyValuePair(Of Integer, Object)(ix, i))
                End If
            Next
            Execute("CALL `" & name & "`(" & String.Join(", ", args) & ")", pars, Nothing, True)
            For k = 0 To outs.Count - 1
                Using c As New MySqlCommand("SELECT @o" & CInt(outs(k).Value), db)
                    outs(k) = New KeyValuePair(Of Integer, Object)(outs(k).Key, c.ExecuteScalar())
                End Using
            Next
            Return outs
        Catch ex As Exception
            SqlError(If(TypeOf ex Is MySqlException, CType(ex, MySqlException).Number, 50000), ex.Message)
            Return Nothing
        End Try
    End Function

    Private Shared Function Matches(given As String, declared As String) As Boolean
        Dim g = given.TrimStart("@"c)
        Return g.Equals(declared, StringComparison.OrdinalIgnoreCase) OrElse ("p_" & g).Equals(declared, StringComparison.OrdinalIgnoreCase)
    End Function

    ' The procedure's declared parameters in order (Nothing when there is no such procedure).
    Private Function ProcParams(name As String) As List(Of ProcParam)
        Using c As New MySqlCommand("SELECT COUNT(*) FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = DATABASE() AND ROUTINE_NAME = @n AND ROUTINE_TYPE = 'PROCEDURE'", db)
            c.Parameters.AddWithValue("@n", name)
            If Convert.ToInt64(c.ExecuteScalar()) = 0 Then Return Nothing
        End Using
        Dim res As New List(Of ProcParam)
        Using c As New MySqlCommand("SELECT PARAMETER_NAME, PARAMETER_MODE, DATA_TYPE, DTD_IDENTIFIER, CHARACTER_MAXIMUM_LENGTH, NUMERIC_PRECISION, NUMERIC_SCALE FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA = DATABASE() AND SPECIFIC_NAME = @n AND ROUTINE_TYPE = 'PROCEDURE' AND ORDINAL_POSITION > 0 ORDER BY ORDINAL_POSITION", db)
            c.Parameters.AddWithValue("@n", name)
            Using r = c.ExecuteReader()
                While r.Read()
                    res.Add(New ProcParam With {.Name = r.GetString(0), .Mode = r.GetString(1), .DataType = r.GetString(2).ToLowerInvariant(), .Dtd = r.GetString(3).ToLowerInvariant(),
                        .CharLen = If(r.IsDBNull(4), CType(Nothing, Long?), Convert.ToInt64(r(4))), .Prec = If(r.IsDBNull(5), 0, Convert.ToInt32(r(5))), .Scale = If(r.IsDBNull(6), 0, Convert.ToInt32(r(6)))})
                End While
            End Using
        End Using
        Return res
    End Function

    ' Answers SqlCommandBuilder.DeriveParameters (sp_procedure_params_100_managed) from information_schema.
    Private Sub DeriveParameters(proc As String)
        Dim decl = ProcParams(proc.Trim("["c, "]"c))
        Dim nv As New TdsType(TdsType.NVARCHAR, 256), i2 As New TdsType(TdsType.INTN, 2), i4 As New TdsType(TdsType.INTN, 4)
        Dim names = {"PARAMETER_NAME", "PARAMETER_TYPE", "MANAGED_DATA_TYPE", "CHARACTER_MAXIMUM_LENGTH", "NUMERIC_PRECISION", "NUMERIC_SCALE",
                     "TYPE_CATALOG_NAME", "TYPE_SCHEMA_NAME", "TYPE_NAME", "XML_CATALOGNAME", "XML_SCHEMANAME", "XML_SCHEMACOLLECTIONNAME"}
        Dim types = {nv, i2, i2, i4, i2, i2, nv, nv, nv, nv, nv, nv}
        Dim rows As New List(Of Object())
        If decl IsNot Nothing Then
            rows.Add({"@RETURN_VALUE", 4S, 8S, DBNull.Value, 10S, 0S, DBNull.Value, DBNull.Value, "int", DBNull.Value, DBNull.Value, DBNull.Value})
            For Each p In decl
                Dim size As Object = DBNull.Value, ty As Short = 12, prec As Short = 0, sc As Short = 0
                Select Case p.DataType
                    Case "int", "mediumint" : ty = 8 : prec = 10
                    Case "bigint" : ty = 0 : prec = 19
                    Case "smallint" : ty = 16 : prec = 5
                    Case "tinyint" : ty = If(p.Dtd.StartsWith("tinyint(1)"), 2S, 20S) : prec = 3
                    Case "bit", "boolean" : ty = 2 : prec = 1
                    Case "float" : ty = 13 : prec = 24
                    Case "double" : ty = 6 : prec = 53
                    Case "decimal" : ty = If(p.Prec = 19 AndAlso p.Scale = 4, 9S, 5S) : prec = CShort(Math.Min(38, p.Prec)) : sc = CShort(p.Scale)
                    Case "datetime", "timestamp", "date" : ty = 4 : prec = 23 : sc = 3
                    Case "time" : ty = 32
                    Case "uuid" : ty = 14
                    Case "binary", "varbinary", "blob", "tinyblob", "mediumblob", "longblob"
                        ty = 21 : size = If(p.CharLen.HasValue AndAlso p.CharLen <= 8000 AndAlso p.DataType.EndsWith("binary"), CInt(p.CharLen), -1)
                    Case Else : size = If(p.CharLen.HasValue AndAlso p.CharLen <= 4000, CInt(p.CharLen), -1)
                End Select
                rows.Add({"@" & If(p.Name.StartsWith("p_", StringComparison.OrdinalIgnoreCase), p.Name.Substring(2), p.Name), If(p.Mode = "IN", 1S, 2S), ty, size, prec, sc,
                          DBNull.Value, DBNull.Value, p.DataType, DBNull.Value, DBNull.Value, DBNull.Value})
            Next
        End If
        w.Write(CByte(&H81)) : w.Write(CUShort(names.Length))
        For i = 0 To names.Length - 1
            w.Write(0UI) : w.Write(CUShort(1)) : types(i).WriteInfo(w) : BVar(w, names(i))
        Next
        For Each row In rows
            w.Write(CByte(&HD1))
            For i = 0 To names.Length - 1 : types(i).WriteValue(w, row(i)) : Next
        Next
        Done(&HFF, True, &HC1, rows.Count)
    End Sub

    ' Splits a batch at the SET options SqlClient wraps around it (FMTONLY for SchemaOnly, NO_BROWSETABLE for KeyInfo) and
    ' other T-SQL session options MariaDB lacks, and runs what lies between them.
    Private Sub RunText(text As String, params As List(Of KeyValuePair(Of String, Object)), inProc As Boolean)
        Dim pos = 0
        For Each m As Match In SetRx.Matches(text)
            RunBody(text.Substring(pos, m.Index - pos), params, inProc)
            Dim opt = m.Groups(1).Value.ToUpperInvariant(), onv = m.Groups(2).Value.Equals("ON", StringComparison.OrdinalIgnoreCase)
            If opt = "FMTONLY" Then fmtOnly = onv
            If opt = "NO_BROWSETABLE" Then browse = onv
            pos = m.Index + m.Length
        Next
        RunBody(text.Substring(pos), params, inProc)
    End Sub

    Private Sub RunBody(body As String, params As List(Of KeyValuePair(Of String, Object)), inProc As Boolean)
        If body.Trim().Trim(";"c).Trim() = "" Then Return
        Try
            Dim mu = Regex.Match(body, "^\s*USE\s+\[?(\w+)\]?\s*;?\s*$", RegexOptions.IgnoreCase)
            If mu.Success Then
                Dim old = db.Database
                db.ChangeDatabase(mu.Groups(1).Value) : EnvChange(1, mu.Groups(1).Value, old) : Return
            End If
            Dim bits As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim sql = TSql.Rewrite(body, bits)
            Dim mp = ProcRx.Match(sql)
            If mp.Success AndAlso Not Keywords.Contains(mp.Groups(1).Value) Then
                Dim decl = ProcParams(mp.Groups(1).Value)
                If decl IsNot Nothing Then
                    Dim args = Regex.Matches(mp.Groups(2).Value, ArgRx).Select(Function(a) If(Regex.IsMatch(a.Value, "^[A-Za-z_]\w*$") AndAlso Not a.Value.Equals("NULL", StringComparison.OrdinalIgnoreCase), "'" & a.Value & "'", a.Value)).ToList()
                    While args.Count < decl.Count : args.Add("NULL") : End While
                    sql = "CALL `" & mp.Groups(1).Value & "`(" & String.Join(", ", args) & ")"
                End If
            End If
            If Trace Then Log(If(fmtOnly, "[fmtonly] ", "") & If(browse, "[browse] ", "") & sql.Trim())
            ' Under FMTONLY anything but a SELECT is skipped. A SELECT still runs on MariaDB, and
            ' WriteResult only holds back its rows, whereas SQL Server returns the metadata
            ' without running the statement.
            If fmtOnly AndAlso Not Regex.IsMatch(sql, "^\s*SELECT\b", RegexOptions.IgnoreCase) Then Return
            Execute(sql, params, bits, inProc)
        Catch ex As Exception
            SqlError(If(TypeOf ex Is MySqlException, CType(ex, MySqlException).Number, 50000), ex.Message)
        End Try
    End Sub

    Private Sub Execute(sql As String, params As List(Of KeyValuePair(Of String, Object)), bits As HashSet(Of String), inProc As Boolean)
        Try
            Using cmd As New MySqlCommand(sql, db)
                If params IsNot Nothing Then
                    For Each p In params : cmd.Parameters.AddWithValue(p.Key, p.Value) : Next
                End If
                Using r = cmd.ExecuteReader()
                    Do
                        If r.FieldCount > 0 Then WriteResult(r, bits, inProc)
                    Loop While r.NextResult()
                    If r.RecordsAffected >= 0 Then rowCount = Math.Max(rowCount, 0) + r.RecordsAffected
                End Using
            End Using
        Catch ex As MySqlException
            SqlError(ex.Number, ex.Message)
        End Try
    End Sub

    Private Sub WriteResult(r As MySqlDataReader, bits As HashSet(Of String), inProc As Boolean)
        Dim cols = r.GetColumnSchema(), n = cols.Count
        Dim types(n - 1) As TdsType
        w.Write(CByte(&H81)) : w.Write(CUShort(n))
        For i = 0 To n - 1
            Dim c = cols(i)
            If (bits IsNot Nothing AndAlso bits.Contains(c.ColumnName)) OrElse (CType(c, MySqlDbColumn).ProviderType = MySqlDbType.Bit AndAlso c.ColumnSize = 1) Then
                types(i) = New TdsType(TdsType.BITN, 1)
            Else
                types(i) = TdsType.ForClr(c.DataType, If(c.ColumnSize, 0), If(c.NumericPrecision, 0), If(c.NumericScale, 0))
            End If
            types(i).Fixed = c.AllowDBNull = False AndAlso types(i).FixedCode() <> 0
            Dim flags = If(c.AllowDBNull = False, 0, 1) Or If(c.IsAutoIncrement = True, &H10, 0) Or If(c.IsReadOnly = True, 0, &H8)
            w.Write(0UI) : w.Write(CUShort(flags)) : types(i).WriteInfo(w) : BVar(w, c.ColumnName)
        Next
        If browse Then
            ' key information for CommandBehavior.KeyInfo: TABNAME (the base tables) and COLINFO (table, key, base name per column)
            Dim tables = cols.Where(Function(c) Not String.IsNullOrEmpty(c.BaseTableName)).Select(Function(c) c.BaseTableName).Distinct().ToList()
            Token(&HA4, Sub(b)
                            For Each tb In tables : b.Write(CByte(1)) : UsVar(b, tb) : Next
                        End Sub)
            Token(&HA5, Sub(b)
                            For i = 0 To n - 1
                                Dim c = cols(i), ti = tables.IndexOf(c.BaseTableName) + 1
                                Dim diff = ti > 0 AndAlso Not String.IsNullOrEmpty(c.BaseColumnName) AndAlso c.BaseColumnName <> c.ColumnName
                                b.Write(CByte(i + 1)) : b.Write(CByte(ti))
                                b.Write(CByte(If(ti = 0, 4, 0) Or If(c.IsKey = True, 8, 0) Or If(diff, &H20, 0)))
                                If diff Then BVar(b, c.BaseColumnName)
                            Next
                        End Sub)
        End If
        Dim count As Long = 0, buf As New MemoryStream, bw As New BinaryWriter(buf)
        If Not fmtOnly Then
            While r.Read()
                w.Write(CByte(&HD1))
                For i = 0 To n - 1
                    buf.SetLength(0)
                    Try ' a value that cannot be read or sent in the column's type goes as NULL
                        Dim v = r.GetValue(i)
                        If TypeOf v Is Date AndAlso CDate(v).Year < 1753 Then v = DBNull.Value
                        types(i).WriteValue(bw, v)
                    Catch
                        buf.SetLength(0) : types(i).WriteValue(bw, DBNull.Value)
                    End Try
                    bw.Flush() : w.Write(buf.ToArray())
                Next
                count += 1
            End While
        End If
        Done(If(inProc, CByte(&HFF), CByte(&HFD)), True, &HC1, count)
    End Sub
End Class
