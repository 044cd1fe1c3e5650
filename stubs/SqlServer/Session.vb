' Stands in for SQL Server: one login's session; runs batches, RPC calls and stored procedures on SQLite.
Imports SQLitePCL

Public Class VarSlot
    Public Type As SqlType, Value As Object = DBNull.Value
End Class

''' <summary>A scope: a batch, a procedure call or an sp_executesql call.</summary>
Public Class Frame
    Public Vars As New Dictionary(Of String, VarSlot)(StringComparer.OrdinalIgnoreCase)
    Public ScopeIdentity As Object = DBNull.Value
    Public Returned As Boolean, ReturnValue As Integer, ProcName As String = ""
End Class

Partial Public Class Session
    Public W As TdsWriter, Net As Stream
    Public User As String, Host As String, App As String, LoginDb As String, Db As String
    Public Spid As Integer, LoginTime As DateTime = DateTime.Now
    Public Conn As SqliteConnection
    Private ReadOnly Attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Fr As New Frame
    Public LastIdentity As Object = DBNull.Value, RowCount As Long
    Public NoCount As Boolean, FmtOnly As Boolean, InTran As Boolean, Browse As Boolean
    Public ProcDepth As Integer, CurLine As Integer
    Public PendingErr As Exception
    Public Tr As Translator

    Public Sub New(w As TdsWriter, net As Stream, user As String, host As String, app As String, db As String)
        Me.W = w : Me.Net = net : Me.User = user : Me.Host = host : Me.App = app : LoginDb = db : Me.Db = db
        Tr = New Translator(Me)
        ' Session ids come from a counter that starts at 51 and only goes up, so an id is never
        ' handed out again, unlike SQL Server, which reuses the id of a session that has ended.
        Spid = Program.NextSpid : Program.NextSpid += 1
        Program.Sessions.Add(Me)
    End Sub

    Public Sub Close()
        Program.Sessions.Remove(Me)
        CloseConn()
    End Sub

    ''' <summary>Connection reset (pooled connection handed out again): back to the login database.</summary>
    Public Sub Reset()
        Fr = New Frame : NoCount = False : FmtOnly = False : Browse = False
        If InTran Then Try : Exec("ROLLBACK") : Catch : End Try
        InTran = False
        Dim back = If(FindDb(LoginDb), "master")
        If Not back.Equals(Db, StringComparison.OrdinalIgnoreCase) Then CloseConn() : Db = back
    End Sub

    ' ------------------------------------------------------------------ SQLite access

    Public Function Cn() As SqliteConnection
        If Conn Is Nothing Then
            Dim real = FindDb(Db)
            If real Is Nothing Then Db = If(FindDb(LoginDb), "master") : Throw New SqlErr(911, "Database '" & Db & "' does not exist. Make sure that the name is entered correctly.")
            Db = real
            Conn = OpenFile(DbFile(real), Me)
        End If
        Return Conn
    End Function

    Public Shared Function OpenFile(file As String, s As Session) As SqliteConnection
        Dim cn As New SqliteConnection("Data Source=" & file & ";Pooling=False")
        cn.Open()
        RegisterFunctions(cn, s)
        Watch(cn, s)
        EnsureCatalog(cn)
        Return cn
    End Function

    Public Shared Sub CreateDbFile(name As String)
        Using cn = OpenFile(DbFile(name), Nothing)
        End Using
    End Sub

    Public Sub CloseConn()
        If Conn IsNot Nothing Then Conn.Close() : Conn.Dispose()
        Conn = Nothing : Attached.Clear()
    End Sub

    ''' <summary>Lets go of a database file (before it is restored, detached or dropped).</summary>
    Public Sub Release(name As String)
        If Conn IsNot Nothing AndAlso (Db.Equals(name, StringComparison.OrdinalIgnoreCase) OrElse Attached.ContainsKey(name)) Then CloseConn()
    End Sub

    ''' <summary>Attaches another database for db.dbo.x names; returns its schema alias (Nothing for the current one).</summary>
    Public Function AttachDb(name As String) As String
        Dim real = FindDb(name)
        If real Is Nothing Then Throw New SqlErr(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        If real.Equals(Db, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Dim a As String = Nothing
        If Not Attached.TryGetValue(real, a) Then
            a = "db_" & real
            Using cmd = Cn().CreateCommand()
                cmd.CommandText = "ATTACH DATABASE " & Translator.Lit(DbFile(real)) & " AS " & Translator.Q(a)
                cmd.ExecuteNonQuery()
            End Using
            Attached(real) = a
        End If
        Return a
    End Function

    ''' <summary>True when some table of the database has a text column of this name (for + as concatenation).</summary>
    Public Function IsTextColumn(name As String) As Boolean
        Dim rs = Exec("SELECT count(*) FROM syscolumns WHERE name = " & Translator.Lit(name) & " AND xtype IN (231, 167, 239, 175, 99, 35)")
        Return SqlType.ToLong(rs.Rows(0)(0)) > 0
    End Function

    Public Function FindVar(name As String) As VarSlot
        Dim v As VarSlot = Nothing
        Fr.Vars.TryGetValue(name, v)
        Return v
    End Function

    ''' <summary>Runs one SQLite statement with the frame's variables bound; returns its rows (Nothing when it has no columns).</summary>
    Public Function Exec(sql As String, Optional ByRef changes As Long = 0) As ResultSet
        Dim rs = Run(sql, changes)
        ' an identity column is SQLite's INTEGER rowid; its declared type is kept in __objs
        If rs IsNot Nothing Then
            For Each c In rs.Cols.Where(Function(x) x.Type.Identity AndAlso Not String.IsNullOrEmpty(x.Table))
                Dim q = Run("SELECT cols FROM __objs WHERE xtype = 'U' AND name = " & Translator.Lit(c.Table) & " COLLATE NOCASE", 0)
                If q.Rows.Count > 0 AndAlso TypeOf q.Rows(0)(0) Is String Then c.Type = If(SqlType.Parse(CStr(q.Rows(0)(0)) & " identity"), c.Type)
            Next
        End If
        Return rs
    End Function

    Private Function Run(sql As String, ByRef changes As Long) As ResultSet
        Dim conn = Cn()
        If sql.IndexOf("databases", StringComparison.OrdinalIgnoreCase) >= 0 Then RefreshSysDatabases(conn)
        Dim h = conn.Handle, st As sqlite3_stmt = Nothing, tail As String = Nothing
        PendingErr = Nothing
        If raw.sqlite3_prepare_v2(h, sql, st, tail) <> 0 Then Throw MapErr(raw.sqlite3_errmsg(h).utf8_to_string(), sql)
        If st Is Nothing Then Return Nothing
        Try
            For i = 1 To raw.sqlite3_bind_parameter_count(st)
                Dim nm = raw.sqlite3_bind_parameter_name(st, i).utf8_to_string()
                Dim v = FindVar(nm)
                If v Is Nothing Then Throw New SqlErr(137, "Must declare the scalar variable """ & nm & """.", 15)
                Bind(st, i, v.Value)
            Next
            Dim n = raw.sqlite3_column_count(st), rs As ResultSet = Nothing
            If n > 0 Then
                rs = New ResultSet
                For i = 0 To n - 1
                    rs.Cols.Add(New ColDef(raw.sqlite3_column_name(st, i).utf8_to_string(), SqlType.Parse(raw.sqlite3_column_decltype(st, i).utf8_to_string())) With {.Table = raw.sqlite3_column_table_name(st, i).utf8_to_string(), .Origin = raw.sqlite3_column_origin_name(st, i).utf8_to_string()})
                Next
            End If
            Do
                Dim rc = raw.sqlite3_step(st)
                If rc = raw.SQLITE_DONE Then Exit Do
                If rc <> raw.SQLITE_ROW Then
                    If PendingErr IsNot Nothing Then Throw PendingErr
                    Throw MapErr(raw.sqlite3_errmsg(h).utf8_to_string(), sql)
                End If
                If rs Is Nothing Then Continue Do
                Dim row(n - 1) As Object
                For i = 0 To n - 1
                    Select Case raw.sqlite3_column_type(st, i)
                        Case raw.SQLITE_INTEGER : row(i) = raw.sqlite3_column_int64(st, i)
                        Case raw.SQLITE_FLOAT : row(i) = raw.sqlite3_column_double(st, i)
                        Case raw.SQLITE_TEXT : row(i) = raw.sqlite3_column_text(st, i).utf8_to_string()
                        Case raw.SQLITE_BLOB : row(i) = raw.sqlite3_column_blob(st, i).ToArray()
                        Case Else : row(i) = DBNull.Value
                    End Select
                Next
                rs.Rows.Add(row)
            Loop
            changes = raw.sqlite3_changes(h)
            If rs IsNot Nothing Then InferTypes(rs)
            Return rs
        Finally
            raw.sqlite3_finalize(st)
        End Try
    End Function

    Private Shared Sub Bind(st As sqlite3_stmt, i As Integer, v As Object)
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            raw.sqlite3_bind_null(st, i)
        ElseIf TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte OrElse TypeOf v Is Boolean Then
            raw.sqlite3_bind_int64(st, i, SqlType.ToLong(v))
        ElseIf TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then
            raw.sqlite3_bind_double(st, i, Convert.ToDouble(v))
        ElseIf TypeOf v Is Byte() Then
            raw.sqlite3_bind_blob(st, i, CType(v, Byte()))
        Else
            raw.sqlite3_bind_text(st, i, SqlType.AsText(v))
        End If
    End Sub

    Private Shared ReadOnly DateRx As New RegularExpressions.Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$")
    ''' <summary>Columns without a declared type (expressions) get the type of their values.</summary>
    Private Shared Sub InferTypes(rs As ResultSet)
        For i = 0 To rs.Cols.Count - 1
            If rs.Cols(i).Type IsNot Nothing Then Continue For
            Dim kind = "", big = False
            For Each r In rs.Rows
                Dim v = r(i)
                If TypeOf v Is DBNull Then Continue For
                Dim k = If(TypeOf v Is Long, "i", If(TypeOf v Is Double, "f", If(TypeOf v Is Byte(), "b", If(DateRx.IsMatch(CStr(v)), "d", "s"))))
                If k = "i" AndAlso (CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue) Then big = True
                If kind = "" OrElse kind = k Then
                    kind = k
                ElseIf (kind = "i" AndAlso k = "f") OrElse (kind = "f" AndAlso k = "i") Then
                    kind = "f"
                Else
                    kind = If(kind = "b" OrElse k = "b", "b", "s")
                End If
            Next
            rs.Cols(i).Type = SqlType.Parse(Select_(kind, big))
        Next
    End Sub
    Private Shared Function Select_(kind As String, big As Boolean) As String
        Select Case kind
            Case "i", "" : Return If(big, "bigint", "int")
            Case "f" : Return "float"
            Case "b" : Return "varbinary(max)"
            Case "d" : Return "datetime"
        End Select
        Return "nvarchar(max)"
    End Function

    ''' <summary>SQLite's error text made SQL Server's error.</summary>
    Public Function MapErr(msg As String, sql As String) As SqlErr
        Dim m = Function(p As String) As String
                    Dim x = msg.Substring(msg.IndexOf(p) + p.Length).Trim()
                    Return x
                End Function
        If msg.StartsWith("no such table:") Then Return New SqlErr(208, "Invalid object name '" & Last(m("no such table:")) & "'.")
        If msg.StartsWith("no such column:") Then Return New SqlErr(207, "Invalid column name '" & Last(m("no such column:")) & "'.")
        If msg.Contains("has no column named") Then Return New SqlErr(207, "Invalid column name '" & m("has no column named") & "'.")
        If msg.StartsWith("UNIQUE constraint failed:") Then
            Dim tc = m("UNIQUE constraint failed:")
            Dim tbl = tc.Split("."c)(0)
            ' Every SQLite UNIQUE failure is reported as error 2627 on a primary key named PK_
            ' plus the table, even for a unique constraint or index. SQL Server names the actual
            ' constraint, and it raises 2601 for a unique index.
            Return New SqlErr(2627, "Violation of PRIMARY KEY constraint 'PK_" & tbl & "'. Cannot insert duplicate key in object 'dbo." & tbl & "'.", 14)
        End If
        If msg.StartsWith("NOT NULL constraint failed:") Then
            Dim tc = m("NOT NULL constraint failed:").Split("."c)
            Return New SqlErr(515, "Cannot insert the value NULL into column '" & tc(tc.Length - 1) & "', table '" & Db & ".dbo." & tc(0) & "'; column does not allow nulls. INSERT fails.")
        End If
        If msg.Contains("already exists") Then Return New SqlErr(2714, "There is already an object named '" & msg.Split(" "c)(1).Trim(""""c) & "' in the database.")
        If msg.StartsWith("duplicate column name:") Then Return New SqlErr(2705, "Column names in each table must be unique. Column name '" & m("duplicate column name:") & "' is specified more than once.")
        If msg.StartsWith("no such function:") Then Return New SqlErr(195, "'" & m("no such function:") & "' is not a recognized built-in function name.", 15)
        If msg.StartsWith("near ") Then Return New SqlErr(102, "Incorrect syntax near '" & msg.Split(""""c)(1) & "'.", 15)
        Return New SqlErr(50000, msg)
    End Function
    Private Shared Function Last(n As String) As String
        Return n.Substring(n.LastIndexOf("."c) + 1)
    End Function

    ' ------------------------------------------------------------------ batches and RPC

    Private Sub Done(cmd As Integer, count As Long, hasCount As Boolean)
        W.Done(If(ProcDepth > 0, &HFF, &HFD), 1 Or If(hasCount AndAlso Not NoCount, &H10, 0), cmd, count)
    End Sub

    Private Sub SendError(e As Exception)
        Dim se = TryCast(e, SqlErr)
        If se Is Nothing Then
            Console.Error.WriteLine(e.ToString())
            se = New SqlErr(50000, e.Message)
        End If
        W.Message(True, se.Number, se.State, se.Cls, se.Message, Fr.ProcName, CurLine)
    End Sub

    Public Sub RunBatch(sql As String)
        Fr = New Frame : ProcDepth = 0
        Try
            ExecList(Lexer.Parse(sql))
            W.Done(&HFD, 0, 0, 0)
        Catch e As Exception
            SendError(e)
            ' Any error ends the whole batch here. In SQL Server, many errors, such as a key
            ' violation or RAISERROR at severity 16, end only the statement, and the rest of the
            ' batch still runs.
            W.Done(&HFD, 2, 0, 0)
        End Try
        ProcDepth = 0
    End Sub

    Public Sub RunRpc(calls As List(Of TdsConn.RpcCall))
        For ci = 0 To calls.Count - 1
            Dim c = calls(ci), more = If(ci < calls.Count - 1, 1, 0)
            Fr = New Frame : ProcDepth = 1
            Try
                Dim status = CallProc(c.Name, c.Params)
                W.ReturnStatus(status)
                For pi = 0 To c.Params.Count - 1
                    Dim p = c.Params(pi)
                    If p.IsOutput Then W.ReturnValue(pi, p.Name, p.Type, p.Value)
                Next
                W.Done(&HFE, more, &HE0, 0)
            Catch e As Exception
                SendError(e)
                W.Done(&HFE, 2 Or more, &HE0, 0)
            End Try
        Next
        ProcDepth = 0
    End Sub

    Public Sub ExecList(list As List(Of Stmt))
        For Each s In list
            ExecStmt(s)
            If Fr.Returned Then Exit For
        Next
    End Sub

    Private Sub ExecStmt(s As Stmt)
        CurLine = s.Line
        Select Case s.Kind
            Case "BLOCK" : ExecList(s.Body)
            Case "IF"
                If EvalBool(s.Toks) Then
                    ExecStmt(s.Body(0))
                ElseIf s.ElseStmt IsNot Nothing Then
                    ExecStmt(s.ElseStmt)
                End If
            Case "WHILE"
                Dim n = 0
                While Not Fr.Returned AndAlso EvalBool(s.Toks)
                    ExecStmt(s.Body(0)) : n += 1
                    ' SQL Server puts no limit on WHILE iterations; this stub raises error 50000
                    ' after one million passes.
                    If n > 1000000 Then Throw New SqlErr(50000, "WHILE loop ran more than 1000000 times: " & s.Src)
                End While
            Case Else
                Try
                    Simple(s)
                Catch e As SqlErr When e.Number = 50000 AndAlso Not e.Message.Contains(s.Src)
                    Throw New SqlErr(50000, e.Message & " in statement: " & s.Src, e.Cls)
                End Try
        End Select
    End Sub

    Private Function Unsupported(s As Stmt) As SqlErr
        Return New SqlErr(50000, "This SQL Server stand-in does not support the statement: " & s.Src)
    End Function

    Private Sub Simple(s As Stmt)
        Dim t = s.Toks
        If Broker(s) Then Return
        Select Case s.First
            Case "SELECT" : DoSelect(s)
            Case "INSERT", "UPDATE", "DELETE" : DoDml(s)
            Case "CREATE" : DoCreate(s)
            Case "ALTER" : DoAlter(s)
            Case "DROP" : DoDrop(s)
            Case "TRUNCATE"
                Dim i = 2, name = Lexer.ReadName(t, i).Last()
                Exec("DELETE FROM " & Translator.Q(name))
                Exec("DELETE FROM sqlite_sequence WHERE name = " & Translator.Lit(name) & " COLLATE NOCASE")
            Case "USE" : UseDb(If(t.Count > 1, t(1).Text, ""))
            Case "EXEC", "EXECUTE" : DoExec(s)
            Case "DECLARE" : DoDeclare(t)
            Case "SET" : DoSet(s)
            Case "PRINT" : W.Message(False, 0, 1, 0, SqlType.AsText(Eval(t, 1, t.Count)), Fr.ProcName, CurLine)
            Case "RETURN"
                Fr.ReturnValue = If(t.Count > 1, CInt(SqlType.ToLong(Eval(t, 1, t.Count))), 0)
                Fr.Returned = True
            Case "BACKUP" : DoBackup(s)
            Case "RESTORE" : DoRestore(s)
            Case "BEGIN"
                ' SQL Server nests transactions: each BEGIN TRAN raises @@TRANCOUNT, and an inner
                ' COMMIT only lowers it. Here a nested BEGIN does nothing, and the first COMMIT or
                ' ROLLBACK ends the whole transaction.
                If Not InTran Then Exec("BEGIN") : InTran = True
            Case "COMMIT", "ROLLBACK"
                ' COMMIT or ROLLBACK with no open transaction is silently ignored here, whereas
                ' SQL Server raises error 3902 or 3903.
                If InTran Then Exec(s.First) : InTran = False
            ' Permission statements and CHECKPOINT are accepted and have no effect, whereas SQL
            ' Server changes permissions or writes a checkpoint.
            Case "GRANT", "DENY", "REVOKE", "CHECKPOINT"
            Case "RAISERROR"
                ' Only the message and the severity are used. The state argument and the
                ' printf-style substitution arguments that SQL Server applies to the message are
                ' ignored, and a severity above 18 is sent as 18.
                Dim args = Lexer.SplitCommas(t, 2, Lexer.Close(t, 1))
                Dim sev = If(args.Count > 1, CInt(SqlType.ToLong(Eval(args(1), 0, args(1).Count))), 16)
                Dim msg = SqlType.AsText(Eval(args(0), 0, args(0).Count))
                If sev < 11 Then W.Message(False, 50000, 1, sev, msg, Fr.ProcName, CurLine) Else Throw New SqlErr(50000, msg, CByte(Math.Min(sev, 18)))
            Case Else : Throw Unsupported(s)
        End Select
    End Sub

    Public Function EvalBool(toks As List(Of Tok)) As Boolean
        Dim rs = Exec("SELECT CASE WHEN " & Tr.Sql(toks) & " THEN 1 ELSE 0 END")
        Return SqlType.ToLong(rs.Rows(0)(0)) = 1
    End Function

    Public Function Eval(toks As List(Of Tok), a As Integer, b As Integer) As Object
        If b - a = 1 Then
            Dim t = toks(a)
            If t.Kind = TK.Str Then Return t.Text
            If t.Kind = TK.Var Then
                Dim v = FindVar(t.Text)
                If v Is Nothing Then Throw New SqlErr(137, "Must declare the scalar variable """ & t.Text & """.", 15)
                Return v.Value
            End If
            If t.Is_("NULL") Then Return DBNull.Value
        End If
        Dim rs = Exec("SELECT " & Tr.Sql(toks.GetRange(a, b - a)))
        Return rs.Rows(0)(0)
    End Function

    Private Sub SendResult(rs As ResultSet)
        W.ColMetadata(rs.Cols)
        If Browse Then BrowseInfo(rs)
        If Not FmtOnly Then
            For Each r In rs.Rows : W.Row(rs.Cols, r) : Next
        End If
        RowCount = rs.Rows.Count
        Done(&HC1, rs.Rows.Count, True)
    End Sub

    ''' <summary>Browse mode (NO_BROWSETABLE ON, asked for by CommandBehavior.KeyInfo): TABNAME and COLINFO
    ''' tokens naming each column's table, base column and whether it is part of the key.</summary>
    Private Sub BrowseInfo(rs As ResultSet)
        Dim tables = rs.Cols.Where(Function(c) Not String.IsNullOrEmpty(c.Table)).Select(Function(c) c.Table).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
        Dim keys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each t In tables
            For Each r In Exec("SELECT name FROM pragma_table_info(" & Translator.Lit(t) & ") WHERE pk > 0").Rows
                keys.Add(t & "." & CStr(r(0)))
            Next
        Next
        Dim tab As New TdsWriter
        For Each t In tables
            tab.B(2) : tab.UsVarChar("dbo") : tab.UsVarChar(t)
        Next
        W.B(&HA4) : W.U16(CInt(tab.Ms.Length)) : W.Bytes(tab.Ms.ToArray())
        Dim info As New TdsWriter
        For i = 0 To rs.Cols.Count - 1
            Dim c = rs.Cols(i), tn = If(String.IsNullOrEmpty(c.Table), 0, tables.FindIndex(Function(x) x.Equals(c.Table, StringComparison.OrdinalIgnoreCase)) + 1)
            Dim differs = tn > 0 AndAlso Not String.Equals(c.Origin, c.Name, StringComparison.Ordinal)
            info.B(i + 1) : info.B(tn)
            info.B(If(tn = 0, 4, 0) Or If(tn > 0 AndAlso keys.Contains(c.Table & "." & c.Origin), 8, 0) Or If(differs, &H20, 0))
            If differs Then info.BVarChar(c.Origin)
        Next
        W.B(&HA5) : W.U16(CInt(info.Ms.Length)) : W.Bytes(info.Ms.ToArray())
    End Sub

    Private Sub DoSelect(s As Stmt)
        Dim t = s.Toks
        Dim r = Translator.SelectList(t, 0)
        Dim items = Lexer.SplitCommas(t, r.Item1, r.Item2)
        Dim rest = t.GetRange(r.Item2, t.Count - r.Item2)
        If items.Count > 0 AndAlso items(0).Count > 2 AndAlso items(0)(0).Kind = TK.Var AndAlso items(0)(1).IsOp("=") Then
            ' SELECT @a = expr, ... assigns from the last row
            Dim q As New List(Of Tok)(t.GetRange(0, r.Item1)), names As New List(Of String)
            For Each it In items
                If it.Count < 3 OrElse it(0).Kind <> TK.Var OrElse Not it(1).IsOp("=") Then Throw New SqlErr(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.", 15)
                If names.Count > 0 Then q.Add(New Tok With {.Kind = TK.Op, .Text = ","})
                names.Add(it(0).Text) : q.AddRange(it.GetRange(2, it.Count - 2))
            Next
            q.AddRange(rest)
            Dim rs = Exec(Tr.Sql(q))
            For Each row In rs.Rows
                For i = 0 To names.Count - 1
                    Dim v = FindVar(names(i))
                    If v Is Nothing Then Throw New SqlErr(137, "Must declare the scalar variable """ & names(i) & """.", 15)
                    v.Value = If(v.Type Is Nothing, row(i), v.Type.Coerce(row(i)))
                Next
            Next
            RowCount = rs.Rows.Count
            Return
        End If
        If rest.Count > 1 AndAlso rest(0).Is_("INTO") Then
            ' SELECT ... INTO new_table FROM ...
            Dim i = 1, name = Lexer.ReadName(rest, i).Last()
            Dim q As New List(Of Tok)(t.GetRange(0, r.Item2)) : q.AddRange(rest.GetRange(i, rest.Count - i))
            Dim rs = Exec(Tr.Sql(q))
            Dim cols = rs.Cols.Select(Function(c) Translator.Q(c.Name) & " " & c.Type.SqliteDecl().Replace("INTEGER", "int")).ToList()
            Exec("CREATE " & If(name.StartsWith("#"), "TEMP ", "") & "TABLE " & Translator.Q(name) & " (" & String.Join(", ", cols) & ")")
            If Not name.StartsWith("#") Then RecordObject(name, "U", Nothing, Nothing, s.Src)
            InsertRows(name, rs)
            RowCount = rs.Rows.Count
            Done(&HC1, rs.Rows.Count, True)
            Return
        End If
        SendResult(Exec(Tr.Sql(t)))
    End Sub

    ''' <summary>Inserts rows into a table through bound parameters (@p0, @p1...).</summary>
    Public Sub InsertRows(table As String, rs As ResultSet)
        Dim names = String.Join(", ", rs.Cols.Select(Function(c) Translator.Q(c.Name)))
        Dim ps = String.Join(", ", Enumerable.Range(0, rs.Cols.Count).Select(Function(i) "@__p" & i))
        Dim saved = Fr
        Fr = New Frame
        Try
            For Each row In rs.Rows
                For i = 0 To rs.Cols.Count - 1
                    Fr.Vars("@__p" & i) = New VarSlot With {.Value = If(rs.Cols(i).Type Is Nothing, row(i), rs.Cols(i).Type.Coerce(row(i)))}
                Next
                Exec("INSERT INTO " & Translator.Q(table) & " (" & names & ") VALUES (" & ps & ")")
            Next
        Finally
            Fr = saved
        End Try
    End Sub

    Private Sub DoDml(s As Stmt)
        Dim t = s.Toks, changes As Long
        If s.First = "INSERT" AndAlso t.Count > 1 AndAlso t(1).Is_("BULK") Then InsertBulk(t) : Return
        ' INSERT ... EXEC, which SQL Server supports, is rejected here as unsupported.
        If s.First = "INSERT" AndAlso t.Any(Function(x) x.Is_("EXEC", "EXECUTE")) Then Throw Unsupported(s)
        Exec(Tr.Sql(t), changes)
        RowCount = changes
        If s.First = "INSERT" AndAlso changes > 0 Then
            Dim i = If(t.Count > 1 AndAlso t(1).Is_("INTO"), 2, 1)
            Dim name = Lexer.ReadName(t, i).Last()
            If HasIdentity(name) Then
                LastIdentity = raw.sqlite3_last_insert_rowid(Cn().Handle)
                Fr.ScopeIdentity = LastIdentity
            Else
                LastIdentity = DBNull.Value
            End If
        End If
        Done(If(s.First = "INSERT", &HC3, If(s.First = "UPDATE", &HC5, &HC4)), changes, True)
    End Sub

    Private Function HasIdentity(table As String) As Boolean
        Dim rs = Exec("SELECT count(*) FROM sqlite_master WHERE type = 'table' AND name = " & Translator.Lit(table) & " COLLATE NOCASE AND sql LIKE '%AUTOINCREMENT%'")
        Return SqlType.ToLong(rs.Rows(0)(0)) > 0
    End Function

    Private Sub DoDeclare(t As List(Of Tok))
        For Each it In Lexer.SplitCommas(t, 1, t.Count)
            If it.Count < 2 OrElse it(0).Kind <> TK.Var Then Throw New SqlErr(102, "Incorrect syntax near 'DECLARE'.", 15)
            Dim p = 1
            If it(p).Is_("AS") Then p += 1
            Dim eq = it.FindIndex(Function(x) x.IsOp("="))
            Dim tt = Lexer.Text(it, p, If(eq < 0, it.Count, eq)).Replace(" ( ", "(").Replace(" )", ")").Replace(" , ", ",")
            Dim ty = SqlType.Parse(tt)
            If ty Is Nothing Then Throw New SqlErr(2715, "Column, parameter, or variable #1: Cannot find data type " & tt & ".")
            Dim v As New VarSlot With {.Type = ty}
            If eq > 0 Then v.Value = ty.Coerce(Eval(it, eq + 1, it.Count))
            Fr.Vars(it(0).Text) = v
        Next
    End Sub

    Private Sub DoSet(s As Stmt)
        Dim t = s.Toks
        If t.Count > 2 AndAlso t(1).Kind = TK.Var Then
            Dim v = FindVar(t(1).Text)
            If v Is Nothing Then Throw New SqlErr(137, "Must declare the scalar variable """ & t(1).Text & """.", 15)
            Dim eq = t.FindIndex(Function(x) x.IsOp("="))
            ' Only the plain form SET @v = expr is accepted. Compound forms such as SET @v += 1,
            ' which SQL Server supports, end up here as unsupported, because the first = is not
            ' the third token.
            If eq <> 2 Then Throw Unsupported(s)
            Dim val = Eval(t, 3, t.Count)
            v.Value = If(v.Type Is Nothing, val, v.Type.Coerce(val))
            Return
        End If
        Dim opt = If(t.Count > 1, t(1).Up(), ""), onOff = t.Last().Up()
        If opt = "NOCOUNT" Then NoCount = onOff = "ON"
        If opt = "FMTONLY" Then FmtOnly = onOff = "ON"
        If opt = "NO_BROWSETABLE" Then Browse = onOff = "ON"
        ' other SET options (ANSI_NULLS, DATEFORMAT, NO_BROWSETABLE, TRANSACTION ISOLATION LEVEL...) change nothing here
    End Sub

    Public Sub UseDb(name As String)
        Dim real = FindDb(name)
        If real Is Nothing Then Throw New SqlErr(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        If real.Equals(Db, StringComparison.Ordinal) AndAlso Conn IsNot Nothing Then Return
        Dim old = Db
        CloseConn() : Db = real
        W.EnvChange(1, real, old)
        W.Message(False, 5701, 1, 0, "Changed database context to '" & real & "'.", "", CurLine)
    End Sub

    ' ------------------------------------------------------------------ EXEC and procedures

    Private Sub DoExec(s As Stmt)
        Dim t = s.Toks, i = 1
        Dim retVar As String = Nothing
        If i + 1 < t.Count AndAlso t(i).Kind = TK.Var AndAlso t(i + 1).IsOp("=") Then retVar = t(i).Text : i += 2
        If i < t.Count AndAlso t(i).IsOp("(") Then
            ' EXEC ('dynamic sql')
            Dim c = Lexer.Close(t, i)
            Dim text = SqlType.AsText(Eval(t, i + 1, c))
            Dim saved = Fr
            Fr = New Frame
            Try
                ExecList(Lexer.Parse(text))
            Finally
                Fr = saved
            End Try
            Return
        End If
        ' SQL Server can run a procedure whose name is held in a variable (EXEC @name); this stub
        ' rejects that form.
        If i < t.Count AndAlso t(i).Kind = TK.Var Then Throw Unsupported(s)
        Dim parts = Lexer.ReadName(t, i)
        Dim name = parts.Last()
        Dim args As New List(Of Param), targets As New Dictionary(Of Param, String)
        For Each it In Lexer.SplitCommas(t, i, t.Count)
            If it.Count = 0 Then Continue For
            Dim p As New Param, a = 0, b = it.Count
            If it.Count > 2 AndAlso it(0).Kind = TK.Var AndAlso it(1).IsOp("=") Then p.Name = it(0).Text : a = 2
            If it(b - 1).Is_("OUTPUT", "OUT") Then p.IsOutput = True : b -= 1
            If b - a = 1 AndAlso it(a).Is_("DEFAULT") Then Continue For
            If b - a = 1 AndAlso it(a).Kind = TK.Word AndAlso Not it(a).Is_("NULL") Then
                p.Value = it(a).Text
            Else
                p.Value = Eval(it, a, b)
            End If
            If p.IsOutput AndAlso b - a = 1 AndAlso it(a).Kind = TK.Var Then
                targets(p) = it(a).Text
                p.Type = FindVar(it(a).Text)?.Type
            End If
            If p.Type Is Nothing Then p.Type = SqlType.OfValue(p.Value)
            args.Add(p)
        Next
        Dim status As Integer
        Dim oldDb As String = Nothing
        ' For a three-part name such as otherdb.dbo.proc, the session switches to that database
        ' for the call and switches back afterward. Unlike USE, this sends no ENVCHANGE token or
        ' message to the client.
        If parts.Count >= 3 AndAlso parts(0) <> "" AndAlso FindDb(parts(0)) IsNot Nothing AndAlso Not parts(0).Equals(Db, StringComparison.OrdinalIgnoreCase) Then oldDb = Db : CloseConn() : Db = FindDb(parts(0))
        Try
            status = CallProc(name, args)
        Finally
            If oldDb IsNot Nothing Then CloseConn() : Db = oldDb
        End Try
        For Each kv In targets
            Dim v = FindVar(kv.Value)
            If v IsNot Nothing Then v.Value = If(v.Type Is Nothing, kv.Key.Value, v.Type.Coerce(kv.Key.Value))
        Next
        If retVar IsNot Nothing Then
            Dim v = FindVar(retVar)
            If v IsNot Nothing Then v.Value = CLng(status)
        End If
        W.ReturnStatus(status)
    End Sub

    ''' <summary>Runs a stored procedure (system or user) with its arguments; returns its return status.</summary>
    Public Function CallProc(name As String, args As List(Of Param)) As Integer
        Dim sys = SystemProc(name, args)
        If sys.HasValue Then Return sys.Value
        Dim rs = Exec("SELECT src FROM __objs WHERE xtype = 'P' AND name = " & Translator.Lit(name) & " COLLATE NOCASE")
        If rs.Rows.Count = 0 Then Throw New SqlErr(2812, "Could not find stored procedure '" & name & "'.")
        Dim def = ProcDef.Parse(CStr(rs.Rows(0)(0)))
        Dim f As New Frame With {.ProcName = def.Name}
        Dim pos = 0
        For Each a In args
            If a.Name IsNot Nothing AndAlso a.Name <> "" AndAlso Not def.Params.Any(Function(p) p.Name.Equals(a.Name, StringComparison.OrdinalIgnoreCase)) Then
                Throw New SqlErr(8145, a.Name & " is not a parameter for procedure " & def.Name & ".")
            End If
        Next
        Dim positional = args.Where(Function(a) String.IsNullOrEmpty(a.Name)).ToList()
        For pi = 0 To def.Params.Count - 1
            Dim p = def.Params(pi)
            Dim a = args.FirstOrDefault(Function(x) p.Name.Equals(x.Name, StringComparison.OrdinalIgnoreCase))
            If a Is Nothing AndAlso pi < positional.Count Then a = positional(pi)
            Dim slot As New VarSlot With {.Type = p.Type}
            If a IsNot Nothing Then
                slot.Value = p.Type.Coerce(a.Value)
            ElseIf p.HasDefault Then
                slot.Value = p.Type.Coerce(p.DefaultValue)
            Else
                Throw New SqlErr(201, "Procedure or function '" & def.Name & "' expects parameter '" & p.Name & "', which was not supplied.")
            End If
            f.Vars(p.Name) = slot
        Next
        Dim saved = Fr
        Fr = f : ProcDepth += 1
        Try
            ExecList(def.Body)
        Finally
            ProcDepth -= 1 : Fr = saved
        End Try
        For Each p In def.Params.Where(Function(x) x.IsOutput)
            Dim a = args.FirstOrDefault(Function(x) p.Name.Equals(x.Name, StringComparison.OrdinalIgnoreCase))
            If a Is Nothing Then
                Dim k = def.Params.IndexOf(p)
                If k < positional.Count Then a = positional(k)
            End If
            If a IsNot Nothing AndAlso a.IsOutput Then a.Value = f.Vars(p.Name).Value : a.Type = p.Type
        Next
        Return f.ReturnValue
    End Function

    ''' <summary>sp_executesql: the statement, its parameter declarations, then the parameters.</summary>
    Private Function ExecuteSql(args As List(Of Param)) As Integer
        ' The return status is always 0 here, whatever RETURN value the executed text sets.
        If args.Count = 0 Then Throw New SqlErr(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.")
        Dim text = SqlType.AsText(args(0).Value), decls As New Dictionary(Of String, SqlType)(StringComparer.OrdinalIgnoreCase)
        Dim first = 1
        If args.Count > 1 AndAlso (String.IsNullOrEmpty(args(1).Name) OrElse args(1).Name.Equals("@params", StringComparison.OrdinalIgnoreCase)) Then
            first = 2
            Dim dt = Lexer.Tokenize(SqlType.AsText(args(1).Value))
            For Each it In Lexer.SplitCommas(dt, 0, dt.Count)
                If it.Count > 1 AndAlso it(0).Kind = TK.Var Then
                    Dim e = it.FindIndex(Function(x) x.Is_("OUTPUT", "OUT"))
                    decls(it(0).Text) = SqlType.Parse(Lexer.Text(it, 1, If(e < 0, it.Count, e)).Replace(" ( ", "(").Replace(" )", ")").Replace(" , ", ","))
                End If
            Next
        End If
        Dim f As New Frame
        For i = first To args.Count - 1
            Dim a = args(i), ty As SqlType = Nothing
            If Not decls.TryGetValue(a.Name, ty) OrElse ty Is Nothing Then ty = a.Type
            f.Vars(a.Name) = New VarSlot With {.Type = ty, .Value = If(ty Is Nothing, a.Value, ty.Coerce(a.Value))}
        Next
        Dim saved = Fr
        Fr = f
        Try
            ExecList(Lexer.Parse(text))
        Finally
            Fr = saved
        End Try
        For i = first To args.Count - 1
            If args(i).IsOutput Then args(i).Value = f.Vars(args(i).Name).Value
        Next
        Return 0
    End Function
End Class

''' <summary>A stored procedure read from its CREATE PROCEDURE text.</summary>
Public Class ProcDef
    Public Class P
        Public Name As String, Type As SqlType, HasDefault As Boolean, DefaultValue As Object = DBNull.Value, IsOutput As Boolean
    End Class
    Public Name As String, Params As New List(Of P), Body As List(Of Stmt)

    Public Shared Function Parse(src As String) As ProcDef
        Dim t = Lexer.Tokenize(src), i = 1, d As New ProcDef
        If t(i).Is_("OR") Then i += 2
        i += 1
        d.Name = Lexer.ReadName(t, i).Last()
        If i + 1 < t.Count AndAlso t(i).IsOp(";") Then i += 2
        Dim paren = i < t.Count AndAlso t(i).IsOp("(")
        If paren Then i += 1
        While i < t.Count AndAlso t(i).Kind = TK.Var
            Dim p As New P With {.Name = t(i).Text}
            i += 1
            If t(i).Is_("AS") Then i += 1
            Dim ts = i
            While i < t.Count AndAlso Not (t(i).IsOp("=") OrElse t(i).IsOp(",") OrElse t(i).IsOp(")") OrElse t(i).Is_("OUTPUT", "OUT", "READONLY", "AS", "WITH", "VARYING"))
                If t(i).IsOp("(") Then i = Lexer.Close(t, i)
                i += 1
            End While
            Dim tt = Lexer.Text(t, ts, i).Replace(" ( ", "(").Replace(" )", ")").Replace(" , ", ",")
            p.Type = SqlType.Parse(tt)
            If p.Type Is Nothing Then Throw New SqlErr(2715, "Column, parameter, or variable #" & (d.Params.Count + 1) & ": Cannot find data type " & tt & ".")
            If i < t.Count AndAlso t(i).Is_("VARYING") Then i += 1
            If i < t.Count AndAlso t(i).IsOp("=") Then
                i += 1 : p.HasDefault = True
                Dim neg = t(i).IsOp("-")
                If neg Then i += 1
                ' A numeric default is stored as its text, with a leading minus when there is one,
                ' and it is converted to the parameter's type only when the procedure is called.
                p.DefaultValue = If(t(i).Is_("NULL"), DBNull.Value, If(t(i).Kind = TK.Num, CObj(If(neg, "-", "") & t(i).Text), t(i).Text))
                i += 1
            End If
            While i < t.Count AndAlso t(i).Is_("OUTPUT", "OUT", "READONLY")
                If Not t(i).Is_("READONLY") Then p.IsOutput = True
                i += 1
            End While
            d.Params.Add(p)
            If i < t.Count AndAlso t(i).IsOp(",") Then i += 1
        End While
        If paren AndAlso i < t.Count AndAlso t(i).IsOp(")") Then i += 1
        ' Procedure options such as RECOMPILE or EXECUTE AS are skipped without effect, whereas
        ' SQL Server applies them.
        If i < t.Count AndAlso t(i).Is_("WITH") Then
            While i < t.Count AndAlso Not t(i).Is_("AS") : i += 1 : End While
        End If
        If i >= t.Count OrElse Not t(i).Is_("AS") Then Throw New SqlErr(156, "Incorrect syntax near the keyword '" & If(i < t.Count, t(i).Text, "PROCEDURE") & "'.", 15)
        d.Body = Lexer.Parse(src.Substring(t(i).EndPos))
        Return d
    End Function
End Class
