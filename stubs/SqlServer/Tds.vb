' Stand-in for Microsoft SQL Server (TDS endpoint on SQLite): TDS 7.4 wire protocol, one session per client connection.

''' <summary>Builds one response message (a sequence of tokens); TdsSession sends it as packets of type 4.</summary>
Public Class TdsWriter
    Inherits BinaryWriter
    Public LastDone As Long = -1

    Sub New()
        MyBase.New(New MemoryStream(), Encoding.Unicode)
    End Sub
    ReadOnly Property Ms As MemoryStream
        Get
            Return CType(BaseStream, MemoryStream)
        End Get
    End Property
    Sub B(v As Integer)
        Write(CByte(v And &HFF))
    End Sub
    Sub U16(v As Integer)
        Write(CUShort(v And &HFFFF))
    End Sub
    Sub BStr(s As String)   ' B_VARCHAR
        B(s.Length) : Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>Writes a token whose body is preceded by its 2-byte length.</summary>
    Sub Sized(token As Integer, body As Action(Of TdsWriter))
        Dim w As New TdsWriter()
        body(w)
        B(token) : U16(CInt(w.Ms.Length)) : Write(w.Ms.ToArray())
    End Sub

    ''' <summary>DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF). DONE_MORE is set here and cleared on the last one by EndMore.</summary>
    Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        LastDone = Ms.Length
        B(token) : U16(status Or 1) : U16(curCmd) : Write(count)
    End Sub

    Sub EndMore()
        If LastDone < 0 Then Done(&HFD, 0, 0, 0)
        Ms.GetBuffer()(CInt(LastDone) + 1) = CByte(Ms.GetBuffer()(CInt(LastDone) + 1) And &HFE)
    End Sub

    ''' <summary>ERROR (0xAA) or INFO (0xAB) token.</summary>
    Sub Err(number As Integer, msg As String, Optional cls As Integer = 16, Optional token As Integer = &HAA)
        Sized(token, Sub(w)
                         w.Write(number) : w.B(1) : w.B(cls) : w.U16(msg.Length) : w.Write(Encoding.Unicode.GetBytes(msg))
                         ' Server name, procedure name and line number are fixed here
                         ' ("SQLSTANDIN", empty, 1), and the state written above is always 1. SQL
                         ' Server reports its own name, the failing procedure and line, and a
                         ' state that varies by error.
                         w.BStr("SQLSTANDIN") : w.BStr("") : w.Write(1)
                     End Sub)
    End Sub

    Sub EnvChange(type As Integer, newV As String, oldV As String)
        Sized(&HE3, Sub(w)
                        w.B(type) : w.BStr(newV) : w.BStr(oldV)
                    End Sub)
    End Sub

    ' ---------------- result sets ----------------
    ''' <summary>COLMETADATA: ints as INTN, bit as BITN, decimal/money as DECIMALN(p,s), float as FLTN, dates as DATETIMN,
    ''' binary as varbinary(max), strings as NVARCHAR(4000) or nvarchar(max) (max(i) = True).</summary>
    Sub ColMeta(cols As List(Of Col), max As Boolean())
        B(&H81) : U16(cols.Count)
        For i = 0 To cols.Count - 1
            Dim t = cols(i).T
            Write(0) : U16(&H9)   ' user type; flags: nullable, updatable unknown
            If t.IsInt Then
                B(&H26) : B(IntLen(t))
            ElseIf t.Name = "bit" Then
                B(&H68) : B(1)
            ElseIf t.IsDec Then
                ' The length is always 17 bytes whatever the precision. SQL Server uses 5, 9, 13
                ' or 17 bytes for precisions up to 9, 19, 28 and 38.
                B(&H6A) : B(17) : B(Math.Min(38, Math.Max(1, t.DecPS()(0)))) : B(t.DecPS()(1))
            ElseIf t.IsFloat Then
                B(&H6D) : B(If(t.Name = "real", 4, 8))
            ElseIf t.IsDate Then
                B(&H6F) : B(8)
            ElseIf t.IsBin Then
                B(&HA5) : U16(&HFFFF)
            Else
                B(&HE7) : U16(If(max(i), &HFFFF, 8000)) : Write(TdsSession.Collation)
            End If
            BStr(cols(i).Name)
        Next
    End Sub

    Private Shared Function IntLen(t As SqlT) As Integer
        Return If(t.Name = "tinyint", 1, If(t.Name = "smallint", 2, If(t.Name = "bigint", 8, 4)))
    End Function

    Private Sub Plp(data As Byte())
        Write(CLng(data.Length))
        If data.Length > 0 Then Write(data.Length) : Write(data)
        Write(0)
    End Sub

    ''' <summary>ROW token; values are SQLite values converted to the column's type.</summary>
    Sub Row(cols As List(Of Col), max As Boolean(), vals As Object())
        B(&HD1)
        For i = 0 To cols.Count - 1
            Dim t = cols(i).T, v = vals(i), d As DateTime
            If IsNull(v) Then
                If t.IsBin OrElse (t.IsStr AndAlso max(i)) Then Write(-1L) Else If t.IsStr Then U16(&HFFFF) Else B(0)
            ElseIf t.IsInt Then
                B(IntLen(t)) : Write(BitConverter.GetBytes(ToLong(v)), 0, IntLen(t))
            ElseIf t.Name = "bit" Then
                B(1) : B(If(ToDec(v) <> 0, 1, 0))
            ElseIf t.IsDec Then   ' sign byte + 16-byte little-endian magnitude at the column's scale
                Dim s = t.DecPS()(1), x = Math.Round(ToDec(v), s, MidpointRounding.AwayFromZero)
                Dim mag = Numerics.BigInteger.Parse(Math.Abs(x).ToString("F" & s, Inv).Replace(".", ""), Inv).ToByteArray()
                Array.Resize(mag, 16)
                B(17) : B(If(x < 0, 0, 1)) : Write(mag)
            ElseIf t.IsFloat Then
                Dim f = If(TypeOf v Is Double, CDbl(v), CDbl(ToDec(v)))
                If t.Name = "real" Then B(4) : Write(CSng(f)) Else B(8) : Write(f)
            ElseIf t.IsDate Then   ' days since 1900-01-01, then 1/300 s since midnight
                If Not TryDate(v, d) Then B(0) : Continue For
                B(8) : Write((d.Date - New DateTime(1900, 1, 1)).Days) : Write(CInt(Math.Min(25919999, Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))))
            ElseIf t.IsBin Then
                Plp(If(TypeOf v Is Byte(), CType(v, Byte()), Ansi.GetBytes(ToStr(v))))
            ElseIf max(i) Then
                Plp(Encoding.Unicode.GetBytes(ToStr(v)))
            Else
                Dim data = Encoding.Unicode.GetBytes(ToStr(v))
                U16(data.Length) : Write(data)
            End If
        Next
    End Sub
