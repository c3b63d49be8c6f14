' Stand-in for: the SQL Server host behind ADODB and OleDb. Opens Npgsql connections to the
' PostgreSQL stand-in (DateStyle MDY, tsql.sql applied once per database per process) and
' translates the T-SQL text the program sends into PostgreSQL, statement by statement.
Option Strict Off
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

Namespace Global.TSqlBridge

    ''' <summary>The rows of one result, held client-side.</summary>
    Public Class TSqlResult
        Public Names As New List(Of String)
        Public Types As New List(Of Type)
        Public Rows As New List(Of Object())
        Public HasRows As Boolean   ' True when a statement returned columns
        Public RecordsAffected As Integer = -1
    End Class

    Public NotInheritable Class TSql

        Private Shared ReadOnly Applied As New HashSet(Of String)
        Private Shared ReadOnly DateCols As New Dictionary(Of String, HashSet(Of String))
        Private Shared ReadOnly Reserved As New HashSet(Of String)((
            "all analyse analyze and any array as asc asymmetric both case cast check collate column " &
            "constraint create current_catalog current_date current_role current_time current_timestamp " &
            "current_user default deferrable desc distinct do else end except false fetch for foreign from " &
            "grant group having in initially intersect into lateral leading limit localtime localtimestamp " &
            "not null offset on only or order placing primary references returning select session_user some " &
            "symmetric table then to trailing true union unique user using variadic when where window with " &
            "authorization binary collation concurrently cross current_schema freeze full ilike inner is " &
            "isnull join left like natural notnull outer overlaps right similar tablesample verbose").Split(" "c))

        ''' <summary>Opens a PostgreSQL connection from an SQL Server / OLE DB connection string
        ''' (Data Source, Initial Catalog, User ID, Password; master means the postgres database).</summary>
        Public Shared Function OpenConnection(ByVal connString As String) As NpgsqlConnection
            ' A Data Source without a port connects to 5432 here, while a SQL Server default
            ' instance listens on 1433.
            Dim host As String = "127.0.0.1", port As Integer = 5432, db As String = "postgres"
            Dim user As String = Nothing, pwd As String = Nothing
            For Each part As String In If(connString, "").Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq < 0 Then Continue For
                Dim key As String = part.Substring(0, eq).Trim().ToLowerInvariant()
                Dim value As String = part.Substring(eq + 1).Trim().Trim(""""c, "'"c)
                Select Case key
                    Case "data source", "server", "address", "addr"
                        ' The instance name after a backslash is dropped, so "host\instance"
                        ' reaches whatever server listens at host. SQL Server would look up that
                        ' named instance through its Browser service.
                        Dim h As String = value.Split("\"c)(0)
                        If h.Contains(",") Then port = CInt(h.Split(","c)(1)) : h = h.Split(","c)(0)
                        If h.StartsWith("tcp:", StringComparison.OrdinalIgnoreCase) Then h = h.Substring(4)
                        If h = "." OrElse h = "(local)" OrElse h = "" OrElse h.ToLowerInvariant() = "localhost" Then h = "127.0.0.1"
                        host = h.Trim()
                    Case "initial catalog", "database"
                        db = value.ToLowerInvariant()
                    Case "user id", "uid", "user"
                        user = value
                    Case "password", "pwd"
                        pwd = value
                End Select
            Next
            If db = "master" Then db = "postgres"
            Dim b As New NpgsqlConnectionStringBuilder()
            b.Host = host : b.Port = port : b.Database = db : b.Pooling = False
            If user IsNot Nothing Then b.Username = user
            If pwd IsNot Nothing Then b.Password = pwd
            Dim conn As New NpgsqlConnection(b.ConnectionString)
            conn.Open()
            Dim appliedKey As String = host & ":" & port & "/" & db
            SyncLock Applied
                If db <> "postgres" AndAlso Not Applied.Contains(appliedKey) Then
                    Using cmd As New NpgsqlCommand("SELECT pg_advisory_lock(7431001)", conn)
                        cmd.ExecuteNonQuery()
                        cmd.CommandText = ReadScript()
                        cmd.ExecuteNonQuery()
                        cmd.CommandText = "SELECT pg_advisory_unlock(7431001)"
                        cmd.ExecuteNonQuery()
                    End Using
                    conn.ReloadTypes()
                    Applied.Add(appliedKey)
                End If
            End SyncLock
            Using cmd As New NpgsqlCommand("SET DateStyle = 'ISO, MDY'", conn)
                cmd.ExecuteNonQuery()
            End Using
            Return conn
        End Function

        Private Shared Function ReadScript() As String
            Dim asm As System.Reflection.Assembly = GetType(TSql).Assembly
            Using s As IO.Stream = asm.GetManifestResourceStream("tsql.sql")
                If s Is Nothing Then Throw New InvalidOperationException("Embedded resource tsql.sql is missing.")
                Using r As New IO.StreamReader(s)
                    Return r.ReadToEnd()
                End Using
            End Using
        End Function

        ''' <summary>Runs T-SQL with positional values for its ? markers. Every statement runs; the
        ''' first one that returns columns gives the result's rows.</summary>
        Public Shared Function Execute(ByVal conn As NpgsqlConnection, ByVal sql As String, ByVal values As IList(Of Object)) As TSqlResult
            Dim result As New TSqlResult()
            Dim affected As Integer = -1
            For Each stmt As String In Translate(sql, conn)
                Using cmd As New NpgsqlCommand(stmt, conn)
                    For Each m As Match In Regex.Matches(stmt, "@p(\d+)\b")
                        Dim name As String = "p" & m.Groups(1).Value
                        If cmd.Parameters.Contains(name) Then Continue For
                        Dim i As Integer = CInt(m.Groups(1).Value) - 1
                        cmd.Parameters.Add(MakeParameter(name, If(values IsNot Nothing AndAlso i < values.Count, values(i), Nothing)))
                    Next
                    Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                        Do
                            ' Result sets after the first one that has columns are read but thrown
                            ' away. SQL Server sends every result set of a batch to the client.
                            If rdr.FieldCount > 0 AndAlso Not result.HasRows Then
                                result.HasRows = True
                                For f As Integer = 0 To rdr.FieldCount - 1
                                    result.Names.Add(AsWritten(rdr.GetName(f), sql))
                                    result.Types.Add(rdr.GetFieldType(f))
                                Next
                                While rdr.Read()
                                    Dim row(rdr.FieldCount - 1) As Object
                                    rdr.GetValues(row)
                                    result.Rows.Add(row)
                                End While
                            End If
                        Loop While rdr.NextResult()
                        If rdr.RecordsAffected >= 0 Then affected = Math.Max(affected, 0) + rdr.RecordsAffected
                    End Using
                End Using
                If Regex.IsMatch(stmt, "^\s*CREATE\s+DATABASE\b", RegexOptions.IgnoreCase) Then
                    ' a database made anew (perhaps after one of that name was dropped) needs tsql.sql again
                    SyncLock Applied
                        Applied.Clear()
                    End SyncLock
                End If
                If Regex.IsMatch(stmt, "^\s*(CREATE|ALTER|DROP)\s+TABLE\b", RegexOptions.IgnoreCase) Then
                    SyncLock DateCols
                        DateCols.Remove(conn.Host & "/" & conn.Database)
                    End SyncLock
                End If
            Next
            result.RecordsAffected = affected
            Return result
        End Function

        ''' <summary>A result column's name as the SQL text spells it (SQL Server keeps the case of names
        ''' and aliases; PostgreSQL folds plain ones to lower case): after AS first, else anywhere.</summary>
        Private Shared Function AsWritten(ByVal name As String, ByVal sql As String) As String
            If name <> name.ToLowerInvariant() OrElse sql Is Nothing Then Return name
            Dim word As String = "(?<![\w@#$])" & Regex.Escape(name) & "(?![\w@#$])"
            Dim m As Match = Regex.Match(sql, "\bAS\s+\[?(" & word & ")", RegexOptions.IgnoreCase)
            If m.Success Then Return m.Groups(1).Value
            m = Regex.Match(sql, word, RegexOptions.IgnoreCase)
            Return If(m.Success, m.Value, name)
        End Function

        ''' <summary>Values go as text of unknown type, so PostgreSQL reads them as SQL Server would a
        ''' literal (citext compares case-insensitively, '5' fits an int); bytes go as bytea.</summary>
        Public Shared Function MakeParameter(ByVal name As String, ByVal value As Object) As NpgsqlParameter
            Dim p As New NpgsqlParameter(name, NpgsqlDbType.Unknown)
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                p.Value = DBNull.Value
            ElseIf TypeOf value Is Byte() Then
                p.NpgsqlDbType = NpgsqlDbType.Bytea
                p.Value = value
            ElseIf TypeOf value Is Date Then
                p.Value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
            ElseIf TypeOf value Is IFormattable Then
                p.Value = CType(value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Else
                ' PostgreSQL text holds no NUL characters (SQL Server's varchar can): they are dropped.
                p.Value = value.ToString().Replace(ChrW(0), "")
            End If
            Return p
        End Function

        ' ---------------------------------------------------------------- translation

        Private Class Tok
            Public Kind As Char   ' s string, w word or identifier, n number, p punctuation, _ space, c comment
            Public Text As String
            Sub New(ByVal k As Char, ByVal t As String)
                Kind = k : Text = t
            End Sub
            Function IsAny(ByVal ParamArray words() As String) As Boolean
                If Kind <> "w"c AndAlso Kind <> "p"c Then Return False
                For Each w As String In words
                    If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
                Next
                Return False
            End Function
        End Class

        ''' <summary>A name as PostgreSQL takes it: plain names fold to lower case (quoted when they are
        ''' reserved words), others stay quoted.</summary>
        Public Shared Function Ident(ByVal name As String) As String
            If Regex.IsMatch(name, "^[A-Za-z_][A-Za-z0-9_]*$") Then
                Dim l As String = name.ToLowerInvariant()
                Return If(Reserved.Contains(l), """" & l & """", l)
            End If
            Return """" & name.Replace("""", """""") & """"
        End Function

        Private Shared Function Tokenize(ByVal sql As String) As List(Of Tok)
            Dim toks As New List(Of Tok)
            Dim i As Integer = 0, n As Integer = sql.Length
            While i < n
                Dim c As Char = sql(i), j As Integer = i + 1
                If Char.IsWhiteSpace(c) Then
                    While j < n AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : End While
                    toks.Add(New Tok("_"c, sql.Substring(i, j - i)))
                ElseIf c = "-"c AndAlso j < n AndAlso sql(j) = "-"c Then
                    While j < n AndAlso sql(j) <> vbLf : j += 1 : End While
                    toks.Add(New Tok("c"c, sql.Substring(i, j - i)))
                ElseIf c = "/"c AndAlso j < n AndAlso sql(j) = "*"c Then
                    j = sql.IndexOf("*/", j + 1) : j = If(j < 0, n, j + 2)
                    toks.Add(New Tok("c"c, sql.Substring(i, j - i)))
                ElseIf c = "'"c Then
                    While j < n
                        If sql(j) = "'"c Then
                            If j + 1 < n AndAlso sql(j + 1) = "'"c Then j += 2 Else j += 1 : Exit While
                        Else
                            j += 1
                        End If
                    End While
                    toks.Add(New Tok("s"c, sql.Substring(i, j - i)))
                ElseIf c = "["c OrElse c = """"c Then
                    Dim close As Char = If(c = "["c, "]"c, """"c)
                    Dim sb As New StringBuilder()
                    While j < n
                        If sql(j) = close Then
                            If j + 1 < n AndAlso sql(j + 1) = close Then sb.Append(close) : j += 2 Else j += 1 : Exit While
                        Else
                            sb.Append(sql(j)) : j += 1
                        End If
                    End While
                    toks.Add(New Tok("w"c, Ident(sb.ToString())))
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso j < n AndAlso Char.IsDigit(sql(j))) Then
                    Dim m As Match = Regex.Match(sql.Substring(i), "^(\d*\.?\d+|\d+\.)([eE][+-]?\d+)?")
                    j = i + m.Length
                    toks.Add(New Tok("n"c, sql.Substring(i, j - i)))
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "@"c OrElse sql(j) = "#"c OrElse sql(j) = "$"c)
                        j += 1
                    End While
                    toks.Add(New Tok("w"c, sql.Substring(i, j - i)))
                Else
                    If j < n AndAlso "<>!".IndexOf(c) >= 0 AndAlso "=>".IndexOf(sql(j)) >= 0 Then j += 1
                    toks.Add(New Tok("p"c, sql.Substring(i, j - i)))
                End If
                i = j
            End While
            Return toks
        End Function

        ' Index of the next / previous significant token (not space or comment), or -1.
        Private Shared Function NextToken(ByVal t As List(Of Tok), ByVal i As Integer) As Integer
            i += 1
            While i < t.Count AndAlso (t(i).Kind = "_"c OrElse t(i).Kind = "c"c) : i += 1 : End While
            Return If(i < t.Count, i, -1)
        End Function
        Private Shared Function PreviousToken(ByVal t As List(Of Tok), ByVal i As Integer) As Integer
            i -= 1
            While i >= 0 AndAlso (t(i).Kind = "_"c OrElse t(i).Kind = "c"c) : i -= 1 : End While
            Return i
        End Function
        Private Shared Function TokenAt(ByVal t As List(Of Tok), ByVal i As Integer) As Tok
            Return If(i >= 0 AndAlso i < t.Count, t(i), New Tok("x"c, ""))
        End Function
        ' Blanks tokens a..b (inclusive).
        Private Shared Sub Blank(ByVal t As List(Of Tok), ByVal a As Integer, ByVal b As Integer)
            For k As Integer = a To b
                t(k) = New Tok("_"c, If(t(k).Kind = "_"c, t(k).Text, " "))
            Next
        End Sub
        ' Index of the ")" that closes the group opened at i ("(").
        Private Shared Function CloseOf(ByVal t As List(Of Tok), ByVal i As Integer) As Integer
            Dim d As Integer = 0
            For k As Integer = i To t.Count - 1
                If t(k).IsAny("(") Then d += 1
                If t(k).IsAny(")") Then d -= 1 : If d = 0 Then Return k
            Next
            Return t.Count - 1
        End Function

        Private Shared ReadOnly TypeMap As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"bit", "boolean"}, {"datetime", "timestamp"}, {"smalldatetime", "timestamp"}, {"datetime2", "timestamp"},
            {"date", "date"}, {"varchar", "citext"}, {"nvarchar", "citext"}, {"char", "citext"}, {"nchar", "citext"},
            {"text", "citext"}, {"ntext", "citext"}, {"sysname", "citext"}, {"image", "bytea"}, {"varbinary", "bytea"},
            {"binary", "bytea"}, {"money", "numeric(19,4)"}, {"smallmoney", "numeric(10,4)"}, {"float", "float8"},
            {"real", "real"}, {"tinyint", "smallint"}, {"smallint", "smallint"}, {"int", "integer"}, {"bigint", "bigint"},
            {"uniqueidentifier", "uuid"}, {"decimal", "decimal"}, {"numeric", "numeric"}}

        ''' <summary>Translates one T-SQL text into PostgreSQL statements (split at GO and at ;).</summary>
        Public Shared Function Translate(ByVal sql As String, Optional ByVal conn As NpgsqlConnection = Nothing) As List(Of String)
            Dim t As List(Of Tok) = Tokenize(Regex.Replace(If(sql, ""), "^\s*GO\s*;?\s*$", ";", RegexOptions.Multiline Or RegexOptions.IgnoreCase))
            Dim dateCols As HashSet(Of String) = Nothing
            Dim paramNumber As Integer = 0

            ' Rules that look at single tokens and their neighbours.
            For i As Integer = 0 To t.Count - 1
                Dim a As Tok = t(i)
                ' N'...' -> '...'
                If a.Kind = "w"c AndAlso a.Text.ToUpperInvariant() = "N" AndAlso TokenAt(t, i + 1).Kind = "s"c Then Blank(t, i, i) : a.Kind = "_"c
                If a.Kind = "w"c Then
                    Dim w As String = a.Text.ToLowerInvariant()
                    If w = "dbo" AndAlso TokenAt(t, i + 1).Text = "." Then
                        Blank(t, i, i + 1)
                        If TokenAt(t, i - 1).Text = "." AndAlso TokenAt(t, i - 2).Kind = "w"c Then Blank(t, i - 2, i - 1) ' s3ms.dbo.x
                    ElseIf w = "information_schema" AndAlso TokenAt(t, i + 1).Text = "." Then
                        t(i) = New Tok("w"c, "tsql_information_schema")
                    ElseIf w = "@@identity" Then
                        t(i) = New Tok("w"c, "lastval()")
                    ElseIf w = "scope_identity" Then
                        ' SCOPE_IDENTITY() becomes lastval(), which is the last sequence value
                        ' drawn anywhere in the session, so a value made by a trigger can come
                        ' back. SQL Server limits SCOPE_IDENTITY to the current scope.
                        t(i) = New Tok("w"c, "lastval")
                    ElseIf w = "with" AndAlso TokenAt(t, NextToken(t, i)).IsAny("(") AndAlso TokenAt(t, NextToken(t, NextToken(t, i))).IsAny("nolock") Then
                        ' The WITH (NOLOCK) hint is removed, so reads keep PostgreSQL's isolation
                        ' and never see uncommitted rows. In SQL Server, NOLOCK allows dirty
                        ' reads.
                        Blank(t, i, CloseOf(t, NextToken(t, i)))
                    ElseIf (w = "datename" OrElse w = "datepart" OrElse w = "dateadd" OrElse w = "datediff") AndAlso TokenAt(t, NextToken(t, i)).IsAny("(") Then
                        Dim k As Integer = NextToken(t, NextToken(t, i))
                        If TokenAt(t, k).Kind = "w"c Then t(k) = New Tok("s"c, "'" & t(k).Text.ToLowerInvariant() & "'")
                    ElseIf w = "as" AndAlso TokenAt(t, NextToken(t, i)).Kind = "s"c Then
                        ' AS 'alias' -> AS alias
                        Dim k As Integer = NextToken(t, i)
                        t(k) = New Tok("w"c, Ident(t(k).Text.Substring(1, t(k).Text.Length - 2).Replace("''", "'")))
                    ElseIf w = "as" AndAlso TypeMap.ContainsKey(TokenAt(t, NextToken(t, i)).Text) Then
                        ' CAST(x AS type) -> CAST(x AS pgtype)
                        Dim k As Integer = NextToken(t, i), e As Integer = k
                        If TokenAt(t, NextToken(t, k)).IsAny("(") Then e = CloseOf(t, NextToken(t, k))
                        If TokenAt(t, NextToken(t, e)).IsAny(")") Then MapType(t, k)
                    End If
                ElseIf a.Kind = "p"c AndAlso a.Text = "?" Then
                    paramNumber += 1
                    t(i) = New Tok("w"c, "@p" & paramNumber)
                ElseIf a.Kind = "s"c AndAlso IsOrderByItem(t, i) Then
                    t(i) = New Tok("w"c, Ident(a.Text.Substring(1, a.Text.Length - 2).Replace("''", "'")))
                End If
            Next

            ' TOP n / TOP (n) -> LIMIT n at the end of that SELECT; TOP 100 PERCENT -> nothing.
            Dim i2 As Integer = -1
            While i2 + 1 < t.Count
                i2 += 1
                Dim i As Integer = i2
                If Not t(i).IsAny("top") OrElse Not TokenAt(t, PreviousToken(t, i)).IsAny("select", "distinct", "all") Then Continue While
                Dim k As Integer = NextToken(t, i), count As String, last As Integer
                If TokenAt(t, k).IsAny("(") Then
                    last = CloseOf(t, k)
                    Dim sb As New StringBuilder()
                    For m As Integer = k + 1 To last - 1 : sb.Append(t(m).Text) : Next
                    count = sb.ToString().Trim()
                Else
                    count = t(k).Text : last = k
                End If
                ' Any TOP ... PERCENT is removed, not just 100 PERCENT, so TOP 10 PERCENT returns
                ' every row. SQL Server returns a tenth of them.
                If TokenAt(t, NextToken(t, last)).IsAny("percent") Then
                    Blank(t, i, NextToken(t, last))
                    Continue While
                End If
                Blank(t, i, last)
                Dim d As Integer = 0, at As Integer = t.Count
                For m As Integer = last + 1 To t.Count - 1
                    If t(m).IsAny("(") Then d += 1
                    If t(m).IsAny(")") Then d -= 1
                    If d < 0 OrElse (d = 0 AndAlso t(m).IsAny(";")) Then at = m : Exit For
                Next
                t.Insert(at, New Tok("w"c, " LIMIT " & count & " "))
            End While

            ' Split into statements at top-level ";" and finish each one.
            Dim stmts As New List(Of String), cur As New List(Of Tok), depth As Integer = 0
            For i As Integer = 0 To t.Count
                If i = t.Count OrElse (depth = 0 AndAlso t(i).IsAny(";")) Then
                    Dim s As String = FinishStatement(cur, conn, dateCols)
                    If s.Trim().Length > 0 Then stmts.Add(s)
                    cur = New List(Of Tok)
                    Continue For
                End If
                If t(i).IsAny("(") Then depth += 1
                If t(i).IsAny(")") Then depth = Math.Max(0, depth - 1)
                cur.Add(t(i))
            Next
            Return stmts
        End Function

        ' A string in an ORDER BY list (ORDER BY 'Parts' DESC) names a column alias.
        Private Shared Function IsOrderByItem(ByVal t As List(Of Tok), ByVal i As Integer) As Boolean
            Dim p As Integer = PreviousToken(t, i)
            If Not TokenAt(t, p).IsAny("by", ",") Then Return False
            If Not (NextToken(t, i) < 0 OrElse TokenAt(t, NextToken(t, i)).IsAny("asc", "desc", ",", ")", ";")) Then Return False
            Dim d As Integer = 0
            While p >= 0
                If t(p).IsAny(")") Then d += 1
                If t(p).IsAny("(") Then
                    If d = 0 Then Return False
                    d -= 1
                End If
                If d = 0 Then
                    If t(p).IsAny("by") Then Return TokenAt(t, PreviousToken(t, p)).IsAny("order")
                    If t(p).IsAny("select", "from", "where", "values", "set", "having", "on") Then Return False
                End If
                p = PreviousToken(t, p)
            End While
            Return False
        End Function

        Private Shared Sub MapType(ByVal t As List(Of Tok), ByVal k As Integer)
            Dim pg As String = TypeMap(t(k).Text)
            t(k) = New Tok("w"c, pg)
            ' Lengths are dropped where the PostgreSQL type takes none (citext, bytea, ...).
            If "citext bytea float8 boolean timestamp integer smallint bigint uuid real".Contains(pg) AndAlso Not pg.Contains("(") Then
                Dim o As Integer = NextToken(t, k)
                If TokenAt(t, o).IsAny("(") Then Blank(t, o, CloseOf(t, o))
            ElseIf pg.Contains("(") Then
                Dim o As Integer = NextToken(t, k)
                If TokenAt(t, o).IsAny("(") Then Blank(t, o, CloseOf(t, o))
            End If
        End Sub

        Private Shared ReadOnly TimeOnly As New Regex("^'\s*\d{1,2}:\d{2}(:\d{2}(\.\d+)?)?\s*'$")
        Private Shared ReadOnly TimeThenDate As New Regex("^'\s*(\d{1,2}:\d{2}(:\d{2}(\.\d+)?)?)\s+(\d{1,2}/\d{1,2}/\d{2,4})\s*'$")

        Private Shared Function FinishStatement(ByVal t As List(Of Tok), ByVal conn As NpgsqlConnection, ByRef dateCols As HashSet(Of String)) As String
            Dim f As Integer = NextToken(t, -1)
            If f < 0 Then Return ""
            Dim first As Tok = t(f), second As Tok = TokenAt(t, NextToken(t, f))
            ' SET ANSI_NULLS ON, SET NOCOUNT ON, SET DATEFORMAT mdy, USE db: session settings of SQL Server.
            If first.IsAny("use") Then Return ""
            ' Session options are dropped: any SET whose third token is not "=", such as SET
            ' NOCOUNT ON or SET DATEFORMAT dmy. SQL Server applies them, but here dates keep the
            ' MDY order set at connect time and affected counts are still reported.
            If first.IsAny("set") AndAlso Not TokenAt(t, NextToken(t, NextToken(t, f))).IsAny("=") Then Return ""

            If first.IsAny("create", "drop") AndAlso second.IsAny("database") Then
                Dim k As Integer = NextToken(t, NextToken(t, f))
                ' Dropping a database that does not exist succeeds quietly here because of IF
                ' EXISTS. A plain DROP DATABASE in SQL Server raises an error in that case.
                If first.IsAny("drop") Then Return "DROP DATABASE IF EXISTS " & Ident(t(k).Text.Trim(""""c))
                Return "CREATE DATABASE " & Ident(t(k).Text.Trim(""""c))
            End If

            If first.IsAny("create", "alter") AndAlso second.IsAny("table") Then
                TableDdl(t)
            ElseIf conn IsNot Nothing Then
                DateTimeLiterals(t, conn, dateCols)
            End If

            Dim sb As New StringBuilder()
            For Each x As Tok In t
                If x.Text.Length = 0 Then Continue For
                If sb.Length > 0 AndAlso IsWordChar(sb(sb.Length - 1)) AndAlso IsWordChar(x.Text(0)) Then sb.Append(" "c)
                sb.Append(x.Text)
            Next
            Return sb.ToString()
        End Function

        Private Shared Function IsWordChar(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "$"c OrElse c = "#"c
        End Function

        ' CREATE TABLE / ALTER TABLE: SQL Server types and options to PostgreSQL ones.
        Private Shared Sub TableDdl(ByVal t As List(Of Tok))
            Dim i As Integer = -1
            While i + 1 < t.Count
                i += 1
                Dim a As Tok = t(i)
                If a.Kind <> "w"c Then Continue While
                Dim p As Tok = TokenAt(t, PreviousToken(t, i))
                If TypeMap.ContainsKey(a.Text) AndAlso p.Kind = "w"c AndAlso Not p.IsAny("table", "constraint", "key", "null", "not", "add", "column", "default") Then
                    If p.IsAny("alter") Then Continue While
                    If TokenAt(t, PreviousToken(t, PreviousToken(t, i))).IsAny("column") AndAlso TokenAt(t, PreviousToken(t, PreviousToken(t, PreviousToken(t, i)))).IsAny("alter") Then
                        t.Insert(i, New Tok("w"c, "TYPE ")) : Continue While
                    End If
                    MapType(t, i)
                ElseIf a.IsAny("identity") Then
                    Dim e As Integer = i
                    If TokenAt(t, NextToken(t, i)).IsAny("(") Then e = CloseOf(t, NextToken(t, i))
                    Blank(t, i, e)
                    ' IDENTITY(seed, increment) loses its arguments, so numbering always starts at
                    ' 1 and steps by 1. BY DEFAULT also accepts explicit values in an INSERT,
                    ' which SQL Server refuses unless IDENTITY_INSERT is on.
                    t(i) = New Tok("w"c, " GENERATED BY DEFAULT AS IDENTITY ")
                ElseIf a.IsAny("clustered", "nonclustered", "asc", "desc") Then
                    Blank(t, i, i)
                ElseIf a.IsAny("textimage_on", "collate") OrElse (a.IsAny("on") AndAlso TokenAt(t, NextToken(t, i)).Text.Trim(""""c).ToLowerInvariant() = "primary") Then
                    Blank(t, i, NextToken(t, i))
                ElseIf a.IsAny("with") AndAlso TokenAt(t, NextToken(t, i)).IsAny("(") Then
                    Blank(t, i, CloseOf(t, NextToken(t, i)))
                End If
            End While
        End Sub

        ' Time-only literals ('09:00') meet datetime columns as 1900-01-01 09:00, as in SQL Server;
        ' 'HH:mm:ss MM/dd/yyyy' reads as a datetime; dTIME + ' ' + dDATE adds two datetimes.
        Private Shared Sub DateTimeLiterals(ByVal t As List(Of Tok), ByVal conn As NpgsqlConnection, ByRef dateCols As HashSet(Of String))
            Dim cmpOps() As String = {"=", "<", ">", "<=", ">=", "<>", "!="}
            Dim hasTime As Boolean = False
            For Each x As Tok In t
                If x.Kind = "s"c AndAlso (TimeOnly.IsMatch(x.Text) OrElse TimeThenDate.IsMatch(x.Text) OrElse x.Text = "' '") Then hasTime = True : Exit For
            Next
            If Not hasTime Then Return
            If dateCols Is Nothing Then dateCols = TimestampColumns(conn)
            Dim cols As HashSet(Of String) = dateCols
            Dim isDateCol = Function(k As Integer) As Boolean
                                Dim x As Tok = TokenAt(t, k)
                                Return x.Kind = "w"c AndAlso cols.Contains(x.Text.Trim(""""c).ToLowerInvariant())
                            End Function
            Dim insertCols As List(Of String) = Nothing
            For i As Integer = 0 To t.Count - 1
                Dim a As Tok = t(i)
                If a.Kind <> "s"c Then Continue For
                Dim p As Integer = PreviousToken(t, i), n As Integer = NextToken(t, i)
                Dim m As Match = TimeThenDate.Match(a.Text)
                If m.Success AndAlso TokenAt(t, p).IsAny(cmpOps) Then
                    t(i) = New Tok("s"c, "'" & m.Groups(4).Value & " " & m.Groups(1).Value & "'")
                ElseIf TimeOnly.IsMatch(a.Text) Then
                    Dim hit As Boolean = (TokenAt(t, p).IsAny(cmpOps) AndAlso isDateCol(PreviousToken(t, p))) OrElse
                                         (TokenAt(t, n).IsAny(cmpOps) AndAlso isDateCol(NextToken(t, n))) OrElse
                                         cols.Contains(InsertColumnFor(t, i, conn, insertCols))
                    If hit Then t(i) = New Tok("w"c, "('1900-01-01 ' || " & a.Text & ")::timestamp")
                ElseIf a.Text = "' '" AndAlso TokenAt(t, p).IsAny("+") AndAlso TokenAt(t, n).IsAny("+") AndAlso isDateCol(PreviousToken(t, p)) Then
                    Blank(t, i, n)
                End If
            Next
        End Sub

        ' For a value in INSERT INTO x [(c1, c2)] VALUES (v1, v2), the name of its column (lower case).
        Private Shared Function InsertColumnFor(ByVal t As List(Of Tok), ByVal i As Integer, ByVal conn As NpgsqlConnection, ByRef cols As List(Of String)) As String
            Dim k As Integer = NextToken(t, -1)
            If Not TokenAt(t, k).IsAny("insert") Then Return ""
            k = NextToken(t, k)
            If TokenAt(t, k).IsAny("into") Then k = NextToken(t, k)
            Dim table As String = TokenAt(t, k).Text.Trim(""""c).ToLowerInvariant()
            k = NextToken(t, k)
            Dim listed As Boolean = TokenAt(t, k).IsAny("(")
            If cols Is Nothing Then
                cols = New List(Of String)
                If listed Then
                    Dim m As Integer = k
                    While m >= 0 AndAlso Not t(m).IsAny(")")
                        If t(m).Kind = "w"c Then cols.Add(t(m).Text.Trim(""""c).ToLowerInvariant())
                        m = NextToken(t, m)
                    End While
                Else
                    Using cmd As New NpgsqlCommand("SELECT lower(column_name) FROM information_schema.columns WHERE table_schema = 'public' " &
                                                   "AND table_name = @t ORDER BY ordinal_position", conn)
                        cmd.Parameters.AddWithValue("t", table)
                        Using r As NpgsqlDataReader = cmd.ExecuteReader()
                            While r.Read() : cols.Add(r.GetString(0)) : End While
                        End Using
                    End Using
                End If
            End If
            If listed Then k = NextToken(t, CloseOf(t, k))
            If Not TokenAt(t, k).IsAny("values") Then Return ""
            ' Position of token i among the top-level values of its tuple.
            Dim d As Integer = 0, idx As Integer = 0
            For m As Integer = NextToken(t, k) To i
                If t(m).IsAny("(") Then d += 1 : If d = 1 Then idx = 0
                If t(m).IsAny(")") Then d -= 1
                If d = 1 AndAlso t(m).IsAny(",") Then idx += 1
            Next
            Return If(d = 1 AndAlso idx < cols.Count, cols(idx), "")
        End Function

        Private Shared Function TimestampColumns(ByVal conn As NpgsqlConnection) As HashSet(Of String)
            Dim key As String = conn.Host & "/" & conn.Database
            SyncLock DateCols
                If Not DateCols.ContainsKey(key) Then
                    Dim s As New HashSet(Of String)
                    Using cmd As New NpgsqlCommand("SELECT DISTINCT lower(column_name) FROM information_schema.columns " &
                                                   "WHERE table_schema = 'public' AND data_type LIKE 'timestamp%'", conn)
                        Using r As NpgsqlDataReader = cmd.ExecuteReader()
                            While r.Read() : s.Add(r.GetString(0)) : End While
                        End Using
                    End Using
                    DateCols(key) = s
                End If
                Return DateCols(key)
            End SyncLock
        End Function

    End Class

End Namespace
