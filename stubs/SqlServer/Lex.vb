' Stand-in for Microsoft SQL Server (TDS endpoint on SQLite): T-SQL tokenizer and statement parser.

Public Enum TK
    Word   ' identifier or keyword, also #temp and @variable
    QId    ' [quoted] or "quoted" identifier; T holds the bare name
    Str    ' 'string' / N'string'; T holds the value
    Num    ' number as written, or X'..' for 0x.. literals
    Op     ' operator / punctuation
End Enum

Public Class Tok
    Public K As TK, T As String, Pos As Integer, EndPos As Integer
    Sub New(k As TK, t As String, Optional pos As Integer = 0, Optional endPos As Integer = 0)
        Me.K = k : Me.T = t : Me.Pos = pos : Me.EndPos = endPos
    End Sub
    Function Iz(ParamArray ws As String()) As Boolean
        If K <> TK.Word Then Return False
        For Each x In ws
            If String.Equals(T, x, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
    Function IsOp(s As String) As Boolean
        Return K = TK.Op AndAlso T = s
    End Function
    ''' <summary>An identifier that can name a table, column or alias.</summary>
    Function IsName() As Boolean
        Return K = TK.QId OrElse (K = TK.Word AndAlso Not T.StartsWith("@") AndAlso Not Reserved.Contains(T))
    End Function
    Function IsVar() As Boolean
        Return K = TK.Word AndAlso T.StartsWith("@") AndAlso Not T.StartsWith("@@")
    End Function
    Function Sql() As String
        Select Case K
            Case TK.Str : Return "'" & T.Replace("'", "''") & "'"
            Case TK.QId : Return """" & T.Replace("""", """""") & """"
            Case TK.Word : Return If(T.StartsWith("#"), """" & T & """", T)
            Case Else : Return T
        End Select
    End Function
End Class

''' <summary>A parsed statement: plain SQL, IF/WHILE with condition, or a BEGIN..END block.</summary>
Public Class Stmt
    Public Kind As String = "SQL", T As List(Of Tok), A As Stmt, B As Stmt, Body As List(Of Stmt)
End Class

Public Module Lex
    Public ReadOnly Reserved As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "FROM", "WHERE", "GROUP", "ORDER", "BY", "HAVING", "UNION", "ALL", "EXCEPT", "INTERSECT", "INTO", "VALUES", "SET",
        "INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS", "JOIN", "ON", "AS", "AND", "OR", "NOT", "IN", "IS", "NULL", "LIKE",
        "BETWEEN", "EXISTS", "CASE", "WHEN", "THEN", "ELSE", "END", "DISTINCT", "TOP", "PERCENT", "WITH", "INSERT", "UPDATE",
        "DELETE", "CREATE", "ALTER", "DROP", "TABLE", "VIEW", "PROCEDURE", "PROC", "EXEC", "EXECUTE", "DECLARE", "IF", "BEGIN",
        "RETURN", "ASC", "DESC", "COLLATE", "PRIMARY", "KEY", "CONSTRAINT", "DEFAULT", "FOR", "WHILE", "USE", "OPTION", "APPLY",
        "PRINT", "TRUNCATE", "GO", "OUTPUT"}
    ''' <summary>
    ''' GO is listed here and parsed as a statement of its own. SQL Server has no GO statement,
    ''' because GO is a batch separator for client tools, and a batch that contains it fails there.
    ''' </summary>
    Private ReadOnly Starters As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "ALTER", "DROP", "EXEC", "EXECUTE", "USE", "SET", "DECLARE", "IF",
        "BEGIN", "RETURN", "PRINT", "TRUNCATE", "COMMIT", "ROLLBACK", "GRANT", "DENY", "REVOKE", "RAISERROR", "WHILE", "SAVE",
        "DBCC", "CHECKPOINT", "GO"}
    Private ReadOnly Ops2 As String() = {">=", "<=", "<>", "!=", "!<", "!>", "||", "::", "+=", "-=", "*=", "/="}

    Function Tokenize(s As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = s.Length
        While i < n
            Dim c = s(i), st = i
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso s(i + 1) = "-"c Then
                While i < n AndAlso s(i) <> ChrW(10) : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then
                i = s.IndexOf("*/", i + 2) : i = If(i < 0, n, i + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso s(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                r.Add(New Tok(TK.Str, Quoted(s, i, "'"c), st, i))
            ElseIf c = "["c Then
                r.Add(New Tok(TK.QId, Quoted(s, i, "]"c), st, i))
            ElseIf c = """"c Then
                r.Add(New Tok(TK.QId, Quoted(s, i, """"c), st, i))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(s(i + 1))) Then
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "."c OrElse ((s(i) = "-"c Or s(i) = "+"c) AndAlso "eE".Contains(s(i - 1)))) : i += 1 : End While
                Dim num = s.Substring(st, i - st)
                r.Add(New Tok(TK.Num, If(num.StartsWith("0x", StringComparison.OrdinalIgnoreCase), "X'" & num.Substring(2) & "'", num), st, i))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c OrElse c = "$"c Then
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c OrElse s(i) = "#"c OrElse s(i) = "@"c OrElse s(i) = "$"c) : i += 1 : End While
                r.Add(New Tok(TK.Word, s.Substring(st, i - st), st, i))
            Else
                Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                Dim l = If(Ops2.Contains(two), 2, 1)
                r.Add(New Tok(TK.Op, s.Substring(i, l), st, i + l))
                i += l
            End If
        End While
        Return Normalize(r)
    End Function

    Private Function Quoted(s As String, ByRef i As Integer, close As Char) As String
        Dim sb As New StringBuilder(), st = i
        i += 1
        While i < s.Length
            If s(i) = close Then
                If i + 1 < s.Length AndAlso s(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                i += 1 : Return sb.ToString()
            End If
            sb.Append(s(i)) : i += 1
        End While
        If close = "'"c Then Throw New SqlError(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
        Throw New SqlError(102, "Incorrect syntax near '" & s.Substring(st) & "'.")
    End Function

    ''' <summary>Drops dbo. / db.dbo. / db.. prefixes and joins sys.x / INFORMATION_SCHEMA.x into one name.</summary>
    Private Function Normalize(r As List(Of Tok)) As List(Of Tok)
        Dim o As New List(Of Tok)
        For i = 0 To r.Count - 1
            Dim t = r(i)
            If t Is Nothing Then Continue For
            Dim nxt = If(i + 1 < r.Count, r(i + 1), Nothing)
            If (t.K = TK.Word OrElse t.K = TK.QId) AndAlso nxt IsNot Nothing AndAlso nxt.IsOp(".") AndAlso i + 2 < r.Count Then
                If t.T.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then
                    If o.Count >= 2 AndAlso o(o.Count - 1).IsOp(".") AndAlso (o(o.Count - 2).K = TK.Word Or o(o.Count - 2).K = TK.QId) Then o.RemoveRange(o.Count - 2, 2)
                    r(i + 1) = Nothing : Continue For
                End If
                If r(i + 2).IsOp(".") Then r(i + 1) = Nothing : r(i + 2) = Nothing : Continue For   ' db..table
                If t.T.Equals("sys", StringComparison.OrdinalIgnoreCase) OrElse t.T.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) Then
                    Dim nm = If(t.T.Length = 3, "sys." & r(i + 2).T.ToLowerInvariant(), "INFORMATION_SCHEMA." & r(i + 2).T.ToUpperInvariant())
                    o.Add(New Tok(TK.QId, nm, t.Pos, r(i + 2).EndPos))
                    r(i + 1) = Nothing : r(i + 2) = Nothing : Continue For
                End If
            End If
            o.Add(t)
        Next
        Return o
    End Function

    Function Match(ts As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        For j = i To ts.Count - 1
            If ts(j).IsOp("(") Then
                d += 1
            ElseIf ts(j).IsOp(")") Then
                d -= 1
                If d = 0 Then Return j
            End If
        Next
        Throw New SqlError(102, "Incorrect syntax near '" & ts(ts.Count - 1).T & "'.")
    End Function

    Function MatchBack(ts As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        For j = i To 0 Step -1
            If ts(j).IsOp(")") Then
                d += 1
            ElseIf ts(j).IsOp("(") Then
                d -= 1
                If d = 0 Then Return j
            End If
        Next
        Return 0
    End Function

    ''' <summary>Index of the END closing the CASE at i.</summary>
    Function CaseEnd(ts As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        For j = i To ts.Count - 1
            If ts(j).Iz("CASE") Then d += 1
            If ts(j).Iz("END") Then d -= 1 : If d = 0 Then Return j
        Next
        Return ts.Count - 1
    End Function

    ''' <summary>Splits the top-level comma-separated items of ts[a, b) into (start, end) pairs.</summary>
    Function Split(ts As List(Of Tok), a As Integer, b As Integer) As List(Of Integer())
        Dim r As New List(Of Integer()), d = 0, st = a
        For j = a To b - 1
            Dim t = ts(j)
            If t.IsOp("(") OrElse t.Iz("CASE") Then
                d += 1
            ElseIf t.IsOp(")") OrElse t.Iz("END") Then
                d -= 1
            ElseIf d = 0 AndAlso t.IsOp(",") Then
                r.Add({st, j}) : st = j + 1
            End If
        Next
        If b > st OrElse r.Count > 0 Then r.Add({st, b})
        Return r
    End Function

    Function Emit(ts As IEnumerable(Of Tok)) As String
        Return String.Join(" ", ts.Select(Function(t) t.Sql()))
    End Function

    ''' <summary>Type text as written, e.g. "decimal(18,2)".</summary>
    Function TypeText(ts As List(Of Tok), a As Integer, b As Integer) As String
        Return String.Concat(ts.Skip(a).Take(b - a).Select(Function(t) t.T))
    End Function

    Function W(s As String) As Tok
        Return New Tok(TK.Word, s)
    End Function
    Function P(s As String) As Tok
        Return New Tok(TK.Op, s)
    End Function

    ' ---------------- statement structure ----------------
    Function ParseBatch(ts As List(Of Tok)) As List(Of Stmt)
        Dim i = 0
        Return ParseList(ts, i, False)
    End Function

    Private Function ParseList(ts As List(Of Tok), ByRef i As Integer, inBlock As Boolean) As List(Of Stmt)
        Dim r As New List(Of Stmt)
        While i < ts.Count
            If ts(i).IsOp(";") Then i += 1 : Continue While
            If ts(i).Iz("END") Then
                If inBlock Then i += 1 : Return r
                Throw New SqlError(156, "Incorrect syntax near the keyword 'END'.")
            End If
            If ts(i).Iz("ELSE") Then Throw New SqlError(156, "Incorrect syntax near the keyword 'ELSE'.")
            r.Add(ParseOne(ts, i))
        End While
        If inBlock Then Throw New SqlError(102, "Incorrect syntax near 'END'.")
        Return r
    End Function

    Private Function ParseOne(ts As List(Of Tok), ByRef i As Integer) As Stmt
        Dim t = ts(i)
        Dim nx = If(i + 1 < ts.Count, ts(i + 1), Nothing)
        ' BEGIN TRY and BEGIN CATCH become ordinary BLOCK statements, so nothing in the Stmt tells
        ' a CATCH block from a plain one. In T-SQL a CATCH block runs only after an error in its
        ' TRY block.
        If t.Iz("BEGIN") AndAlso Not (nx IsNot Nothing AndAlso nx.Iz("TRAN", "TRANSACTION", "DISTRIBUTED")) Then
            i += 1
            If nx IsNot Nothing AndAlso nx.Iz("TRY", "CATCH") Then i += 1
            Return New Stmt With {.Kind = "BLOCK", .Body = ParseList(ts, i, True)}
        End If
        If t.Iz("IF", "WHILE") Then
            i += 1
            Dim st = i, d = 0
            While i < ts.Count
                If ts(i).IsOp("(") Then
                    d += 1
                ElseIf ts(i).IsOp(")") Then
                    d -= 1
                ElseIf d = 0 AndAlso ts(i).K = TK.Word AndAlso Starters.Contains(ts(i).T) AndAlso i > st Then
                    Exit While
                End If
                i += 1
            End While
            Dim s As New Stmt With {.Kind = t.T.ToUpperInvariant(), .T = ts.GetRange(st, i - st)}
            If i >= ts.Count Then Throw New SqlError(102, "Incorrect syntax near '" & ts(ts.Count - 1).T & "'.")
            s.A = ParseOne(ts, i)
            While i < ts.Count AndAlso ts(i).IsOp(";") : i += 1 : End While
            If i < ts.Count AndAlso ts(i).Iz("ELSE") Then i += 1 : s.B = ParseOne(ts, i)
            Return s
        End If
        Dim a = i
        Dim first = t.T.ToUpperInvariant()
        Dim second = If(nx IsNot Nothing, nx.T.ToUpperInvariant(), "")
        If second = "OR" AndAlso i + 3 < ts.Count Then second = ts(i + 3).T.ToUpperInvariant()
        ' The body of the procedure, view, function or trigger is the rest of the batch, as in SQL
        ' Server. Nothing here checks that it is the first statement, which SQL Server requires
        ' (error 111).
        If (first = "CREATE" OrElse first = "ALTER") AndAlso {"PROC", "PROCEDURE", "VIEW", "FUNCTION", "TRIGGER"}.Contains(second) Then
            i = ts.Count
            Return New Stmt With {.T = ts.GetRange(a, i - a)}
        End If
        Dim dd = 0, cased = 0, seenSel = False
        i += 1
        While i < ts.Count
            Dim c = ts(i)
            If c.IsOp("(") Then
                dd += 1
            ElseIf c.IsOp(")") Then
                dd -= 1
            ElseIf c.Iz("CASE") Then
                cased += 1
            ElseIf c.Iz("END") AndAlso cased > 0 Then
                cased -= 1
            ElseIf dd = 0 AndAlso cased = 0 Then
                If c.IsOp(";") OrElse c.Iz("END", "ELSE") Then Exit While
                If c.K = TK.Word AndAlso Starters.Contains(c.T) AndAlso IsNewStatement(ts, i, first, seenSel) Then Exit While
                If c.Iz("SELECT", "VALUES") Then seenSel = True
            End If
            i += 1
        End While
        Return New Stmt With {.T = ts.GetRange(a, i - a)}
    End Function

    Private Function IsNewStatement(ts As List(Of Tok), i As Integer, first As String, seenSel As Boolean) As Boolean
        Dim k = ts(i).T.ToUpperInvariant()
        Dim prev = ts(i - 1), nx = If(i + 1 < ts.Count, ts(i + 1), Nothing)
        If first = "GRANT" OrElse first = "DENY" OrElse first = "REVOKE" Then Return False
        Select Case k
            Case "SELECT" : Return Not (prev.Iz("UNION", "ALL", "EXCEPT", "INTERSECT", "AS") OrElse (first = "INSERT" AndAlso Not seenSel))
            Case "INSERT", "UPDATE", "DELETE" : Return Not (prev.Iz("ON", "FOR", "OF") OrElse prev.IsOp(","))
            Case "SET" : Return first <> "UPDATE"
            Case "EXEC", "EXECUTE" : Return Not (first = "INSERT" AndAlso Not seenSel)
            Case "DROP", "ALTER" : Return Not (nx IsNot Nothing AndAlso nx.Iz("COLUMN", "CONSTRAINT"))
            Case "IF" : Return Not (nx IsNot Nothing AndAlso nx.Iz("EXISTS") AndAlso prev.Iz("TABLE", "VIEW", "PROCEDURE", "PROC", "INDEX"))
            Case Else : Return True
        End Select
    End Function
End Module