End Class

Public Class TdsSession
    Private ReadOnly Sock As Net.Sockets.Socket, St As Net.Sockets.NetworkStream, Eng As Engine
    Private PacketSize As Integer = 4096
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}   ' LCID 1033, CI_AS, sort 52 (Latin1, cp1252)

    Sub New(s As Net.Sockets.Socket, catalogs As Catalogs)
        Sock = s : St = New Net.Sockets.NetworkStream(s, True) : Eng = New Engine(catalogs)
    End Sub

    Sub Run()
        Try
            Do
                Dim typ As Integer
                Dim msg = ReadMessage(typ)
                If msg Is Nothing Then Exit Do
                Dim w As New TdsWriter()
                Eng.Out = w
                Select Case typ
                    Case &H12 : Prelogin(w)
                    Case &H10 : Login(msg, w)
                    Case 1 : Eng.RunBatch(Encoding.Unicode.GetString(msg, SkipHeaders(msg), msg.Length - SkipHeaders(msg)), Nothing, False)
                    Case 3 : Rpc(msg)
                    Case 6 : w.Done(&HFD, &H20, 0, 0)   ' ATTENTION acknowledged (DONE_ATTN)
                    Case 14 : TransMgr(msg, w)
                    Case Else : w.Err(4002, "The incoming tabular data stream (TDS) protocol stream is incorrect.") : w.Done(&HFD, 2, 0, 0)
                End Select
                If typ <> &H12 Then w.EndMore()
                Send(w.Ms.ToArray())
            Loop
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is Net.Sockets.SocketException
        Catch ex As Exception
            Console.Error.WriteLine("session error: " & ex.ToString())
        Finally
            Eng.Close()
            Sock.Close()
        End Try
    End Sub

    Private Function ReadFully(buf As Byte(), n As Integer) As Boolean
        Dim got = 0
        While got < n
            Dim k = St.Read(buf, got, n - got)
            If k <= 0 Then Return False
            got += k
        End While
        Return True
    End Function

    ''' <summary>Reads packets until the one marked end-of-message; returns the reassembled payload (Nothing at end of stream).</summary>
    Private Function ReadMessage(ByRef typ As Integer) As Byte()
        Dim all As New MemoryStream(), hdr(7) As Byte
        Do
            If Not ReadFully(hdr, 8) Then Return Nothing
            typ = hdr(0)
            Dim body((CInt(hdr(2)) << 8 Or hdr(3)) - 9) As Byte
            If Not ReadFully(body, body.Length) Then Return Nothing
            all.Write(body, 0, body.Length)
            If (hdr(1) And 1) <> 0 Then Return all.ToArray()
        Loop
    End Function

    Private Sub Send(data As Byte())
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos)
            Dim pk(n + 7) As Byte
            ' The SPID bytes (4 and 5) stay zero and the window byte is zero. SQL Server puts the
            ' session's process id in the SPID bytes.
            pk(0) = 4 : pk(1) = If(pos + n >= data.Length, 1, 0) : pk(2) = CByte((n + 8) >> 8) : pk(3) = CByte((n + 8) And &HFF) : pk(6) = CByte(id And &HFF)
            Array.Copy(data, pos, pk, 8, n)
            St.Write(pk, 0, pk.Length)
            pos += n : id += 1
        Loop While pos < data.Length
    End Sub

    ''' <summary>PRELOGIN answer: VERSION, ENCRYPTION = NOT_SUP (no TLS at all), INSTOPT, THREADID, MARS off.</summary>
    Private Sub Prelogin(w As TdsWriter)
        Dim sizes = {6, 1, 1, 4, 1}, off = 26
        For k = 0 To 4
            w.B(k) : w.B(0) : w.B(off) : w.B(0) : w.B(sizes(k)) : off += sizes(k)
        Next
        ' Always reports a fixed version and MARS off, whatever the client asked. SQL Server
        ' reports its own build and grants MARS when it is requested.
        w.B(&HFF) : w.Write(New Byte() {15, 0, 7, &HD0, 0, 0, 2, 0, 0, 0, 0, 0, 0})
    End Sub

    ''' <summary>LOGIN7: any user and password; the Initial Catalog is opened (created from its script when new).</summary>
    Private Sub Login(m As Byte(), w As TdsWriter)
        Dim reqSize = BitConverter.ToInt32(m, 8), cch = BitConverter.ToUInt16(m, 70)
        ' With no Initial Catalog the session opens master. SQL Server uses the login's default
        ' database instead.
        Dim db = If(cch = 0, "master", Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, 68), cch * 2))
        Try
            Eng.Use(db)
        Catch ex As SqlError
            w.Err(4060, "Cannot open database """ & db & """ requested by the login. The login failed. " & ex.Message, 11) : w.Done(&HFD, 2, 0, 0)
            Return
        End Try
        If reqSize >= 512 AndAlso reqSize <= 32767 Then PacketSize = reqSize
        w.EnvChange(1, db, "master")
        w.Sized(&HE3, Sub(x)
                          x.B(7) : x.B(5) : x.Write(Collation) : x.B(0)
                      End Sub)
        w.EnvChange(2, "us_english", "")
        w.EnvChange(4, PacketSize.ToString(), "4096")
        w.Sized(&HAD, Sub(x)   ' LOGINACK: SQL interface, TDS 7.4, program name, version 15.0.2000
                          x.B(1) : x.Write(New Byte() {&H74, 0, 0, 4}) : x.BStr("Microsoft SQL Server") : x.Write(New Byte() {15, 0, 7, &HD0})
                      End Sub)
        w.Done(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>Offset of the payload after the ALL_HEADERS block of a batch, RPC or transaction manager request.</summary>
    Private Shared Function SkipHeaders(m As Byte()) As Integer
        Dim total = If(m.Length >= 4, BitConverter.ToInt32(m, 0), 0)
        Return If(total >= 4 AndAlso total <= m.Length, total, 0)
    End Function

    ''' <summary>Transaction manager: BEGIN (5), COMMIT (7), ROLLBACK (8) map to SQLite; others are answered with DONE.</summary>
    Private Sub TransMgr(m As Byte(), w As TdsWriter)
        Dim req = BitConverter.ToUInt16(m, SkipHeaders(m))
        If req >= 5 AndAlso req <= 8 AndAlso req <> 6 Then
            Eng.TryExec(If(req = 5, "BEGIN", If(req = 7, "COMMIT", "ROLLBACK")))
            w.Sized(&HE3, Sub(x)
                              x.B(If(req = 5, 8, If(req = 7, 9, 10)))
                              ' Every BEGIN hands out transaction descriptor 1. SQL Server gives
                              ' each transaction its own descriptor.
                              If req = 5 Then x.B(8) : x.Write(1L) : x.B(0) Else x.B(0) : x.B(8) : x.Write(1L)
                          End Sub)
        End If
        w.Done(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>RPC requests: sp_executesql (proc id 10) or a procedure by name, with typed parameters.</summary>
    Private Sub Rpc(m As Byte())
        Dim r As New TdsReader(m, SkipHeaders(m))
        While r.Pos < m.Length
            Dim nlen = r.ReadUInt16()
            ' Of the well-known procedure ids, only 10 is recognized and every other id becomes
            ' "?". SQL Server also serves the cursor and prepare/execute ids this way.
            Dim name = If(nlen = &HFFFF, If(r.ReadUInt16() = 10, "sp_executesql", "?"), r.Uni(nlen))
            r.ReadUInt16()   ' option flags
            Dim pars As New List(Of KeyValuePair(Of String, Object)), types As New Dictionary(Of String, SqlT)(StringComparer.OrdinalIgnoreCase)
            While r.Pos < m.Length AndAlso m(r.Pos) < &H80
                Dim pn = r.Uni(r.ReadByte())
                ' The status flags are ignored, so OUTPUT parameters are treated as input and no
                ' RETURNVALUE tokens come back. SQL Server returns values for by-reference
                ' parameters.
                r.ReadByte()   ' status flags
                pars.Add(New KeyValuePair(Of String, Object)(pn, r.TypedValue()))
                If pn <> "" Then types(pn) = r.LastT
            End While
            Eng.RunRpc(name, pars, types)
            If r.Pos < m.Length Then r.ReadByte()   ' batch separator
        End While
    End Sub
End Class

''' <summary>Reads TYPE_INFO and values of RPC parameters.</summary>
Public Class TdsReader
    Inherits BinaryReader
    Public LastT As SqlT   ' SQL Server type of the last value read

    Sub New(m As Byte(), p As Integer)
        MyBase.New(New MemoryStream(m))
        BaseStream.Position = p
    End Sub
    ReadOnly Property Pos As Long
        Get
            Return BaseStream.Position
        End Get
    End Property
    Function Uni(chars As Integer) As String
        Return Encoding.Unicode.GetString(ReadBytes(chars * 2))
    End Function

    Private Function Plp() As Byte()
        If ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim ms As New MemoryStream(), n = ReadInt32()
        While n > 0
            ms.Write(ReadBytes(n), 0, n) : n = ReadInt32()
        End While
        Return ms.ToArray()
    End Function

    Private Shared Function Dt(days As Integer, Optional ticks300 As Long = 0) As String
        Return DtText(New DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks300 * 10 / 3.0)))
    End Function

    ''' <summary>Reads TYPE_INFO and the value of one parameter; returns a value ready to bind to SQLite (DBNull for NULL).</summary>
    Function TypedValue() As Object
        Dim t = ReadByte()
        LastT = New SqlT(If(t = &HE7 OrElse t = &HEF OrElse t = &H63, "nvarchar", If(t = &HA7 OrElse t = &HAF OrElse t = &H23 OrElse t = &H29 OrElse t = &H24, "varchar", "varbinary")))
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F   ' INTN BITN FLTN MONEYN DATETIMN
                Dim ml = ReadByte(), n = ReadByte()
                LastT = SqlT.Parse(If(t = &H26, If(ml = 1, "tinyint", If(ml = 2, "smallint", If(ml = 4, "int", "bigint"))),
                    If(t = &H68, "bit", If(t = &H6D, If(ml = 4, "real", "float"), If(t = &H6E, "money", "datetime")))))
                If n = 0 Then Return DBNull.Value
                Dim v = ReadBytes(n)
                If t = &H6D Then Return If(n = 4, CDbl(BitConverter.ToSingle(v, 0)), BitConverter.ToDouble(v, 0))
                If t = &H6E Then Return If(n = 4, BitConverter.ToInt32(v, 0), (CLng(BitConverter.ToInt32(v, 0)) << 32) Or BitConverter.ToUInt32(v, 4)) / 10000.0
                If t = &H6F Then Return If(n = 4, Dt(BitConverter.ToUInt16(v, 0), BitConverter.ToUInt16(v, 2) * 18000L), Dt(BitConverter.ToInt32(v, 0), BitConverter.ToUInt32(v, 4)))
                Dim l = If(n = 1, v(0), If(n = 2, BitConverter.ToInt16(v, 0), If(n = 4, BitConverter.ToInt32(v, 0), BitConverter.ToInt64(v, 0))))
                Return If(t = &H68, CLng(Math.Sign(l)), CLng(l))
            Case &H6A, &H6C   ' DECIMALN NUMERICN: sign byte + little-endian magnitude
                ReadByte()
                Dim prec = ReadByte(), scale = ReadByte(), n = ReadByte()
                LastT = SqlT.Dec(prec, scale)
                If n = 0 Then Return DBNull.Value
                Dim v = ReadBytes(n)
                Dim d = CDec(New Numerics.BigInteger(v.Skip(1).Concat({CByte(0)}).ToArray()).ToString()) / CDec(Math.Pow(10, scale))
                Return CDbl(If(v(0) = 0, -d, d))
            Case &H28, &H29, &H2A, &H2B   ' DATEN TIMEN DATETIME2N DATETIMEOFFSETN
                Dim scale = If(t = &H28, 0, ReadByte()), n = ReadByte()
                If t <> &H29 Then LastT = New SqlT("datetime")
                If n = 0 Then Return DBNull.Value
                Dim v = ReadBytes(n), tl = If(t = &H28, 0, If(scale <= 2, 3, If(scale <= 4, 4, 5))), tv As Long = 0
                For i = tl - 1 To 0 Step -1
                    tv = (tv << 8) Or v(i)
                Next
                Dim ts = TimeSpan.FromTicks(tv * CLng(Math.Pow(10, 7 - scale)))
                If t = &H29 Then Return ts.ToString()
                ' For DATETIMEOFFSETN the trailing offset bytes are not used, so the value keeps
                ' only the stored UTC time. SQL Server keeps the offset.
                Return DtText(New DateTime(1, 1, 1).AddDays(v(tl) Or (CInt(v(tl + 1)) << 8) Or (CInt(v(tl + 2)) << 16)).Add(ts))
            Case &H24   ' GUID
                ReadByte()
                Return If(ReadByte() = 0, DBNull.Value, CObj(New Guid(ReadBytes(16)).ToString().ToUpperInvariant()))
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD   ' BIGVARCHR BIGCHAR NVARCHAR NCHAR BIGVARBIN BIGBINARY
                Dim max = ReadUInt16(), isChar = t <> &HA5 AndAlso t <> &HAD
                If isChar Then ReadBytes(5)   ' collation
                Dim n = If(max = &HFFFF, 0, ReadUInt16())
                Dim data = If(max = &HFFFF, Plp(), If(n = &HFFFF, Nothing, ReadBytes(n)))
                If data Is Nothing Then Return DBNull.Value
                Return If(Not isChar, data, CObj(If(t = &HE7 OrElse t = &HEF, Encoding.Unicode, Ansi).GetString(data)))
            Case &H22, &H23, &H63   ' IMAGE TEXT NTEXT
                ReadInt32()
                If t <> &H22 Then ReadBytes(5)
                Dim n = ReadInt32()
                If n = -1 Then Return DBNull.Value
                Dim data = ReadBytes(n)
                Return If(t = &H22, data, CObj(If(t = &H63, Encoding.Unicode, Ansi).GetString(data)))
            ' Types such as sql_variant, xml, table-valued and CLR types end in this error. SQL
            ' Server accepts them as RPC parameters.
            Case Else
                Throw New SqlError(8009, "The incoming TDS RPC protocol stream is incorrect. Unsupported parameter type 0x" & t.ToString("X2") & ".")
        End Select
    End Function
End Class
