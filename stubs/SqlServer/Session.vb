' Stand-in for SQL Server, for running BeautyParlor here: one client connection. PRELOGIN, LOGIN7
' with the SSPI exchange, then SQL batches and RPC sp_executesql, each statement handed on to this
' session's own MariaDB connection and the answer sent back as TDS tokens.
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports MySqlConnector

''' <summary>
''' Run calls Login, which must succeed before Serve reads request messages in a loop until
''' ReadMessage returns Nothing. Every reply is built in a TokenWriter and sent as one message of
''' type 4. The session owns the MariaDB connection opened at login and disposes it when Run ends.
''' An IOException ends a session without being logged.
''' </summary>
Public Class Session
    Private Shared nextSpid As Integer = 51
    Private ReadOnly client As TcpClient
    Private tds As TdsPackets
    Private maria As MySqlConnection
    Private loginDb As String = "master"
    Private currentDb As String = "master"

    Public Sub New(c As TcpClient)
        client = c
    End Sub

    Public Shared Function OpenMaria(db As String) As MySqlConnection
        Dim b As New MySqlConnectionStringBuilder With {
            .Server = MariaSocket, .ConnectionProtocol = MySqlConnectionProtocol.UnixSocket,
            .UserID = "root", .Password = "", .Database = db, .CharacterSet = "utf8mb4",
            .Pooling = False, .TreatTinyAsBoolean = False, .NoBackslashEscapes = True}
        Dim c As New MySqlConnection(b.ConnectionString)
        c.Open()
        Return c
    End Function

    Public Sub Run()
        Try
            Using client
                client.NoDelay = True
                tds = New TdsPackets(client.GetStream(), Threading.Interlocked.Increment(nextSpid))
                If Login() Then Serve()
            End Using
        Catch ex As IOException
        Catch ex As Exception
            Log("session " & tds?.Spid & ": " & ex.ToString())
        Finally
            maria?.Dispose()
        End Try
    End Sub

    ' ---- login ----

    Private Function Login() As Boolean
        Dim type As Byte, status As Byte
        Dim msg = tds.ReadMessage(type, status)
        If msg Is Nothing Then Return False
        If type = &H12 Then
            tds.WriteMessage(4, PreloginReply())
            msg = tds.ReadMessage(type, status)
            If msg Is Nothing Then Return False
        End If
        If type <> &H10 Then Throw New InvalidDataException("expected LOGIN7, got packet type " & type)

        ' LOGIN7: fixed part, then (offset, length) pairs; 68 is the database, 78 the SSPI blob.
        Dim requestedSize = BitConverter.ToInt32(msg, 8)
        Dim db = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
        If db <> "" Then loginDb = db
        Dim sspiOff = BitConverter.ToUInt16(msg, 78)
        Dim sspiLen = CInt(BitConverter.ToUInt16(msg, 80))
        If sspiLen = &HFFFF AndAlso msg.Length >= 94 Then sspiLen = BitConverter.ToInt32(msg, 90)

        If sspiLen > 0 Then
            Dim blob(sspiLen - 1) As Byte
            Array.Copy(msg, sspiOff, blob, 0, sspiLen)
            Dim t As New TokenWriter()
            t.Sspi(Sspi.FirstReply(blob))
            tds.WriteMessage(4, t.ToArray())
            msg = tds.ReadMessage(type, status)          ' 0x11: the NTLM AUTHENTICATE, accepted as it is
            If msg Is Nothing Then Return False
        End If

        Dim w As New TokenWriter()
        Try
            maria = OpenMaria(loginDb)
        Catch ex As MySqlException
            w.Error(4060, 11, "Cannot open database """ & loginDb & """ requested by the login. The login failed.")
            w.Error(18456, 14, "Login failed.")
            w.Done(&HFD, TokenWriter.DONE_ERROR, 0, 0)
            tds.WriteMessage(4, w.ToArray())
            Return False
        End Try
        currentDb = loginDb
        Dim size = If(requestedSize >= 512 AndAlso requestedSize <= 32767, requestedSize, 4096)
        w.EnvChange(1, currentDb, "master")
        w.EnvChangeBytes(7, TokenWriter.Collation)
        w.LoginAck()
        w.EnvChange(4, size.ToString(), "4096")
        w.Done(&HFD, 0, 0, 0)
        tds.WriteMessage(4, w.ToArray())
        tds.PacketSize = size
        Return True
    End Function

    ' VERSION, ENCRYPTION = NOT_SUP (no TLS at all), INSTOPT ok, MARS off.
    Private Function PreloginReply() As Byte()
        Dim opts = {(CByte(0), New Byte() {10, 0, 0, 0, 0, 0}), (CByte(1), New Byte() {2}),
                    (CByte(2), New Byte() {0}), (CByte(4), New Byte() {0})}
        Dim m As New MemoryStream()
        Dim pos = opts.Length * 5 + 1
        For Each o In opts
            m.WriteByte(o.Item1)
            m.WriteByte(CByte(pos >> 8)) : m.WriteByte(CByte(pos And &HFF))
            m.WriteByte(0) : m.WriteByte(CByte(o.Item2.Length))
            pos += o.Item2.Length
        Next
        m.WriteByte(&HFF)
        For Each o In opts
            m.Write(o.Item2, 0, o.Item2.Length)
        Next
        Return m.ToArray()
    End Function

    ' ---- requests ----

    Private Sub Serve()
        Do
            Dim type As Byte, status As Byte
            Dim msg = tds.ReadMessage(type, status)
            If msg Is Nothing Then Return
            Dim w As New TokenWriter()
            If (status And &H18) <> 0 Then ResetConnection(w)
            Select Case type
                Case 1      ' SQL batch: ALL_HEADERS, then the text
                    Dim skip = BitConverter.ToInt32(msg, 0)
                    Dim sql = Encoding.Unicode.GetString(msg, skip, msg.Length - skip)
                    Execute(sql, Nothing, w, False)
                Case 3      ' RPC
                    Rpc(msg, w)
                Case 6      ' attention: the answer was already sent in full
                    w.Done(&HFD, TokenWriter.DONE_ATTN, 0, 0)
                Case Else
                    ' Other request types, such as bulk load or transaction manager requests, get
                    ' this error here, where SQL Server would carry them out.
                    w.Error(50000, 16, "The SQL Server stand-in does not handle TDS packet type " & type & ".")
                    w.Done(&HFD, TokenWriter.DONE_ERROR, 0, 0)
            End Select
            tds.WriteMessage(4, w.ToArray())
        Loop
    End Sub

    ' A pooled connection taken again: back to the login's database.
    Private Sub ResetConnection(w As TokenWriter)
        ' Only the database is restored on a reset. SQL Server's reset also drops the session's
        ' temporary tables and restores its SET options, which this stub leaves as they are.
        Using cmd = New MySqlCommand("USE `" & loginDb & "`", maria)
            cmd.ExecuteNonQuery()
        End Using
        currentDb = loginDb
        w.EnvChangeBytes(18, New Byte() {})
    End Sub

    Private Sub Rpc(msg As Byte(), w As TokenWriter)
        Dim r As New BinaryReader(New MemoryStream(msg))
        r.BaseStream.Position = BitConverter.ToInt32(msg, 0)
        Dim nameLen = r.ReadUInt16()
        Dim proc As String
        If nameLen = &HFFFF Then
            Dim id = r.ReadUInt16()
            proc = If(id = 10, "sp_executesql", "#" & id)
        Else
            proc = Encoding.Unicode.GetString(r.ReadBytes(nameLen * 2))
        End If
        r.ReadUInt16()   ' option flags
        Dim names As New List(Of String), values As New List(Of Object)
        Try
            While r.BaseStream.Position < r.BaseStream.Length
                Dim pname = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                r.ReadByte()   ' status flags
                names.Add(pname)
                values.Add(ReadParamValue(r))
            End While
        Catch ex As NotSupportedException
            w.Error(50000, 16, ex.Message)
            w.Done(&HFE, TokenWriter.DONE_ERROR, 0, 0)
            Return
        End Try
        ' Any procedure other than sp_executesql gets error 2812 here, even one that SQL Server
        ' itself provides.
        If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse values.Count < 1 Then
            w.Error(2812, 16, "Could not find stored procedure '" & proc & "'.")
            w.Done(&HFE, TokenWriter.DONE_ERROR, 0, 0)
            Return
        End If
        Dim ps As New List(Of MySqlParameter)
        ' The second value, the parameter declaration string, is skipped unread, so types and
        ' undeclared names are not checked as SQL Server checks them. Each remaining value goes to
        ' MariaDB under its name as sent, with its .NET type.
        For i = 2 To values.Count - 1
            ps.Add(New MySqlParameter(names(i), If(values(i), DBNull.Value)))
        Next
        Dim ok = Execute(CStr(values(0)), ps, w, True)
        w.ReturnStatus(If(ok, 0, -6))
        w.Done(&HFE, If(ok, 0, TokenWriter.DONE_ERROR), 0, 0)
    End Sub

    ' TYPE_INFO and value of one RPC parameter, for the types SqlClient sends for the program's
    ' AddWithValue calls (and a few neighbours).
    Private Shared Function ReadParamValue(r As BinaryReader) As Object
        Dim type = r.ReadByte()
        Select Case type
            Case &H26, &H68, &H6D, &H6F, &H24       ' INTN, BITN, FLTN, DATETIMN, GUID
                r.ReadByte()
                Dim len = r.ReadByte()
                If len = 0 Then Return Nothing
                Dim b = r.ReadBytes(len)
                Select Case type
                    Case &H26
                        Select Case len
                            Case 1 : Return CInt(b(0))
                            Case 2 : Return CInt(BitConverter.ToInt16(b, 0))
                            Case 4 : Return BitConverter.ToInt32(b, 0)
                            Case Else : Return BitConverter.ToInt64(b, 0)
                        End Select
                    Case &H68 : Return b(0) <> 0
                    Case &H6D : Return If(len = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case &H24 : Return New Guid(b).ToString()
                    Case Else
                        If len = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
                End Select
            Case &H30 : Return CInt(r.ReadByte())
            Case &H34 : Return CInt(r.ReadInt16())
            Case &H38 : Return r.ReadInt32()
            Case &H7F : Return r.ReadInt64()
            Case &H6A, &H6C                           ' DECIMALN, NUMERICN
                r.ReadByte() : r.ReadByte()
                Dim scale = r.ReadByte()
                Dim len = r.ReadByte()
                If len = 0 Then Return Nothing
                Dim positive = r.ReadByte() = 1
                Dim mag = New BigInteger(r.ReadBytes(len - 1).Concat(New Byte() {0}).ToArray())
                Dim d = CDec(mag) / CDec(BigInteger.Pow(10, scale))
                Return If(positive, d, -d)
            Case &H28                                 ' DATEN
                Dim len = r.ReadByte()
                If len = 0 Then Return Nothing
                Dim b = r.ReadBytes(3)
                Return New DateTime(1, 1, 1).AddDays(b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16))
            Case &H2A                                 ' DATETIME2N
                Dim scale = r.ReadByte()
                Dim len = r.ReadByte()
                If len = 0 Then Return Nothing
                Dim b = r.ReadBytes(len)
                Dim t As Long = 0
                For i = len - 4 To 0 Step -1
                    t = (t << 8) Or b(i)
                Next
                Dim days = b(len - 3) Or (CInt(b(len - 2)) << 8) Or (CInt(b(len - 1)) << 16)
                Return New DateTime(1, 1, 1).AddDays(days).AddTicks(t * CLng(Math.Pow(10, 7 - scale)))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD    ' N/VARCHAR, N/CHAR, VARBINARY, BINARY
                Dim maxLen = r.ReadUInt16()
                If type <> &HA5 AndAlso type <> &HAD Then r.ReadBytes(5)   ' collation
                Dim b As Byte()
                If maxLen = &HFFFF Then
                    b = ReadPlp(r)
                Else
                    Dim len = r.ReadUInt16()
                    b = If(len = &HFFFF, Nothing, r.ReadBytes(len))
                End If
                If b Is Nothing Then Return Nothing
                If type = &HE7 OrElse type = &HEF Then Return Encoding.Unicode.GetString(b)
                ' VARCHAR and CHAR values are decoded as Latin-1 whatever collation came with them
                ' (it is skipped above), while SQL Server reads them in the collation's code page.
                If type = &HA7 OrElse type = &HAF Then Return Encoding.Latin1.GetString(b)
                Return b
            Case Else
                Throw New NotSupportedException("The SQL Server stand-in does not take parameters of TDS type 0x" & type.ToString("X2") & ".")
        End Select
    End Function

    Private Shared Function ReadPlp(r As BinaryReader) As Byte()
        Dim total = r.ReadUInt64()
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim m As New MemoryStream()
        Do
            Dim chunk = r.ReadUInt32()
            If chunk = 0 Then Exit Do
            Dim b = r.ReadBytes(CInt(chunk))
            m.Write(b, 0, b.Length)
        Loop
        Return m.ToArray()
    End Function

    ' ---- execution ----

    ' Runs one command text on MariaDB and writes its results, or an ERROR token. In an RPC the
    ' DONE tokens are DONEINPROC and the caller ends with DONEPROC.
    Private Function Execute(tsql As String, ps As List(Of MySqlParameter), w As TokenWriter, inProc As Boolean) As Boolean
        Dim doneToken = If(inProc, CByte(&HFF), CByte(&HFD))
        Dim more = If(inProc, TokenWriter.DONE_MORE, 0)
        Dim st = Translate.ToMaria(tsql)
        Try
            Select Case st.Kind
                Case "noop"
                    w.Done(doneToken, more, 0, 0)
                Case "use"
                    Using cmd = New MySqlCommand("USE `" & st.Db & "`", maria)
                        cmd.ExecuteNonQuery()
                    End Using
                    w.EnvChange(1, st.Db, currentDb)
                    currentDb = st.Db
                    w.Done(doneToken, more, 0, 0)
                Case Else
                    Dim body As New TokenWriter()    ' kept apart until the statement has run through
                    RunSql(st.Sql, ps, body, doneToken)
                    Dim bytes = body.ToArray()
                    If Not inProc AndAlso bytes.Length >= 13 Then
                        ' the last DONE of a batch ends the response: clear its MORE bit
                        bytes(bytes.Length - 12) = CByte(bytes(bytes.Length - 12) And Not TokenWriter.DONE_MORE)
                    End If
                    w.W.Write(bytes)
            End Select
            Return True
        Catch ex As Exception
            ' MariaDB's own error numbers are passed on as if they were SQL Server numbers, where
            ' the same number can mean a different error, and every error gets severity 16.
            Dim number = If(TypeOf ex Is MySqlException, CType(ex, MySqlException).Number, 50000)
            Log("session " & tds.Spid & ": " & ex.Message & " <- " & tsql)
            w.Error(number, 16, ex.Message)
            w.Done(doneToken, more Or TokenWriter.DONE_ERROR, 0, 0)
            Return False
        End Try
    End Function

    Private Sub RunSql(sql As String, ps As List(Of MySqlParameter), w As TokenWriter, doneToken As Byte)
        Dim verb = sql.TrimStart().Split({" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, 2)(0).ToLowerInvariant()
        Using cmd = New MySqlCommand(sql, maria)
            If ps IsNot Nothing Then cmd.Parameters.AddRange(ps.ToArray())
            Using rdr = cmd.ExecuteReader()
                Do
                    If rdr.FieldCount > 0 Then
                        Dim cols = ColumnsOf(rdr)
                        WriteColMetadata(w, rdr, cols)
                        Dim n As Long = 0
                        While rdr.Read()
                            WriteRow(w, rdr, cols)
                            n += 1
                        End While
                        w.Done(doneToken, TokenWriter.DONE_MORE Or TokenWriter.DONE_COUNT, TokenWriter.CMD_SELECT, n)
                    End If
                Loop While rdr.NextResult()
                Dim cmdCode = If(verb = "insert", TokenWriter.CMD_INSERT, If(verb = "update", TokenWriter.CMD_UPDATE, If(verb = "delete", TokenWriter.CMD_DELETE, 0)))
                If cmdCode <> 0 Then
                    w.Done(doneToken, TokenWriter.DONE_MORE Or TokenWriter.DONE_COUNT, cmdCode, Math.Max(0, rdr.RecordsAffected))
                ElseIf rdr.FieldCount = 0 AndAlso w.Buf.Length = 0 Then
                    w.Done(doneToken, TokenWriter.DONE_MORE, 0, 0)
                End If
            End Using
        End Using
    End Sub

    ' ---- results ----

    Private Enum Col
        Int4
        Int8
        Float
        Bit
        Dtm
        Dec
        NVarchar
        NVarcharMax
    End Enum

    ' MariaDB column -> TDS type. Counts and sums (MariaDB: BIGINT, DECIMAL) come back as int,
    ' as SQL Server gives them for int columns; so do the other integer expressions.
    Private Shared Function ColumnsOf(rdr As MySqlDataReader) As Col()
        Dim schema = rdr.GetColumnSchema()
        Dim cols(rdr.FieldCount - 1) As Col
        For i = 0 To cols.Length - 1
            Dim c = CType(schema(i), MySqlDbColumn)
            Dim expression = String.IsNullOrEmpty(c.BaseTableName)
            Select Case c.ProviderType
                Case MySqlDbType.Int32, MySqlDbType.Int24, MySqlDbType.Int16, MySqlDbType.Byte,
                     MySqlDbType.UInt16, MySqlDbType.UInt24, MySqlDbType.UByte, MySqlDbType.Year
                    cols(i) = Col.Int4
                Case MySqlDbType.Int64, MySqlDbType.UInt32, MySqlDbType.UInt64
                    cols(i) = If(expression, Col.Int4, Col.Int8)
                Case MySqlDbType.Decimal, MySqlDbType.NewDecimal
                    cols(i) = If(expression AndAlso If(c.NumericScale, 0) = 0, Col.Int4, Col.Dec)
                Case MySqlDbType.Double, MySqlDbType.Float
                    cols(i) = Col.Float
                Case MySqlDbType.Bool, MySqlDbType.Bit
                    cols(i) = Col.Bit
                Case MySqlDbType.DateTime, MySqlDbType.Timestamp, MySqlDbType.Date, MySqlDbType.Newdate
                    cols(i) = Col.Dtm
                Case Else
                    Dim size = If(c.ColumnSize, Integer.MaxValue)
                    cols(i) = If(size <= 4000, Col.NVarchar, Col.NVarcharMax)
            End Select
        Next
        Return cols
    End Function

    Private Shared Sub WriteColMetadata(w As TokenWriter, rdr As MySqlDataReader, cols As Col())
        Dim schema = rdr.GetColumnSchema()
        w.W.Write(CByte(&H81))
        w.W.Write(CUShort(cols.Length))
        For i = 0 To cols.Length - 1
            w.W.Write(0UI)       ' user type
            ' Every column is flagged nullable whatever MariaDB allows, where SQL Server reports
            ' each column's own nullability.
            w.W.Write(CUShort(1)) ' nullable
            Select Case cols(i)
                Case Col.Int4 : w.W.Write(New Byte() {&H26, 4})
                Case Col.Int8 : w.W.Write(New Byte() {&H26, 8})
                Case Col.Float : w.W.Write(New Byte() {&H6D, 8})
                Case Col.Bit : w.W.Write(New Byte() {&H68, 1})
                Case Col.Dtm : w.W.Write(New Byte() {&H6F, 8})
                Case Col.Dec
                    w.W.Write(New Byte() {&H6A, 17, 38, CByte(Math.Min(38, If(schema(i).NumericScale, 0)))})
                Case Col.NVarchar
                    ' The declared length is always 8000 bytes, not the column's own size as SQL
                    ' Server reports it.
                    w.W.Write(CByte(&HE7)) : w.W.Write(CUShort(8000)) : w.W.Write(TokenWriter.Collation)
                Case Col.NVarcharMax
                    w.W.Write(CByte(&HE7)) : w.W.Write(CUShort(&HFFFF)) : w.W.Write(TokenWriter.Collation)
            End Select
            w.BVarchar(rdr.GetName(i))
        Next
    End Sub

    Private Shared ReadOnly Epoch1900 As New DateTime(1900, 1, 1)

    Private Shared Sub WriteRow(w As TokenWriter, rdr As MySqlDataReader, cols As Col())
        Dim o = w.W
        o.Write(CByte(&HD1))
        For i = 0 To cols.Length - 1
            Dim v = rdr.GetValue(i)
            Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
            Select Case cols(i)
                Case Col.Int4
                    If isNull Then o.Write(CByte(0)) Else o.Write(CByte(4)) : o.Write(Convert.ToInt32(v))
                Case Col.Int8
                    If isNull Then o.Write(CByte(0)) Else o.Write(CByte(8)) : o.Write(Convert.ToInt64(v))
                Case Col.Float
                    If isNull Then o.Write(CByte(0)) Else o.Write(CByte(8)) : o.Write(Convert.ToDouble(v))
                Case Col.Bit
                    If isNull Then o.Write(CByte(0)) Else o.Write(CByte(1)) : o.Write(If(Convert.ToBoolean(v), CByte(1), CByte(0)))
                Case Col.Dtm
                    If isNull Then
                        o.Write(CByte(0))
                    Else
                        Dim dt = CType(v, DateTime)
                        Dim days = (dt.Date - Epoch1900).Days
                        Dim ticks = CLng(Math.Round(dt.TimeOfDay.Ticks / 10000.0 * 0.3))
                        If ticks >= 300L * 86400 Then days += 1 : ticks = 0
                        o.Write(CByte(8)) : o.Write(days) : o.Write(CUInt(ticks))
                    End If
                Case Col.Dec
                    If isNull Then
                        o.Write(CByte(0))
                    Else
                        Dim d = Convert.ToDecimal(v)
                        Dim scale = If(rdr.GetColumnSchema()(i).NumericScale, 0)
                        Dim mag = BigInteger.Abs(New BigInteger(Decimal.Round(d, scale) * CDec(Math.Pow(10, scale))))
                        Dim b(15) As Byte
                        Dim mb = mag.ToByteArray()
                        Array.Copy(mb, b, Math.Min(16, mb.Length))
                        o.Write(CByte(17)) : o.Write(If(d < 0, CByte(0), CByte(1))) : o.Write(b)
                    End If
                Case Col.NVarchar
                    If isNull Then
                        o.Write(CUShort(&HFFFF))
                    Else
                        Dim b = Encoding.Unicode.GetBytes(AsText(v))
                        o.Write(CUShort(b.Length)) : o.Write(b)
                    End If
                Case Col.NVarcharMax
                    If isNull Then
                        o.Write(&HFFFFFFFFFFFFFFFFUL)
                    Else
                        Dim b = Encoding.Unicode.GetBytes(AsText(v))
                        o.Write(CULng(b.Length))
                        If b.Length > 0 Then o.Write(CUInt(b.Length)) : o.Write(b)
                        o.Write(0UI)
                    End If
            End Select
        Next
    End Sub

    Private Shared Function AsText(v As Object) As String
        ' Binary values such as BLOB columns fall into the nvarchar cases and are sent as
        ' UTF-8-decoded text, where SQL Server would send varbinary.
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
