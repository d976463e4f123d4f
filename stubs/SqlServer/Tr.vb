' Stand-in for Microsoft SQL Server (TDS endpoint on SQLite): T-SQL to SQLite rewriting and result type inference.

Public Class Col
    Public Name As String, T As SqlT, Ident As Boolean
    Sub New(n As String, t As SqlT, Optional ident As Boolean = False)
        Name = n : Me.T = t : Me.Ident = ident
    End Sub
End Class

''' <summary>A table source: alias, object name and its columns (Nothing when unknown).</summary>
Public Class TRef
    Public Als As String, Obj As String, Cols As List(Of Col)
End Class

''' <summary>A select-list item: output name, inferred type and token range of its expression.</summary>
Public Class Item
    Public Name As String = "", T As SqlT, S As Integer, E As Integer, AliasEq As Boolean
End Class

Public Class Translator
    Public Schema As Func(Of String, List(Of Col))
    Public VarTypes As New Dictionary(Of String, SqlT)(StringComparer.OrdinalIgnoreCase)
    Private Outer As New List(Of TRef)
    Private Shared ReadOnly FuncKw As String() = {"LEFT", "RIGHT", "CAST", "CONVERT", "COALESCE", "NULLIF"}
    Private Shared ReadOnly Rename As New Dictionary(Of String, String) From {{"LEN", "tds_len"}, {"LEFT", "tds_left"}, {"RIGHT", "tds_right"},
        {"SUBSTRING", "substr"}, {"ISNULL", "ifnull"}, {"CHARINDEX", "tds_charindex"}, {"DATALENGTH", "length"}, {"CEILING", "ceil"}, {"SCOPE_IDENTITY", "last_insert_rowid"}}

    ''' <summary>Full translation of one DML/SELECT statement (or a bare expression) to SQLite text.</summary>
    Function Translate(ts As List(Of Tok)) As String
        Dim x As New List(Of Tok)(ts)
        Outer = Refs(x, 0, x.Count, False)
        If x.Count > 0 AndAlso x(0).Iz("SELECT") Then FixAliasEq(x)
        FixCompares(x)
        FixTop(x)
        x = Rw(x, 0, x.Count)
        FixJoins(x)
        Return Emit(x)
    End Function

    ' ---------------- scope ----------------
    Function Refs(ts As List(Of Tok), a As Integer, b As Integer, topOnly As Boolean) As List(Of TRef)
        Dim r As New List(Of TRef), d = 0, i = a
        Dim inFrom As New HashSet(Of Integer)
        While i < b
            Dim t = ts(i)
            If t.IsOp("(") Then
                d += 1
                If Not topOnly AndAlso i > a AndAlso (ts(i - 1).Iz("FROM", "JOIN") OrElse ts(i - 1).IsOp("(")) AndAlso i + 1 < b AndAlso ts(i + 1).IsName Then
                    i = TableRef(ts, i + 1, b, r) : Continue While
                End If
            ElseIf t.IsOp(")") Then
                inFrom.Remove(d) : d -= 1
            ElseIf topOnly AndAlso d > 0 Then
            ElseIf topOnly AndAlso t.Iz("UNION", "EXCEPT", "INTERSECT") Then
                Exit While
            Else
                If t.Iz("WHERE", "GROUP", "ORDER", "HAVING", "UNION", "SET", "VALUES", "SELECT", "ON") Then inFrom.Remove(d)
                If t.Iz("FROM", "JOIN", "UPDATE") OrElse (t.IsOp(",") AndAlso inFrom.Contains(d)) OrElse (t.Iz("DELETE") AndAlso i + 1 < b AndAlso ts(i + 1).IsName) Then
                    If t.Iz("FROM") Then inFrom.Add(d)
                    i = TableRef(ts, i + 1, b, r) : Continue While
                End If
            End If
            i += 1
        End While
        Return r
    End Function

    Private Function TableRef(ts As List(Of Tok), i As Integer, b As Integer, r As List(Of TRef)) As Integer
        If i >= b Then Return i
        If ts(i).IsOp("(") AndAlso i + 1 < b AndAlso ts(i + 1).Iz("SELECT") Then
            Dim m = Match(ts, i)
            Dim items = SelectItems(ts.GetRange(i + 1, m - i - 1))
            Dim j = m + 1
            Dim al0 = ReadAlias(ts, j, b)
            r.Add(New TRef With {.Als = al0, .Cols = items?.Select(Function(x) New Col(x.Name, x.T)).ToList()})
            Return j
        End If
        If Not ts(i).IsName Then Return i
        Dim name = ts(i).T, k = i + 1
        While k + 1 < b AndAlso ts(k).IsOp(".") AndAlso ts(k + 1).IsName
            name = ts(k + 1).T : k += 2
        End While
        Dim al = ReadAlias(ts, k, b)
        r.Add(New TRef With {.Als = If(al, name), .Obj = name, .Cols = Schema(name)})
        Return k
    End Function

    Private Function ReadAlias(ts As List(Of Tok), ByRef j As Integer, b As Integer) As String
        If j < b AndAlso ts(j).Iz("AS") Then j += 1
        If j < b AndAlso ts(j).IsName Then j += 1 : Return ts(j - 1).T
        Return Nothing
    End Function

    Private Shared Function Eq(a As String, b As String) As Boolean
        Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function FindCol(qual As String, name As String, sc As IEnumerable(Of TRef)) As Col
        For Each r In sc
            If qual IsNot Nothing AndAlso Not (Eq(r.Als, qual) OrElse Eq(r.Obj, qual)) Then Continue For
            If r.Cols Is Nothing Then Continue For
            For Each c In r.Cols
                If Eq(c.Name, name) Then Return c
            Next
        Next
        Return Nothing
    End Function

    ' ---------------- select list and type inference ----------------
    ''' <summary>Items of the select list of the SELECT at ts(0), with * expanded; Nothing when * cannot be expanded.</summary>
    Function SelectItems(ts As List(Of Tok)) As List(Of Item)
        If ts.Count = 0 OrElse Not ts(0).Iz("SELECT") Then Return Nothing
        Dim i = 1
        If i < ts.Count AndAlso ts(i).Iz("DISTINCT", "ALL") Then i += 1
        If i < ts.Count AndAlso ts(i).Iz("TOP") Then
            i += 1
            i = If(ts(i).IsOp("("), Match(ts, i) + 1, i + 1)
            If i < ts.Count AndAlso ts(i).Iz("PERCENT") Then i += 1
            If i + 1 < ts.Count AndAlso ts(i).Iz("WITH") AndAlso ts(i + 1).Iz("TIES") Then i += 2
        End If
        Dim d = 0, e = i
        While e < ts.Count
            Dim t = ts(e)
            If t.IsOp("(") OrElse t.Iz("CASE") Then
                d += 1
            ElseIf t.IsOp(")") OrElse t.Iz("END") Then
                d -= 1
                If d < 0 Then Exit While
            ElseIf d = 0 AndAlso (t.Iz("FROM", "INTO", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "OPTION") OrElse t.IsOp(";")) Then
                Exit While
            End If
            e += 1
        End While
        Dim local = Refs(ts, 0, ts.Count, True)
        Dim sc = local.Concat(Outer).ToList()
        Dim r As New List(Of Item)
        For Each rg In Split(ts, i, e)
            Dim s = rg(0), en = rg(1)
            If en - s = 1 AndAlso ts(s).IsOp("*") OrElse (en - s = 3 AndAlso ts(s + 2).IsOp("*")) Then
                Dim qual = If(en - s = 3, ts(s).T, Nothing)
                For Each tr In local
                    If qual IsNot Nothing AndAlso Not (Eq(tr.Als, qual) OrElse Eq(tr.Obj, qual)) Then Continue For
                    If tr.Cols Is Nothing Then Return Nothing
                    r.AddRange(tr.Cols.Select(Function(c) New Item With {.Name = c.Name, .T = c.T, .S = -1}))
                Next
                Continue For
            End If
            Dim it As New Item With {.S = s, .E = en}
            Dim prev = If(en - s >= 2, ts(en - 2), Nothing)
            If en - s >= 3 AndAlso ts(en - 2).Iz("AS") Then
                it.Name = ts(en - 1).T : it.E = en - 2
            ElseIf en - s >= 3 AndAlso (ts(s).IsName OrElse ts(s).K = TK.Str) AndAlso ts(s + 1).IsOp("=") Then
                it.Name = ts(s).T : it.S = s + 2 : it.AliasEq = True
            ElseIf prev IsNot Nothing AndAlso (ts(en - 1).IsName OrElse ts(en - 1).K = TK.Str) AndAlso
                   (prev.IsName OrElse prev.K = TK.Str OrElse prev.K = TK.Num OrElse prev.IsOp(")") OrElse prev.Iz("END", "NULL") OrElse prev.IsVar) Then
                it.Name = ts(en - 1).T : it.E = en - 1
            ElseIf ts(en - 1).IsName AndAlso Enumerable.Range(s, en - s).All(Function(k) If((k - s) Mod 2 = 0, ts(k).IsName, ts(k).IsOp("."))) Then
                it.Name = ts(en - 1).T
            End If
            it.T = Infer(ts, it.S, it.E, sc)
            r.Add(it)
        Next
        Return r
    End Function

    Function Infer(ts As List(Of Tok), a As Integer, b As Integer, sc As List(Of TRef)) As SqlT
        If a >= b Then Return Nothing
        Dim t0 = ts(a)
        If t0.IsOp("(") AndAlso Match(ts, a) = b - 1 Then
            If ts(a + 1).Iz("SELECT") Then
                Dim items = SelectItems(ts.GetRange(a + 1, b - a - 2))
                Return If(items IsNot Nothing AndAlso items.Count > 0, items(0).T, Nothing)
            End If
            Return Infer(ts, a + 1, b - 1, sc)
        End If
        ' lowest-precedence binary operator at depth 0
        Dim d = 0, posAdd = -1, posMul = -1
        For i = a To b - 1
            Dim t = ts(i)
            If t.IsOp("(") OrElse t.Iz("CASE") Then
                d += 1
            ElseIf t.IsOp(")") OrElse t.Iz("END") Then
                d -= 1
            ElseIf d = 0 AndAlso t.K = TK.Op AndAlso i > a AndAlso Not (ts(i - 1).K = TK.Op AndAlso Not ts(i - 1).IsOp(")")) Then
                If t.T = "+" OrElse t.T = "-" OrElse t.T = "||" Then posAdd = i
                If t.T = "*" OrElse t.T = "/" OrElse t.T = "%" Then posMul = i
            End If
        Next
        Dim pos = If(posAdd >= 0, posAdd, posMul)
        If pos >= 0 Then Return Arith(Infer(ts, a, pos, sc), Infer(ts, pos + 1, b, sc), ts(pos).T)
        If (t0.IsOp("-") OrElse t0.IsOp("+")) Then Return Infer(ts, a + 1, b, sc)
        If b - a = 1 Then
            Select Case t0.K
                Case TK.Num
                    If t0.T.StartsWith("X'") Then Return New SqlT("varbinary", -1)
                    If t0.T.Contains("e") OrElse t0.T.Contains("E") Then Return New SqlT("float")
                    Dim k = t0.T.IndexOf("."c)
                    If k >= 0 Then Return SqlT.Dec(Math.Max(t0.T.Length - 1, 1), t0.T.Length - k - 1)
                    Dim l As Long
                    ' An integer literal above Integer.MaxValue is typed bigint here, whereas SQL
                    ' Server gives integer constants outside the int range a decimal (numeric)
                    ' type.
                    If Long.TryParse(t0.T, l) Then Return New SqlT(If(l > Integer.MaxValue, "bigint", "int"))
                    Return SqlT.Dec(t0.T.Length, 0)
                Case TK.Str : Return New SqlT("varchar", Math.Max(1, t0.T.Length))
                Case TK.Word
                    If t0.Iz("NULL") Then Return Nothing
                    If t0.IsVar Then Return If(VarTypes.ContainsKey(t0.T), VarTypes(t0.T), Nothing)
                    If t0.T.StartsWith("@@") Then Return New SqlT("int")
            End Select
        End If
        If t0.IsName AndAlso Enumerable.Range(a, b - a).All(Function(k) If((k - a) Mod 2 = 0, ts(k).IsName, ts(k).IsOp("."))) Then
            Return FindCol(If(b - a >= 3, ts(b - 3).T, Nothing), ts(b - 1).T, sc)?.T
        End If
        If t0.Iz("CASE") Then
            Dim dd = 0, res As SqlT = Nothing
            For i = a To b - 1
                If ts(i).Iz("CASE") Then dd += 1
                If ts(i).Iz("END") Then dd -= 1
                If dd = 1 AndAlso (ts(i).Iz("THEN") OrElse ts(i).Iz("ELSE")) Then
                    Dim e = i + 1, d2 = 0
                    While e < b AndAlso Not (d2 = 0 AndAlso ts(e).Iz("WHEN", "ELSE", "END"))
                        If ts(e).Iz("CASE") OrElse ts(e).IsOp("(") Then d2 += 1
                        If ts(e).Iz("END") OrElse ts(e).IsOp(")") Then d2 -= 1
                        e += 1
                    End While
                    res = Wider(res, Infer(ts, i + 1, e, sc))
                End If
            Next
            Return res
        End If
        If t0.K = TK.Word AndAlso b - a >= 3 AndAlso ts(a + 1).IsOp("(") AndAlso Match(ts, a + 1) = b - 1 Then
            Dim args = Split(ts, a + 2, b - 1)
            Dim arg0 = If(args.Count > 0, Infer(ts, args(0)(0), args(0)(1), sc), Nothing)
            Select Case t0.T.ToUpperInvariant()
                Case "COUNT", "LEN", "CHARINDEX", "YEAR", "MONTH", "DAY", "DATALENGTH"
                    Return New SqlT("int")
                Case "COUNT_BIG" : Return New SqlT("bigint")
                Case "SUM", "AVG"
                    If arg0 Is Nothing Then Return Nothing
                    If arg0.IsInt Then Return New SqlT(If(arg0.Name = "bigint", "bigint", "int"))
                    If arg0.Name = "bit" Then Return New SqlT("int")
                    If arg0.Name = "decimal" Then Return SqlT.Dec(38, If(t0.Iz("AVG"), Math.Max(6, arg0.S), arg0.S))
                    Return arg0
                Case "MIN", "MAX", "ABS", "ROUND", "FLOOR", "CEILING", "NULLIF" : Return arg0
                Case "ISNULL", "COALESCE", "IFNULL"
                    For Each ag In args
                        Dim x = Infer(ts, ag(0), ag(1), sc)
                        If x IsNot Nothing Then Return x
                    Next
                    Return Nothing
                Case "LEFT", "RIGHT", "SUBSTRING", "UPPER", "LOWER", "LTRIM", "RTRIM", "REPLACE", "DB_NAME" : Return New SqlT("varchar")
                Case "GETDATE" : Return New SqlT("datetime")
                Case "CAST"
                    For k = b - 2 To a + 2 Step -1
                        If ts(k).Iz("AS") Then Return SqlT.Parse(TypeText(ts, k + 1, b - 1))
                    Next
                Case "CONVERT"
                    If args.Count > 0 Then Return SqlT.Parse(TypeText(ts, args(0)(0), args(0)(1)))
            End Select
        End If
        Return Nothing
    End Function

    ''' <summary>The type of higher precedence (CASE branches).</summary>
    Private Function Wider(a As SqlT, b As SqlT) As SqlT
        If a Is Nothing OrElse b Is Nothing Then Return If(a, b)
        If a.IsDate OrElse b.IsDate Then Return If(a.IsDate, a, b)
        If a.IsStr AndAlso b.IsStr Then Return New SqlT("varchar", If(a.P < 0 Or b.P < 0, -1, Math.Max(a.P, b.P)))
        If a.IsStr OrElse b.IsStr Then Return If(a.IsStr, b, a)
        If a.IsNum AndAlso b.IsNum AndAlso Not (a.IsInt AndAlso b.IsInt) Then Return Arith(a, b, "+")
        Return If(a.Name = "bigint" OrElse b.Name = "bigint", New SqlT("bigint"), a)
    End Function

    ''' <summary>Result type of a binary arithmetic expression, by SQL Server's precedence and precision rules.</summary>
    Private Function Arith(l As SqlT, r As SqlT, op As String) As SqlT
        If l Is Nothing OrElse r Is Nothing Then Return Nothing
        If op = "||" OrElse (op = "+" AndAlso l.IsStr AndAlso r.IsStr) Then Return New SqlT("varchar")
        If l.IsDate Then Return l
        If r.IsDate AndAlso op = "+" Then Return r
        If l.IsStr AndAlso r.IsNum Then Return Arith(r, r, op)
        If r.IsStr AndAlso l.IsNum Then Return Arith(l, l, op)
        If l.IsFloat OrElse r.IsFloat Then Return New SqlT("float")
        If Not (l.IsNum AndAlso r.IsNum) Then Return Nothing
        If (l.IsInt Or l.Name = "bit") AndAlso (r.IsInt Or r.Name = "bit") Then Return New SqlT(If(l.Name = "bigint" Or r.Name = "bigint", "bigint", "int"))
        If l.Name = "money" AndAlso r.Name = "money" AndAlso (op = "+" Or op = "-") Then Return l
        Dim a = l.DecPS(), c = r.DecPS()
        Dim p1 = a(0), s1 = a(1), p2 = c(0), s2 = c(1)
        Select Case op
            Case "*" : Return SqlT.Dec(p1 + p2 + 1, s1 + s2)
            Case "/"
                Dim s = Math.Max(6, s1 + p2 + 1)
                Return SqlT.Dec(p1 - s1 + s2 + s, s)
            Case "%" : Return SqlT.Dec(Math.Min(p1 - s1, p2 - s2) + Math.Max(s1, s2), Math.Max(s1, s2))
            Case Else
                Dim s = Math.Max(s1, s2)
                Return SqlT.Dec(Math.Max(p1 - s1, p2 - s2) + s + 1, s)
        End Select
    End Function

    ' ---------------- rewrites ----------------
    ''' <summary>Turns T-SQL "alias = expr" select items into "expr AS alias".</summary>
    Private Sub FixAliasEq(x As List(Of Tok))
        Dim items = SelectItems(x)
        If items Is Nothing Then Return
        For Each it In items.Where(Function(z) z.AliasEq).Reverse()
            Dim nameTok = x(it.S - 2)
            x.Insert(it.E, nameTok) : x.Insert(it.E, W("AS"))
            x.RemoveRange(it.S - 2, 2)
        Next
    End Sub

    Private Function LeftStart(ts As List(Of Tok), i As Integer) As Integer
        Dim j = i - 1
        If j < 0 Then Return 0
        If ts(j).IsOp(")") Then
            j = MatchBack(ts, j)
            If j > 0 AndAlso ts(j - 1).K = TK.Word AndAlso (Not Reserved.Contains(ts(j - 1).T) OrElse FuncKw.Contains(ts(j - 1).T.ToUpperInvariant())) Then j -= 1
            Return j
        End If
        If ts(j).Iz("END") Then
            Dim d = 0
            For k = j To 0 Step -1
                If ts(k).Iz("END") Then d += 1
                If ts(k).Iz("CASE") Then d -= 1 : If d = 0 Then Return k
            Next
        End If
        While j >= 2 AndAlso ts(j - 1).IsOp(".") AndAlso ts(j - 2).IsName
            j -= 2
        End While
        Return j
    End Function

    Private Function RightEnd(ts As List(Of Tok), a As Integer) As Integer
        If a >= ts.Count Then Return a
        Dim t = ts(a)
        If t.IsOp("(") Then Return Match(ts, a) + 1
        If t.IsOp("-") OrElse t.IsOp("+") Then Return RightEnd(ts, a + 1)
        If t.Iz("CASE") Then Return CaseEnd(ts, a) + 1
        If t.K = TK.Word AndAlso a + 1 < ts.Count AndAlso ts(a + 1).IsOp("(") AndAlso (Not Reserved.Contains(t.T) OrElse FuncKw.Contains(t.T.ToUpperInvariant())) Then Return Match(ts, a + 1) + 1
        Dim j = a + 1
        While t.IsName AndAlso j + 1 < ts.Count AndAlso ts(j).IsOp(".") AndAlso ts(j + 1).IsName
            j += 2
        End While
        Return j
    End Function

    ''' <summary>Implicit conversions around comparisons: dates normalised, quoted numbers unquoted,
    ''' string literals compared case-insensitively, string + string as concatenation.</summary>
    Private Sub FixCompares(ts As List(Of Tok))
        Dim i = 0
        While i < ts.Count
            Dim t = ts(i)
            Dim isCmp = t.K = TK.Op AndAlso {"=", "<>", "!=", "<", ">", "<=", ">=", "+"}.Contains(t.T)
            If Not (isCmp OrElse t.Iz("BETWEEN")) OrElse i = 0 Then i += 1 : Continue While
            Dim opI = If(t.Iz("BETWEEN") AndAlso ts(i - 1).Iz("NOT"), i - 1, i)
            If opI = 0 OrElse ts(opI - 1).K = TK.Op AndAlso Not ts(opI - 1).IsOp(")") Then i += 1 : Continue While
            Dim la = LeftStart(ts, opI)
            Dim sc = Outer
            Dim lt = Infer(ts, la, opI, sc)
            Dim rb = RightEnd(ts, i + 1)
            Dim rt = Infer(ts, i + 1, rb, sc)
            If t.T = "+" Then
                If (lt IsNot Nothing AndAlso lt.IsStr AndAlso (rt Is Nothing OrElse rt.IsStr)) OrElse (rt IsNot Nothing AndAlso rt.IsStr AndAlso (lt Is Nothing OrElse lt.IsStr)) Then ts(i) = P("||")
                i += 1 : Continue While
            End If
            Dim added = Coerce(ts, i + 1, rb, lt, rt)
            If t.Iz("BETWEEN") Then
                Dim andI = rb + added
                If andI < ts.Count AndAlso ts(andI).Iz("AND") Then
                    Dim r2 = RightEnd(ts, andI + 1)
                    Coerce(ts, andI + 1, r2, lt, Infer(ts, andI + 1, r2, sc))
                End If
            End If
            i += Coerce(ts, la, opI, rt, lt) + 1
        End While
    End Sub

    ''' <summary>Adjusts operand ts[a,b) of type self for comparison with a value of type other; returns tokens inserted.</summary>
    Private Function Coerce(ts As List(Of Tok), a As Integer, b As Integer, other As SqlT, self As SqlT) As Integer
        If b <= a Then Return 0
        If other IsNot Nothing AndAlso other.IsDate AndAlso Not (self IsNot Nothing AndAlso self.IsDate) Then
            ts.Insert(b, P(")")) : ts.Insert(a, P("(")) : ts.Insert(a, W("tds_dt"))
            Return 3
        End If
        Dim d As Decimal
        If other IsNot Nothing AndAlso other.IsNum AndAlso b - a = 1 AndAlso ts(a).K = TK.Str AndAlso Decimal.TryParse(ts(a).T.Trim(), NumberStyles.Float, Inv, d) Then
            ts(a) = New Tok(TK.Num, d.ToString(Inv))
            Return 0
        End If
        If other IsNot Nothing AndAlso other.IsNum AndAlso self IsNot Nothing AndAlso self.IsStr Then
            ts.Insert(b, P(")")) : ts.Insert(a, P("(")) : ts.Insert(a, W("tds_num"))
            Return 3
        End If
        If (other Is Nothing OrElse other.IsStr) AndAlso b - a = 1 AndAlso (ts(a).K = TK.Str OrElse ts(a).IsVar) Then
            If b < ts.Count AndAlso ts(b).Iz("COLLATE") Then Return 0
            ts.Insert(b, W("SQLSRV")) : ts.Insert(b, W("COLLATE"))
            Return 2
        End If
        Return 0
    End Function

    ''' <summary>TOP n → LIMIT n at the end of that SELECT; TOP (100) PERCENT is dropped.</summary>
    Private Sub FixTop(ts As List(Of Tok))
        For i = ts.Count - 1 To 0 Step -1
            If Not ts(i).Iz("SELECT") Then Continue For
            Dim j = i + 1
            If j < ts.Count AndAlso ts(j).Iz("DISTINCT", "ALL") Then j += 1
            If Not (j < ts.Count AndAlso ts(j).Iz("TOP")) Then Continue For
            Dim k = j + 1
            Dim value As List(Of Tok)
            If ts(k).IsOp("(") Then
                Dim m = Match(ts, k)
                value = ts.GetRange(k, m - k + 1) : k = m + 1
            Else
                value = ts.GetRange(k, 1) : k += 1
            End If
            Dim pct = k < ts.Count AndAlso ts(k).Iz("PERCENT")
            If pct Then k += 1
            ' WITH TIES is removed and never reproduced, whereas SQL Server also returns the rows
            ' that tie with the last row kept by TOP.
            If k + 1 < ts.Count AndAlso ts(k).Iz("WITH") AndAlso ts(k + 1).Iz("TIES") Then k += 2
            ts.RemoveRange(j, k - j)
            ' Any TOP ... PERCENT is removed with no LIMIT put in its place, so every row comes
            ' back, whereas SQL Server returns only that percentage of the rows.
            If pct Then Continue For
            Dim d = 0, e = i
            While e < ts.Count
                If ts(e).IsOp("(") Then d += 1
                If ts(e).IsOp(")") Then d -= 1 : If d < 0 Then Exit While
                e += 1
            End While
            ts.InsertRange(e, {W("LIMIT")}.Concat(value))
        Next
    End Sub

    ''' <summary>Function renames, CAST/CONVERT/DATEADD..., @@ variables, table hints.</summary>
    Function Rw(ts As List(Of Tok), a As Integer, b As Integer) As List(Of Tok)
        Dim o As New List(Of Tok), i = a
        While i < b
            Dim t = ts(i)
            Dim nx = If(i + 1 < b, ts(i + 1), Nothing)
            If t.K = TK.Word AndAlso nx IsNot Nothing AndAlso nx.IsOp("(") Then
                Dim m = Match(ts, i + 1)
                Dim u = t.T.ToUpperInvariant()
                If u = "CAST" Then
                    Dim asI = m - 1
                    While asI > i + 2 AndAlso Not ts(asI).Iz("AS") : asI -= 1 : End While
                    o.Add(W("tds_cast")) : o.Add(P("(")) : o.AddRange(Rw(ts, i + 2, asI)) : o.Add(P(","))
                    o.Add(New Tok(TK.Str, TypeText(ts, asI + 1, m))) : o.Add(P(")"))
                    i = m + 1 : Continue While
                End If
                If u = "CONVERT" OrElse u = "TRY_CONVERT" Then
                    Dim args = Split(ts, i + 2, m)
                    o.AddRange({W("tds_cast"), P("(")}) : o.AddRange(Rw(ts, args(1)(0), args(1)(1)))
                    o.AddRange({P(","), New Tok(TK.Str, TypeText(ts, args(0)(0), args(0)(1)))})
                    If args.Count > 2 Then o.Add(P(",")) : o.AddRange(Rw(ts, args(2)(0), args(2)(1)))
                    o.Add(P(")"))
                    i = m + 1 : Continue While
                End If
                If Rename.ContainsKey(u) Then o.Add(W(Rename(u))) : i += 1 : Continue While
            End If
            ' Table hints in WITH (...) are discarded, so locking and index hints that SQL Server
            ' would honour have no effect here.
            If t.Iz("WITH") AndAlso nx IsNot Nothing AndAlso nx.IsOp("(") Then i = Match(ts, i + 1) + 1 : Continue While
            ' Query hints in OPTION (...) are discarded likewise, whereas SQL Server applies them
            ' when it plans the query.
            If t.Iz("OPTION") AndAlso nx IsNot Nothing AndAlso nx.IsOp("(") Then i = Match(ts, i + 1) + 1 : Continue While
            ' Whatever collation name follows COLLATE is swapped for SQLSRV, so the rules of the
            ' named collation are not applied as they would be in SQL Server.
            If t.Iz("COLLATE") AndAlso nx IsNot Nothing Then o.Add(t) : o.Add(W("SQLSRV")) : i += 2 : Continue While
            If t.K = TK.Word AndAlso t.T.StartsWith("@@") Then
                Select Case t.T.ToUpperInvariant()
                    ' @@IDENTITY and, through Rename, SCOPE_IDENTITY both become
                    ' last_insert_rowid, so the scope difference SQL Server keeps between them is
                    ' lost: there, an identity value generated by a trigger changes @@IDENTITY but
                    ' not SCOPE_IDENTITY.
                    Case "@@IDENTITY" : o.AddRange({W("last_insert_rowid"), P("("), P(")")})
                    ' SQLite's changes() counts only the rows altered by the last INSERT, UPDATE
                    ' or DELETE, while SQL Server's @@ROWCOUNT also reflects the rows returned by
                    ' a SELECT.
                    Case "@@ROWCOUNT" : o.AddRange({W("changes"), P("("), P(")")})
                    ' @@VERSION and @@SERVERNAME yield fixed text here, not values reported by a
                    ' running server.
                    Case "@@VERSION" : o.Add(New Tok(TK.Str, "Microsoft SQL Server 2019 (stand-in on SQLite)"))
                    Case "@@SERVERNAME" : o.Add(New Tok(TK.Str, "SQLSTANDIN"))
                    ' @@SPID is always 51, whereas SQL Server gives each session its own id.
                    Case "@@SPID" : o.Add(New Tok(TK.Num, "51"))
                    ' Every other @@ variable, such as @@ERROR or @@TRANCOUNT, reads as 0, unlike
                    ' SQL Server, which keeps their real values.
                    Case Else : o.Add(New Tok(TK.Num, "0"))
                End Select
                i += 1 : Continue While
            End If
            If t.IsOp("!<") Then t = P(">=")
            If t.IsOp("!>") Then t = P("<=")
            o.Add(t) : i += 1
        End While
        Return o
    End Function

    ' ---------------- nested joins ----------------
    ''' <summary>"a JOIN b JOIN c ON x ON y" → "a JOIN (b JOIN c ON x) ON y": an ON closes the nearest open JOIN, and a JOIN whose
    ''' table is followed by other joins before its own ON gets that stretch in parentheses (SQLite needs them).</summary>
    Private Sub FixJoins(ts As List(Of Tok))
        For f = ts.Count - 1 To 0 Step -1
            If Not ts(f).Iz("FROM") Then Continue For
            Dim open As New Stack(Of Integer), marks As New List(Of Integer()), joins As New List(Of Integer), d = 0
            For i = f + 1 To ts.Count - 1
                If ts(i).IsOp("(") Then d += 1
                If ts(i).IsOp(")") Then d -= 1
                If d < 0 OrElse (d = 0 AndAlso (ts(i).Iz("WHERE", "GROUP", "ORDER", "HAVING", "UNION", "LIMIT") OrElse ts(i).IsOp(";"))) Then Exit For
                If d = 0 AndAlso ts(i).Iz("JOIN") AndAlso Not ts(i - 1).Iz("CROSS") Then open.Push(i + 1) : joins.Add(i)
                If d = 0 AndAlso ts(i).Iz("ON") AndAlso open.Count > 0 Then
                    Dim p = open.Pop(), onI = i
                    If joins.Any(Function(j) j > p AndAlso j < onI) Then marks.Add({p, onI})
                End If
            Next
            For Each m In marks.SelectMany(Function(x) {({x(0), 0}), ({x(1), 1})}).OrderByDescending(Function(x) x(0))
                ts.Insert(m(0), P(If(m(1) = 0, "(", ")")))
            Next
        Next
    End Sub
End Class
