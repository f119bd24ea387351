' Part of the SQL Server stand-in: rewrites the T-SQL the program sends into MariaDB SQL, only where MariaDB lacks the form
' (sql_mode=MSSQL already takes [bracketed] names, N'...' literals and "quoted" names):
'   CONVERT(type, x[, style]) -> CAST(x AS type); ISNULL(a, b) -> IFNULL(a, b); GETDATE() -> NOW();
'   DATEADD(unit, n, d) -> TIMESTAMPADD(unit, n, d); IDENT_CURRENT('t') -> the table's last AUTO_INCREMENT value;
'   SCOPE_IDENTITY() -> the last AUTO_INCREMENT value made in this batch (LAST_INSERT_ID, set to 0 as the batch starts), else NULL;
'   CAST(x AS bit) -> (x <> 0), its alias sent back as a bit column; '+' beside a string literal -> '||' (concatenation);
'   the dbo. prefix is dropped; SELECT TOP n ... -> SELECT ... LIMIT n; a bare select-list alias and the name Show are quoted.
' CONVENTION for table-valued functions (the database scripts follow it): MariaDB has none, so a table-valued function X(args)
' is stored in MariaDB as a VIEW named X whose rows carry the arguments as extra columns Arg1, Arg2, ... (none for a function
' without arguments). In FROM or JOIN, "X(a) alias" becomes "(SELECT * FROM X WHERE Arg1 = a) alias" (alias X when none).
' A batch that is only a procedure name, optionally with arguments ("proc 12, 1"), runs as CALL proc(12, 1) (TdsSession).
Public Class TSql
    Private Shared ReadOnly TokRx As New Regex("\s+|--[^\n]*|/\*.*?\*/|N?'(?:[^']|'')*'|\[[^\]]*\]|""[^""]*""|`[^`]*`|[@#]*[A-Za-z_][\w@#$]*|\d+(?:\.\d*)?(?:[eE][-+]?\d+)?|\.\d+|.", RegexOptions.Singleline)
    Private Shared ReadOnly Reserved As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From
        {"ON", "WHERE", "INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS", "JOIN", "ORDER", "GROUP", "HAVING", "UNION", "LIMIT", "AS", "FROM", "SET", "AND", "OR", "WITH"}
    ' "IF EXISTS (SELECT * FROM dbo.sysobjects WHERE id = object_id(N'x') AND OBJECTPROPERTY(id, N'IsUserTable') = 1) DROP TABLE x"
    ' -> "DROP TABLE IF EXISTS x;"; in CREATE TABLE the types MariaDB lacks: (small)money, uniqueidentifier, image, n/varchar(1000+).
    Private Shared ReadOnly DropRx As New Regex("\bIF\s+EXISTS\s*\(\s*SELECT\s+\*\s+FROM\s+(?:\[?dbo\]?\.)?\[?sysobjects\]?\s+WHERE\s+id\s*=\s*object_id\s*\(\s*N?'[^']*'\s*\)\s+AND\s+OBJECTPROPERTY\s*\(\s*id\s*,\s*N?'IsUserTable'\s*\)\s*=\s*1\s*\)\s*DROP\s+TABLE\s+((?:\[[^\]]*\]|\w+)(?:\.(?:\[[^\]]*\]|\w+))?)", RegexOptions.IgnoreCase)
    Private Shared ReadOnly TypeRx As New Regex("(?<=\bCREATE\s+TABLE\b[^;]*[\s\]])(?:(?:small)?money|uniqueidentifier|image|n?varchar\s*\(\s*(?:\d{4,}|max)\s*\))(?=[\s,)])", RegexOptions.IgnoreCase)
    Private ReadOnly t As New List(Of String)
    Private ReadOnly concat As Boolean
    Private ReadOnly bits As HashSet(Of String)

    Private Const ScopeIdentity As String = "NULLIF(LAST_INSERT_ID(), 0)"

    ''' <summary>Rewrites one batch; names of columns that must go back as bit are added to bitCols.</summary>
    Public Shared Function Rewrite(sql As String, bitCols As HashSet(Of String)) As String
        sql = DropRx.Replace(sql, "DROP TABLE IF EXISTS $1;")
        sql = TypeRx.Replace(sql, Function(m) If(m.Value.ToLowerInvariant().Contains("money"), "DECIMAL(19,4)", If(m.Value.ToLowerInvariant() = "uniqueidentifier", "CHAR(36)", If(m.Value.ToLowerInvariant() = "image", "LONGBLOB", "TEXT"))))
        Dim rw As New TSql(sql, bitCols), s = rw.R(0, rw.t.Count)
        Return If(s.Contains(ScopeIdentity), "DO LAST_INSERT_ID(0); " & s, s)
    End Function

    Private Sub New(sql As String, bitCols As HashSet(Of String))
        bits = bitCols
        For Each m As Match In TokRx.Matches(sql) : t.Add(m.Value) : Next
        For i = 0 To t.Count - 1
            If t(i) = "+" AndAlso (IsStr(Prev(i)) OrElse IsStr(At(NextSig(i, t.Count)))) Then concat = True
        Next
    End Sub

    Private Function At(i As Integer) As String
        Return If(i >= 0 AndAlso i < t.Count, t(i), "")
    End Function

    Private Shared Function IsStr(s As String) As Boolean
        Return s.StartsWith("'") OrElse s.StartsWith("N'")
    End Function

    Private Shared Function IsSpace(s As String) As Boolean
        Return s.Length > 0 AndAlso (Char.IsWhiteSpace(s(0)) OrElse s.StartsWith("--") OrElse s.StartsWith("/*"))
    End Function

    Private Shared Function IsWord(s As String) As Boolean
        Return s.Length > 0 AndAlso (Char.IsLetter(s(0)) OrElse s(0) = "_"c OrElse s(0) = "["c OrElse s(0) = "`"c OrElse s(0) = """"c)
    End Function

    Private Function NextSig(i As Integer, b As Integer) As Integer
        i += 1
        While i < b AndAlso IsSpace(t(i)) : i += 1 : End While
        Return i
    End Function

    Private Function Prev(i As Integer) As String
        i -= 1
        While i >= 0 AndAlso IsSpace(t(i)) : i -= 1 : End While
        Return At(i)
    End Function

    Private Function Close(i As Integer, b As Integer) As Integer
        Dim depth = 0
        For k = i To b - 1
            If t(k) = "(" Then depth += 1
            If t(k) = ")" Then depth -= 1 : If depth = 0 Then Return k
        Next
        Return b
    End Function

    Private Function Args(s As Integer, e As Integer) As List(Of (S As Integer, E As Integer))
        Dim res As New List(Of (S As Integer, E As Integer)), depth = 0, start = s, any = False
        For k = s To e - 1
            If t(k) = "(" Then depth += 1
            If t(k) = ")" Then depth -= 1
            If t(k) = "," AndAlso depth = 0 Then res.Add((start, k)) : start = k + 1
            If Not IsSpace(t(k)) Then any = True
        Next
        If any Then res.Add((start, e))
        Return res
    End Function

    Private Function Text(a As (S As Integer, E As Integer)) As String
        Return String.Concat(t.GetRange(a.S, a.E - a.S)).Trim()
    End Function

    Private Function RA(x As (S As Integer, E As Integer)) As String
        Return R(x.S, x.E)
    End Function

    Private Shared Function Unquote(s As String) As String
        Return s.Trim("["c, "]"c, """"c, "`"c)
    End Function

    Private Shared Function MapType(s As String) As String
        Dim m = Regex.Match(s, "^(\w+)\s*(?:\(\s*(\w+)\s*(?:,\s*(\d+)\s*)?\))?$")
        If Not m.Success Then Return Nothing
        Dim n = m.Groups(2).Value
        Select Case m.Groups(1).Value.ToLowerInvariant()
            Case "datetime", "smalldatetime", "datetime2" : Return "DATETIME"
            Case "date" : Return "DATE"
            Case "time" : Return "TIME"
            Case "int", "integer", "bigint", "smallint", "tinyint", "bit" : Return "SIGNED"
            Case "float", "real" : Return "DOUBLE"
            Case "money", "smallmoney" : Return "DECIMAL(19,4)"
            Case "decimal", "numeric" : Return "DECIMAL(" & If(n = "", "18", n) & "," & If(m.Groups(3).Value = "", "0", m.Groups(3).Value) & ")"
            Case "nvarchar", "varchar", "nchar", "char", "ntext", "text" : Return If(Regex.IsMatch(n, "^\d+$"), "CHAR(" & n & ")", "CHAR")
            Case "uniqueidentifier" : Return "CHAR(36)"
            Case "varbinary", "binary", "image" : Return "BINARY"
        End Select
        Return Nothing
    End Function

    Private Shared Function Unit(s As String) As String
        Select Case s.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "YEAR"
            Case "quarter", "qq", "q" : Return "QUARTER"
            Case "month", "mm", "m" : Return "MONTH"
            Case "week", "wk", "ww" : Return "WEEK"
            Case "hour", "hh" : Return "HOUR"
            Case "minute", "mi", "n" : Return "MINUTE"
            Case "second", "ss", "s" : Return "SECOND"
            Case Else : Return "DAY"
        End Select
    End Function

    ' Names the alias that follows index c (AS x, or a bare x); returns the index after it, or -1.
    Private Function AliasAfter(c As Integer, b As Integer, ByRef name As String) As Integer
        Dim q = NextSig(c, b)
        If q < b AndAlso t(q).Equals("AS", StringComparison.OrdinalIgnoreCase) Then q = NextSig(q, b) : If q < b Then name = t(q) : Return q + 1
        If q < b AndAlso IsWord(t(q)) AndAlso Not Reserved.Contains(t(q)) Then name = t(q) : Return q + 1
        Return -1
    End Function

    ' Rewrites tokens a..b-1; scope is the function whose parentheses hold them (FROM inside EXTRACT(... FROM x) is no table).
    Private Function R(a As Integer, b As Integer, Optional scope As String = "") As String
        Dim sb As New StringBuilder, limit As String = Nothing, i = a
        While i < b
            Dim tk = t(i), u = tk.ToUpperInvariant(), j = NextSig(i, b)
            If tk = "(" Then
                Dim c = Close(i, b)
                sb.Append("(").Append(R(i + 1, c, Prev(i).ToUpperInvariant())).Append(If(c < b, ")", ""))
                i = c + 1 : Continue While
            End If
            If (u = "DBO" OrElse u = "[DBO]") AndAlso At(j) = "." AndAlso Prev(i) <> "." Then i = j + 1 : Continue While
            If IsWord(tk) AndAlso j < b AndAlso t(j) = "(" Then
                Dim c = Close(j, b), x = Args(j + 1, c), rep As String = Nothing
                Select Case u
                    Case "GETDATE" : If x.Count = 0 Then rep = "NOW()"
                    Case "SCOPE_IDENTITY" : If x.Count = 0 Then rep = ScopeIdentity
                    Case "ISNULL" : If x.Count = 2 Then rep = "IFNULL(" & RA(x(0)) & ", " & RA(x(1)) & ")"
                    Case "DATEADD" : If x.Count = 3 Then rep = "TIMESTAMPADD(" & Unit(Text(x(0))) & ", " & RA(x(1)) & ", " & RA(x(2)) & ")"
                    Case "CONVERT"
                        Dim ty = If(x.Count >= 2, MapType(Text(x(0))), Nothing)
                        If ty IsNot Nothing Then rep = "CAST(" & RA(x(1)) & " AS " & ty & ")"
                    Case "CAST"
                        Dim e = c
                        Do : e -= 1 : Loop While e > j AndAlso IsSpace(t(e))
                        Dim asIx = e
                        Do : asIx -= 1 : Loop While asIx > j AndAlso IsSpace(t(asIx))
                        If x.Count = 1 AndAlso t(e).Equals("bit", StringComparison.OrdinalIgnoreCase) AndAlso t(asIx).Equals("AS", StringComparison.OrdinalIgnoreCase) Then
                            rep = "(" & R(j + 1, asIx) & " <> 0)"
                            Dim name As String = Nothing
                            If AliasAfter(c, b, name) > 0 Then bits.Add(Unquote(name))
                        End If
                    Case "IDENT_CURRENT"
                        If x.Count = 1 Then rep = "(SELECT AUTO_INCREMENT - 1 FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = LOWER(" & RA(x(0)) & "))"
                End Select
                If rep IsNot Nothing Then sb.Append(rep) : i = c + 1 : Continue While
            End If
            If (u = "FROM" OrElse u = "JOIN") AndAlso j < b AndAlso Not {"EXTRACT", "TRIM", "SUBSTRING", "SUBSTR", "POSITION", "OVERLAY"}.Contains(scope) Then
                Dim k = j
                If (t(k).ToUpperInvariant() = "DBO" OrElse t(k).ToUpperInvariant() = "[DBO]") AndAlso At(NextSig(k, b)) = "." Then k = NextSig(NextSig(k, b), b)
                Dim p = NextSig(k, b)
                If k < b AndAlso IsWord(t(k)) AndAlso p < b AndAlso t(p) = "(" Then
                    Dim c = Close(p, b), x = Args(p + 1, c), name = t(k), al As String = Nothing
                    Dim cond = String.Join(" AND ", x.Select(Function(y, n) "Arg" & (n + 1) & " = " & RA(y)))
                    Dim after = AliasAfter(c, b, al)
                    sb.Append(tk).Append(" (SELECT * FROM ").Append(name).Append(If(cond = "", "", " WHERE " & cond)).Append(") ").Append(If(al, name))
                    i = If(after > 0, after, c + 1) : Continue While
                End If
            End If
            If u = "SELECT" AndAlso j < b Then
                Dim k = j, distinct = t(k).Equals("DISTINCT", StringComparison.OrdinalIgnoreCase)
                If distinct Then k = NextSig(k, b)
                If k < b AndAlso t(k).Equals("TOP", StringComparison.OrdinalIgnoreCase) Then
                    Dim n = NextSig(k, b), last = n
                    If At(n) = "(" Then last = Close(n, b) : limit = R(n + 1, last) Else limit = At(n)
                    sb.Append(tk).Append(If(distinct, " DISTINCT", ""))
                    i = last + 1 : Continue While
                End If
            End If
            ' a bare select-list alias is quoted, since MariaDB reserves some (Terminate AS Terminated)
            If u = "AS" AndAlso scope <> "CAST" AndAlso scope <> "CONVERT" AndAlso j < b AndAlso Char.IsLetter(t(j)(0)) AndAlso
               (At(NextSig(j, b)) = "," OrElse At(NextSig(j, b)).Equals("FROM", StringComparison.OrdinalIgnoreCase)) Then
                sb.Append(String.Concat(t.GetRange(i, j - i))).Append("`" & t(j) & "`") : i = j + 1 : Continue While
            End If
            ' a column named Show (APP_DictionaryItems) is quoted, since MariaDB reserves the word
            If u = "SHOW" Then sb.Append("`" & tk & "`") : i += 1 : Continue While
            If tk = ";" AndAlso limit IsNot Nothing Then sb.Append(" LIMIT " & limit) : limit = Nothing
            sb.Append(If(tk = "+" AndAlso concat, "||", tk))
            i += 1
        End While
        If limit IsNot Nothing Then sb.Append(" LIMIT " & limit)
        Return sb.ToString()
    End Function
End Class
