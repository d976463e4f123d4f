' Stand-in for Microsoft SQL Server (TDS endpoint on SQLite): SQL Server types, value conversions, SQLite functions.

Public Class SqlError
    Inherits Exception
    Public Number As Integer
    Sub New(n As Integer, msg As String)
        MyBase.New(msg) : Number = n
    End Sub
End Class

''' <summary>A SQL Server type: base name (int, decimal, varchar, ...), precision/scale or length (-1 = max), name as written.</summary>
Public Class SqlT
    Public Name As String, P As Integer, S As Integer, Orig As String

    Sub New(name As String, Optional p As Integer = 0, Optional s As Integer = 0)
        Me.Name = name : Me.P = p : Me.S = s : Orig = name
    End Sub

    Function IsInt() As Boolean
        Return {"int", "smallint", "tinyint", "bigint"}.Contains(Name)
    End Function
    Function IsDec() As Boolean
        Return Name = "decimal" OrElse Name = "money"
    End Function
    Function IsFloat() As Boolean
        Return Name = "float" OrElse Name = "real"
    End Function
    Function IsNum() As Boolean
        Return IsInt OrElse IsDec OrElse IsFloat OrElse Name = "bit"
    End Function
    Function IsDate() As Boolean
        Return Name = "datetime"
    End Function
    Function IsStr() As Boolean
        Return Name.EndsWith("char")
    End Function
    Function IsBin() As Boolean
        Return Name = "varbinary"
    End Function

    ''' <summary>Precision and scale as used in decimal arithmetic (integers count as decimal(p,0)).</summary>
    Function DecPS() As Integer()
        Select Case Name
            Case "tinyint" : Return {3, 0}
            Case "smallint" : Return {5, 0}
            Case "int", "bit" : Return {10, 0}
            Case "bigint" : Return {19, 0}
            Case Else : Return {If(P = 0, 38, P), Math.Max(S, 0)}
        End Select
    End Function

    ''' <summary>Column type for the SQLite DDL: the SQL Server type itself, so it can be read back (max is written as -1).</summary>
    Function Ddl() As String
        If Name = "decimal" Then Return $"DECIMAL({P},{S})"
        Return Orig.ToUpperInvariant() & If((IsStr OrElse IsBin) AndAlso P <> 0, $"({P})", "")
    End Function

    Shared ReadOnly Syn As New Dictionary(Of String, String) From {
        {"integer", "int"}, {"numeric", "decimal"}, {"dec", "decimal"}, {"smallmoney", "money"}, {"double", "float"},
        {"datetime2", "datetime"}, {"smalldatetime", "datetime"}, {"datetimeoffset", "datetime"}, {"date", "datetime"},
        {"text", "varchar"}, {"ntext", "nvarchar"}, {"sysname", "nvarchar"}, {"uniqueidentifier", "varchar"}, {"xml", "nvarchar"},
        {"time", "varchar"}, {"image", "varbinary"}, {"binary", "varbinary"}, {"timestamp", "varbinary"}, {"rowversion", "varbinary"}}

    ''' <summary>Parses a type as written ("decimal(18, 5)", "[int]", "varchar (max)"); Nothing for unknown names.</summary>
    Shared Function Parse(text As String) As SqlT
        If String.IsNullOrWhiteSpace(text) Then Return Nothing
        Dim t = text.Replace("[", "").Replace("]", "").Replace("""", "").Trim().ToLowerInvariant()
        Dim k = t.IndexOf("("c)
        Dim nm = If(k >= 0, t.Substring(0, k), t).Trim().Split(" "c)(0)
        Dim a = If(k >= 0, t.Substring(k + 1).TrimEnd(")"c, " "c), "").Split(","c).Select(Function(x) x.Trim()).ToArray()
        Dim r As New SqlT(If(Syn.ContainsKey(nm), Syn(nm), nm)) With {.Orig = If(nm = "integer", "int", If(nm = "numeric" Or nm = "dec", "decimal", nm))}
        Select Case r.Name
            Case "int", "smallint", "tinyint", "bigint", "bit", "float", "real", "datetime"
            Case "decimal" : r.P = If(a(0) = "", 18, CInt(Val(a(0)))) : r.S = If(a.Length > 1, CInt(Val(a(1))), 0)
            Case "money" : r.P = 19 : r.S = 4
            Case "varchar", "char", "nvarchar", "nchar", "varbinary"
                r.P = If(a(0) = "max" OrElse (a(0) = "" AndAlso (nm.Contains("text") Or nm = "image" Or nm = "xml")), -1, CInt(Val(a(0))))
            Case Else : Return Nothing
        End Select
        If r.Name = "float" AndAlso a(0) <> "" AndAlso Val(a(0)) <= 24 Then r.Name = "real"
        Return r
    End Function

    Shared Function Dec(p As Integer, s As Integer) As SqlT
        p = Math.Max(p, 1)
        If p > 38 Then s = Math.Max(Math.Min(s, 6), s - (p - 38)) : p = 38
        Return New SqlT("decimal", p, Math.Max(0, Math.Min(s, p)))
    End Function
End Class

''' <summary>Value conversions shared by the engine, the wire encoder and the SQLite functions.</summary>
Public Module Conv
    Public Ansi As Encoding
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly Es As CultureInfo = CultureInfo.GetCultureInfo("es-MX")
    Private ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss.FFF",
        "yyyyMMdd HH:mm", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "dd/MM/yyyy", "d/M/yyyy", "d/M/yyyy H:mm:ss", "d/M/yyyy H:mm", "dd/MM/yyyy hh:mm:ss tt",
        "d/M/yyyy h:mm:ss tt", "dd-MM-yyyy", "dd.MM.yyyy", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "MM/dd/yyyy", "HH:mm:ss", "HH:mm"}

    Sub Init()
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Ansi = Encoding.GetEncoding(1252)
    End Sub

    Function DtText(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    ''' <summary>Reads a date the way SQL Server converts strings to datetime (day first for d/m/y; '' is 1900-01-01).</summary>
    Function TryDate(v As Object, ByRef d As DateTime) As Boolean
        If TypeOf v Is Long OrElse TypeOf v Is Double Then v = CDbl(v).ToString("0", Inv)
        If TypeOf v IsNot String Then Return False
        Dim s = CStr(v).Trim()
        If s = "" Then d = New DateTime(1900, 1, 1) : Return True
        If DateTime.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return True
        s = s.Replace("p. m.", "PM").Replace("a. m.", "AM").Replace("p.m.", "PM").Replace("a.m.", "AM")
        Return DateTime.TryParse(s, Es, DateTimeStyles.AllowWhiteSpaces, d) OrElse DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d)
    End Function

    Function ToDate(v As Object) As DateTime
        Dim d As DateTime
        If TryDate(v, d) Then Return d
        Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
    End Function

    Function ToDec(v As Object) As Decimal
        If TypeOf v Is Double Then Return CDec(CDbl(v))   ' 15 significant digits: drops binary noise
        If TypeOf v IsNot String Then Return Convert.ToDecimal(v, Inv)
        Dim d As Decimal, s = CStr(v).Trim()
        If s = "" Then Return 0D
        If Decimal.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
        Throw New SqlError(8114, "Error converting data type varchar to numeric.")
    End Function

    Function ToLong(v As Object) As Long
        If TypeOf v Is Double OrElse TypeOf v Is Decimal Then Return CLng(Math.Truncate(CDec(v)))
        If TypeOf v IsNot String Then Return Convert.ToInt64(v, Inv)
        Dim s = CStr(v).Trim(), l As Long
        If s = "" Then Return 0
        If Long.TryParse(s, NumberStyles.Integer, Inv, l) Then Return l
        Throw New SqlError(245, "Conversion failed when converting the varchar value '" & s & "' to data type int.")
    End Function

    Function ToStr(v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("0.###############", Inv)
        If TypeOf v Is Byte() Then Return Ansi.GetString(CType(v, Byte()))
        Return Convert.ToString(v, Inv)
    End Function

    ''' <summary>Number from text, as SQL Server's implicit varchar-to-number conversion (integer when integral).</summary>
    Function NumOf(s As String) As Object
        Dim d = ToDec(s)
        Return If(d = Math.Truncate(d) AndAlso Math.Abs(d) < Long.MaxValue, CObj(CLng(d)), CDbl(d))
    End Function

    ''' <summary>Converts a value to the SQLite storage form of a SQL Server type (CAST/CONVERT, parameters, SELECT INTO).</summary>
    Function ToType(v As Object, t As SqlT, Optional style As Integer = 0) As Object
        If IsNull(v) OrElse t Is Nothing Then Return v
        ' A string with a decimal point, such as '1.5', is truncated here to 1, whereas SQL
        ' Server's CAST of that varchar to int fails with error 245.
        If t.IsInt Then Return If(TypeOf v Is String AndAlso CStr(v).Contains("."), CLng(Math.Truncate(ToDec(v))), ToLong(v))
        If t.Name = "bit" Then Return If(TypeOf v Is String AndAlso CStr(v).Trim().ToLowerInvariant() = "true", 1L, If(TypeOf v Is String AndAlso CStr(v).Trim().ToLowerInvariant() = "false", 0L, If(ToDec(v) <> 0, 1L, 0L)))
        ' Decimal and money results are stored as Double, so values past about 15 significant
        ' digits lose precision, unlike SQL Server's decimal, which keeps up to 38 digits exactly.
        If t.IsDec Then Return CDbl(Math.Round(ToDec(v), t.DecPS()(1), MidpointRounding.AwayFromZero))
        If t.IsFloat Then Return CDbl(ToDec(v))
        If t.IsDate Then Return DtText(If(t.Orig = "date", ToDate(v).Date, ToDate(v)))
        If t.IsBin Then Return If(TypeOf v Is Byte(), v, Ansi.GetBytes(ToStr(v)))
        Dim s = ToStr(v), d As DateTime
        If style <> 0 AndAlso s.Length >= 19 AndAlso s(4) = "-"c AndAlso TryDate(s, d) Then
            ' Only styles 103, 3, 112, 101 and 108 get their own layout here, and any other
            ' nonzero style gives yyyy-MM-dd HH:mm:ss, whereas SQL Server gives each style its own
            ' layout (104, for instance, gives dd.mm.yyyy).
            Dim f = If(style = 103, "dd/MM/yyyy", If(style = 3, "dd/MM/yy", If(style = 112, "yyyyMMdd", If(style = 101, "MM/dd/yyyy", If(style = 108, "HH:mm:ss", "yyyy-MM-dd HH:mm:ss")))))
            s = d.ToString(f, Inv)
        End If
        Return If(t.P > 0 AndAlso s.Length > t.P, s.Substring(0, t.P), s)
    End Function

    ''' <summary>Registers the collation (case- and trailing-space-insensitive) and the T-SQL functions on a connection.</summary>
    Sub Register(c As SqliteConnection, eng As Engine)
        Dim ci = Inv.CompareInfo
        c.CreateCollation("SQLSRV", Function(a As String, b As String) ci.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), CompareOptions.IgnoreCase))
        c.CreateFunction("tds_dt", Function(v As Object) If(IsNull(v), Nothing, CObj(DtText(ToDate(v)))), True)
        c.CreateFunction("tds_num", Function(v As Object) If(TypeOf v Is String, NumOf(CStr(v)), v), True)
        c.CreateFunction("tds_len", Function(v As Object) If(IsNull(v), Nothing, CObj(CLng(ToStr(v).TrimEnd(" "c).Length))), True)
        ' A negative length gives an empty string here and in tds_right, because Lft clamps it to
        ' 0, whereas SQL Server's LEFT and RIGHT raise an invalid length error.
        c.CreateFunction("tds_left", Function(v As Object, n As Object) If(IsNull(v) Or IsNull(n), Nothing, CObj(Lft(ToStr(v), ToLong(n)))), True)
        c.CreateFunction("tds_right", Function(v As Object, n As Object)
                                          If IsNull(v) Or IsNull(n) Then Return Nothing
                                          Dim s = ToStr(v)
                                          Return s.Substring(s.Length - Lft(s, ToLong(n)).Length)
                                      End Function, True)
        ' A start position past the end of the searched string makes IndexOf throw here, whereas
        ' SQL Server's CHARINDEX returns 0.
        c.CreateFunction("tds_charindex", Function(a As Object()) If(IsNull(a(0)) Or IsNull(a(1)), Nothing,
            CObj(CLng(ToStr(a(1)).IndexOf(ToStr(a(0)), Math.Max(0, If(a.Length > 2, CInt(ToLong(a(2))) - 1, 0)), StringComparison.OrdinalIgnoreCase) + 1))), True)
        c.CreateFunction("getdate", Function() DtText(DateTime.Now), False)
        c.CreateFunction("year", Function(v As Object) If(IsNull(v), Nothing, CObj(CLng(ToDate(v).Year))), True)
        c.CreateFunction("month", Function(v As Object) If(IsNull(v), Nothing, CObj(CLng(ToDate(v).Month))), True)
        c.CreateFunction("day", Function(v As Object) If(IsNull(v), Nothing, CObj(CLng(ToDate(v).Day))), True)
        c.CreateFunction("tds_cast", Function(a As Object()) ToType(a(0), SqlT.Parse(CStr(a(1))), If(a.Length > 2 AndAlso Not IsNull(a(2)), CInt(ToLong(a(2))), 0)), True)
        c.CreateFunction("db_name", Function() eng.Catalog, False)
        c.CreateFunction("tds_typename", Function(v As String) If(SqlT.Parse(v)?.Orig, v), True)
        c.CreateFunction("tds_typelen", Function(v As String)
                                            Dim t = SqlT.Parse(v)
                                            Return If(t IsNot Nothing AndAlso (t.IsStr Or t.IsBin), CObj(CLng(t.P)), Nothing)
                                        End Function, True)
    End Sub

    Function Lft(s As String, n As Long) As String
        Return s.Substring(0, CInt(Math.Max(0, Math.Min(n, s.Length))))
    End Function
End Module
