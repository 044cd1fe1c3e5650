' Stands in for SQL Server: Windows logins (Integrated Security). The client's SSPI data in LOGIN7 is SPNEGO
' (RFC 4178) carrying NTLM (MS-NLMP): the server answers the NEGOTIATE with a CHALLENGE in a TDS SSPI token,
' takes the client's AUTHENTICATE (an SSPI message) and checks its NTLMv2 response against the password of
' that user in the Windows sign-in's user file (NTLM_USER_FILE, lines DOMAIN:user:password, the file the
' client's gss-ntlmssp reads too). Those users are this server's Windows logins, with the rights of its SQL login.
Imports System.Security.Cryptography

Partial Public Class TdsConn
    Private Shared ReadOnly NtlmOid As Byte() = {&H2B, 6, 1, 4, 1, &H82, &H37, 2, 2, &HA}

    ''' <summary>The SSPI handshake of a LOGIN7 with fIntSecurity; user becomes DOMAIN\user. False when it fails.</summary>
    Private Function WindowsLogin(m As Byte(), ByRef user As String) As Boolean
        Dim negotiate = MechToken(m.Skip(BitConverter.ToUInt16(m, 78)).Take(BitConverter.ToUInt16(m, 80)).ToArray())
        If negotiate Is Nothing OrElse BitConverter.ToInt32(negotiate, 8) <> 1 Then Return False
        Dim challenge = RandomNumberGenerator.GetBytes(8)
        Dim tok = Der(&HA1, Der(&H30, Der(&HA0, Der(&HA, New Byte() {1})), Der(&HA1, Der(6, NtlmOid)), Der(&HA2, Der(4, NtlmChallenge(BitConverter.ToUInt32(negotiate, 12), challenge)))))
        W.B(&HED) : W.U16(tok.Length) : W.Bytes(tok) : W.Flush(S)
        Dim type = 0, status = 0, answer = ReadMessage(type, status)
        If answer Is Nothing OrElse type <> &H11 Then Return False
        Dim a = MechToken(answer)
        If a Is Nothing OrElse BitConverter.ToInt32(a, 8) <> 3 Then Return False
        Dim field = Function(at As Integer) a.Skip(BitConverter.ToInt32(a, at + 4)).Take(BitConverter.ToUInt16(a, at)).ToArray()
        Dim text = Function(at As Integer) If((BitConverter.ToUInt32(a, 60) And 1) <> 0, Encoding.Unicode, Encoding.Latin1).GetString(field(at))
        Dim nt = field(20), domain = text(28), name = text(36)
        user = domain & "\" & name
        If nt.Length <= 24 Then Return False ' NTLMv1 is not taken
        Dim file = Environment.GetEnvironmentVariable("NTLM_USER_FILE")
        If String.IsNullOrEmpty(file) OrElse Not IO.File.Exists(file) Then Return False
        For Each line In IO.File.ReadAllLines(file)
            Dim f = line.Split(":"c, 3)
            If f.Length < 3 OrElse line.StartsWith("#") OrElse Not f(0).Equals(domain, StringComparison.OrdinalIgnoreCase) OrElse Not f(1).Equals(name, StringComparison.OrdinalIgnoreCase) Then Continue For
            ' NTLMv2: NTProofStr = HMAC-MD5(HMAC-MD5(MD4(password), UPPER(user) + domain), server challenge + the rest of the response)
            Dim key = HMACMD5.HashData(Md4(Encoding.Unicode.GetBytes(f(2))), Encoding.Unicode.GetBytes(name.ToUpperInvariant() & domain))
            Dim proof = HMACMD5.HashData(key, challenge.Concat(nt.Skip(16)).ToArray())
            If proof.SequenceEqual(nt.Take(16)) Then user = f(0) & "\" & f(1) : Return True
        Next
        Return False
    End Function

    ''' <summary>An NTLM CHALLENGE message: the flags the client asked for that are kept, the server's name and challenge.</summary>
    Private Shared Function NtlmChallenge(asked As UInteger, challenge As Byte()) As Byte()
        ' UNICODE, REQUEST_TARGET, SIGN, SEAL, NTLM, ALWAYS_SIGN, EXTENDED_SESSIONSECURITY, VERSION, 128, KEY_EXCH, 56;
        ' then TARGET_TYPE_SERVER and TARGET_INFO
        Dim flags = (asked And &HE2088235UI) Or &H820000UI
        Dim name = Encoding.Unicode.GetBytes(Program.ServerName)
        Dim info As New MemoryStream
        For Each id In {2, 1, 4, 3} ' NetBIOS domain and computer names, DNS domain and computer names
            info.Write(BitConverter.GetBytes(CUShort(id))) : info.Write(BitConverter.GetBytes(CUShort(name.Length))) : info.Write(name)
        Next
        info.Write(New Byte(3) {}) ' MsvAvEOL (no timestamp: the client then sends no MIC)
        Dim ms As New MemoryStream
        ms.Write(Encoding.ASCII.GetBytes("NTLMSSP" & vbNullChar)) : ms.Write(BitConverter.GetBytes(2))
        ms.Write(BitConverter.GetBytes(CUShort(name.Length))) : ms.Write(BitConverter.GetBytes(CUShort(name.Length))) : ms.Write(BitConverter.GetBytes(56))
        ms.Write(BitConverter.GetBytes(flags)) : ms.Write(challenge) : ms.Write(New Byte(7) {})
        ms.Write(BitConverter.GetBytes(CUShort(info.Length))) : ms.Write(BitConverter.GetBytes(CUShort(info.Length))) : ms.Write(BitConverter.GetBytes(56 + name.Length))
        ms.Write(New Byte() {10, 0, &H61, &H4A, 0, 0, 0, 15}) ' version 10.0.19041, NTLM revision 15
        ms.Write(name) : ms.Write(info.ToArray())
        Return ms.ToArray()
    End Function

    ''' <summary>The mechToken/responseToken ([2] OCTET STRING) of a SPNEGO NegTokenInit (in its GSS-API wrapping) or NegTokenResp.</summary>
    Private Shared Function MechToken(t As Byte()) As Byte()
        Dim p = 0, n = 0
        If t.Length < 2 Then Return Nothing
        If ReadDer(t, p, n) = &H60 Then ReadDer(t, p, n) : p += n : ReadDer(t, p, n) ' the SPNEGO OID, then [0] NegTokenInit
        ReadDer(t, p, n) ' SEQUENCE
        Dim e = p + n
        While p < e
            Dim tag = ReadDer(t, p, n)
            If tag = &HA2 Then ReadDer(t, p, n) : Return t.Skip(p).Take(n).ToArray()
            p += n
        End While
        Return Nothing
    End Function

    ''' <summary>Reads a DER tag and length at p; p moves to the contents, n is their length.</summary>
    Private Shared Function ReadDer(t As Byte(), ByRef p As Integer, ByRef n As Integer) As Integer
        Dim tag As Integer = t(p)
        n = t(p + 1) : p += 2
        If n > &H80 Then
            Dim k = n And &H7F : n = 0
            For i = 1 To k : n = (n << 8) Or t(p) : p += 1 : Next
        End If
        Return tag
    End Function

    Private Shared Function Der(tag As Integer, ParamArray parts As Byte()()) As Byte()
        Dim body = parts.SelectMany(Function(x) x).ToArray(), len = body.Length
        Dim head = If(len < &H80, New Byte() {CByte(len)}, If(len < &H100, New Byte() {&H81, CByte(len)}, New Byte() {&H82, CByte(len >> 8), CByte(len And &HFF)}))
        Return {CByte(tag)}.Concat(head).Concat(body).ToArray()
    End Function

    ''' <summary>MD4 (RFC 1320), which the NT password hash uses.</summary>
    Private Shared Function Md4(data As Byte()) As Byte()
        Dim n = ((data.Length + 8) \ 64 + 1) * 64, m(n - 1) As Byte
        data.CopyTo(m, 0) : m(data.Length) = &H80
        BitConverter.GetBytes(CLng(data.Length) * 8).CopyTo(m, n - 8)
        Dim h As ULong() = {&H67452301UL, &HEFCDAB89UL, &H98BADCFEUL, &H10325476UL}
        Dim shifts = {3, 7, 11, 19, 3, 5, 9, 13, 3, 9, 11, 15}, rev = {0, 8, 4, 12, 2, 10, 6, 14, 1, 9, 5, 13, 3, 11, 7, 15}
        For blk = 0 To n - 1 Step 64
            Dim v = CType(h.Clone(), ULong())
            For i = 0 To 47
                Dim r = i \ 16, j = i Mod 16, b = v(1), c = v(2), d = v(3), f As ULong, k As Integer, add As ULong
                Select Case r
                    Case 0 : f = (b And c) Or ((Not b) And d) : k = j : add = 0
                    Case 1 : f = (b And c) Or (b And d) Or (c And d) : k = (j Mod 4) * 4 + j \ 4 : add = &H5A827999UL
                    Case Else : f = b Xor c Xor d : k = rev(j) : add = &H6ED9EBA1UL
                End Select
                Dim x = (v(0) + (f And &HFFFFFFFFUL) + BitConverter.ToUInt32(m, blk + k * 4) + add) And &HFFFFFFFFUL, s = shifts(r * 4 + j Mod 4)
                v = {d, ((x << s) Or (x >> (32 - s))) And &HFFFFFFFFUL, b, c}
            Next
            For i = 0 To 3 : h(i) = (h(i) + v(i)) And &HFFFFFFFFUL : Next
        Next
        Return h.SelectMany(Function(x) BitConverter.GetBytes(CUInt(x))).ToArray()
    End Function
End Class
