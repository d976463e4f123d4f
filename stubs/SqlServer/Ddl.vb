' Stand-in for Microsoft SQL Server (TDS endpoint on SQLite): CREATE/ALTER/DROP of tables, indexes, views and procedures; catalog views; errors.

Partial Public Class Engine
    ''' <summary>
    ''' Runs the schema statements of the T-SQL dialect against a SQLite database. Ddl reads the
    ''' verb and the object kind and hands off to the table, index, view, procedure and drop
    ''' routines, which rewrite each definition as SQLite text. Procedure text and view column types
    ''' are kept in __tds_procs and __tds_views, and the datetime triggers are rebuilt after a table
    ''' is altered or a non-temporary one is created. MakeSys builds catalog views on first use, and
    ''' ToSqlError maps SQLite failures to SQL Server error numbers.
    ''' </summary>
    Private Sub Ddl(ts As List(Of Tok), ctx As Ctx)
        Dim k = ts(0).T.ToUpperInvariant(), j = If(ts(1).Iz("OR"), 3, 1)
        While j < ts.Count - 1 AndAlso ts(j).Iz("UNIQUE", "CLUSTERED", "NONCLUSTERED") : j += 1 : End While
        Dim obj = ts(j).T.ToUpperInvariant()
        If k = "TRUNCATE" Then
            Exec("DELETE FROM " & Q(ts(2).T))
            TryExec("DELETE FROM sqlite_sequence WHERE name = '" & ts(2).T.Replace("'", "''") & "'")
        ElseIf k = "DROP" Then
            Drop(ts, obj)
        ElseIf obj = "TABLE" Then
            If k = "CREATE" Then CreateTable(ts, ctx) Else AlterTable(ts)
        ElseIf obj = "INDEX" Then
            CreateIndex(ts, j)
        ElseIf obj = "VIEW" Then
            CreateView(ts, j, k = "ALTER", j = 3)
        ElseIf obj = "PROC" OrElse obj = "PROCEDURE" Then
            Dim name = ts(j + 1).T
            Dim exists = Scalar("SELECT 1 FROM __tds_procs WHERE name = @n COLLATE NOCASE", N(name)) IsNot Nothing
            If exists AndAlso k = "CREATE" AndAlso j = 1 Then Throw New SqlError(2714, "There is already an object named '" & name & "' in the database.")
            If Not exists AndAlso k = "ALTER" Then Throw New SqlError(208, "Invalid object name '" & name & "'.")
            Dim def = Src.Substring(ts(0).Pos, ts(ts.Count - 1).EndPos - ts(0).Pos)
            ProcParams(Tokenize(def), 0)   ' syntax check of the parameter list
            Exec("DELETE FROM __tds_procs WHERE name = @n COLLATE NOCASE", N(name))
            Exec("INSERT INTO __tds_procs (name, def) VALUES (@n, @d)", N(name, "@d", def))
        ElseIf obj = "DATABASE" Then
            If k = "CREATE" AndAlso Not Silent Then Cats.Open(ts(j + 1).T, Me).Dispose()
        ElseIf Not {"USER", "LOGIN", "SCHEMA", "ROLE", "STATISTICS"}.Contains(obj) Then
            Throw New SqlError(50000, k & " " & obj & " is not supported by this server.")
        End If
        Done(ctx, 0, -1)
    End Sub

    Private Shared ReadOnly ColKw As String() = {"IDENTITY", "NULL", "NOT", "DEFAULT", "PRIMARY", "UNIQUE", "CONSTRAINT", "COLLATE", "REFERENCES", "CHECK", "ROWGUIDCOL", "SPARSE"}

    ''' <summary>SQLite text of a column definition. IDENTITY becomes INTEGER PRIMARY KEY AUTOINCREMENT; text columns get COLLATE SQLSRV.</summary>
    Private Function ColumnDef(ts As List(Of Tok), s As Integer, e As Integer, ByRef ident As Boolean) As String
        Dim j = s + 1
        While j < e AndAlso Not ts(j).Iz(ColKw)
            j = If(ts(j).IsOp("("), Match(ts, j) + 1, j + 1)
        End While
        Dim tyText = TypeText(ts, s + 1, j), t = SqlT.Parse(tyText), extra = ""
        ident = False
        While j < e
            Dim x = ts(j)
            j += 1
            If x.Iz("IDENTITY") Then
                ident = True
                ' The seed and increment in parentheses are skipped, so values start at 1 and rise
                ' by 1 whatever is declared, and the column also becomes the primary key, which
                ' SQL Server does not make of an IDENTITY column by itself.
                If j < e AndAlso ts(j).IsOp("(") Then j = Match(ts, j) + 1
            ElseIf x.Iz("NOT") AndAlso ts(j).Iz("NULL") Then
                extra &= " NOT NULL" : j += 1
            ElseIf x.Iz("DEFAULT") Then
                Dim st = j
                j = If(ts(st).IsOp("("), Match(ts, st) + 1, If(ts(st).IsOp("-"), st + 2, st + 1))
                extra &= " DEFAULT (" & Emit(Tr.Rw(ts, st, j)) & ")"
            ElseIf x.Iz("PRIMARY") Then
                extra &= " PRIMARY KEY" : j += 1
            ElseIf x.Iz("UNIQUE") Then
                extra &= " UNIQUE"
            ElseIf x.Iz("CONSTRAINT", "COLLATE") Then
                j += 1
            ElseIf x.Iz("CHECK") Then
                ' CHECK constraints are dropped and never enforced here, whereas SQL Server
                ' rejects rows that fail them.
                j = Match(ts, j) + 1
            ElseIf x.Iz("REFERENCES") Then
                ' The REFERENCES clause is skipped, so no foreign key is created or enforced,
                ' unlike SQL Server.
                While j < e AndAlso Not (ts(j).Iz(ColKw) AndAlso Not ts(j).Iz("NOT", "NULL", "DEFAULT")) : j += 1 : End While
            End If
        End While
        If ident Then Return Q(ts(s).T) & " INTEGER PRIMARY KEY AUTOINCREMENT"
        Return Q(ts(s).T) & " " & If(t?.Ddl(), If(tyText = "", "VARCHAR", tyText.ToUpperInvariant())) & If(t Is Nothing OrElse t.IsStr, " COLLATE SQLSRV", "") & extra
    End Function

    Private Shared Function KeyCols(ts As List(Of Tok), i As Integer) As String
        While Not ts(i).IsOp("(") : i += 1 : End While
        Return String.Join(", ", ts.GetRange(i + 1, Match(ts, i) - i - 1).Where(Function(t) t.IsName AndAlso Not t.Iz("ASC", "DESC")).Select(Function(t) Q(t.T)))
    End Function

    Private Sub CreateTable(ts As List(Of Tok), ctx As Ctx)
        Dim name = ts(2).T, o = 3, temp = name.StartsWith("#")
        While Not ts(o).IsOp("(") : o += 1 : End While
        Dim defs As New List(Of String), pk As String = Nothing, identCol As String = Nothing
        For Each rg In Split(ts, o + 1, Match(ts, o))
            Dim s = If(ts(rg(0)).Iz("CONSTRAINT"), rg(0) + 2, rg(0)), ident As Boolean
            If ts(s).Iz("PRIMARY") Then
                pk = KeyCols(ts, s)
            ElseIf ts(s).Iz("UNIQUE") Then
                defs.Add("UNIQUE (" & KeyCols(ts, s) & ")")
            ElseIf Not ts(s).Iz("FOREIGN", "CHECK", "INDEX") Then
                defs.Add(ColumnDef(ts, s, rg(1), ident))
                If ident Then identCol = Q(ts(s).T)
            End If
        Next
        ' a table PRIMARY KEY on the IDENTITY column is already the rowid; on other columns it stays unique
        If pk IsNot Nothing AndAlso Not String.Equals(pk, identCol, StringComparison.OrdinalIgnoreCase) Then defs.Add(If(identCol Is Nothing, "PRIMARY KEY (", "UNIQUE (") & pk & ")")
        Exec("CREATE " & If(temp, "TEMP ", "") & "TABLE " & Q(name) & " (" & String.Join(", ", defs) & ")")
        If temp AndAlso ctx.InProc Then ctx.Temps.Add(name)
        If Not temp Then RefreshDateTriggers(name)
    End Sub

    Private Sub AlterTable(ts As List(Of Tok))
        Dim name = ts(2).T, j = If(ts(3).Iz("WITH"), 5, 3)
        If Columns(name) Is Nothing Then Throw New SqlError(4902, "Cannot find the object """ & name & """ because it does not exist or you do not have permissions.")
        ' ALTER COLUMN and DROP CONSTRAINT match no branch and change nothing, whereas SQL Server
        ' alters the column or removes the constraint.
        If ts(j).Iz("ADD") Then
            For Each rg In Split(ts, j + 1, ts.Count)
                Dim s = If(ts(rg(0)).Iz("CONSTRAINT"), rg(0) + 2, rg(0)), ident As Boolean
                If ts(s).Iz("DEFAULT") Then   ' ADD [CONSTRAINT x] DEFAULT (expr) FOR col
                    Dim f = s + 1
                    While Not ts(f).Iz("FOR") : f += 1 : End While
                    SetDefault(name, ts(f + 1).T, Emit(Tr.Rw(ts, s + 1, f)))
                ElseIf ts(s).Iz("PRIMARY", "UNIQUE") Then
                    Exec("CREATE UNIQUE INDEX " & Q(name & "$pk") & " ON " & Q(name) & " (" & KeyCols(ts, s) & ")")
                ElseIf Not ts(s).Iz("FOREIGN", "CHECK") Then
                    If ts(s).Iz("COLUMN") Then s += 1
                    If Columns(name).Any(Function(c) c.Name.Equals(ts(s).T, StringComparison.OrdinalIgnoreCase)) Then
                        Throw New SqlError(2705, "Column names in each table must be unique. Column name '" & ts(s).T & "' in table '" & name & "' is specified more than once.")
                    End If
                    Exec("ALTER TABLE " & Q(name) & " ADD COLUMN " & ColumnDef(ts, s, rg(1), ident))
                    Cache.Remove(name)
                End If
            Next
        ElseIf ts(j).Iz("DROP") AndAlso Not ts(j + 1).Iz("CONSTRAINT") Then
            For Each rg In Split(ts, j + If(ts(j + 1).Iz("COLUMN"), 2, 1), ts.Count)
                Exec("ALTER TABLE " & Q(name) & " DROP COLUMN " & Q(ts(rg(0)).T))
            Next
        End If
        RefreshDateTriggers(name)
    End Sub

    ''' <summary>ADD DEFAULT ... FOR col: rewrites the column in the stored CREATE TABLE (SQLite's documented writable_schema procedure).</summary>
    Private Sub SetDefault(table As String, col As String, expr As String)
        Dim sql = CStr(Scalar("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @n COLLATE NOCASE", N(table)))
        Dim t = Tokenize(sql), o = 0
        While Not t(o).IsOp("(") : o += 1 : End While
        Dim rg = Split(t, o + 1, Match(t, o)).FirstOrDefault(Function(r) t(r(0)).T.Equals(col, StringComparison.OrdinalIgnoreCase))
        If rg Is Nothing Then Throw New SqlError(1752, "Column '" & col & "' in table '" & table & "' is invalid for creating a default constraint.")
        Dim a = t(rg(0)).Pos, b = t(rg(1) - 1).EndPos, def = sql.Substring(a, b - a)
        Dim dt = Tokenize(def)
        For i = 0 To dt.Count - 1
            If dt(i).Iz("DEFAULT") Then def = def.Remove(dt(i).Pos, dt(Match(dt, i + 1)).EndPos - dt(i).Pos)
        Next
        Dim v = CLng(Scalar("PRAGMA schema_version"))
        Exec("PRAGMA writable_schema = ON")
        Try
            Exec("UPDATE sqlite_master SET sql = @s WHERE type = 'table' AND name = @n COLLATE NOCASE", N(table, "@s", sql.Substring(0, a) & def.TrimEnd() & " DEFAULT (" & expr & ")" & sql.Substring(b)))
            Exec("PRAGMA schema_version = " & (v + 1))
        Finally
            Exec("PRAGMA writable_schema = OFF")
        End Try
        Dim file = Db.DataSource   ' reopen the same file so the new schema is read
        Db.Dispose() : Db = Catalogs.Connect(file, Me) : Cache.Clear() : SysMade.Clear()
    End Sub

    ''' <summary>Triggers that store every value written to a datetime column as 'yyyy-MM-dd HH:mm:ss.fff' ('20240131' → '2024-01-31 00:00:00.000').</summary>
    Private Sub RefreshDateTriggers(table As String)
        Cache.Remove(table)
        Dim dates = If(Columns(table), New List(Of Col)).Where(Function(c) c.T IsNot Nothing AndAlso c.T.IsDate).Select(Function(c) Q(c.Name)).ToList()
        Exec("DROP TRIGGER IF EXISTS " & Q("__tds_dti_" & table)) : Exec("DROP TRIGGER IF EXISTS " & Q("__tds_dtu_" & table))
        If dates.Count = 0 Then Return
        Dim body = " BEGIN UPDATE " & Q(table) & " SET " & String.Join(", ", dates.Select(Function(c) c & " = tds_dt(" & c & ")")) & " WHERE rowid = NEW.rowid; END"
        Exec("CREATE TRIGGER " & Q("__tds_dti_" & table) & " AFTER INSERT ON " & Q(table) & body)
        Exec("CREATE TRIGGER " & Q("__tds_dtu_" & table) & " AFTER UPDATE OF " & String.Join(", ", dates) & " ON " & Q(table) & body)
    End Sub

    ''' <summary>CREATE [UNIQUE] [NONCLUSTERED] INDEX ix ON t (cols) [WITH ...] [ON ...]: SQLite index named "t$ix".</summary>
    Private Sub CreateIndex(ts As List(Of Tok), j As Integer)
        Dim name = ts(j + 1).T, table = ts(j + 3).T, m = Match(ts, j + 4)
        ' Only column names and DESC are kept, so INCLUDE columns, a WHERE filter and WITH options
        ' are ignored, unlike SQL Server.
        Dim cols = Split(ts, j + 5, m).Select(Function(r) Q(ts(r(0)).T) & If(r(1) - r(0) > 1 AndAlso ts(r(0) + 1).Iz("DESC"), " DESC", ""))
        Exec("CREATE " & If(ts.Take(j).Any(Function(t) t.Iz("UNIQUE")), "UNIQUE ", "") & "INDEX " & Q(table & "$" & name) & " ON " & Q(table) & " (" & String.Join(", ", cols) & ")")
    End Sub

    Private Function ObjType(name As String) As String
        Return CStr(Scalar("SELECT type FROM sqlite_master WHERE name = @n COLLATE NOCASE", N(name)))
    End Function

    ''' <summary>CREATE/ALTER VIEW: the translated SELECT becomes a SQLite view; the inferred column types go to __tds_views.</summary>
    Private Sub CreateView(ts As List(Of Tok), j As Integer, isAlter As Boolean, orAlter As Boolean)
        Dim name = ts(j + 1).T, i = j + 2
        Dim colList As List(Of String) = Nothing
        If ts(i).IsOp("(") Then
            colList = ts.GetRange(i + 1, Match(ts, i) - i - 1).Where(Function(t) t.IsName).Select(Function(t) t.T).ToList()
            i = Match(ts, i) + 1
        End If
        While Not ts(i).Iz("AS") : i += 1 : End While
        Dim sel = ts.GetRange(i + 1, ts.Count - i - 1).Where(Function(t) Not t.IsOp(";")).ToList()
        Dim exists = ObjType(name)
        If exists IsNot Nothing AndAlso Not isAlter AndAlso Not orAlter Then Throw New SqlError(2714, "There is already an object named '" & name & "' in the database.")
        If exists Is Nothing AndAlso isAlter Then Throw New SqlError(208, "Invalid object name '" & name & "'.")
        Dim sql = Tr.Translate(sel)
        Dim items = Tr.SelectItems(sel)
        If exists = "view" Then Exec("DROP VIEW " & Q(name))
        Exec("CREATE VIEW " & Q(name) & If(colList Is Nothing, "", " (" & String.Join(", ", colList.Select(AddressOf Q)) & ")") & " AS " & sql)
        Exec("DELETE FROM __tds_views WHERE view = @n COLLATE NOCASE", N(name))
        For k = 0 To If(items Is Nothing, -1, items.Count - 1)
            Exec("INSERT INTO __tds_views (view, ord, name, type) VALUES (@n, @o, @c, @t)",
                 N(name, "@o", k, "@c", If(colList IsNot Nothing AndAlso k < colList.Count, colList(k), items(k).Name), "@t", If(items(k).T?.Ddl(), "")))
        Next
    End Sub

    Private Sub Drop(ts As List(Of Tok), obj As String)
        Dim ifExists = ts.Count > 3 AndAlso ts(2).Iz("IF")
        For Each rg In Split(ts, If(ifExists, 4, 2), ts.Count)
            Dim name = ts(rg(1) - 1).T, what = If(obj.StartsWith("PROC"), "procedure", obj.ToLowerInvariant())
            Dim found As Boolean
            Select Case obj
                Case "TABLE" : found = If(name.StartsWith("#"), Columns(name) IsNot Nothing, ObjType(name) = "table")
                Case "VIEW" : found = ObjType(name) = "view"
                Case "PROC", "PROCEDURE" : found = Scalar("SELECT 1 FROM __tds_procs WHERE name = @n COLLATE NOCASE", N(name)) IsNot Nothing
                Case "INDEX"   ' DROP INDEX t.ix / DROP INDEX ix ON t
                    Dim table = If(ts(rg(0) + 1).IsOp("."), ts(rg(0)).T, ts(rg(1) - 1).T)
                    ' A missing index is passed over even without IF EXISTS, whereas SQL Server
                    ' raises error 3701.
                    TryExec("DROP INDEX IF EXISTS " & Q(table & "$" & If(ts(rg(0) + 1).IsOp("."), ts(rg(0) + 2).T, ts(rg(0)).T)))
                    Continue For
                ' Dropping any other kind of object, such as a function, trigger or user, does
                ' nothing and raises no error, unlike SQL Server.
                Case Else : Continue For
            End Select
            If Not found Then
                If ifExists Then Continue For
                Throw New SqlError(3701, "Cannot drop the " & what & " '" & name & "', because it does not exist or you do not have permission.")
            End If
            If obj = "TABLE" Then Exec("DROP TABLE " & If(name.StartsWith("#"), "temp.", "") & Q(name))
            If obj = "VIEW" Then Exec("DROP VIEW " & Q(name)) : Exec("DELETE FROM __tds_views WHERE view = @n COLLATE NOCASE", N(name))
            If obj.StartsWith("PROC") Then Exec("DELETE FROM __tds_procs WHERE name = @n COLLATE NOCASE", N(name))
        Next
    End Sub

    ''' <summary>TEMP views emulating INFORMATION_SCHEMA.TABLES/COLUMNS and sys.objects (created on first use per connection).</summary>
    Private Sub MakeSys(name As String)
        If SysMade.Contains(name) Then Return
        Const Objs = "SELECT name, rowid AS id, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS t FROM main.sqlite_master WHERE type IN ('table','view') " &
                     "AND name NOT LIKE 'sqlite%' AND substr(name,1,5) <> '__tds'"
        Dim body As String = Nothing
        Select Case name.ToLowerInvariant()
            Case "information_schema.tables"
                body = "SELECT db_name() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE t WHEN 'V' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM (" & Objs & ")"
            Case "information_schema.columns"
                ' NUMERIC_PRECISION, NUMERIC_SCALE and COLLATION_NAME are always NULL here,
                ' whereas SQL Server fills them for numeric and text columns.
                body = "SELECT db_name() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, o.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, " &
                       "p.dflt_value AS COLUMN_DEFAULT, CASE WHEN p.""notnull"" THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, tds_typename(p.type) AS DATA_TYPE, " &
                       "tds_typelen(p.type) AS CHARACTER_MAXIMUM_LENGTH, NULL AS NUMERIC_PRECISION, NULL AS NUMERIC_SCALE, NULL AS COLLATION_NAME " &
                       "FROM (" & Objs & ") o JOIN pragma_table_info(o.name) p"
            Case "sys.objects"
                body = "SELECT name, id AS object_id, t AS type, 1 AS schema_id FROM (" & Objs & ") UNION ALL SELECT name, 1000000 + rowid, 'P', 1 FROM main.__tds_procs"
        End Select
        If body IsNot Nothing Then Exec("CREATE TEMP VIEW IF NOT EXISTS " & Q(name) & " AS " & body)
        SysMade.Add(name)
    End Sub

    ''' <summary>SQL Server number and message for an exception (SQLite messages are mapped to their SQL Server counterparts).</summary>
    Function ToSqlError(ex As Exception) As SqlError
        If TypeOf ex Is SqlError Then Return CType(ex, SqlError)
        If TypeOf ex IsNot SqliteException Then Return New SqlError(50000, ex.Message)
        Dim m = ex.Message, a = m.IndexOf("'"c), b = m.LastIndexOf("'"c)
        Dim s = If(a >= 0 AndAlso b > a, m.Substring(a + 1, b - a - 1), m)
        Dim tail = s.Substring(s.IndexOf(":"c) + 1).Trim()
        Dim obj = tail.Split("."c)(0), col = tail.Substring(tail.LastIndexOf("."c) + 1)
        If s.StartsWith("no such table") Then Return New SqlError(208, "Invalid object name '" & tail.Replace("main.", "").Replace("temp.", "") & "'.")
        If s.StartsWith("no such column") Then Return New SqlError(207, "Invalid column name '" & col & "'.")
        ' Every UNIQUE failure becomes error 2627 on a PRIMARY KEY constraint named PK_ plus the
        ' table, even for a unique index or UNIQUE constraint, where SQL Server gives 2601 or
        ' names a UNIQUE KEY constraint.
        If s.StartsWith("UNIQUE constraint failed") Then Return New SqlError(2627, "Violation of PRIMARY KEY constraint 'PK_" & obj & "'. Cannot insert duplicate key in object 'dbo." & obj & "'.")
        If s.StartsWith("NOT NULL constraint failed") Then Return New SqlError(515, "Cannot insert the value NULL into column '" & col & "', table '" & Catalog & ".dbo." & obj & "'; column does not allow nulls. INSERT fails.")
        If s.Contains("already exists") Then Return New SqlError(2714, "There is already an object named '" & s.Split(" "c)(1).Trim(""""c) & "' in the database.")
        If s.Contains("values were supplied") OrElse s.Contains("values for") Then Return New SqlError(213, "Column name or number of supplied values does not match table definition.")
        If s.Contains("syntax error") OrElse s.Contains("incomplete input") Then
            Dim q1 = s.IndexOf(""""c), q2 = s.IndexOf(""""c, q1 + 1)
            Return Syntax(New Tok(TK.Word, If(q1 >= 0 AndAlso q2 > q1, s.Substring(q1 + 1, q2 - q1 - 1), ")")))
        End If
        ' errors raised by the conversion functions
        If s.Contains("Conversion failed when converting date") Then Return New SqlError(241, s.Substring(s.IndexOf("Conversion")))
        If s.Contains("Conversion failed") Then Return New SqlError(245, s.Substring(s.IndexOf("Conversion")))
        If s.Contains("Error converting") Then Return New SqlError(8114, s.Substring(s.IndexOf("Error converting")))
        Return New SqlError(50000, s)
    End Function
End Class
