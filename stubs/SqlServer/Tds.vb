' Stands in for SQL Server: the TDS 7.4 protocol (packets, login, token stream) as SqlClient speaks it.
Imports System.Net.Sockets

''' <summary>A parameter of an RPC call or of an EXEC statement.</summary>
Public Class Param
    Public Name As String, Value As Object, Type As SqlType, IsOutput As Boolean
End Class

''' <summary>Builds the token stream of one reply and sends it in packets.</summary>
Public Class TdsWriter
    Public Ms As New MemoryStream
    Public PacketSize As Integer = 4096
    ' SQL_Latin1_General_CP1_CI_AS: the collation the client uses for varchar parameters
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub B(x As Integer)
        Ms.WriteByte(CByte(x And &HFF))
    End Sub
    Public Sub U16(x As Integer)
        B(x) : B(x >> 8)
    End Sub
    Public Sub U32(x As Long)
        Ms.Write(BitConverter.GetBytes(CUInt(x And &HFFFFFFFFL)), 0, 4)
    End Sub
    Public Sub U64(x As ULong)
        Ms.Write(BitConverter.GetBytes(x), 0, 8)
    End Sub
    Public Sub Bytes(b As Byte())
        Ms.Write(b, 0, b.Length)
    End Sub
    Public Sub BVarChar(s As String)
        s = If(s, "") : B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub UsVarChar(s As String)
        s = If(s, "") : U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>Writes a token whose USHORT length is known only after its body.</summary>
    Private Sub Sized(token As Integer, body As Action)
        B(token)
        Dim at = Ms.Position
        U16(0) : body()
        Dim len = Ms.Position - at - 2
        Ms.Position = at : U16(CInt(len)) : Ms.Position = Ms.Length
    End Sub

    Public Sub EnvChange(type As Integer, newVal As String, oldVal As String)
        Sized(&HE3, Sub()
                        B(type) : BVarChar(newVal) : BVarChar(oldVal)
                    End Sub)
    End Sub
    Public Sub EnvCollation()
        Sized(&HE3, Sub()
                        B(7) : B(5) : Bytes(Collation) : B(0)
                    End Sub)
    End Sub
    Public Sub LoginAck()
        Sized(&HAD, Sub()
                        B(1) : B(&H74) : B(0) : B(0) : B(4)
                        BVarChar("Microsoft SQL Server") : B(10) : B(50) : B(6) : B(0)
                    End Sub)
    End Sub
    Public Sub Message(isError As Boolean, num As Integer, state As Integer, cls As Integer, msg As String, proc As String, line As Integer)
        Sized(If(isError, &HAA, &HAB), Sub()
                                           U32(num) : B(state) : B(cls) : UsVarChar(msg) : BVarChar(Program.ServerName) : BVarChar(proc) : U32(line)
                                       End Sub)
    End Sub
    Public Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        B(token) : U16(status) : U16(curCmd) : U64(CULng(Math.Max(0, count)))
    End Sub
    Public Sub ReturnStatus(v As Integer)
        B(&H79) : U32(v)
    End Sub
    Public Sub ReturnValue(ordinal As Integer, name As String, t As SqlType, v As Object)
        B(&HAC) : U16(ordinal) : BVarChar(name) : B(1) : U32(0) : U16(1) : TypeInfo(t) : Value(t, v)
    End Sub

    Public Sub ColMetadata(cols As List(Of ColDef))
        B(&H81) : U16(cols.Count)
        For Each c In cols
            U32(0) : U16(If(c.Nullable, 1, 0) Or 8 Or If(c.Type.Identity, &H10, 0)) : TypeInfo(c.Type) : BVarChar(c.Name)
        Next
    End Sub
    ''' <summary>Writes a ROW; a value that cannot be converted leaves nothing of the row behind.</summary>
    Public Sub Row(cols As List(Of ColDef), vals As Object())
        Dim at = Ms.Position
        Try
            B(&HD1)
            For i = 0 To cols.Count - 1
                Value(cols(i).Type, vals(i))
            Next
        Catch
            Ms.SetLength(at)
            Throw
        End Try
    End Sub

    Private Shared Function IsMax(t As SqlType) As Boolean
        Return t.Len = -1 OrElse (If(t.IsUnicode, t.Len * 2, t.Len) > 8000)
    End Function

    Public Sub TypeInfo(t As SqlType)
        If t.IsInt Then
            B(&H26) : B(t.Bytes)
        ElseIf t.Name = "bit" Then
            B(&H68) : B(1)
        ElseIf t.IsFloat Then
            B(&H6D) : B(t.Bytes)
        ElseIf t.IsDecimal Then
            B(&H6A) : B(17) : B(Math.Min(38, Math.Max(1, t.Prec))) : B(t.Scale)
        ElseIf t.IsDate Then
            B(&H6F) : B(8)
        ElseIf t.IsBinary Then
            B(&HA5) : U16(If(IsMax(t), &HFFFF, t.Len))
        ElseIf t.Name = "uniqueidentifier" Then
            B(&H24) : B(16)
        ElseIf t.Name = "xml" Then
            B(&HF1) : B(0)
        Else
            ' Every type not matched above goes out as nvarchar (0xE7) with the fixed collation.
            ' SQL Server instead describes varchar, char and text columns under their own TDS
            ' types.
            B(&HE7) : U16(If(IsMax(t) OrElse t.Len <= 0, &HFFFF, t.Len * 2)) : Bytes(Collation)
        End If
    End Sub

    Private Sub Plp(data As Byte())
        If data Is Nothing Then U64(ULong.MaxValue) : Return
        U64(CULng(data.Length))
        If data.Length > 0 Then U32(data.Length) : Bytes(data)
        U32(0)
    End Sub

    Public Sub Value(t As SqlType, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        If t.IsInt Then
            If isNull Then B(0) : Return
            Dim l = SqlType.ToLong(v, t.Name), n = t.Bytes
            B(n) : Ms.Write(BitConverter.GetBytes(l), 0, n)
        ElseIf t.Name = "bit" Then
            If isNull Then B(0) : Return
            B(1) : B(If(SqlType.ToLong(v, "bit") <> 0, 1, 0))
        ElseIf t.IsFloat Then
            If isNull Then B(0) : Return
            Dim d = SqlType.ToDouble(v, t.Name)
            If t.Bytes = 4 Then B(4) : Bytes(BitConverter.GetBytes(CSng(d))) Else B(8) : Bytes(BitConverter.GetBytes(d))
        ElseIf t.IsDecimal Then
            If isNull Then B(0) : Return
            Dim d = Math.Round(If(TypeOf v Is Decimal, CDec(v), CDec(SqlType.ToDouble(v, t.Name))), t.Scale, MidpointRounding.AwayFromZero)
            For i = 1 To t.Scale : d *= 10D : Next
            Dim bits = Decimal.GetBits(Decimal.Truncate(Math.Abs(d)))
            B(17) : B(If(d < 0, 0, 1)) : U32(bits(0)) : U32(bits(1)) : U32(bits(2)) : U32(0)
        ElseIf t.IsDate Then
            If isNull Then B(0) : Return
            Dim dt = SqlType.ToDate(v), base = New DateTime(1900, 1, 1)
            B(8) : U32(CLng(Math.Floor((dt.Date - base).TotalDays))) : U32(CLng(Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3)))
        ElseIf t.IsBinary Then
            Dim data As Byte() = If(isNull, Nothing, CType(t.Coerce(v), Byte()))
            If IsMax(t) Then Plp(data) : Return
            If data Is Nothing Then U16(&HFFFF) : Return
            U16(data.Length) : Bytes(data)
        ElseIf t.Name = "uniqueidentifier" Then
            If isNull Then B(0) : Return
            B(16) : Bytes(Guid.Parse(SqlType.AsText(v)).ToByteArray())
        ElseIf t.Name = "xml" Then
            Plp(If(isNull, Nothing, Encoding.Unicode.GetBytes(SqlType.AsText(v))))
        Else
            Dim data As Byte() = If(isNull, Nothing, Encoding.Unicode.GetBytes(SqlType.AsText(v)))
            If IsMax(t) OrElse t.Len <= 0 Then Plp(data) : Return
            If data Is Nothing Then U16(&HFFFF) : Return
            U16(data.Length) : Bytes(data)
        End If
    End Sub

    ''' <summary>Sends what was written as one reply (packet type 4), split into packets.</summary>
    Public Sub Flush(s As Stream, Optional type As Integer = 4)
        Dim data = Ms.ToArray() : Ms.SetLength(0)
        Dim max = PacketSize - 8, pos = 0, id = 1
        Do
            Dim n = Math.Min(max, data.Length - pos)
            ' Header bytes 4 and 5, the SPID, are always left zero here, whereas SQL Server puts
            ' the session's SPID in the header of each reply packet.
            Dim hdr As Byte() = {CByte(type), CByte(If(pos + n >= data.Length, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, CByte(id And &HFF), 0}
            s.Write(hdr, 0, 8) : s.Write(data, pos, n)
            pos += n : id += 1
        Loop While pos < data.Length
        s.Flush()
    End Sub
End Class

''' <summary>Reads a request payload.</summary>
Public Class TdsReader
    Public D As Byte(), P As Integer
    Public Sub New(data As Byte(), Optional pos As Integer = 0)
        D = data : P = pos
    End Sub
    Public Function B() As Integer
        P += 1 : Return D(P - 1)
    End Function
    Public Function U16() As Integer
        P += 2 : Return D(P - 2) Or (CInt(D(P - 1)) << 8)
    End Function
    Public Function I32() As Integer
        P += 4 : Return BitConverter.ToInt32(D, P - 4)
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(D, P, r, 0, n) : P += n : Return r
    End Function
    Public Function UStr(chars As Integer) As String
        P += chars * 2 : Return Encoding.Unicode.GetString(D, P - chars * 2, chars * 2)
    End Function
    Public ReadOnly Property AtEnd As Boolean
        Get
            Return P >= D.Length
        End Get
    End Property

    ''' <summary>Skips the ALL_HEADERS block that starts SQL batch and RPC requests.</summary>
    Public Sub SkipHeaders()
        Dim total = BitConverter.ToInt32(D, P)
        If total >= 4 AndAlso total <= D.Length - P Then P += total
    End Sub

    Private Function Plp() As Byte()
        Dim total = BitConverter.ToUInt64(D, P) : P += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(D, P, n) : P += n
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>A TYPE_INFO as read: TDS type byte, sizes, and the SQL type it stands for.</summary>
    Public Class TypeDesc
        Public TT As Integer, Max As Integer, Scale As Integer, Type As SqlType
    End Class

    ''' <summary>Reads a TYPE_INFO and the value after it.</summary>
    Public Function TypedValue(ByRef t As SqlType) As Object
        Dim d = ReadType()
        t = d.Type
        Return ReadValue(d)
    End Function

    Public Function ReadType() As TypeDesc
        Dim d As New TypeDesc, tt = B(), nm As String
        d.TT = tt
        Select Case tt
            Case &H1F : nm = "int"
            Case &H30 : nm = "tinyint"
            Case &H32 : nm = "bit"
            Case &H34 : nm = "smallint"
            Case &H38 : nm = "int"
            Case &H7F : nm = "bigint"
            Case &H3B : nm = "real"
            Case &H3E : nm = "float"
            Case &H3D : nm = "datetime"
            Case &H3A : nm = "smalldatetime"
            Case &H3C, &H7A : nm = "money"
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                d.Max = B()
                nm = If(tt = &H26, If(d.Max = 1, "tinyint", If(d.Max = 2, "smallint", If(d.Max = 4, "int", "bigint"))), If(tt = &H68, "bit", If(tt = &H6D, If(d.Max = 4, "real", "float"), If(tt = &H6E, "money", If(tt = &H6F, "datetime", "uniqueidentifier")))))
            Case &H6A, &H6C
                B() : Dim prec = B()
                d.Scale = B()
                nm = "decimal(" & prec & "," & d.Scale & ")"
            Case &H28 : nm = "date"
            Case &H29, &H2A, &H2B
                d.Scale = B()
                ' Incoming time becomes nvarchar(20) text, and datetime2 and datetimeoffset become
                ' datetime. SQL Server keeps all three as their own types.
                nm = If(tt = &H29, "nvarchar(20)", "datetime")
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                d.Max = U16()
                If tt = &HA7 OrElse tt = &HAF OrElse tt = &HE7 OrElse tt = &HEF Then Take(5)
                Dim uni = tt = &HE7 OrElse tt = &HEF, bin = tt = &HA5 OrElse tt = &HAD
                nm = If(bin, If(tt = &HA5, "varbinary", "binary"), If(tt = &HE7, "nvarchar", If(tt = &HEF, "nchar", If(tt = &HA7, "varchar", "char"))))
                nm &= "(" & If(d.Max = &HFFFF, "max", CStr(If(uni, d.Max \ 2, d.Max))) & ")"
            Case &H22, &H23, &H63
                I32()
                If tt <> &H22 Then Take(5)
                nm = If(tt = &H22, "image", If(tt = &H23, "text", "ntext"))
            Case &HF1
                ' Typed xml, one bound to a schema collection, is refused here, though SQL Server
                ' accepts it.
                If B() <> 0 Then Throw New SqlErr(8000, "Typed xml parameters are not supported.")
                nm = "xml"
            Case Else
                Throw New SqlErr(8016, "The incoming data has a value of TDS type 0x" & tt.ToString("X2") & " that is not supported.")
        End Select
        d.Type = SqlType.Parse(nm)
        Return d
    End Function

    Public Function ReadValue(d As TypeDesc) As Object
        Dim tt = d.TT
        Select Case tt
            Case &H1F : Return DBNull.Value
            Case &H30 : Return CLng(B())
            Case &H32 : Return CLng(B())
            Case &H34 : Return CLng(BitConverter.ToInt16(Take(2), 0))
            Case &H38 : Return CLng(I32())
            Case &H7F : Return BitConverter.ToInt64(Take(8), 0)
            Case &H3B : Return CDbl(BitConverter.ToSingle(Take(4), 0))
            Case &H3E : Return BitConverter.ToDouble(Take(8), 0)
            Case &H3D, &H3C : Return Fixed(tt, Take(8))
            Case &H3A, &H7A : Return Fixed(tt, Take(4))
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                Dim n = B()
                If n = 0 Then Return DBNull.Value
                Dim raw = Take(n)
                Select Case tt
                    Case &H26 : Return If(n = 1, CLng(raw(0)), If(n = 2, CLng(BitConverter.ToInt16(raw, 0)), If(n = 4, CLng(BitConverter.ToInt32(raw, 0)), BitConverter.ToInt64(raw, 0))))
                    Case &H68 : Return CLng(raw(0))
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(raw, 0)), BitConverter.ToDouble(raw, 0))
                    Case &H24 : Return New Guid(raw).ToString().ToUpperInvariant()
                    Case Else : Return Fixed(If(tt = &H6E, If(n = 8, &H3C, &H7A), If(n = 8, &H3D, &H3A)), raw)
                End Select
            Case &H6A, &H6C
                Dim n = B()
                If n = 0 Then Return DBNull.Value
                Dim sign = B(), mag(3) As Integer
                For i = 0 To (n - 1) \ 4 - 1 : mag(i) = I32() : Next
                Dim dv = New Decimal(mag(0), mag(1), mag(2), sign = 0, CByte(Math.Min(28, d.Scale)))
                ' A decimal with a scale above zero becomes a Double, and one with scale zero
                ' becomes a Long. Digits beyond Double precision are therefore lost, unlike SQL
                ' Server's exact decimal.
                Return If(d.Scale = 0, CObj(CLng(dv)), CObj(CDbl(dv)))
            Case &H28
                If B() = 0 Then Return DBNull.Value
                Dim raw = Take(3)
                Return New DateTime(1, 1, 1).AddDays(raw(0) Or (CInt(raw(1)) << 8) Or (CInt(raw(2)) << 16)).ToString(SqlType.DateFmt, SqlType.Inv)
            Case &H29, &H2A, &H2B
                Dim n = B()
                If n = 0 Then Return DBNull.Value
                Dim raw = Take(n), tl = If(d.Scale <= 2, 3, If(d.Scale <= 4, 4, 5)), ticks As Long = 0
                For i = tl - 1 To 0 Step -1 : ticks = (ticks << 8) Or raw(i) : Next
                For i = d.Scale To 6 : ticks *= 10 : Next
                Dim tod = New TimeSpan(ticks)
                If tt = &H29 Then Return tod.ToString()
                ' For datetimeoffset, the offset bytes after the date are ignored. TDS carries its
                ' date and time in UTC, so the value comes back as UTC without its offset, which
                ' SQL Server keeps.
                Dim days = raw(tl) Or (CInt(raw(tl + 1)) << 8) Or (CInt(raw(tl + 2)) << 16)
                Return New DateTime(1, 1, 1).AddDays(days).Add(tod).ToString(SqlType.DateFmt, SqlType.Inv)
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                Dim raw As Byte()
                If d.Max = &HFFFF Then
                    raw = Plp()
                Else
                    Dim n = U16()
                    raw = If(n = &HFFFF, Nothing, Take(n))
                End If
                If raw Is Nothing Then Return DBNull.Value
                If tt = &HA5 OrElse tt = &HAD Then Return raw
                Return If(tt = &HE7 OrElse tt = &HEF, Encoding.Unicode.GetString(raw), Encoding.Latin1.GetString(raw))
            Case &H22, &H23, &H63
                Dim n = I32()
                If n = -1 Then Return DBNull.Value
                Dim raw = Take(n)
                Return If(tt = &H22, CObj(raw), If(tt = &H63, Encoding.Unicode.GetString(raw), Encoding.Latin1.GetString(raw)))
            Case Else ' xml
                Dim raw = Plp()
                Return If(raw Is Nothing, CObj(DBNull.Value), Encoding.Unicode.GetString(raw))
        End Select
    End Function

    Private Shared Function Fixed(tt As Integer, raw As Byte()) As Object
        Select Case tt
            Case &H3D
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(raw, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(raw, 4) / 0.3)).ToString(SqlType.DateFmt, SqlType.Inv)
            Case &H3A
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(raw, 0)).AddMinutes(BitConverter.ToUInt16(raw, 2)).ToString(SqlType.DateFmt, SqlType.Inv)
            Case &H3C
                Return ((CLng(BitConverter.ToInt32(raw, 0)) << 32) Or BitConverter.ToUInt32(raw, 4)) / 10000.0
            Case Else
                Return BitConverter.ToInt32(raw, 0) / 10000.0
        End Select
    End Function
End Class

''' <summary>One client connection: login, then requests until the client goes.</summary>
Public Class TdsConn
    Private ReadOnly Client As TcpClient, S As NetworkStream
    Private ReadOnly W As New TdsWriter
    Public Sess As Session

    Public Sub New(c As TcpClient)
        Client = c : S = c.GetStream()
    End Sub

    ''' <summary>Reads one message (all packets up to end-of-message); Nothing when the client closed.</summary>
    Private Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim ms As New MemoryStream, hdr(7) As Byte, first = True
        Do
            If Not ReadFull(hdr, 8) Then Return Nothing
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            If first Then type = hdr(0) : status = hdr(1) : first = False
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadFull(body, len - 8) Then Return Nothing
            ms.Write(body, 0, len - 8)
            If (hdr(1) And 1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function
    Private Function ReadFull(buf As Byte(), n As Integer) As Boolean
        Dim got = 0
        While got < n
            Dim k = S.Read(buf, got, n - got)
            If k <= 0 Then Return False
            got += k
        End While
        Return True
    End Function

    Public Sub Run()
        Try
            Dim type = 0, status = 0
            Dim msg = ReadMessage(type, status)
            If msg Is Nothing Then Return
            If type = &H12 Then
                PreLogin()
                msg = ReadMessage(type, status)
                If msg Is Nothing Then Return
            End If
            If type <> &H10 OrElse Not Login(msg) Then Return
            Do
                msg = ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                SyncLock Program.Lock
                    If (status And &H18) <> 0 Then Sess.Reset()
                    If type = 1 OrElse type = 3 Then Sess.TakeNotification(msg) ' a query-notification request (Broker.vb)
                    Select Case type
                        Case 1
                            Dim r As New TdsReader(msg) : r.SkipHeaders()
                            Sess.RunBatch(Encoding.Unicode.GetString(msg, r.P, msg.Length - r.P))
                        Case 3 : Sess.RunRpc(ParseRpc(msg))
                        Case 7 : Sess.BulkLoad(New TdsReader(msg))
                        Case 6 : W.Done(&HFD, &H20, 0, 0)
                        ' A transaction manager request only gets a DONE here. No transaction is
                        ' begun, committed or rolled back, and no transaction ENVCHANGE follows,
                        ' unlike SQL Server.
                        Case 14 : W.Done(&HFD, 0, 0, 0)
                        Case Else : W.Message(True, 4002, 1, 16, "The incoming tabular data stream (TDS) protocol stream is incorrect.", "", 0) : W.Done(&HFD, 2, 0, 0)
                    End Select
                    Sess.Subscribe()
                End SyncLock
                W.Flush(S)
            Loop
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("connection error: " & ex.ToString())
        Finally
            SyncLock Program.Lock
                If Sess IsNot Nothing Then Sess.Close()
            End SyncLock
            Client.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The client's PRELOGIN payload is never read and the reply is always the same. ENCRYPTION is
    ''' answered with not-supported, so no TLS is ever set up here. SQL Server instead answers from
    ''' the client's options and can negotiate TLS.
    ''' </summary>
    Private Sub PreLogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS (off)
        Dim opts = {(0, New Byte() {10, 50, 6, 0, 0, 0}), (1, New Byte() {2}), (2, New Byte() {0}), (3, New Byte() {}), (4, New Byte() {0})}
        Dim off = opts.Length * 5 + 1
        For Each o In opts
            W.B(o.Item1) : W.B(off >> 8) : W.B(off) : W.B(0) : W.B(o.Item2.Length) : off += o.Item2.Length
        Next
        W.B(&HFF)
        For Each o In opts : W.Bytes(o.Item2) : Next
        W.Flush(S)
    End Sub

    Private Function Login(m As Byte()) As Boolean
        Dim r As New TdsReader(m)
        Dim str = Function(at As Integer) As String
                      r.P = at
                      Dim off = r.U16(), n = r.U16()
                      Return Encoding.Unicode.GetString(m, off, n * 2)
                  End Function
        W.PacketSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(m, 8)))
        Dim host = str(36), user = str(40), app = str(48), db = str(68)
        r.P = 44
        Dim pOff = r.U16(), pLen = r.U16(), pw(pLen * 2 - 1) As Byte
        For i = 0 To pLen * 2 - 1
            Dim x = m(pOff + i) Xor &HA5
            pw(i) = CByte(((x << 4) Or (x >> 4)) And &HFF)
        Next
        Dim pass = Encoding.Unicode.GetString(pw)
        ' fIntSecurity: the Windows user, signed in through SSPI (Sspi.vb)
        Dim signedIn = If((m(25) And &H80) <> 0, WindowsLogin(m, user), user.Equals(Program.User, StringComparison.OrdinalIgnoreCase) AndAlso pass = Program.Password)
        SyncLock Program.Lock
            Dim fail As String = Nothing
            If Not signedIn Then
                fail = "Login failed for user '" & user & "'."
            Else
                ' An empty database name falls back to master here, whereas SQL Server uses the
                ' login's default database.
                If db = "" Then db = "master"
                Dim real = Program.FindDb(db)
                If real Is Nothing Then
                    W.Message(True, 4060, 1, 11, "Cannot open database """ & db & """ requested by the login. The login failed.", "", 1)
                    fail = "Login failed for user '" & user & "'."
                Else
                    db = real
                End If
            End If
            If fail IsNot Nothing Then
                W.Message(True, 18456, 1, 14, fail, "", 1) : W.Done(&HFD, 2, 0, 0) : W.Flush(S)
                Return False
            End If
            Sess = New Session(W, S, user, host, app, db)
            W.EnvChange(1, db, "master")
            W.Message(False, 5701, 2, 0, "Changed database context to '" & db & "'.", "", 1)
            W.EnvCollation()
            W.EnvChange(2, "us_english", "")
            W.EnvChange(4, W.PacketSize.ToString(), "4096")
            W.LoginAck()
            W.Done(&HFD, 0, 0, 0)
        End SyncLock
        W.Flush(S)
        Return True
    End Function

    ''' <summary>An RPC request: procedure name (or well-known id) and its parameters.</summary>
    Public Class RpcCall
        Public Name As String, Params As New List(Of Param)
    End Class

    Private Shared Function ParseRpc(m As Byte()) As List(Of RpcCall)
        Dim r As New TdsReader(m), calls As New List(Of RpcCall)
        r.SkipHeaders()
        While Not r.AtEnd
            Dim c As New RpcCall, n = r.U16()
            If n = &HFFFF Then
                Dim id = r.U16()
                ' Well-known procedure ids other than the four named here become proc# names. SQL
                ' Server runs each well-known id, including the cursor procedures.
                c.Name = If(id = 10, "sp_executesql", If(id = 12, "sp_prepexec", If(id = 13, "sp_execute", If(id = 15, "sp_unprepare", "proc#" & id))))
            Else
                c.Name = r.UStr(n)
            End If
            ' The option flags (such as WithRecompile and NoMetaData) are read and dropped here,
            ' whereas SQL Server acts on them.
            r.U16()
            While Not r.AtEnd AndAlso r.D(r.P) <> &H80 AndAlso r.D(r.P) <> &HFF
                Dim p As New Param
                p.Name = r.UStr(r.B())
                p.IsOutput = (r.B() And 1) <> 0
                p.Value = r.TypedValue(p.Type)
                c.Params.Add(p)
            End While
            calls.Add(c)
            If Not r.AtEnd Then r.B()
        End While
        Return calls
    End Function
End Class
