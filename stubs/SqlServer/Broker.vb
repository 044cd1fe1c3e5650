' Stands in for SQL Server: Service Broker and query notifications as SqlDependency uses them. Queues (kept in the
' catalog as objects of type SQ, their messages in memory) and services (__services); BEGIN DIALOG, conversation
' timers, END CONVERSATION; WAITFOR(RECEIVE ...), TIMEOUT. A request whose ALL_HEADERS carry a query-notification
' header subscribes to the tables its statements read; the first row a write changes in one of them puts a
' QueryNotification message on the queue of the subscription's service.
Imports System.Threading
Imports SQLitePCL

''' <summary>A query-notification subscription: the client's notify id, its service's queue, the tables read.</summary>
Public Class QnRequest
    Public Id As String, Service As String, Db As String, Queue As String
    Public Tables As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
End Class

Partial Public Class Session
    ' all under Program.Lock: the messages on each queue ("db|queue": type, conversation handle, body) and the
    ' subscriptions not yet fired
    Private Shared ReadOnly Queues As New Dictionary(Of String, List(Of Object()))(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly Subscriptions As New List(Of QnRequest)
    Private Shared NextQn As Integer
    Private Shared ReadOnly QueueCols As String() = {"message_type_name", "conversation_handle", "message_body"}
    Private Shared ReadOnly QueueTypes As String() = {"nvarchar(256)", "uniqueidentifier", "varbinary(max)"}
    Private Const QnType As String = "http://schemas.microsoft.com/SQL/Notifications/QueryNotification"
    Private Notify As QnRequest

    Private Shared Function Messages(db As String, queue As String) As List(Of Object())
        Dim l As List(Of Object()) = Nothing
        If Not Queues.TryGetValue(db & "|" & queue, l) Then l = New List(Of Object()) : Queues(db & "|" & queue) = l
        Return l
    End Function

    ''' <summary>Reads the query-notification header (type 1) of a request's ALL_HEADERS: notify id, then the SSB
    ''' deployment "service=name[;local database=db]" (the timeout after them is kept by the client).</summary>
    Public Sub TakeNotification(msg As Byte())
        Notify = Nothing
        Dim total = BitConverter.ToInt32(msg, 0), p = 4
        If total > msg.Length Then Return
        While p + 6 <= total
            If BitConverter.ToUInt16(msg, p + 4) = 1 Then
                Dim r As New TdsReader(msg, p + 6)
                Notify = New QnRequest With {.Id = r.UStr(r.U16() \ 2), .Db = Db}
                For Each part In r.UStr(r.U16() \ 2).Split(";"c)
                    Dim kv = part.Split("="c, 2), v = If(kv.Length > 1, Unquote(kv(1).Trim()), "")
                    If kv(0).Trim().Equals("service", StringComparison.OrdinalIgnoreCase) Then Notify.Service = v
                    If kv(0).Trim().Equals("local database", StringComparison.OrdinalIgnoreCase) Then Notify.Db = v
                Next
            End If
            p += Math.Max(6, BitConverter.ToInt32(msg, p))
        End While
    End Sub

    ''' <summary>A name as the deployment gives it, "quoted" or [bracketed] or plain.</summary>
    Private Shared Function Unquote(v As String) As String
        Dim toks = Lexer.Tokenize(v)
        Return If(toks.Count = 1 AndAlso toks(0).Kind = TK.QName, toks(0).Text, v)
    End Function

    ''' <summary>After the request: its subscription is kept when its service is there and it read a table.</summary>
    Public Sub Subscribe()
        If Notify Is Nothing Then Return
        Dim a = AttachDb(Notify.Db)
        Dim rs = Exec("SELECT queue FROM " & If(a Is Nothing, "", Q(a) & ".") & "__services WHERE name = " & L(Notify.Service) & " COLLATE NOCASE")
        If rs.Rows.Count > 0 AndAlso Notify.Tables.Count > 0 Then Notify.Queue = CStr(rs.Rows(0)(0)) : Subscriptions.Add(Notify)
        Notify = Nothing
    End Sub

    ''' <summary>Hooks a SQLite connection of a session: what it reads goes to the running request's subscription,
    ''' and the rows it changes fire the subscriptions on their table.</summary>
    Public Shared Sub Watch(cn As SqliteConnection, s As Session)
        If s Is Nothing Then Return
        raw.sqlite3_set_authorizer(cn.Handle, New strdelegate_authorizer(AddressOf s.Reading), Nothing)
        raw.sqlite3_update_hook(cn.Handle, New strdelegate_update(AddressOf s.Changed), Nothing)
    End Sub

    Private Function Reading(user As Object, action As Integer, table As String, column As String, dbName As String, view As String) As Integer
        If action = raw.SQLITE_READ AndAlso Notify IsNot Nothing AndAlso dbName = "main" AndAlso Not table.StartsWith("__") AndAlso Not table.StartsWith("sqlite_") Then Notify.Tables.Add(table)
        ' emptying a watched table by DELETE without WHERE would pass the update hook by (SQLite's truncate optimization)
        If action = raw.SQLITE_DELETE AndAlso Subscriptions.Any(Function(x) x.Tables.Contains(table)) Then Return raw.SQLITE_IGNORE
        Return raw.SQLITE_OK
    End Function

    Private Sub Changed(user As Object, op As Integer, dbName As String, table As String, rowid As Long)
        If Subscriptions.Count = 0 OrElse Not (dbName = "main" OrElse dbName.StartsWith("db_")) Then Return
        Dim db = If(dbName = "main", Me.Db, dbName.Substring(3))
        Dim fired = Subscriptions.Where(Function(x) x.Db.Equals(db, StringComparison.OrdinalIgnoreCase) AndAlso x.Tables.Contains(table)).ToList()
        For Each qn In fired
            Subscriptions.Remove(qn)
            NextQn += 1
            Dim body = "<qn:QueryNotification xmlns:qn=""" & QnType & """ id=""" & NextQn & """ type=""change"" source=""data"" info=""" &
                If(op = raw.SQLITE_INSERT, "insert", If(op = raw.SQLITE_DELETE, "delete", "update")) & """><qn:Message>" & Security.SecurityElement.Escape(qn.Id) & "</qn:Message></qn:QueryNotification>"
            Messages(db, qn.Queue).Add({QnType, Guid.NewGuid().ToString().ToUpperInvariant(), body})
        Next
        If fired.Count > 0 Then Monitor.PulseAll(Program.Lock)
    End Sub

    ''' <summary>The Service Broker statements; False when s is none of them.</summary>
    Private Function Broker(s As Stmt) As Boolean
        Dim t = s.Toks, i = 2
        Select Case s.First & " " & If(t.Count > 1, t(1).Up(), "")
            Case "CREATE QUEUE"
                RecordObject(Lexer.ReadName(t, i).Last(), "SQ", Nothing, Nothing, s.Src)
            Case "CREATE SERVICE" ' CREATE SERVICE name ON QUEUE queue [(contracts)]
                Dim name = Lexer.ReadName(t, i).Last()
                i += 2
                Exec("INSERT INTO __services (name, queue) VALUES (" & L(name) & ", " & L(Lexer.ReadName(t, i).Last()) & ")")
            Case "DROP QUEUE"
                Dim name = Lexer.ReadName(t, i).Last()
                If ObjectType(name) <> "SQ" Then Throw New SqlErr(3701, "Cannot drop the queue '" & name & "', because it does not exist or you do not have permission.", 11)
                Exec("DELETE FROM __objs WHERE name = " & L(name) & " COLLATE NOCASE")
                Queues.Remove(Db & "|" & name)
            Case "DROP SERVICE"
                Dim name = Lexer.ReadName(t, i).Last(), n As Long
                Exec("DELETE FROM __services WHERE name = " & L(name) & " COLLATE NOCASE", n)
                If n = 0 Then Throw New SqlErr(15151, "Cannot drop the service '" & name & "', because it does not exist or you do not have permission.")
            Case "BEGIN DIALOG" ' BEGIN DIALOG [CONVERSATION] @handle FROM SERVICE ... TO SERVICE ...: the new conversation's handle
                Dim nm = t(If(t(2).Is_("CONVERSATION"), 3, 2)).Text, v = FindVar(nm)
                If v Is Nothing Then Throw New SqlErr(137, "Must declare the scalar variable """ & nm & """.", 15)
                v.Value = Guid.NewGuid().ToString().ToUpperInvariant()
            Case "BEGIN CONVERSATION", "END CONVERSATION"
                ' a conversation timer only tells a queue whose client has gone (SqlDependency's activation procedure then
                ' drops it), and ending the notification's conversation tells only its sender: nothing to keep here
            Case "WAITFOR "
                Receive(s)
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>WAITFOR(RECEIVE [TOP (n)] columns FROM queue)[, TIMEOUT ms]: takes messages off a queue of this
    ''' database, waiting (other sessions run meanwhile) until there is one, the time is up, or the client sends
    ''' something (the attention that cancels the wait).</summary>
    Private Sub Receive(s As Stmt)
        Dim t = s.Toks
        If t.Count < 5 OrElse Not t(1).IsOp("(") OrElse Not t(2).Is_("RECEIVE") Then Throw Unsupported(s)
        Dim close = Lexer.Close(t, 1), i = 3, top = Integer.MaxValue
        If t(i).Is_("TOP") Then
            Dim c = Lexer.Close(t, i + 1)
            top = CInt(SqlType.ToLong(Eval(t, i + 2, c)))
            i = c + 1
        End If
        Dim from = t.FindIndex(i, Function(x) x.Is_("FROM")), k = from + 1
        Dim queue = Lexer.ReadName(t, k).Last()
        Dim rs As New ResultSet, cols As New List(Of Integer)
        For Each it In Lexer.SplitCommas(t, i, from)
            ' a column of the queue, or CAST(column AS type), with an optional alias
            Dim cast = it(0).Is_("CAST"), col = If(cast, it(2), it(0)).Text
            Dim at = Array.FindIndex(QueueCols, Function(x) x.Equals(col, StringComparison.OrdinalIgnoreCase))
            If at < 0 Then Throw New SqlErr(207, "Invalid column name '" & col & "'.")
            Dim type = SqlType.Parse(If(cast, Lexer.Text(it, 4, Lexer.Close(it, 1)), QueueTypes(at)))
            rs.Cols.Add(New ColDef(If(it.Count > 2 AndAlso it(it.Count - 2).Is_("AS"), it.Last().Text, col), type))
            cols.Add(at)
        Next
        Dim ms = If(close + 3 < t.Count AndAlso t(close + 2).Is_("TIMEOUT"), SqlType.ToLong(Eval(t, close + 3, t.Count)), -1L)
        Dim until = If(ms < 0, DateTime.MaxValue, DateTime.Now.AddMilliseconds(ms))
        Dim q = Messages(Db, queue), sock = CType(Net, System.Net.Sockets.NetworkStream)
        While q.Count = 0 AndAlso DateTime.Now < until AndAlso Not sock.DataAvailable
            Monitor.Wait(Program.Lock, 100)
        End While
        For Each m In q.Take(top).ToList()
            q.Remove(m)
            rs.Rows.Add(cols.Select(Function(c) m(c)).ToArray())
        Next
        SendResult(rs)
    End Sub
End Class
