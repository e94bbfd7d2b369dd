' Stand-in for Microsoft SQL Server that forwards to PostgreSQL.
' One client connection: reads TDS 7.4 requests (MS-TDS), runs them on PostgreSQL through Npgsql
' and writes the answers back as TDS token streams.
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Threading
Imports Npgsql

Public Class TdsSession
    ' Latin1_General CI_AS
    Friend Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared lastSpid As Integer = 50

    Private ReadOnly client As TcpClient
    Private ReadOnly net As NetworkStream
    Private ReadOnly pgBase As String
    Private ReadOnly spid As Integer = Interlocked.Increment(lastSpid)
    Private ReadOnly conns As New Dictionary(Of String, NpgsqlConnection)(StringComparer.Ordinal)
    Private packetSize As Integer = 4096
    Private loginDb As String

    Public Sub New(client As TcpClient, pgBase As String)
        Me.client = client
        Me.pgBase = pgBase
        client.NoDelay = True
        net = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim msg = ReadMessage(type, status)
                Select Case type
                    Case &H12 : Send(PreloginReply())
                    Case &H10 : If Not Login(msg) Then Exit Do
                    Case &H1 : Send(RunBatch(msg))
                    Case &H3 : Send(RunRpc(msg))
                    Case &H6 : Dim t As New Tokens() : t.Done(&HFD, &H20, 0, 0) : Send(t.ToArray())
                    ' Only prelogin, login, batch, RPC and attention requests are handled. Other
                    ' request types, such as bulk load or transaction manager requests, get an
                    ' error reply in this stub, where SQL Server would carry them out.
                    Case Else : Send(ErrorReply("Unsupported TDS request type 0x" & type.ToString("X2"), False))
                End Select
            Loop
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is EndOfStreamException
            ' the client went away
        Catch ex As Exception
            Console.Error.WriteLine("session " & spid & ": " & ex.ToString())
        Finally
            For Each c In conns.Values : c.Dispose() : Next
            client.Close()
        End Try
    End Sub

    ' ---- packets ----

    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim payload As New MemoryStream()
        Dim header(7) As Byte
        Dim first = True
        Do
            net.ReadExactly(header, 0, 8)
            If first Then type = header(0) : status = header(1) : first = False
            Dim body((header(2) * 256 + header(3)) - 9) As Byte
            net.ReadExactly(body, 0, body.Length)
            payload.Write(body, 0, body.Length)
        Loop While (header(1) And 1) = 0
        Return payload.ToArray()
    End Function

    Private Sub Send(payload As Byte())
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(packetSize - 8, payload.Length - pos)
            Dim pkt(n + 7) As Byte
            pkt(0) = 4
            pkt(1) = If(pos + n >= payload.Length, 1, 0)
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And 255)
            pkt(4) = CByte(spid >> 8) : pkt(5) = CByte(spid And 255)
            pkt(6) = CByte(id And 255)
            Buffer.BlockCopy(payload, pos, pkt, 8, n)
            net.Write(pkt, 0, pkt.Length)
            pos += n : id += 1
        Loop While pos < payload.Length
    End Sub

    ' ---- PRELOGIN and LOGIN7 ----

    Private Function PreloginReply() As Byte()
        ' VERSION, ENCRYPTION = NOT_SUP, INSTOPT, THREADID (empty), MARS off
        Dim options = {New Byte() {12, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim head As New List(Of Byte), data As New List(Of Byte)
        Dim offset = options.Length * 5 + 1
        For i = 0 To options.Length - 1
            head.AddRange({CByte(i), CByte(offset >> 8), CByte(offset And 255), 0, CByte(options(i).Length)})
            data.AddRange(options(i))
            offset += options(i).Length
        Next
        head.Add(&HFF)
        Return head.Concat(data).ToArray()
    End Function

    ''' <summary>
    ''' Any login is accepted. The user name and password in the LOGIN7 message are never read,
    ''' unlike SQL Server, which rejects unknown logins. Only the packet size and the database name
    ''' are taken from the message.
    ''' </summary>
    Private Function Login(msg As Byte()) As Boolean
        Dim size = BitConverter.ToInt32(msg, 8)
        packetSize = If(size >= 512 AndAlso size <= 32767, size, 4096)
        loginDb = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
        If loginDb = "" Then loginDb = If(New NpgsqlConnectionStringBuilder(pgBase).Database, "postgres")
        Dim t As New Tokens()
        Try
            GetConnection(loginDb)
        Catch ex As Exception
            t.ErrorToken(4060, 14, "Cannot open database """ & loginDb & """ requested by the login: " & ErrorText(ex))
            t.Done(&HFD, 2, 0, 0)
            Send(t.ToArray())
            Return False
        End Try
        t.EnvChange(1, Tokens.BVarChar(loginDb), Tokens.BVarChar("master"))
        t.EnvChange(7, {CByte(5)}.Concat(Collation).ToArray(), {CByte(0)})
        t.EnvChange(4, Tokens.BVarChar(packetSize.ToString()), Tokens.BVarChar("4096"))
        t.WithLength(&HAD, Sub(w)
                               w.Write(CByte(1))                       ' interface: SQL_TSQL
                               w.Write(New Byte() {&H74, 0, 0, 4})      ' TDS 7.4
                               w.Write(Tokens.BVarChar("Microsoft SQL Server"))
                               w.Write(New Byte() {12, 0, 7, &HD0})     ' 12.0.2000
                           End Sub)
        t.Done(&HFD, 0, 0, 0)
        Send(t.ToArray())
        Return True
    End Function

    ' ---- requests ----

    Private Function RunBatch(msg As Byte()) As Byte()
        Dim r As New PayloadReader(msg)
        r.SkipAllHeaders()
        Return Execute(r.Ucs((msg.Length - r.Pos) \ 2), Nothing, False)
    End Function

    Private Function RunRpc(msg As Byte()) As Byte()
        Dim r As New PayloadReader(msg)
        r.SkipAllHeaders()
        Dim nameLen = r.U16()
        Dim proc = If(nameLen = &HFFFF, "#" & r.U16(), r.Ucs(nameLen))
        If proc = "#10" Then proc = "sp_executesql"
        r.U16()  ' option flags
        Dim names As New List(Of String), values As New List(Of Object)
        Try
            While r.Pos < msg.Length AndAlso msg(r.Pos) < &H80
                names.Add(r.Ucs(r.U8()).TrimStart("@"c))
                r.U8()  ' status flags
                values.Add(r.ReadValue())
            End While
        Catch ex As Exception
            Return ErrorReply("Cannot read the RPC parameters: " & ex.Message, True)
        End Try
        ' Only sp_executesql is run. A call to any other stored procedure by RPC gets an error
        ' reply in this stub, where SQL Server would run the named procedure.
        If Not proc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse values.Count = 0 Then
            Return ErrorReply("Only sp_executesql with a statement is supported, not " & proc, True)
        End If
        Dim ps As New List(Of NpgsqlParameter)
        ' The loop starts at 2, so the statement and the parameter definition string are skipped.
        ' The declared parameter types are therefore ignored, and each type comes from the value's
        ' own TDS type, unlike sp_executesql in SQL Server, which converts each value to its
        ' declared type.
        For i = 2 To values.Count - 1 : ps.Add(NewParam(names(i), values(i))) : Next
        Return Execute(CStr(values(0)), ps, True)
    End Function

    Private Shared Function NewParam(name As String, value As Object) As NpgsqlParameter
        Dim p As New NpgsqlParameter(name, If(value, DBNull.Value))
        ' strings go as "unknown" so PostgreSQL infers the type from the context, much like
        ' SQL Server's implicit conversions (and citext columns compare case-insensitively)
        If TypeOf value Is String Then p.NpgsqlDbType = NpgsqlTypes.NpgsqlDbType.Unknown
        Return p
    End Function

    ''' <summary>Runs a statement and returns the whole TDS reply (an ERROR reply if anything fails).</summary>
    Private Function Execute(sql As String, ps As List(Of NpgsqlParameter), isRpc As Boolean) As Byte()
        Dim doneToken As Byte = If(isRpc, &HFF, &HFD)
        Try
            Dim db As String = Nothing
            Dim pgSql = SqlRewriter.Rewrite(sql, db)
            Dim results As List(Of ResultSet)
            Dim affected As Long = -1
            Using cmd As New NpgsqlCommand(pgSql, GetConnection(If(db, loginDb)))
                If ps IsNot Nothing Then cmd.Parameters.AddRange(ps.ToArray())
                results = ReadAll(cmd, affected)
            End Using
            Dim t As New Tokens()
            For Each rs In results
                rs.Write(t)
                t.Done(doneToken, &H11, &HC1, rs.Rows.Count)   ' DONE_MORE | DONE_COUNT, SELECT
            Next
            If affected >= 0 Then
                t.Done(doneToken, &H11, &HC3, affected)
            ElseIf results.Count = 0 Then
                t.Done(doneToken, &H1, &HC3, 0)
            End If
            If isRpc Then
                t.ReturnStatus(0)
                t.Done(&HFE, 0, &HE0, 0)
            Else
                t.ClearLastDoneMore()
            End If
            Return t.ToArray()
        Catch ex As Exception
            Console.Error.WriteLine("error: " & ErrorText(ex) & " | " & sql.Replace(vbCr, " ").Replace(vbLf, " "))
            Return ErrorReply(ErrorText(ex), isRpc)
        End Try
    End Function

    Private Shared Function ReadAll(cmd As NpgsqlCommand, ByRef affected As Long) As List(Of ResultSet)
        Dim results As New List(Of ResultSet)
        Using rd = cmd.ExecuteReader()
            Do
                If rd.FieldCount > 0 Then results.Add(ResultSet.Read(rd))
            Loop While rd.NextResult()
            affected = rd.RecordsAffected   ' -1 when only SELECTs ran
        End Using
        Return results
    End Function

    Private Function ErrorReply(message As String, isRpc As Boolean) As Byte()
        Dim t As New Tokens()
        t.ErrorToken(50000, 16, message)
        If isRpc Then
            t.ReturnStatus(0)
            t.Done(&HFE, 2, &HE0, 0)
        Else
            t.Done(&HFD, 2, 0, 0)
        End If
        Return t.ToArray()
    End Function

    Private Shared Function ErrorText(ex As Exception) As String
        Dim pg = TryCast(ex, PostgresException)
        Return If(pg IsNot Nothing, pg.MessageText, ex.Message)
    End Function

    ''' <summary>The cached PostgreSQL connection of a database.</summary>
    Private Function GetConnection(db As String) As NpgsqlConnection
        Dim c As NpgsqlConnection = Nothing
        If conns.TryGetValue(db, c) AndAlso c.State = ConnectionState.Open Then Return c
        If c IsNot Nothing Then c.Dispose() : conns.Remove(db)
        Dim b As New NpgsqlConnectionStringBuilder(pgBase) With {.Database = db, .SearchPath = "dbo,public", .Pooling = False}
        c = New NpgsqlConnection(b.ConnectionString)
        c.Open()
        conns(db) = c
        Return c
    End Function
End Class

''' <summary>A token stream being built (little-endian, UCS-2 strings).</summary>
Friend Class Tokens
    Private ReadOnly ms As New MemoryStream()
    Public ReadOnly W As New BinaryWriter(ms)
    Private lastDoneStatus As Long = -1

    Public Shared Function BVarChar(s As String) As Byte()
        Return {CByte(s.Length)}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
    End Function

    Public Sub WithLength(token As Byte, body As Action(Of BinaryWriter))
        Using inner As New MemoryStream(), bw As New BinaryWriter(inner)
            body(bw)
            bw.Flush()
            W.Write(token) : W.Write(CUShort(inner.Length)) : W.Write(inner.ToArray())
        End Using
    End Sub

    Public Sub EnvChange(type As Byte, newValue As Byte(), oldValue As Byte())
        WithLength(&HE3, Sub(w)
                             w.Write(type) : w.Write(newValue) : w.Write(oldValue)
                         End Sub)
    End Sub

    Public Sub ErrorToken(number As Integer, severity As Byte, message As String)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        WithLength(&HAA, Sub(w)
                             w.Write(number) : w.Write(CByte(1)) : w.Write(severity)
                             w.Write(CUShort(message.Length)) : w.Write(Encoding.Unicode.GetBytes(message))
                             w.Write(BVarChar(Environment.MachineName)) : w.Write(CByte(0))
                             w.Write(1)
                         End Sub)
    End Sub

    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        W.Write(token)
        W.Flush() : lastDoneStatus = ms.Position
        W.Write(CUShort(status)) : W.Write(CUShort(curCmd)) : W.Write(count)
    End Sub

    ''' <summary>The last DONE of a batch has no DONE_MORE.</summary>
    Public Sub ClearLastDoneMore()
        W.Flush()
        If lastDoneStatus >= 0 Then ms.GetBuffer()(CInt(lastDoneStatus)) = CByte(ms.GetBuffer()(CInt(lastDoneStatus)) And &HFE)
    End Sub

    Public Sub ReturnStatus(value As Integer)
        W.Write(CByte(&H79)) : W.Write(value)
    End Sub

    ''' <summary>A PLP value (NVARCHAR(MAX)/VARBINARY(MAX)): total length, one chunk, terminator.</summary>
    Public Sub Plp(data As Byte())
        If data Is Nothing Then W.Write(ULong.MaxValue) : Return
        W.Write(CULng(data.Length))
        If data.Length > 0 Then W.Write(data.Length) : W.Write(data)
        W.Write(0)
    End Sub

    Public Function ToArray() As Byte()
        W.Flush()
        Return ms.ToArray()
    End Function
End Class

''' <summary>A PostgreSQL result set, read whole before anything is sent.</summary>
Friend Class ResultSet
    Private Enum Kind : Int4 : Int8 : Bit : Dec : Flt : DateTime : Text : Binary : End Enum
    Private ReadOnly names As New List(Of String)
    Private ReadOnly kinds As New List(Of Kind)
    Private scales As Integer()
    Public ReadOnly Rows As New List(Of Object())

    Public Shared Function Read(rd As NpgsqlDataReader) As ResultSet
        Dim rs As New ResultSet()
        Dim n = rd.FieldCount
        rs.scales = New Integer(n - 1) {}
        For i = 0 To n - 1
            rs.names.Add(rd.GetName(i))
            rs.kinds.Add(KindOf(rd.GetFieldType(i)))
        Next
        While rd.Read()
            Dim row(n - 1) As Object
            For i = 0 To n - 1
                If rd.IsDBNull(i) Then Continue For
                row(i) = rd.GetValue(i)
                If rs.kinds(i) = Kind.Dec Then rs.scales(i) = Math.Max(rs.scales(i), (Decimal.GetBits(CDec(row(i)))(3) >> 16) And &HFF)
            Next
            rs.Rows.Add(row)
        End While
        Return rs
    End Function

    Private Shared Function KindOf(t As Type) As Kind
        If t Is GetType(Short) OrElse t Is GetType(Integer) OrElse t Is GetType(Byte) Then Return Kind.Int4
        If t Is GetType(Long) Then Return Kind.Int8
        If t Is GetType(Boolean) Then Return Kind.Bit
        If t Is GetType(Decimal) Then Return Kind.Dec
        If t Is GetType(Single) OrElse t Is GetType(Double) Then Return Kind.Flt
        If t Is GetType(Date) OrElse t Is GetType(DateOnly) Then Return Kind.DateTime
        If t Is GetType(Byte()) Then Return Kind.Binary
        Return Kind.Text
    End Function

    ''' <summary>
    ''' Column metadata comes from the .NET type of each PostgreSQL column, not from a declared
    ''' type. Text is always sent as nvarchar(max), and integers as int or bigint. Floats go as
    ''' 8-byte float and dates as datetime. Decimals go as decimal(38) with the largest scale seen
    ''' in the rows. SQL Server describes each column by its declared type instead.
    ''' </summary>
    Public Sub Write(t As Tokens)
        Dim w = t.W
        w.Write(CByte(&H81)) : w.Write(CUShort(names.Count))
        For i = 0 To names.Count - 1
            w.Write(0) : w.Write(CUShort(1))   ' UserType, Flags = nullable
            Select Case kinds(i)
                Case Kind.Int4 : w.Write(New Byte() {&H26, 4})
                Case Kind.Int8 : w.Write(New Byte() {&H26, 8})
                Case Kind.Bit : w.Write(New Byte() {&H68, 1})
                Case Kind.Dec : w.Write(New Byte() {&H6A, 17, 38, CByte(scales(i))})
                Case Kind.Flt : w.Write(New Byte() {&H6D, 8})
                Case Kind.DateTime : w.Write(New Byte() {&H6F, 8})
                Case Kind.Text : w.Write(New Byte() {&HE7, &HFF, &HFF}) : w.Write(TdsSession.Collation)
                Case Kind.Binary : w.Write(New Byte() {&HA5, &HFF, &HFF})
            End Select
            w.Write(Tokens.BVarChar(names(i)))
        Next
        For Each row In Rows
            w.Write(CByte(&HD1))
            For i = 0 To names.Count - 1
                WriteValue(t, kinds(i), scales(i), row(i))
            Next
        Next
    End Sub

    Private Shared Sub WriteValue(t As Tokens, k As Kind, scale As Integer, v As Object)
        Dim w = t.W
        If v Is Nothing Then
            If k = Kind.Text OrElse k = Kind.Binary Then t.Plp(Nothing) Else w.Write(CByte(0))
            Return
        End If
        Select Case k
            Case Kind.Int4 : w.Write(CByte(4)) : w.Write(CInt(v))
            Case Kind.Int8 : w.Write(CByte(8)) : w.Write(CLng(v))
            Case Kind.Bit : w.Write(CByte(1)) : w.Write(CByte(If(CBool(v), 1, 0)))
            Case Kind.Flt : w.Write(CByte(8)) : w.Write(CDbl(v))
            Case Kind.Dec
                Dim d = CDec(v)
                Dim digits = Math.Abs(d).ToString("F" & scale, CultureInfo.InvariantCulture).Replace(".", "")
                Dim mag = BigInteger.Parse(digits).ToByteArray()
                ReDim Preserve mag(15)
                w.Write(CByte(17)) : w.Write(CByte(If(d < 0, 0, 1))) : w.Write(mag)
            Case Kind.DateTime
                Dim dt = If(TypeOf v Is DateOnly, CType(v, DateOnly).ToDateTime(TimeOnly.MinValue), CDate(v))
                Dim days = (dt.Date - New Date(1900, 1, 1)).Days
                Dim ticks = CLng(Math.Round(dt.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                If ticks >= 300L * 86400 Then days += 1 : ticks = 0
                w.Write(CByte(8)) : w.Write(days) : w.Write(CUInt(ticks))
            Case Kind.Text : t.Plp(Encoding.Unicode.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture)))
            Case Kind.Binary : t.Plp(CType(v, Byte()))
        End Select
    End Sub
End Class
