' Stand-in for Microsoft SQL Server: one client connection speaking TDS 7.4 (as Mono's System.Data.SqlClient
' needs it), its statements run on PostgreSQL through Npgsql, one PostgreSQL connection per client.
Imports System.Data.SqlTypes
Imports System.Net.Sockets
Imports NpgsqlTypes

''' <summary>A growing byte buffer with the little-endian writers of TDS.</summary>
Friend Class Buf
    Public ReadOnly S As New MemoryStream
    Public Sub B(ParamArray bytes As Byte())
        S.Write(bytes, 0, bytes.Length)
    End Sub
    Public Sub U16(v As Integer)
        B(BitConverter.GetBytes(CUShort(v)))
    End Sub
    Public Sub I32(v As Integer)
        B(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(v As Long)
        B(BitConverter.GetBytes(v))
    End Sub
    ''' <summary>B_VARCHAR: one-byte length in characters, UTF-16LE.</summary>
    Public Sub BStr(s As String)
        B(CByte(s.Length))
        B(Encoding.Unicode.GetBytes(s))
    End Sub
    ''' <summary>US_VARCHAR: two-byte length in characters, UTF-16LE.</summary>
    Public Sub UStr(s As String)
        U16(s.Length)
        B(Encoding.Unicode.GetBytes(s))
    End Sub
    ''' <summary>A token whose body starts with its two-byte length.</summary>
    Public Sub Token(type As Byte, body As Buf)
        B(type)
        U16(CInt(body.S.Length))
        B(body.S.ToArray())
    End Sub
End Class

''' <summary>A result column: its TDS type, worked out from the PostgreSQL type and the data.</summary>
Friend Class Col
    Public Name As String
    Public Pg As String
    Public Prec As Integer
    Public Scale As Integer
    Public Max As Boolean
End Class

Friend Class Session
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}   ' SQL_Latin1_General_CP1_CI_AS
    Private ReadOnly client As TcpClient
    Private ReadOnly net As NetworkStream
    Private ReadOnly pgConnString As String
    Private pg As NpgsqlConnection
    Private user As String = ""
    Private packetSize As Integer = 4096
    Private reply As New Buf

    Public Sub New(client As TcpClient, pgConnString As String)
        Me.client = client
        Me.net = client.GetStream()
        Me.pgConnString = pgConnString
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim msg = ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                ' A pooled connection handed out again: the session starts afresh, as on SQL Server.
                If (status And &H18) <> 0 AndAlso pg IsNot Nothing Then Execute("DISCARD ALL")
                Select Case type
                    Case &H12 : Prelogin()
                    Case &H10 : Login(msg)
                    Case &H1 : Batch(msg)
                    Case &H3 : Rpc(msg)
                    Case &H6 : Done(&HFD, &H20, 0, 0)   ' ATTENTION: the request has already been answered in full
                    Case Else : Exit Do
                End Select
                Send()
            Loop
        Catch ex As Exception
            If Not TypeOf ex Is IOException Then Console.Error.WriteLine(ex.ToString())
        Finally
            If pg IsNot Nothing Then pg.Dispose()
            client.Close()
        End Try
    End Sub

#Region "Packets"
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim body As New MemoryStream
        Dim first = True
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            If first Then
                type = h(0)
                status = h(1)
                first = False
            End If
            Dim p = ReadExact(h(2) * 256 + h(3) - 8)
            If p Is Nothing Then Return Nothing
            body.Write(p, 0, p.Length)
            If (h(1) And 1) <> 0 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim r = net.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    ''' <summary>Sends the reply buffer as type-4 packets of the negotiated size.</summary>
    Private Sub Send()
        Dim data = reply.S.ToArray()
        reply = New Buf
        Dim pos = 0
        Dim id = 1
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            ' The SPID bytes of each header are always 0 and the packet id restarts at 1 for every
            ' reply, whereas SQL Server puts the session's SPID into the header.
            Dim h As Byte() = {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}
            net.Write(h, 0, 8)
            net.Write(data, pos, n)
            pos += n
            id += 1
        Loop Until pos >= data.Length
    End Sub
