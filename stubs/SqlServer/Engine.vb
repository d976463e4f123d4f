' Stand-in for Microsoft SQL Server (TDS endpoint on SQLite): statement execution, procedures and result sets.

''' <summary>Execution scope: a batch or a procedure call.</summary>
Public Class Ctx
    Public Vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Public Types As New Dictionary(Of String, SqlT)(StringComparer.OrdinalIgnoreCase)
    Public InProc As Boolean, NoCount As Boolean, Returned As Boolean, Ret As Integer
    Public Temps As New List(Of String)
End Class

Public Class RSet
    Public Cols As New List(Of Col), Rows As New List(Of Object())
End Class

''' <summary>One per client connection: runs batches and RPCs against the SQLite file of the current catalog.</summary>
Partial Public Class Engine
    Public Out As New TdsWriter(), Catalog As String = "master", Db As SqliteConnection, Silent As Boolean
    Private ReadOnly Cats As Catalogs, Tr As New Translator()
    Private ReadOnly Cache As New Dictionary(Of String, List(Of Col))(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly SysMade As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private Src As String = "", NoCountSession As Boolean
    Private Shared ReadOnly DefaultArg As New Object()

    Sub New(c As Catalogs)
        Cats = c : Tr.Schema = AddressOf Columns
    End Sub

    Sub Use(name As String)
        Dim c = Cats.Open(name, Me)
        Db?.Dispose()
        Db = c : Catalog = name : Cache.Clear() : SysMade.Clear()
    End Sub

    Sub Attach(c As SqliteConnection, name As String)
        Db = c : Catalog = name : Silent = True
    End Sub

    Sub Close()
        Db?.Dispose() : Db = Nothing
    End Sub

    ' ---------------- SQLite helpers ----------------
    Function Cmd(sql As String, Optional pars As IDictionary(Of String, Object) = Nothing) As SqliteCommand
        Dim c = Db.CreateCommand()
        c.CommandText = sql : c.CommandTimeout = 60
        For Each kv In If(pars, New Dictionary(Of String, Object))
            c.Parameters.AddWithValue(kv.Key, If(kv.Value, DBNull.Value))
        Next
        Return c
    End Function

    Function Exec(sql As String, Optional pars As IDictionary(Of String, Object) = Nothing) As Integer
        Using c = Cmd(sql, pars)
            Return c.ExecuteNonQuery()
        End Using
    End Function

    Function Scalar(sql As String, Optional pars As IDictionary(Of String, Object) = Nothing) As Object
        Using c = Cmd(sql, pars)
            Dim v = c.ExecuteScalar()
            Return If(TypeOf v Is DBNull, Nothing, v)
        End Using
    End Function

    Sub TryExec(sql As String)
        Try
            Exec(sql)
        Catch
        End Try
    End Sub

    Private Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Private Shared Function N(name As String, ParamArray more As Object()) As Dictionary(Of String, Object)
        Dim d As New Dictionary(Of String, Object) From {{"@n", name}}
        For k = 0 To more.Length - 1 Step 2
            d(CStr(more(k))) = more(k + 1)
        Next
        Return d
    End Function

    ''' <summary>Columns of a table, temp table or view with their SQL Server types (Nothing when the object is unknown).</summary>
    Function Columns(name As String) As List(Of Col)
        Dim r As List(Of Col) = Nothing
        If Cache.TryGetValue(name, r) Then Return r
        Using c = Cmd("SELECT name, type, 0 FROM __tds_views WHERE view = @n COLLATE NOCASE ORDER BY ord", N(name)), rd = c.ExecuteReader()
            While rd.Read()
                r = If(r, New List(Of Col)) : r.Add(New Col(rd.GetString(0), SqlT.Parse(rd.GetString(1))))
            End While
        End Using
        If r Is Nothing Then
            Using c = Cmd("SELECT name, type, pk FROM pragma_table_info(@n, @s)", N(name, "@s", If(name.StartsWith("#"), "temp", "main"))), rd = c.ExecuteReader()
                While rd.Read()
                    Dim ty = rd.GetString(1)
                    r = If(r, New List(Of Col))
                    r.Add(New Col(rd.GetString(0), SqlT.Parse(ty), ty = "INTEGER" AndAlso rd.GetInt64(2) > 0))   ' INTEGER PRIMARY KEY = IDENTITY
                End While
            End Using
        End If
        Cache(name) = r
        Return r
    End Function

    ''' <summary>SQLite parameters for the @variables a statement uses.</summary>
    Private Function Bind(ts As IEnumerable(Of Tok), ctx As Ctx) As Dictionary(Of String, Object)
        Dim d As New Dictionary(Of String, Object)()
        For Each t In ts.Where(Function(x) x.IsVar)
            If Not ctx.Vars.ContainsKey(t.T) Then Throw New SqlError(137, "Must declare the scalar variable """ & t.T & """.")
            d(t.T) = ctx.Vars(t.T)
        Next
        Return d
    End Function

    ' ---------------- entry points ----------------
    Sub RunBatch(sql As String, pars As List(Of KeyValuePair(Of String, Object)), rpc As Boolean)
        Dim ctx As New Ctx With {.NoCount = NoCountSession, .InProc = rpc}
        For Each kv In If(pars, New List(Of KeyValuePair(Of String, Object)))
            ctx.Vars(kv.Key) = kv.Value
        Next
        Run(sql, ctx)
        If Not rpc Then NoCountSession = ctx.NoCount
    End Sub

    ''' <summary>Runs a batch; an error ends it with an ERROR token and a DONE carrying the error bit.</summary>
    Private Function Run(sql As String, ctx As Ctx) As Boolean
        Cache.Clear()
        Try
            Src = sql
            ' Any error ends the whole batch here, with one error token and a DONE. SQL Server
            ' instead ends only the failing statement for many errors and runs the rest of the
            ' batch.
            ExecList(ParseBatch(Tokenize(sql)), ctx)
            Return True
        Catch ex As Exception
            Dim e = ToSqlError(ex)
            If Silent Then Console.Error.WriteLine("script error " & e.Number & ": " & e.Message & " in: " & Left(sql.Trim(), 300))
            Out.Err(e.Number, e.Message)
            Out.Done(If(ctx.InProc, &HFF, &HFD), 2, 0, 0)
            Return False
        End Try
    End Function

    Sub RunRpc(name As String, pars As List(Of KeyValuePair(Of String, Object)), types As Dictionary(Of String, SqlT))
        Dim ok = True
        If name = "sp_executesql" Then
            ok = Run(ToStr(pars(0).Value), New Ctx With {.NoCount = NoCountSession, .InProc = True, .Types = types,
                 .Vars = pars.Skip(2).ToDictionary(Function(p) p.Key, Function(p) p.Value, StringComparer.OrdinalIgnoreCase)})
        Else
            Try
                CallProc(name, pars.Where(Function(p) p.Key = "").Select(Function(p) p.Value).ToList(),
                         pars.Where(Function(p) p.Key <> "").ToDictionary(Function(p) p.Key, Function(p) p.Value, StringComparer.OrdinalIgnoreCase),
                         New Ctx With {.NoCount = NoCountSession}, False)
            Catch ex As Exception
                Dim e = ToSqlError(ex)
                Out.Err(e.Number, e.Message) : ok = False
            End Try
        End If
        Out.B(&H79) : Out.Write(0)
        Out.Done(&HFE, If(ok, 0, 2), 0, 0)
    End Sub

    ''' <summary>Runs a schema script: batches separated by GO lines; errors are logged and the script goes on.</summary>
    Sub RunScript(text As String)
        For Each batch In RegularExpressions.Regex.Split(text, "^[ \t]*GO[ \t]*;?[ \t]*\r?$", RegularExpressions.RegexOptions.Multiline Or RegularExpressions.RegexOptions.IgnoreCase)
            If batch.Trim() = "" Then Continue For
            Out = New TdsWriter()
            Run(batch, New Ctx())
        Next
    End Sub

    ' ---------------- statements ----------------
    Private Sub ExecList(l As List(Of Stmt), ctx As Ctx)
        For Each s In l
            If ctx.Returned Then Exit For
            Select Case s.Kind
                Case "BLOCK" : ExecList(s.Body, ctx)
                Case "IF", "WHILE"
                    Dim n = 0
                    Do
                        If Truth(s.T, ctx) Then
                            ExecList({s.A}.ToList(), ctx)
                        ElseIf s.B IsNot Nothing Then
                            ExecList({s.B}.ToList(), ctx)
                        Else
                            Exit Do
                        End If
                        n += 1
                    Loop While s.Kind = "WHILE" AndAlso Not ctx.Returned AndAlso n < 1000000
                Case Else : ExecSql(s.T, ctx)
            End Select
        Next
    End Sub

    Private Function Eval(ts As IEnumerable(Of Tok), ctx As Ctx) As Object
        Dim x = Prep(ts.ToList(), ctx)
        If x.Count = 0 Then Return Nothing
        Using c = Cmd("SELECT " & Tr.Translate(x), Bind(x, ctx))
            Return c.ExecuteScalar()
        End Using
    End Function

    Private Function Truth(cond As List(Of Tok), ctx As Ctx) As Boolean
        Dim x As New List(Of Tok) From {W("CASE"), W("WHEN")}
        x.AddRange(cond) : x.AddRange({W("THEN"), New Tok(TK.Num, "1"), W("ELSE"), New Tok(TK.Num, "0"), W("END")})
        Return ToLong(Eval(x, ctx)) = 1
    End Function

    Private Sub Done(ctx As Ctx, curCmd As Integer, count As Long)
        Out.Done(If(ctx.InProc, &HFF, &HFD), If(count >= 0 AndAlso Not ctx.NoCount, &H10, 0), curCmd, Math.Max(count, 0))
    End Sub

    ''' <summary>Resolves OBJECT_ID('x') to 1 or NULL and creates the catalog views a statement refers to.</summary>
    Private Function Prep(ts As List(Of Tok), ctx As Ctx) As List(Of Tok)
        Tr.VarTypes = ctx.Types
        Dim x As New List(Of Tok)(ts)
        For i = x.Count - 1 To 0 Step -1
            If x(i).K = TK.QId AndAlso x(i).T.Contains(".") Then MakeSys(x(i).T)
            ' The stub turns OBJECT_ID('x') into 1 when a table, view or procedure of that name
            ' exists, and into NULL otherwise. It drops any object-type argument and ignores the
            ' schema part of the name. SQL Server returns the object's own integer id and filters
            ' by the type when one is given.
            If x(i).Iz("OBJECT_ID") AndAlso i + 3 < x.Count AndAlso x(i + 1).IsOp("(") AndAlso x(i + 2).K = TK.Str Then
                Dim nm = x(i + 2).T.Replace("[", "").Replace("]", "")
                nm = nm.Substring(nm.LastIndexOf("."c) + 1)
                Dim found = If(Scalar("SELECT 1 FROM sqlite_temp_master WHERE name = @n UNION SELECT 1 FROM main.sqlite_master WHERE name = @n COLLATE NOCASE", N(nm)),
                               Scalar("SELECT 1 FROM __tds_procs WHERE name = @n", N(nm)))
                x.RemoveRange(i, Match(x, i + 1) - i + 1)
                x.Insert(i, If(found Is Nothing, W("NULL"), New Tok(TK.Num, "1")))
            End If
        Next
        Return x
    End Function

    Private Sub ExecSql(ts0 As List(Of Tok), ctx As Ctx)
        Dim ts = Prep(ts0, ctx)
        If ts(0).K <> TK.Word Then Throw Syntax(ts(0))
        Dim k = ts(0).T.ToUpperInvariant()
        Select Case k
            Case "SELECT" : SelectStmt(ts, ctx)
            Case "INSERT", "UPDATE", "DELETE"
                Dim x = DmlForm(ts)
                Done(ctx, If(k = "INSERT", &HC3, If(k = "DELETE", &HC4, &HC5)), Exec(Tr.Translate(x), Bind(x, ctx)))
            Case "CREATE", "ALTER", "DROP", "TRUNCATE"
                Cache.Clear()
                Try
                    Ddl(ts, ctx)
                Finally
                    Cache.Clear()
                End Try
            Case "EXEC", "EXECUTE" : ExecProc(ts, 1, ctx)
            Case "USE"
                If Not Silent Then
                    Dim old = Catalog
                    Use(ts(1).T)
                    Out.EnvChange(1, Catalog, old)
                    Out.Err(5701, "Changed database context to '" & Catalog & "'.", 0, &HAB)
                End If
            Case "SET"
                If ts.Count > 2 AndAlso ts(1).IsVar Then SetVar(ts(1).T, ts.Skip(3), ctx)
                ' Only SET @var and SET NOCOUNT have an effect here. Every other SET option is
                ' accepted without effect and without a DONE token, while SQL Server applies the
                ' option.
                If ts.Count > 2 AndAlso ts(1).Iz("NOCOUNT") Then ctx.NoCount = ts(2).Iz("ON")
            Case "DECLARE"
                For Each rg In Split(ts, 1, ts.Count)
                    Dim i = rg(0) + If(ts(rg(0) + 1).Iz("AS"), 2, 1), e = i
                    While e < rg(1) AndAlso Not ts(e).IsOp("=") : e += 1 : End While
                    ctx.Types(ts(rg(0)).T) = SqlT.Parse(TypeText(ts, i, e))
                    ctx.Vars(ts(rg(0)).T) = DBNull.Value
                    If e < rg(1) Then SetVar(ts(rg(0)).T, ts.GetRange(e + 1, rg(1) - e - 1), ctx)
                Next
            Case "PRINT" : Out.Err(0, ToStr(Eval(ts.Skip(1), ctx)), 0, &HAB)
            Case "RETURN"
                If ts.Count > 1 Then ctx.Ret = CInt(ToLong(Eval(ts.Skip(1), ctx)))
                ctx.Returned = True
            ' Any error from the SQLite BEGIN, COMMIT or ROLLBACK is swallowed, and a transaction
            ' name is ignored. SQL Server raises error 3902 or 3903 when COMMIT or ROLLBACK has no
            ' open transaction.
            Case "BEGIN", "COMMIT", "ROLLBACK"
                TryExec(If(k = "BEGIN", "BEGIN", k))
                Done(ctx, 0, -1)
            ' These statements only report completion and change nothing. SQL Server would change
            ' permissions, run the DBCC command or write a checkpoint.
            Case "GRANT", "DENY", "REVOKE", "DBCC", "CHECKPOINT", "GO" : Done(ctx, 0, -1)
            Case Else
                If ts(0).IsName Then ExecProc(ts, 0, ctx) Else Throw Syntax(ts(0))
        End Select
    End Sub

    Private Sub SetVar(v As String, expr As IEnumerable(Of Tok), ctx As Ctx)
        If Not ctx.Vars.ContainsKey(v) Then Throw New SqlError(137, "Must declare the scalar variable """ & v & """.")
        ctx.Vars(v) = ToType(Eval(expr, ctx), If(ctx.Types.ContainsKey(v), ctx.Types(v), Nothing))
    End Sub

    Private Shared Function Syntax(t As Tok) As SqlError
        Dim kw = t.K = TK.Word AndAlso Reserved.Contains(t.T)
        Return New SqlError(If(kw, 156, 102), "Incorrect syntax near " & If(kw, "the keyword ", "") & "'" & t.T & "'.")
    End Function

    ''' <summary>DELETE t → DELETE FROM t; INSERT t → INSERT INTO t; INSERT t VALUES/SELECT gets the column list minus IDENTITY.</summary>
    Private Function DmlForm(ts As List(Of Tok)) As List(Of Tok)
        Dim x As New List(Of Tok)(ts)
        If x.Count < 2 Then Return x
        If x(0).Iz("DELETE") AndAlso Not x(1).Iz("FROM") AndAlso x(1).IsName Then x.Insert(1, W("FROM"))
        If Not x(0).Iz("INSERT") Then Return x
        If Not x(1).Iz("INTO") Then x.Insert(1, W("INTO"))
        If x.Count > 3 AndAlso x(3).Iz("VALUES", "SELECT") Then
            Dim cols = Columns(x(2).T)
            If cols IsNot Nothing AndAlso cols.Any(Function(c) c.Ident) Then
                Dim l As New List(Of Tok) From {P("(")}
                For Each c In cols.Where(Function(z) Not z.Ident)
                    If l.Count > 1 Then l.Add(P(","))
                    l.Add(New Tok(TK.QId, c.Name))
                Next
                l.Add(P(")"))
                x.InsertRange(3, l)
            End If
        End If
        Return x
    End Function

    Private Sub SelectStmt(ts As List(Of Tok), ctx As Ctx)
        Dim d = 0
        For i = 1 To ts.Count - 2
            If ts(i).IsOp("(") Then d += 1
            If ts(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso ts(i).Iz("FROM", "WHERE", "UNION", "GROUP", "ORDER") Then Exit For
            If d = 0 AndAlso ts(i).Iz("INTO") Then SelectInto(ts, i, ctx) : Return
        Next
        Send(Query(ts, ctx), ctx)
    End Sub

    ''' <summary>Runs a SELECT, buffers its rows and works out the SQL Server type of every column.</summary>
    Function Query(ts As List(Of Tok), ctx As Ctx) As RSet
        Dim sql = Tr.Translate(ts)
        Dim rs As New RSet, names As New List(Of String), decl As New List(Of String)
        Using c = Cmd(sql, Bind(ts, ctx)), r = c.ExecuteReader()
            For i = 0 To r.FieldCount - 1
                names.Add(r.GetName(i))
                Try
                    decl.Add(r.GetDataTypeName(i))
                Catch
                    decl.Add("")
                End Try
            Next
            While r.Read()
                Dim row(r.FieldCount - 1) As Object
                r.GetValues(row)
                rs.Rows.Add(row)
            End While
        End Using
        Dim items As List(Of Item) = Nothing
        Try
            items = Tr.SelectItems(ts)
        Catch
        End Try
        For i = 0 To names.Count - 1
            Dim nm = names(i), t As SqlT = Nothing
            If items IsNot Nothing AndAlso items.Count = names.Count Then nm = items(i).Name : t = items(i).T
            If t Is Nothing AndAlso decl(i) <> "REAL" AndAlso decl(i) <> "BLOB" Then   ' declared type of a plain column, without its size
                t = SqlT.Parse(decl(i))
                If t IsNot Nothing AndAlso t.IsDec Then t = New SqlT("decimal", 38, -1)
            End If
            rs.Cols.Add(New Col(nm, FitValues(t, rs, i)))
        Next
        Return rs
    End Function

    ''' <summary>Completes a column type from the values: unknown types, unknown decimal scale, int overflow.</summary>
    Private Function FitValues(t As SqlT, rs As RSet, i As Integer) As SqlT
        Dim vals = rs.Rows.Select(Function(r) r(i)).Where(Function(v) Not IsNull(v)).ToList()
        If t Is Nothing Then
            Dim f = vals.FirstOrDefault()
            t = If(f Is Nothing OrElse TypeOf f Is Long, New SqlT("int"), If(TypeOf f Is Double, New SqlT("decimal", 38, -1),
                If(TypeOf f Is Byte(), New SqlT("varbinary", -1), New SqlT("nvarchar"))))
        End If
        If t.Name = "decimal" AndAlso t.S < 0 Then
            Dim sc = 0, d As Decimal
            For Each v In vals
                If Decimal.TryParse(ToStr(v), NumberStyles.Float, Inv, d) Then sc = Math.Max(sc, ToDec(d).Scale)
            Next
            t = SqlT.Dec(38, Math.Min(10, sc))
        End If
        If t.Name = "int" AndAlso vals.Any(Function(v) (TypeOf v Is Long OrElse TypeOf v Is Double) AndAlso Math.Abs(CDbl(v)) > Integer.MaxValue) Then t = New SqlT("bigint")
        Return t
    End Function

    Private Sub Send(rs As RSet, ctx As Ctx)
        If Silent Then Return
        Dim w As New TdsWriter()
        Dim max = rs.Cols.Select(Function(c, i) c.T.IsStr AndAlso (c.T.P = -1 OrElse c.T.P > 4000 OrElse
            rs.Rows.Any(Function(r) Not IsNull(r(i)) AndAlso ToStr(r(i)).Length > 4000))).ToArray()
        w.ColMeta(rs.Cols, max)
        For Each r In rs.Rows
            w.Row(rs.Cols, max, r)
        Next
        Out.Write(w.Ms.ToArray())   ' written whole, so a conversion error cannot leave half a result set
        Done(ctx, &HC1, rs.Rows.Count)
    End Sub

    ''' <summary>SELECT ... INTO t: runs the SELECT, creates t (TEMP for #t) with the result's types and inserts the rows.</summary>
    Private Sub SelectInto(ts As List(Of Tok), intoI As Integer, ctx As Ctx)
        Dim target = ts(intoI + 1).T, temp = target.StartsWith("#")
        Dim rs = Query(ts.Take(intoI).Concat(ts.Skip(intoI + 2)).ToList(), ctx)
        If Columns(target) IsNot Nothing Then Throw New SqlError(2714, "There is already an object named '" & target & "' in the database.")
        If rs.Cols.Any(Function(c) c.Name = "") Then Throw New SqlError(1038, "An object or column name is missing or empty. For SELECT INTO statements, verify each column has a name.")
        Exec("CREATE " & If(temp, "TEMP ", "") & "TABLE " & Q(target) & " (" &
             String.Join(", ", rs.Cols.Select(Function(c) Q(c.Name) & " " & c.T.Ddl() & If(c.T.IsStr, " COLLATE SQLSRV", ""))) & ")")
        Cache.Remove(target)
        If temp AndAlso ctx.InProc Then ctx.Temps.Add(target)
        Exec("SAVEPOINT tds_into")
        Using c = Cmd("INSERT INTO " & Q(target) & " VALUES (" & String.Join(",", rs.Cols.Select(Function(z, k) "@p" & k)) & ")")
            For Each r In rs.Rows
                c.Parameters.Clear()
                For k = 0 To rs.Cols.Count - 1
                    c.Parameters.AddWithValue("@p" & k, If(ToType(r(k), rs.Cols(k).T), DBNull.Value))
                Next
                c.ExecuteNonQuery()
            Next
        End Using
        Exec("RELEASE tds_into")
        If Not temp Then RefreshDateTriggers(target)
        Done(ctx, &HC3, rs.Rows.Count)
    End Sub

    ' ---------------- procedures ----------------
    Private Class ProcParam
        Public Name As String, T As SqlT, HasDefault As Boolean, Def As Object
    End Class

    ''' <summary>Value of an EXEC argument or parameter default: literal, NULL, DEFAULT, @variable or bare word.</summary>
    Private Function LitValue(ts As List(Of Tok), a As Integer, b As Integer, ctx As Ctx) As Object
        While b > a + 1 AndAlso ts(b - 1).Iz("OUTPUT", "OUT", "READONLY") : b -= 1 : End While
        Dim t = ts(a), l As Long
        If b - a > 1 OrElse t.IsVar Then Return Eval(ts.GetRange(a, b - a), ctx)
        If t.Iz("NULL") Then Return DBNull.Value
        If t.Iz("DEFAULT") Then Return DefaultArg
        If t.K = TK.Num Then Return If(Long.TryParse(t.T, l), l, CObj(CDbl(ToDec(t.T))))
        Return t.T
    End Function

    Private Sub ExecProc(ts As List(Of Tok), i As Integer, ctx As Ctx)
        Dim retVar As String = Nothing, implicit = i = 0
        If i + 1 < ts.Count AndAlso ts(i).IsVar AndAlso ts(i + 1).IsOp("=") Then retVar = ts(i).T : i += 2
        Dim name = ts(i).T
        i += 1
        While i + 1 < ts.Count AndAlso ts(i).IsOp(".")
            name = ts(i + 1).T : i += 2
        End While
        Dim pos As New List(Of Object), named As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For Each rg In If(i < ts.Count, Split(ts, i, ts.Count), New List(Of Integer()))
            Dim len = rg(1) - rg(0), isNamed = len >= 3 AndAlso ts(rg(0)).IsVar AndAlso ts(rg(0) + 1).IsOp("=")
            If implicit AndAlso Not (len = 1 OrElse (len = 2 AndAlso ts(rg(0)).IsOp("-")) OrElse isNamed) Then Throw Syntax(ts(rg(0) + Math.Min(1, len - 1)))
            If isNamed Then named(ts(rg(0)).T) = LitValue(ts, rg(0) + 2, rg(1), ctx) Else pos.Add(LitValue(ts, rg(0), rg(1), ctx))
        Next
        Dim ret = CallProc(name, pos, named, ctx, True)
        If retVar IsNot Nothing Then ctx.Vars(retVar) = CLng(ret)
    End Sub

    ''' <summary>Runs a stored procedure (text kept in __tds_procs) or one of the few system procedures.</summary>
    Private Function CallProc(name As String, pos As List(Of Object), named As Dictionary(Of String, Object), ctx As Ctx, fromBatch As Boolean) As Integer
        name = name.Substring(name.LastIndexOf("."c) + 1).Trim("["c, "]"c)
        Dim pc As New Ctx With {.InProc = True, .NoCount = ctx.NoCount}
        Dim body As List(Of Stmt) = Nothing, saved = Src
        Select Case name.ToLowerInvariant()
            ' These system procedures run no body and change nothing, so the call only returns 0.
            ' SQL Server performs the login, configuration or role change.
            Case "sp_password", "sp_reset_connection", "sp_addlogin", "sp_configure", "sp_dboption", "sp_grantdbaccess", "sp_addrolemember", "sp_defaultdb"
            Case "sp_columns_managed"   ' SqlConnection.GetSchema("Columns")
                pc.Vars("@Table") = If(named.ContainsKey("@Table"), named("@Table"), DBNull.Value)
                body = ParseBatch(Tokenize("SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @Table OR @Table IS NULL ORDER BY TABLE_NAME, ORDINAL_POSITION"))
            Case "sp_executesql"
                pc.Vars = named : Src = ToStr(pos(0)) : body = ParseBatch(Tokenize(Src))
            Case Else
                Dim def = Scalar("SELECT def FROM __tds_procs WHERE name = @n COLLATE NOCASE", N(name))
                If def Is Nothing Then Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
                Dim pts = Tokenize(CStr(def)), start As Integer
                Dim pars = ProcParams(pts, start)
                If pos.Count > pars.Count Then Throw New SqlError(8144, "Procedure or function " & name & " has too many arguments specified.")
                For k = 0 To pars.Count - 1
                    Dim p = pars(k), v = If(k < pos.Count, pos(k), DefaultArg)
                    ' A named argument that matches no declared parameter is simply ignored. SQL
                    ' Server rejects it with error 8145 ("is not a parameter for procedure").
                    If v Is DefaultArg AndAlso named.ContainsKey(p.Name) Then v = named(p.Name)
                    If v Is DefaultArg AndAlso Not p.HasDefault Then Throw New SqlError(201, "Procedure or function '" & name & "' expects parameter '" & p.Name & "', which was not supplied.")
                    pc.Vars(p.Name) = ToType(If(v Is DefaultArg, p.Def, v), p.T) : pc.Types(p.Name) = p.T
                Next
                Src = CStr(def) : body = ParseBatch(pts.GetRange(start, pts.Count - start))
        End Select
        Try
            If body IsNot Nothing Then ExecList(body, pc)
        Finally
            Src = saved
            For Each t In pc.Temps
                TryExec("DROP TABLE IF EXISTS temp." & Q(t))
            Next
            Cache.Clear()
        End Try
        If fromBatch Then Out.B(&H79) : Out.Write(pc.Ret) : Out.Done(&HFE, 0, 0, 0)
        Return pc.Ret
    End Function

    ''' <summary>Parameters of CREATE/ALTER PROCEDURE text (@p [AS] type [= default] [OUTPUT], optionally in parentheses); start = first body token.</summary>
    Private Function ProcParams(pts As List(Of Tok), ByRef start As Integer) As List(Of ProcParam)
        Dim r As New List(Of ProcParam), i = 0
        While Not pts(i).Iz("PROC", "PROCEDURE") : i += 1 : End While
        i += 2
        While pts(i).IsOp(".") : i += 2 : End While
        Dim paren = pts(i).IsOp("(")
        If paren Then i += 1
        While pts(i).IsVar
            Dim p As New ProcParam With {.Name = pts(i).T}
            i += If(pts(i + 1).Iz("AS"), 2, 1)
            Dim st = i
            i = If(pts(i + 1).IsOp("("), Match(pts, i + 1) + 1, i + 1)
            p.T = SqlT.Parse(TypeText(pts, st, i))
            If pts(i).IsOp("=") Then
                Dim e = If(pts(i + 1).IsOp("-"), i + 3, i + 2)
                p.HasDefault = True : p.Def = LitValue(pts, i + 1, e, New Ctx()) : i = e
            End If
            While pts(i).Iz("OUTPUT", "OUT", "READONLY", "VARYING") : i += 1 : End While
            r.Add(p)
            If pts(i).IsOp(",") Then i += 1
        End While
        If paren AndAlso pts(i).IsOp(")") Then i += 1
        While i < pts.Count AndAlso Not pts(i).Iz("AS") : i += 1 : End While
        start = i + 1
        Return r
    End Function
End Class
