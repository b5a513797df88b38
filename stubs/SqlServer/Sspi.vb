' Stand-in for SQL Server, for running BeautyParlor here (statements go on to MariaDB): the
' server half of Windows sign-in. It answers the client's NTLM NEGOTIATE (inside SPNEGO) with an
' NTLM CHALLENGE and accepts whatever AUTHENTICATE follows, without checking it.
Imports System.IO
Imports System.Text

''' <summary>
''' FirstReply looks for the NTLM signature in the client's blob. When at least 16 bytes follow the
''' signature's start, it takes the client's flags from offset 12; otherwise it uses a fixed
''' default. NtlmChallenge builds the CHALLENGE from those flags. FirstReply returns it bare when
''' the signature starts the blob, and otherwise wraps it through Der and Concat into the SPNEGO
''' reply.
''' </summary>
Module Sspi
    Private ReadOnly NtlmOid As Byte() = {&H2B, &H6, &H1, &H4, &H1, &H82, &H37, &H2, &H2, &HA} ' 1.3.6.1.4.1.311.2.2.10
    Private ReadOnly Signature As Byte() = Encoding.ASCII.GetBytes("NTLMSSP" & ChrW(0))

    ' The reply to the client's first SSPI blob: an SPNEGO NegTokenResp (accept-incomplete,
    ' NTLM) holding the challenge, or a bare challenge if the client sent bare NTLM.
    Function FirstReply(clientBlob As Byte()) As Byte()
        Dim at = IndexOf(clientBlob, Signature)
        Dim clientFlags As UInteger = &H628882B7UI
        If at >= 0 AndAlso at + 16 <= clientBlob.Length Then clientFlags = BitConverter.ToUInt32(clientBlob, at + 12)
        Dim challenge = NtlmChallenge(clientFlags)
        If at = 0 Then Return challenge
        Dim negState = Der(&HA0, Der(&HA, New Byte() {1}))
        Dim mech = Der(&HA1, Der(&H6, NtlmOid))
        Dim token = Der(&HA2, Der(&H4, challenge))
        Return Der(&HA1, Der(&H30, Concat(negState, mech, token)))
    End Function

    Private Function NtlmChallenge(clientFlags As UInteger) As Byte()
        Const UNICODE = &H1UI, REQUEST_TARGET = &H4UI, SIGN = &H10UI, SEAL = &H20UI, NTLM = &H200UI,
              ALWAYS_SIGN = &H8000UI, TARGET_TYPE_SERVER = &H20000UI, ESS = &H80000UI,
              TARGET_INFO = &H800000UI, VERSION = &H2000000UI, N128 = &H20000000UI,
              KEY_EXCH = &H40000000UI, N56 = &H80000000UI
        Dim flags = (clientFlags And (UNICODE Or SIGN Or SEAL Or ALWAYS_SIGN Or ESS Or VERSION Or N128 Or KEY_EXCH Or N56)) _
                    Or UNICODE Or REQUEST_TARGET Or NTLM Or TARGET_TYPE_SERVER Or TARGET_INFO
        Dim target = Encoding.Unicode.GetBytes("LOCALHOST")
        Dim info As New MemoryStream()
        Dim iw As New BinaryWriter(info)
        For Each av In {(2US, "WORKGROUP"), (1US, "LOCALHOST"), (4US, "localdomain"), (3US, "localhost")}
            Dim v = Encoding.Unicode.GetBytes(av.Item2)
            iw.Write(av.Item1) : iw.Write(CUShort(v.Length)) : iw.Write(v)
        Next
        iw.Write(7US) : iw.Write(8US) : iw.Write(DateTime.UtcNow.ToFileTimeUtc())   ' MsvAvTimestamp
        iw.Write(0US) : iw.Write(0US)                                               ' MsvAvEOL
        iw.Flush()
        Dim infoBytes = info.ToArray()

        Dim m As New MemoryStream()
        Dim w As New BinaryWriter(m)
        w.Write(Signature)
        w.Write(2UI)
        w.Write(CUShort(target.Length)) : w.Write(CUShort(target.Length)) : w.Write(56UI)
        w.Write(flags)
        Dim serverChallenge(7) As Byte
        Random.Shared.NextBytes(serverChallenge)
        w.Write(serverChallenge)
        w.Write(0UL)
        w.Write(CUShort(infoBytes.Length)) : w.Write(CUShort(infoBytes.Length)) : w.Write(CUInt(56 + target.Length))
        w.Write(New Byte() {10, 0, &H63, &H45, 0, 0, 0, 15})   ' version 10.0.17763, NTLM revision 15
        w.Write(target)
        w.Write(infoBytes)
        w.Flush()
        Return m.ToArray()
    End Function

    ' DER: tag, length, content.
    Private Function Der(tag As Byte, content As Byte()) As Byte()
        Dim m As New MemoryStream()
        m.WriteByte(tag)
        If content.Length < &H80 Then
            m.WriteByte(CByte(content.Length))
        ElseIf content.Length < &H100 Then
            m.WriteByte(&H81) : m.WriteByte(CByte(content.Length))
        Else
            m.WriteByte(&H82) : m.WriteByte(CByte(content.Length >> 8)) : m.WriteByte(CByte(content.Length And &HFF))
        End If
        m.Write(content, 0, content.Length)
        Return m.ToArray()
    End Function

    Private Function Concat(ParamArray parts As Byte()()) As Byte()
        Dim m As New MemoryStream()
        For Each p In parts
            m.Write(p, 0, p.Length)
        Next
        Return m.ToArray()
    End Function

    Private Function IndexOf(hay As Byte(), needle As Byte()) As Integer
        For i = 0 To hay.Length - needle.Length
            Dim ok = True
            For j = 0 To needle.Length - 1
                If hay(i + j) <> needle(j) Then ok = False : Exit For
            Next
            If ok Then Return i
        Next
        Return -1
    End Function
End Module