#End Region

#Region "Login"
    Private Sub Prelogin()
        ' VERSION 12.0.2000, ENCRYPTION = ENCRYPT_NOT_SUP (no TLS at all), INSTOPT, THREADID, MARS off.
        Dim opts As New List(Of Byte()) From {New Byte() {12, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim offset = opts.Count * 5 + 1
        For i = 0 To opts.Count - 1
            reply.B(CByte(i), CByte(offset >> 8), CByte(offset And 255), 0, CByte(opts(i).Length))
            offset += opts(i).Length
        Next
        reply.B(&HFF)
        For Each o In opts
            reply.B(o)
        Next
    End Sub

    Private Sub Login(msg As Byte())
        ' Any login is accepted; only the user (SYSTEM_USER) and the catalog (for the reply) are read.
        Dim str = Function(o As Integer) Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, o), BitConverter.ToUInt16(msg, o + 2) * 2)
        packetSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(msg, 8)))
        user = str(40)
        Dim database = str(68)
        Try
            pg = New NpgsqlConnection(pgConnString)
            pg.Open()
        Catch ex As Exception
            pg = Nothing
            ErrorToken(18456, 14, ex.Message)
            Done(&HFD, 2, 0, 0)
            Return
        End Try
        EnvChange(1, BVar(database), BVar("master"))
        EnvChange(7, {CByte(5)}.Concat(Collation).ToArray(), {0})
        EnvChange(4, BVar(packetSize.ToString()), BVar("4096"))
        Dim ack As New Buf
        ' The login acknowledgement always claims TDS 7.4 and server version 12.0.2000, whatever
        ' TDS version the client sent in LOGIN7, whereas SQL Server answers with the version it
        ' agrees on with the client.
        ack.B(1, &H74, 0, 0, 4)
        ack.BStr("Microsoft SQL Server")
        ack.B(12, 0, 7, &HD0)
        reply.Token(&HAD, ack)
        Done(&HFD, 0, 0, 0)
    End Sub

    Private Shared Function BVar(s As String) As Byte()
        Dim b As New Buf
        b.BStr(s)
        Return b.S.ToArray()
    End Function

    Private Sub EnvChange(type As Byte, newValue As Byte(), oldValue As Byte())
        Dim b As New Buf
        b.B(type)
        b.B(newValue)
        b.B(oldValue)
        reply.Token(&HE3, b)
    End Sub
#End Region

