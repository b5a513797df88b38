' Stand-in for SQL Server, for running BeautyParlor here (statements go on to MariaDB): TDS
' packets and the server tokens it sends (MS-TDS 7.4).
Imports System.IO
Imports System.Text

' Messages split into packets: 8-byte header (type, status, BE length, SPID, packet id, window).
Public Class TdsPackets
    Private ReadOnly s As Stream
    Public PacketSize As Integer = 4096
    Public Spid As Integer

    Public Sub New(stream As Stream, spid As Integer)
        s = stream
        Me.Spid = spid
    End Sub

    ' One whole message, or Nothing at end of stream. status is the first packet's status byte.
    Public Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim header(7) As Byte
        Dim first = True
        Do
            If Not ReadExact(header, 8) Then Return Nothing
            If first Then type = header(0) : status = header(1) : first = False
            Dim len = (CInt(header(2)) << 8) Or header(3)
            Dim data(len - 9) As Byte
            If len > 8 AndAlso Not ReadExact(data, len - 8) Then Return Nothing
            body.Write(data, 0, len - 8)
            If (header(1) And 1) <> 0 Then Exit Do
        Loop
        Return body.ToArray()
    End Function

    Private Function ReadExact(buf As Byte(), n As Integer) As Boolean
        Dim got = 0
        While got < n
            Dim r = s.Read(buf, got, n - got)
            If r <= 0 Then Return False
            got += r
        End While
        Return True
    End Function

    Public Sub WriteMessage(type As Byte, data As Byte())
        Dim max = PacketSize - 8
        Dim pos = 0
        Dim id = 1
        Do
            Dim n = Math.Min(max, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = type
            pkt(1) = If(last, CByte(1), CByte(0))
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF)
            pkt(4) = CByte((Spid >> 8) And &HFF) : pkt(5) = CByte(Spid And &HFF)
            pkt(6) = CByte(id And &HFF)
            Array.Copy(data, pos, pkt, 8, n)
            s.Write(pkt, 0, pkt.Length)
            pos += n
            id += 1
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub
End Class

' Builds the token stream of one response.
Public Class TokenWriter
    Public ReadOnly Buf As New MemoryStream()
    Public ReadOnly W As BinaryWriter

    Public Const DONE_MORE As Integer = 1, DONE_ERROR As Integer = 2, DONE_COUNT As Integer = &H10, DONE_ATTN As Integer = &H20
    Public Const CMD_SELECT As Integer = &HC1, CMD_INSERT As Integer = &HC3, CMD_DELETE As Integer = &HC4, CMD_UPDATE As Integer = &HC5
    ' Latin1_General_CI_AS; only non-Unicode columns use it, and the stand-in sends none.
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub New()
        W = New BinaryWriter(Buf, Encoding.Unicode)
    End Sub

    Public Sub BVarchar(s As String)
        If s.Length > 255 Then s = s.Substring(0, 255)
        W.Write(CByte(s.Length))
        W.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub UsVarchar(s As String)
        W.Write(CUShort(s.Length))
        W.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ' ENVCHANGE with string values (1 database, 2 language, 4 packet size).
    Public Sub EnvChange(kind As Byte, newValue As String, oldValue As String)
        W.Write(CByte(&HE3))
        W.Write(CUShort(3 + 2 * (newValue.Length + oldValue.Length)))
        W.Write(kind)
        BVarchar(newValue)
        BVarchar(oldValue)
    End Sub

    ' ENVCHANGE with byte values (7 collation, 18 reset connection acknowledged).
    Public Sub EnvChangeBytes(kind As Byte, newValue As Byte())
        W.Write(CByte(&HE3))
        W.Write(CUShort(3 + newValue.Length))
        W.Write(kind)
        W.Write(CByte(newValue.Length))
        W.Write(newValue)
        W.Write(CByte(0))
    End Sub

    Public Sub LoginAck()
        Dim prog = "Microsoft SQL Server"
        W.Write(CByte(&HAD))
        W.Write(CUShort(1 + 4 + 1 + 2 * prog.Length + 4))
        W.Write(CByte(1))
        W.Write(New Byte() {&H74, 0, 0, 4})   ' TDS 7.4
        BVarchar(prog)
        W.Write(New Byte() {10, 0, 0, 0})
    End Sub

    Public Sub Sspi(data As Byte())
        W.Write(CByte(&HED))
        W.Write(CUShort(data.Length))
        W.Write(data)
    End Sub

    Public Sub [Error](number As Integer, cls As Byte, message As String)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        Dim server = InstanceName
        W.Write(CByte(&HAA))
        W.Write(CUShort(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * server.Length + 1 + 4))
        W.Write(number)
        ' Every error goes out with state 1, an empty procedure name and line number 1, whereas
        ' SQL Server sends the error's own state, procedure and line.
        W.Write(CByte(1))
        W.Write(cls)
        UsVarchar(message)
        BVarchar(server)
        BVarchar("")
        W.Write(1)
    End Sub

    ' token: &HFD DONE, &HFE DONEPROC, &HFF DONEINPROC
    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        W.Write(token)
        W.Write(CUShort(status))
        W.Write(CUShort(curCmd))
        W.Write(count)
    End Sub

    Public Sub ReturnStatus(value As Integer)
        W.Write(CByte(&H79))
        W.Write(value)
    End Sub

    Public Function ToArray() As Byte()
        W.Flush()
        Return Buf.ToArray()
    End Function
End Class
