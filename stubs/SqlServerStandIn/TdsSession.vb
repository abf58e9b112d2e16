' One client connection of the SQL Server stand-in: reads TDS messages, runs them on its own
' PostgreSQL connection and writes the answers back as TDS tokens.
Public Class TdsSession
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private packetSize As Integer = 4096
    Private pg As NpgsqlConnection
    Private pgTx As NpgsqlTransaction
    Private txId As Long
    Private user, password As String

    ' Packet types and tokens of the TDS protocol.
    Private Const SqlBatch As Byte = 1, Rpc As Byte = 3, Reply As Byte = 4, Attention As Byte = 6
    Private Const TransactionManager As Byte = 14, Login7 As Byte = 16, PreLogin As Byte = 18
    Private Const DoneMore As Integer = 1, DoneError As Integer = 2, DoneCount As Integer = &H10, DoneAttn As Integer = &H20

    Public Sub New(client As TcpClient)
        Me.client = client
        stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim data As Byte() = ReadMessage(type, status)
                If data Is Nothing Then Exit Do
                Dim out As New MemoryStream
                ' The client asks for a reset when it takes the connection back from its pool; 8 also
                ' ends the open transaction, 16 keeps it (the connection is enlisted again).
                If (status And &H18) <> 0 Then
                    ' Only the open transaction is undone here. Unlike SQL Server's reset,
                    ' temporary objects and settings made on this PostgreSQL connection stay for
                    ' the next user of the pooled connection.
                    If (status And 8) <> 0 AndAlso pgTx IsNot Nothing Then pgTx.Rollback() : pgTx = Nothing
                    out.Write(New Byte() {&HE3, 3, 0, 18, 0, 0})
                End If
                Select Case type
                    Case PreLogin
                        SendPreLogin()
                        Continue Do
                    Case Login7
                        If Not DoLogin(data, out) Then Send(out) : Exit Do
                    Case SqlBatch
                        Dim pos As Integer = BitConverter.ToInt32(data, 0)
                        Execute(Encoding.Unicode.GetString(data, pos, data.Length - pos), Nothing, False, out)
                    Case Rpc
                        DoRpc(data, out)
                    Case TransactionManager
                        DoTransaction(data, out)
                    Case Attention
                        ' Each request is answered before the next message is read, so the request
                        ' an attention meant to cancel has already run to its end; only the
                        ' acknowledging DONE goes back.
                        WriteDone(out, &HFD, DoneAttn, 0, 0)
                    Case Else
                        WriteError(out, 4000, "Unsupported TDS message type " & type)
                        WriteDone(out, &HFD, DoneError, 0, 0)
                End Select
                Send(out)
            Loop
        Catch ex As Exception
            ' A request this stand-in can't read ends its connection; the client sees a transport error.
            If Not TypeOf ex Is IOException Then Console.WriteLine(ex.GetType().Name & ": " & ex.Message)
        Finally
            If pg IsNot Nothing Then pg.Dispose()
            client.Close()
        End Try
    End Sub

    ' ---- Reading and writing packets ----

    Private Function ReadExact(count As Integer) As Byte()
        Dim buf(count - 1) As Byte
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = stream.Read(buf, got, count - got)
            If n = 0 Then Return Nothing
            got += n
        End While
        Return buf
    End Function

    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim first As Boolean = True
        Do
            Dim header As Byte() = ReadExact(8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            If first Then status = header(1)
            first = False
            Dim body As Byte() = ReadExact(header(2) * 256 + header(3) - 8)
            If body Is Nothing Then Return Nothing
            ms.Write(body)
            If (header(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Private Sub Send(out As MemoryStream, Optional type As Byte = Reply)
        Dim data As Byte() = out.ToArray()
        Dim pos As Integer = 0, packetId As Byte = 1
        Do
            Dim n As Integer = Math.Min(packetSize - 8, data.Length - pos)
            Dim last As Boolean = pos + n >= data.Length
            Dim packet(n + 7) As Byte
            packet(0) = type
            packet(1) = If(last, 1, 0)
            packet(2) = CByte((n + 8) >> 8)
            packet(3) = CByte((n + 8) And &HFF)
            packet(5) = 51
            packet(6) = packetId
            Array.Copy(data, pos, packet, 8, n)
            stream.Write(packet, 0, packet.Length)
            pos += n
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    ' ---- Login ----

    Private Sub SendPreLogin()
        ' VERSION, ENCRYPTION (2: not supported, so no TLS starts), INSTOPT, THREADID, MARS.
        Dim out As New MemoryStream
        out.Write(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                              16, 0, 0, 0, 0, 0, 2, 0, 0})
        Send(out)
    End Sub

    Private Function DoLogin(data As Byte(), out As MemoryStream) As Boolean
        Dim field = Function(at As Integer) Encoding.Unicode.GetString(data, BitConverter.ToUInt16(data, at), BitConverter.ToUInt16(data, at + 2) * 2)
        packetSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(data, 8)))
        user = field(40)
        ' The password's bytes are XORed with A5 and their nibbles swapped.
        Dim pw(BitConverter.ToUInt16(data, 46) * 2 - 1) As Byte
        For i As Integer = 0 To pw.Length - 1
            Dim b As Integer = data(BitConverter.ToUInt16(data, 44) + i) Xor &HA5
            pw(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
        Next
        password = Encoding.Unicode.GetString(pw)
        Dim database As String = field(68)
        Try
            pg = Connect(database)
        Catch ex As Exception
            WriteError(out, 18456, "Login failed for user '" & user & "'. " & ex.Message, 14)
            WriteDone(out, &HFD, DoneError, 0, 0)
            Return False
        End Try
        WriteEnvChange(out, 1, database, "master")
        WriteEnvChange(out, 2, "us_english", "")
        ' Collation SQL_Latin1_General_CP1_CI_AS.
        out.Write(New Byte() {&HE3, 8, 0, 7, 5, 9, 4, &HD0, 0, &H34, 0})
        WriteEnvChange(out, 4, packetSize.ToString(), "4096")
        Dim name As Byte() = Encoding.Unicode.GetBytes("Microsoft SQL Server")
        Dim ack As New MemoryStream
        ack.Write(New Byte() {1, &H74, 0, 0, 4, CByte(name.Length \ 2)})
        ack.Write(name)
        ack.Write(New Byte() {16, 0, 0, 0})
        out.WriteByte(&HAD)
        WriteUInt16(out, ack.Length)
        out.Write(ack.ToArray())
        WriteDone(out, &HFD, 0, 0, 0)
        Return True
    End Function

    ' SQL Server's master database stands for PostgreSQL's postgres database.
    Private Function Connect(database As String) As NpgsqlConnection
        Dim cs As New NpgsqlConnectionStringBuilder With {.Host = PgHost, .Port = PgPort, .Username = user, .Password = password,
            .Database = If(database = "" OrElse database.ToLower() = "master", "postgres", database), .CommandTimeout = 0}
        Dim conn As New NpgsqlConnection(cs.ConnectionString)
        conn.Open()
        Using cmd As New NpgsqlCommand("create or replace function pg_temp.last_identity() returns numeric language plpgsql as " &
            "$$ begin return lastval(); exception when object_not_in_prerequisite_state then return null; end $$", conn)
            cmd.ExecuteNonQuery()
        End Using
        Return conn
    End Function

    ' ---- Requests ----

    Private Sub DoRpc(data As Byte(), out As MemoryStream)
        Dim r As New TdsReader(data, BitConverter.ToInt32(data, 0))
        Dim nameLength As Integer = r.UInt16()
        Dim name As String
        If nameLength = &HFFFF Then
            name = "#" & r.UInt16()
        Else
            name = r.Chars(nameLength)
        End If
        r.UInt16()
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While r.Pos < data.Length AndAlso data(r.Pos) <> &H80 AndAlso data(r.Pos) <> &HFF
            Dim paramName As String = r.Chars(r.Byte1())
            ' The parameter's status byte is skipped, so an output parameter is sent as a plain
            ' input, and no value comes back for it as it would from SQL Server.
            r.Byte1()
            values.Add(New KeyValuePair(Of String, Object)(paramName, r.Value()))
        End While
        Dim sql As String
        Dim params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        If name = "#10" Then
            ' sp_executesql: the statement, the parameters' declarations, then their values.
            sql = CStr(values(0).Value)
            For Each v In values.Skip(2)
                params(v.Key) = v.Value
            Next
        ElseIf name.StartsWith("#") Then
            ' Other numbered system procedures, such as those for prepared statements and cursors,
            ' get SQL Server's not-found error instead of being run.
            WriteError(out, 2812, "Could not find stored procedure " & name.Substring(1) & ".")
            WriteDone(out, &HFE, DoneError, 0, 0)
            Return
        Else
            ' A stored procedure called by name with its parameters.
            Dim args As New List(Of String)
            For Each v In values
                args.Add(If(v.Key = "", "", """" & v.Key.TrimStart("@"c).ToLower() & """ => ") & TSql.Literal(v.Value))
            Next
            sql = TSql.CallText(name, String.Join(", ", args), AddressOf IsFunction)
        End If
        Execute(sql, params, True, out)
    End Sub

    Private Sub DoTransaction(data As Byte(), out As MemoryStream)
        Dim r As New TdsReader(data, BitConverter.ToInt32(data, 0))
        Dim request As Integer = r.UInt16()
        Try
            Select Case request
                Case 5 ' begin
                    pgTx = pg.BeginTransaction()
                    txId += 1
                    WriteTxEnvChange(out, 8, txId)
                Case 7, 8 ' commit, rollback
                    If pgTx IsNot Nothing Then
                        If request = 7 Then pgTx.Commit() Else pgTx.Rollback()
                    End If
                    pgTx = Nothing
                    WriteTxEnvChange(out, If(request = 7, 9, 10), txId)
                Case Else
                    WriteError(out, 4000, "Distributed transactions are not supported.")
                    WriteDone(out, &HFD, DoneError, 0, 0)
                    Return
            End Select
            WriteDone(out, &HFD, 0, 0, 0)
        Catch ex As Exception
            pgTx = Nothing
            WriteError(out, 50000, ex.Message)
            WriteDone(out, &HFD, DoneError, 0, 0)
        End Try
    End Sub

    Private Function IsFunction(name As String) As Boolean
        ' The name is looked up without its schema, so a function of that name in any schema turns
        ' the call into a select.
        Using cmd As New NpgsqlCommand("select prokind = 'f' from pg_proc where proname = lower(@n) limit 1", pg)
            cmd.Parameters.AddWithValue("n", name)
            Return CBool(If(cmd.ExecuteScalar(), False))
        End Using
    End Function

    ' Runs a batch and writes its result sets, its count of changed rows and PostgreSQL's errors.
    Private Sub Execute(sql As String, params As Dictionary(Of String, Object), isRpc As Boolean, out As MemoryStream)
        Dim doneToken As Byte = If(isRpc, &HFE, &HFD)
        Dim innerDone As Byte = If(isRpc, &HFF, &HFD)
        Try
            Dim restore As Match = TSql.Restore.Match(sql)
            If restore.Success Then
                ' The batch of 002's fncRestore: the data SSP_BACKUP wrote goes back into the database named.
                Using conn As NpgsqlConnection = Connect(restore.Groups(1).Value.Replace("]]", "]"))
                    Using cmd As New NpgsqlCommand("call dbo.restore_backup(@file)", conn)
                        cmd.Parameters.AddWithValue("file", restore.Groups(2).Value.Replace("''", "'"))
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                WriteDone(out, doneToken, 0, 0, 0)
                Return
            End If
            sql = TSql.Bind(TSql.Rewrite(sql, AddressOf IsFunction), params)
            If sql.Trim(" "c, ";"c, vbCr, vbLf, vbTab) = "" Then
                WriteDone(out, doneToken, 0, 0, 0)
                Return
            End If
            Using cmd As New NpgsqlCommand(sql, pg)
                Using reader As NpgsqlDataReader = cmd.ExecuteReader()
                    Do
                        If reader.FieldCount > 0 Then WriteResult(out, reader, innerDone)
                    Loop While reader.NextResult()
                    reader.Close()
                    Dim count As Integer = reader.RecordsAffected
                    ' RecordsAffected is PostgreSQL's total for the whole batch and goes out as
                    ' one DONE count, where SQL Server sends one count per statement.
                    WriteDone(out, doneToken, If(count >= 0, DoneCount, 0), &HC3, Math.Max(count, 0))
                End Using
            End Using
        Catch ex As Exception
            Dim pgError = TryCast(ex, Npgsql.PostgresException)
            ' Every failure is reported as number 50000, so a client that tests
            ' SqlException.Number for a particular SQL Server error never sees it; only the
            ' message text is PostgreSQL's.
            WriteError(out, 50000, If(pgError IsNot Nothing, pgError.MessageText, ex.Message))
            WriteDone(out, doneToken, DoneError, 0, 0)
        End Try
    End Sub

    ' ---- Tokens ----

    Private Sub WriteResult(out As MemoryStream, reader As NpgsqlDataReader, doneToken As Byte)
        Dim n As Integer = reader.FieldCount
        Dim kinds(n - 1) As Type
        out.WriteByte(&H81)
        WriteUInt16(out, n)
        For i As Integer = 0 To n - 1
            Dim t As Type = reader.GetFieldType(i)
            out.Write(New Byte() {0, 0, 0, 0, 9, 0})
            Select Case Type.GetTypeCode(t)
                Case TypeCode.Int32 : out.Write(New Byte() {&H26, 4})
                Case TypeCode.Int64 : out.Write(New Byte() {&H26, 8})
                ' Decimal columns go as FLOAT, so the client reads a Double, with its rounding,
                ' where SQL Server would give a Decimal.
                Case TypeCode.Double, TypeCode.Decimal : out.Write(New Byte() {&H6D, 8})
                Case TypeCode.Boolean : out.Write(New Byte() {&H68, 1})
                Case TypeCode.DateTime : out.Write(New Byte() {&H6F, 8})
                Case Else
                    ' Everything else travels as text, NVARCHAR(MAX).
                    t = GetType(String)
                    ' This takes in every type not listed above, smallint and uuid among them. The
                    ' client then gets strings where SQL Server would give Int16 or Guid.
                    out.Write(New Byte() {&HE7, &HFF, &HFF, 9, 4, &HD0, 0, &H34})
            End Select
            kinds(i) = t
            WriteBVarChar(out, reader.GetName(i))
        Next
        Dim rows As Long = 0
        While reader.Read()
            out.WriteByte(&HD1)
            For i As Integer = 0 To n - 1
                Dim v As Object = reader.GetValue(i)
                Dim isNull As Boolean = v Is Nothing OrElse TypeOf v Is DBNull
                Select Case Type.GetTypeCode(kinds(i))
                    Case TypeCode.Int32 : WriteFixed(out, isNull, Function() BitConverter.GetBytes(CInt(v)))
                    Case TypeCode.Int64 : WriteFixed(out, isNull, Function() BitConverter.GetBytes(CLng(v)))
                    Case TypeCode.Double, TypeCode.Decimal : WriteFixed(out, isNull, Function() BitConverter.GetBytes(CDbl(v)))
                    Case TypeCode.Boolean : WriteFixed(out, isNull, Function() New Byte() {If(CBool(v), 1, 0)})
                    Case TypeCode.DateTime : WriteFixed(out, isNull, Function() DateTimeBytes(CDate(v)))
                    Case Else
                        If isNull Then
                            out.Write(BitConverter.GetBytes(ULong.MaxValue))
                        Else
                            Dim s As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                            out.Write(BitConverter.GetBytes(CULng(s.Length)))
                            If s.Length > 0 Then out.Write(BitConverter.GetBytes(s.Length)) : out.Write(s)
                            out.Write(BitConverter.GetBytes(0))
                        End If
                End Select
            Next
            rows += 1
        End While
        WriteDone(out, doneToken, DoneMore Or DoneCount, &HC1, rows)
    End Sub

    Private Shared Sub WriteFixed(out As MemoryStream, isNull As Boolean, bytes As Func(Of Byte()))
        If isNull Then out.WriteByte(0) : Return
        Dim b As Byte() = bytes()
        out.WriteByte(CByte(b.Length))
        out.Write(b)
    End Sub

    ' DATETIME: days since 1900-01-01 and three-hundredths of a second since midnight.
    Private Shared Function DateTimeBytes(d As Date) As Byte()
        Dim days As Integer = CInt((d.Date - New Date(1900, 1, 1)).TotalDays)
        Dim ticks As Long = CLng(Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
        If ticks >= 300L * 86400 Then days += 1 : ticks -= 300L * 86400
        Return BitConverter.GetBytes(days).Concat(BitConverter.GetBytes(CUInt(ticks))).ToArray()
    End Function

    Private Shared Sub WriteDone(out As MemoryStream, token As Byte, status As Integer, command As Integer, rows As Long)
        out.WriteByte(token)
        WriteUInt16(out, status)
        WriteUInt16(out, command)
        out.Write(BitConverter.GetBytes(rows))
    End Sub

    Private Shared Sub WriteError(out As MemoryStream, number As Integer, message As String, Optional severity As Byte = 16)
        Dim body As New MemoryStream
        body.Write(BitConverter.GetBytes(number))
        body.Write(New Byte() {1, severity})
        WriteUInt16(body, message.Length)
        body.Write(Encoding.Unicode.GetBytes(message))
        WriteBVarChar(body, "SqlServerStandIn")
        WriteBVarChar(body, "")
        body.Write(BitConverter.GetBytes(1))
        out.WriteByte(&HAA)
        WriteUInt16(out, body.Length)
        out.Write(body.ToArray())
    End Sub

    Private Shared Sub WriteEnvChange(out As MemoryStream, type As Byte, newValue As String, oldValue As String)
        Dim body As New MemoryStream
        body.WriteByte(type)
        WriteBVarChar(body, newValue)
        WriteBVarChar(body, oldValue)
        out.WriteByte(&HE3)
        WriteUInt16(out, body.Length)
        out.Write(body.ToArray())
    End Sub

    ' Begin (8) carries the new transaction's descriptor, commit (9) and rollback (10) the old one.
    Private Shared Sub WriteTxEnvChange(out As MemoryStream, type As Byte, id As Long)
        out.Write(New Byte() {&HE3, 11, 0, type})
        If type = 8 Then out.WriteByte(8) : out.Write(BitConverter.GetBytes(id)) : out.WriteByte(0)
        If type <> 8 Then out.WriteByte(0) : out.WriteByte(8) : out.Write(BitConverter.GetBytes(id))
    End Sub

    Private Shared Sub WriteBVarChar(out As MemoryStream, s As String)
        out.WriteByte(CByte(s.Length))
        out.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Shared Sub WriteUInt16(out As Stream, value As Long)
        out.WriteByte(CByte(value And &HFF))
        out.WriteByte(CByte((value >> 8) And &HFF))
    End Sub
End Class

''' <summary>Reads the parameters of an RPC request: names, types and values as SqlClient writes them.</summary>
Public Class TdsReader
    Private ReadOnly data As Byte()
    Public Pos As Integer

    Public Sub New(data As Byte(), pos As Integer)
        Me.data = data
        Me.Pos = pos
    End Sub

    Public Function Byte1() As Integer
        Pos += 1
        Return data(Pos - 1)
    End Function

    Public Function UInt16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(data, Pos - 2)
    End Function

    Public Function Bytes(count As Integer) As Byte()
        Pos += count
        Return data.Skip(Pos - count).Take(count).ToArray()
    End Function

    Public Function Chars(count As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(count * 2))
    End Function

    ' TYPE_INFO, then the value; Nothing for NULL. The types SqlClient sends for the project's
    ' parameters: int, bit, float, datetime, nvarchar (up to max) and, for a long statement, ntext.
    Public Function Value() As Object
        Dim type As Integer = Byte1()
        Select Case type
            Case &H26, &H68, &H6D, &H6F
                Byte1()
                Dim length As Integer = Byte1()
                If length = 0 Then Return Nothing
                Dim b As Byte() = Bytes(length)
                Select Case type
                    Case &H68 : Return b(0) <> 0
                    Case &H6D : Return If(length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case &H6F
                        ' Days since 1900 and three-hundredths of a second, shown to the millisecond as SQL Server does.
                        Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
                    Case Else : Return If(length = 8, BitConverter.ToInt64(b, 0), If(length = 4, BitConverter.ToInt32(b, 0), If(length = 2, BitConverter.ToInt16(b, 0), b(0))))
                End Select
            Case &HE7, &HEF
                Dim max As Integer = UInt16()
                Bytes(5)
                If max <> &HFFFF Then
                    Dim length As Integer = UInt16()
                    If length = &HFFFF Then Return Nothing
                    Return Chars(length \ 2)
                End If
                ' PLP: the total length, then chunks until one of length 0.
                If BitConverter.ToUInt64(data, Pos) = ULong.MaxValue Then Pos += 8 : Return Nothing
                Pos += 8
                Dim text As New StringBuilder
                Do
                    Dim chunk As Integer = BitConverter.ToInt32(data, Pos)
                    Pos += 4
                    If chunk = 0 Then Return text.ToString()
                    text.Append(Chars(chunk \ 2))
                Loop
            Case &H63
                Pos += 4
                Bytes(5)
                Dim size As Integer = BitConverter.ToInt32(data, Pos)
                Pos += 4
                If size = -1 Then Return Nothing
                Return Chars(size \ 2)
            Case Else
                Throw New NotSupportedException("Unsupported parameter type " & type)
        End Select
    End Function
End Class