#Region "Requests"
    Private Sub Batch(msg As Byte())
        Dim skip = BitConverter.ToInt32(msg, 0)   ' ALL_HEADERS
        RunSql(Encoding.Unicode.GetString(msg, skip, msg.Length - skip), New Dictionary(Of String, Object), False)
    End Sub

    ''' <summary>RPC: sp_executesql (ProcID 10) with the statement, its declarations and the named values.</summary>
    Private Sub Rpc(msg As Byte())
        Dim pos = BitConverter.ToInt32(msg, 0)
        Dim nameLen = BitConverter.ToUInt16(msg, pos)
        pos += 2
        Dim procId = -1
        If nameLen = &HFFFF Then
            procId = BitConverter.ToUInt16(msg, pos)
            pos += 2
        Else
            pos += nameLen * 2
        End If
        pos += 2   ' option flags
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While pos < msg.Length
            Dim n = msg(pos)
            Dim name = Encoding.Unicode.GetString(msg, pos + 1, n * 2)
            pos += 1 + n * 2 + 1   ' name, status
            values.Add(New KeyValuePair(Of String, Object)(name.TrimStart("@"c), ReadValue(msg, pos)))
        End While
        ' Only a call by ProcID 10 is run, whereas SQL Server also runs other system procedures by
        ' ProcID and any stored procedure by name; here those get error 2812 instead.
        If procId <> 10 OrElse values.Count < 1 Then
            ErrorToken(2812, 16, "The SQL Server stand-in serves sp_executesql only.")
            reply.B(&H79)
            reply.I32(0)
            Done(&HFE, 2, &HE0, 0)
            Return
        End If
        Dim params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ' The second value, the parameter declarations, is skipped and each value keeps the type
        ' the client sent, whereas SQL Server converts the values to the declared types.
        For Each v In values.Skip(2)
            params(v.Key) = v.Value
        Next
        RunSql(CStr(values(0).Value), params, True)
    End Sub

    ''' <summary>One RPC parameter value (TYPE_INFO, then the value) as a .NET value; DBNull for NULL.</summary>
    Private Shared Function ReadValue(m As Byte(), ByRef pos As Integer) As Object
        Dim type = m(pos)
        pos += 1
        Select Case type
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD   ' n/varchar, n/char, varbinary, binary
                Dim maxLen = BitConverter.ToUInt16(m, pos)
                pos += 2
                If type <> &HA5 AndAlso type <> &HAD Then pos += 5   ' collation
                Dim bytes As Byte()
                If maxLen = &HFFFF Then
                    bytes = ReadPlp(m, pos)
                Else
                    Dim n = BitConverter.ToUInt16(m, pos)
                    pos += 2
                    bytes = If(n = &HFFFF, Nothing, m.Skip(pos).Take(n).ToArray())
                    If bytes IsNot Nothing Then pos += n
                End If
                If bytes Is Nothing Then Return DBNull.Value
                If type = &HA5 OrElse type = &HAD Then Return bytes
                Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(bytes), Encoding.Latin1.GetString(bytes))
            Case &H6C, &H6A   ' decimal, numeric: maxlen, precision, scale
                Dim prec = m(pos + 1)
                Dim scale = m(pos + 2)
                pos += 3
                Dim n = m(pos)
                pos += 1
                If n = 0 Then Return DBNull.Value
                Dim mag(3) As Integer
                For i = 0 To (n - 1) \ 4 - 1
                    mag(i) = BitConverter.ToInt32(m, pos + 1 + i * 4)
                Next
                Dim d As New SqlDecimal(prec, scale, m(pos) = 1, mag(0), mag(1), mag(2), mag(3))
                pos += n
                Return d.Value
            Case &H26, &H6D, &H68, &H6F, &H24   ' INTN, FLTN, BITN, DATETIMN, GUID
                pos += 1
                Dim n = m(pos)
                pos += 1
                If n = 0 Then Return DBNull.Value
                Dim at = pos
                pos += n
                Select Case type
                    Case &H26
                        Select Case n
                            Case 1 : Return CShort(m(at))
                            Case 2 : Return BitConverter.ToInt16(m, at)
                            Case 4 : Return BitConverter.ToInt32(m, at)
                            Case Else : Return BitConverter.ToInt64(m, at)
                        End Select
                    Case &H6D : Return If(n = 4, CObj(BitConverter.ToSingle(m, at)), BitConverter.ToDouble(m, at))
                    Case &H68 : Return m(at) <> 0
                    Case &H24 : Return New Guid(m.Skip(at).Take(16).ToArray())
                    Case Else
                        If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(m, at)).AddMinutes(BitConverter.ToUInt16(m, at + 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(m, at)).AddTicks(CLng(Math.Round(BitConverter.ToUInt32(m, at + 4) * (TimeSpan.TicksPerSecond / 300.0))))
                End Select
            Case Else
                Throw New NotSupportedException("TDS parameter type 0x" & type.ToString("X2"))
        End Select
    End Function

    ''' <summary>A PLP value: 8-byte total, chunks with 4-byte lengths, a zero terminator. Nothing for NULL.</summary>
    Private Shared Function ReadPlp(m As Byte(), ByRef pos As Integer) As Byte()
        Dim total = BitConverter.ToUInt64(m, pos)
        pos += 8
        If total = UInt64.MaxValue Then Return Nothing
        Dim data As New MemoryStream
        Do
            Dim n = BitConverter.ToInt32(m, pos)
            pos += 4
            If n = 0 Then Return data.ToArray()
            data.Write(m, pos, n)
            pos += n
        Loop
    End Function
#End Region

#Region "Statements"
    ''' <summary>Runs a batch (rpc False) or the statement of sp_executesql (rpc True) and writes its tokens.</summary>
    Private Sub RunSql(sql As String, params As Dictionary(Of String, Object), rpc As Boolean)
        Dim doneTok As Byte = If(rpc, CByte(&HFF), CByte(&HFD))
        Dim failed = False
        Try
            Dim names = TSql.Spellings(sql)
            For Each st In TSql.Rewrite(sql, user)
                If st.ExecName Is Nothing Then
                    RunOne(st.Text, st.FirstWord, params, names, doneTok)
                Else
                    RunExec(st, params, names, doneTok)
                End If
            Next
        Catch ex As Exception When pg IsNot Nothing
            ' The batch stops at its first failing statement; the client raises SqlException with this text.
            Dim pgEx = TryCast(ex, PostgresException)
            ' Every failure is reported as message 50000, severity 16, with PostgreSQL's text,
            ' whereas SQL Server sends the number and severity of the actual error.
            ErrorToken(50000, 16, If(pgEx IsNot Nothing, pgEx.MessageText, ex.Message))
            failed = True
        End Try
        If rpc Then
            reply.B(&H79)
            reply.I32(0)
            Done(&HFE, If(failed, 2, 0), &HE0, 0)
        Else
            Done(&HFD, If(failed, 2, 0), 0, 0)
        End If
    End Sub

    ''' <summary>EXEC name args: a function of SETOF refcursor gives one result per cursor, a void one none.</summary>
    Private Sub RunExec(st As Statement, params As Dictionary(Of String, Object), names As Dictionary(Of String, String), doneTok As Byte)
        Dim kind = ""
        Using q As New NpgsqlCommand("SELECT t.typname FROM pg_proc p JOIN pg_type t ON t.oid = p.prorettype WHERE p.proname = @n LIMIT 1", pg)
            q.Parameters.AddWithValue("n", st.ExecName)
            kind = CStr(If(q.ExecuteScalar(), ""))
        End Using
        Select Case kind
            Case "void"
                RunOne("SELECT " & st.ExecCall, "EXEC", params, names, doneTok)
            Case "refcursor"
                Execute("BEGIN")
                Try
                    Dim cursors As New List(Of String)
                    Using cmd = Command(st.Text, params), rd = cmd.ExecuteReader()
                        While rd.Read()
                            cursors.Add(rd.GetString(0))
                        End While
                    End Using
                    For Each c In cursors
                        RunOne("FETCH ALL FROM """ & c.Replace("""", """""") & """", "SELECT", params, names, doneTok)
                    Next
                    Execute("COMMIT")
                Catch
                    Execute("ROLLBACK")
                    Throw
                End Try
            Case Else
                RunOne(st.Text, "SELECT", params, names, doneTok)
        End Select
    End Sub

    Private Sub Execute(sql As String)
        Using cmd As New NpgsqlCommand(sql, pg)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A command with the parameters that the statement mentions: text and NULL as unknown, so
    ''' PostgreSQL infers their types from the context as SQL Server converts them.</summary>
    Private Function Command(sql As String, params As Dictionary(Of String, Object)) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(sql, pg)
        For Each name In TSql.ParamNames(sql)
            Dim v As Object = Nothing
            If Not params.TryGetValue(name, v) Then Continue For
            If TypeOf v Is String OrElse TypeOf v Is DBNull Then
                cmd.Parameters.Add(New NpgsqlParameter(name, NpgsqlDbType.Unknown) With {.Value = v})
            Else
                cmd.Parameters.Add(New NpgsqlParameter(name, v))
            End If
        Next
        Return cmd
    End Function

    ''' <summary>One statement: its rows as a result set, or its count on DONE as SQL Server counts.</summary>
    Private Sub RunOne(sql As String, firstWord As String, params As Dictionary(Of String, Object), names As Dictionary(Of String, String), doneTok As Byte)
        Using cmd = Command(sql, params), rd = cmd.ExecuteReader()
            If rd.FieldCount > 0 AndAlso rd.GetDataTypeName(0) <> "void" Then
                SendRows(rd, names, doneTok)
                Return
            End If
            rd.Close()
            Dim cur As Integer
            Select Case firstWord
                Case "INSERT" : cur = &HC3
                Case "DELETE" : cur = &HC4
                Case "UPDATE" : cur = &HC5
                Case Else : cur = 0
            End Select
            If cur <> 0 AndAlso rd.RecordsAffected >= 0 Then
                Done(doneTok, &H11, cur, rd.RecordsAffected)
            Else
                Done(doneTok, &H1, 0, 0)
            End If
        End Using
    End Sub
#End Region

#Region "Results"
    Private Shared Function ColumnName(pgName As String, names As Dictionary(Of String, String)) As String
        If pgName = "?column?" Then Return ""
        If pgName.Any(AddressOf Char.IsUpper) Then Return pgName   ' quoted in db/ as the code spells it
        Dim s As String = Nothing
        If names.TryGetValue(pgName, s) Then Return s
        Return pgName.ToUpperInvariant()
    End Function

    Private Sub SendRows(rd As NpgsqlDataReader, names As Dictionary(Of String, String), doneTok As Byte)
        Dim n = rd.FieldCount
        Dim schema = rd.GetColumnSchema()
        Dim cols(n - 1) As Col
        For i = 0 To n - 1
            cols(i) = New Col With {.Name = ColumnName(rd.GetName(i), names), .Pg = rd.GetPostgresType(i).InternalName,
                                    .Prec = If(schema(i).NumericPrecision, 0), .Scale = If(schema(i).NumericScale, 0)}
        Next
        ' All rows are read into memory before COLMETADATA is written, because widths and scales
        ' come from the data; SQL Server streams rows and takes the metadata from the column
        ' types.
        Dim rows As New List(Of Object())
        While rd.Read()
            Dim r(n - 1) As Object
            For i = 0 To n - 1
                If rd.IsDBNull(i) Then Continue For
                Dim v = rd.GetValue(i)
                Select Case cols(i).Pg
                    Case "int2", "int4", "int8", "float4", "float8", "numeric", "bool", "bytea", "timestamp", "timestamptz", "date"
                    Case Else : v = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                End Select
                r(i) = v
            Next
            rows.Add(r)
        End While

        ' COLMETADATA: widths and scales that the data needs.
        Dim meta As New Buf
        meta.B(&H81)
        meta.U16(n)
        For i = 0 To n - 1
            Dim c = cols(i)
            Dim k = i
            Dim vals = rows.Select(Function(r) r(k)).Where(Function(v) v IsNot Nothing)
            meta.I32(0)
            meta.U16(1)   ' nullable
            Select Case c.Pg
                Case "int2", "int4", "int8" : meta.B(&H26, CByte(If(c.Pg = "int2", 2, If(c.Pg = "int4", 4, 8))))
                Case "float4", "float8" : meta.B(&H6D, CByte(If(c.Pg = "float4", 4, 8)))
                Case "bool" : meta.B(&H68, 1)
                ' PostgreSQL date columns go out as the legacy datetime type (0x6F, 8 bytes),
                ' whereas SQL Server sends a date column as its date type.
                Case "timestamp", "timestamptz", "date" : meta.B(&H6F, 8)
                Case "numeric"
                    If c.Prec <= 0 Then
                        c.Prec = 38
                        c.Scale = vals.Select(Function(v) CInt((Decimal.GetBits(CDec(v))(3) >> 16) And 255)).DefaultIfEmpty(0).Max()
                    End If
                    c.Prec = Math.Min(c.Prec, 38)
                    c.Scale = Math.Min(c.Scale, c.Prec)
                    meta.B(&H6C, 17, CByte(c.Prec), CByte(c.Scale))
                Case "bytea"
                    c.Max = vals.Any(Function(v) CType(v, Byte()).Length > 8000)
                    meta.B(&HA5)
                    meta.U16(If(c.Max, &HFFFF, 8000))
                Case Else
                    c.Max = vals.Any(Function(v) CStr(v).Length > 4000)
                    meta.B(&HE7)
                    meta.U16(If(c.Max, &HFFFF, 8000))
                    meta.B(Collation)
            End Select
            meta.BStr(c.Name)
        Next
        reply.B(meta.S.ToArray())

        For Each r In rows
            reply.B(&HD1)
            For i = 0 To n - 1
                WriteValue(cols(i), r(i))
            Next
        Next
        Done(doneTok, &H11, &HC1, rows.Count)
    End Sub

    Private Sub WriteValue(c As Col, v As Object)
        Select Case c.Pg
            Case "int2", "int4", "int8", "float4", "float8", "bool", "timestamp", "timestamptz", "date", "numeric"
                If v Is Nothing Then
                    reply.B(0)
                    Return
                End If
        End Select
        Select Case c.Pg
            Case "int2" : reply.B(2) : reply.B(BitConverter.GetBytes(CShort(v)))
            Case "int4" : reply.B(4) : reply.I32(CInt(v))
            Case "int8" : reply.B(8) : reply.I64(CLng(v))
            Case "float4" : reply.B(4) : reply.B(BitConverter.GetBytes(CSng(v)))
            Case "float8" : reply.B(8) : reply.B(BitConverter.GetBytes(CDbl(v)))
            Case "bool" : reply.B(1, CByte(If(CBool(v), 1, 0)))
            Case "timestamp", "timestamptz", "date"
                ' datetime: days since 1900-01-01, then 1/300 seconds since midnight.
                Dim d = CDate(v)
                Dim days = CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)
                Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                If ticks >= 300L * 86400 Then
                    days += 1
                    ticks = 0
                End If
                reply.B(8)
                reply.I32(days)
                reply.B(BitConverter.GetBytes(CUInt(ticks)))
            Case "numeric"
                Dim d = SqlDecimal.ConvertToPrecScale(New SqlDecimal(CDec(v)), c.Prec, c.Scale)
                reply.B(17, CByte(If(d.IsPositive, 1, 0)))
                For Each part In d.Data
                    reply.I32(part)
                Next
            Case Else
                Dim bytes = If(v Is Nothing, Nothing, If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.Unicode.GetBytes(CStr(v))))
                If c.Max Then
                    ' PLP: total length, one chunk, terminator.
                    If bytes Is Nothing Then
                        reply.I64(-1)
                    Else
                        reply.I64(bytes.Length)
                        If bytes.Length > 0 Then
                            reply.I32(bytes.Length)
                            reply.B(bytes)
                        End If
                        reply.I32(0)
                    End If
                ElseIf bytes Is Nothing Then
                    reply.U16(&HFFFF)
                Else
                    reply.U16(bytes.Length)
                    reply.B(bytes)
                End If
        End Select
    End Sub

    Private Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        reply.B(token)
        reply.U16(status)
        reply.U16(curCmd)
        reply.I64(count)
    End Sub

    Private Sub ErrorToken(number As Integer, severity As Byte, message As String)
        Dim b As New Buf
        b.I32(number)
        ' State is always 1, the server and procedure names are empty, and the line number is 1,
        ' whereas SQL Server fills in its server name and the line that failed.
        b.B(1, severity)
        b.UStr(message)
        b.BStr("")
        b.BStr("")
        b.I32(1)
        reply.Token(&HAA, b)
    End Sub
#End Region
End Class
