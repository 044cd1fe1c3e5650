' Stands in for SQL Server: CREATE/ALTER/DROP of tables, views, indexes, procedures and databases,
' BACKUP/RESTORE DATABASE as copies of the SQLite file.

Partial Public Class Session
    Private Shared Function L(s As String) As String
        Return Translator.Lit(s)
    End Function
    Private Shared Function Q(s As String) As String
        Return Translator.Q(s)
    End Function
    Private Shared Function Now_() As String
        Return DateTime.Now.ToString(SqlType.DateFmt, SqlType.Inv)
    End Function

    ''' <summary>Type of a user object in the current database: U, V, P, PK, F ... or Nothing.</summary>
    Public Function ObjectType(name As String) As String
        Dim rs = Exec("SELECT xtype FROM sysobjects WHERE name = " & L(name) & " COLLATE NOCASE")
        Return If(rs.Rows.Count = 0, Nothing, CStr(rs.Rows(0)(0)))
    End Function

    Public Sub RecordObject(name As String, xtype As String, table As String, cols As String, src As String)
        If ObjectType(name) IsNot Nothing AndAlso xtype <> "U" AndAlso xtype <> "V" Then Throw New SqlErr(2714, "There is already an object named '" & name & "' in the database.")
        Exec("INSERT OR REPLACE INTO __objs (name, xtype, tbl, cols, src, crdate) VALUES (" & L(name) & ", " & L(xtype) & ", " & If(table Is Nothing, "NULL", L(table)) & ", " & If(cols Is Nothing, "NULL", L(cols)) & ", " & If(src Is Nothing, "NULL", L(src)) & ", " & L(Now_()) & ")")
    End Sub

    Private Shared Function NameAt(t As List(Of Tok), ByRef i As Integer) As String
        Dim parts = Lexer.ReadName(t, i)
        Return parts.Last()
    End Function

    Private Sub DoCreate(s As Stmt)
        Dim t = s.Toks, i = 1
        If t(i).Is_("OR") Then i += 2
        Select Case t(i).Up()
            Case "TABLE" : CreateTable(s)
            Case "VIEW" : CreateView(s, t(1).Is_("OR"))
            Case "PROC", "PROCEDURE" : CreateProc(s, t(1).Is_("OR"))
            Case "UNIQUE", "CLUSTERED", "NONCLUSTERED", "INDEX" : CreateIndex(s)
            Case "DATABASE" : CreateDatabase(s)
            Case Else : Throw Unsupported(s)
        End Select
    End Sub

    Private Sub CreateTable(s As Stmt)
        Dim t = s.Toks, i = 2
        Dim name = NameAt(t, i)
        Dim temp = name.StartsWith("#")
        If i >= t.Count OrElse Not t(i).IsOp("(") Then Throw New SqlErr(102, "Incorrect syntax near '" & name & "'.", 15)
        ' Temp names skip the 2714 check here, though SQL Server raises it for a second #table of
        ' the same name in one session.
        If Not temp AndAlso ObjectType(name) IsNot Nothing Then Throw New SqlErr(2714, "There is already an object named '" & name & "' in the database.")
        Dim close = Lexer.Close(t, i)
        Dim cons As New List(Of Translator.Constraint_), defs As New List(Of String)
        Dim identCol As String = Nothing, seed As Long = 1, identType As String = Nothing
        For Each it In Lexer.SplitCommas(t, i + 1, close)
            If it.Count = 0 Then Continue For
            If it(0).Is_("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then
                cons.Add(Tr.TableConstraint(it, name))
            Else
                Dim ident = False
                defs.Add(Tr.ColumnDef(it, name, cons, ident, seed, False))
                If ident Then identCol = it(0).Text : identType = Tr.IdentityType
            End If
        Next
        For Each c In cons
            If c.XType = "PK" OrElse c.XType = "UQ" Then
                If identCol IsNot Nothing AndAlso c.Cols IsNot Nothing AndAlso c.Cols.Equals(identCol, StringComparison.OrdinalIgnoreCase) Then c.OnIdentity = True : Continue For
                If c.Src Is Nothing Then Continue For ' written on the column itself
                Dim cols = String.Join(", ", c.Cols.Split(","c).Select(Function(x) Q(x.Trim().Replace("(-)", ""))))
                defs.Add(If(c.XType = "PK" AndAlso identCol Is Nothing, "PRIMARY KEY (", "UNIQUE (") & cols & ")")
            End If
        Next
        Exec("CREATE " & If(temp, "TEMP ", "") & "TABLE " & Q(name) & " (" & String.Join(", ", defs) & ")")
        If temp Then Return
        RecordObject(name, "U", Nothing, identType, If(identCol Is Nothing, Nothing, seed.ToString())) ' src: the identity seed
        For Each c In cons
            RecordObject(c.Name, c.XType, name, c.Cols, c.Src)
        Next
        If identCol IsNot Nothing AndAlso seed <> 1 Then Exec("INSERT INTO sqlite_sequence (name, seq) VALUES (" & L(name) & ", " & (seed - 1) & ")")
    End Sub

    Private Sub CreateView(s As Stmt, orAlter As Boolean)
        Dim t = s.Toks, i = If(orAlter, 4, 2)
        Dim name = NameAt(t, i)
        Dim asAt = t.FindIndex(i, Function(x) x.Is_("AS"))
        If asAt < 0 Then Throw New SqlErr(156, "Incorrect syntax near the keyword 'VIEW'.", 15)
        Dim cols = If(i < asAt AndAlso t(i).IsOp("("), " (" & String.Join(", ", Lexer.SplitCommas(t, i + 1, Lexer.Close(t, i)).Select(Function(c) Q(c(0).Text))) & ")", "")
        Dim exists = ObjectType(name)
        Dim alter = t(0).Is_("ALTER") OrElse orAlter
        If exists IsNot Nothing AndAlso Not alter Then Throw New SqlErr(2714, "There is already an object named '" & name & "' in the database.")
        If exists Is Nothing AndAlso t(0).Is_("ALTER") Then Throw New SqlErr(208, "Invalid object name '" & name & "'.")
        Dim body = Tr.Sql(t.GetRange(asAt + 1, t.Count - asAt - 1))
        If exists IsNot Nothing Then Exec("DROP VIEW " & Q(name))
        Exec("CREATE VIEW " & Q(name) & cols & " AS " & body)
        RecordObject(name, "V", Nothing, Nothing, s.Src)
    End Sub

    Private Sub CreateProc(s As Stmt, orAlter As Boolean)
        Dim def = ProcDef.Parse(s.Src)
        Dim exists = ObjectType(def.Name)
        If t0(s).Is_("CREATE") AndAlso Not orAlter AndAlso exists IsNot Nothing Then Throw New SqlErr(2714, "There is already an object named '" & def.Name & "' in the database.")
        If t0(s).Is_("ALTER") AndAlso exists <> "P" Then Throw New SqlErr(208, "Invalid object name '" & def.Name & "'.")
        If exists = "P" Then Exec("DELETE FROM __objs WHERE name = " & L(def.Name) & " COLLATE NOCASE")
        RecordObject(def.Name, "P", Nothing, Nothing, s.Src)
    End Sub
    Private Shared Function t0(s As Stmt) As Tok
        Return s.Toks(0)
    End Function

    Private Sub CreateIndex(s As Stmt)
        Dim t = s.Toks, i = 1, unique = False, clustered = False
        While t(i).Is_("UNIQUE", "CLUSTERED", "NONCLUSTERED")
            If t(i).Is_("UNIQUE") Then unique = True
            If t(i).Is_("CLUSTERED") Then clustered = True
            i += 1
        End While
        i += 1 ' INDEX
        Dim name = NameAt(t, i)
        If Not t(i).Is_("ON") Then Throw New SqlErr(102, "Incorrect syntax near '" & name & "'.", 15)
        i += 1
        Dim table = NameAt(t, i)
        Dim cols = Lexer.SplitCommas(t, i + 1, Lexer.Close(t, i)).Select(Function(c) Q(c(0).Text) & If(c.Count > 1 AndAlso c(1).Is_("DESC"), " DESC", ""))
        Dim rs = Exec("SELECT count(*) FROM sqlite_master WHERE type = 'index' AND name = " & L(name) & " COLLATE NOCASE")
        If SqlType.ToLong(rs.Rows(0)(0)) > 0 Then Throw New SqlErr(1913, "The operation failed because an index or statistics with name '" & name & "' already exists on table '" & table & "'.")
        ' SQLite keeps the comment in the index's text, where sp_helpindex reads that the index is clustered
        Exec("CREATE " & If(unique, "UNIQUE ", "") & "INDEX " & Q(name) & " ON " & Q(table) & If(clustered, " /* CLUSTERED */", "") & " (" & String.Join(", ", cols) & ")")
    End Sub

    Private Sub DoAlter(s As Stmt)
        Dim t = s.Toks
        If t(1).Is_("PROC", "PROCEDURE") Then CreateProc(s, False) : Return
        If t(1).Is_("VIEW") Then CreateView(s, False) : Return
        If t(1).Is_("DATABASE") Then Return ' options of the database file change nothing here
        If Not t(1).Is_("TABLE") Then Throw Unsupported(s)
        Dim i = 2
        Dim table = NameAt(t, i)
        If ObjectType(table) <> "U" Then Throw New SqlErr(4902, "Cannot find the object """ & table & """ because it does not exist or you do not have permissions.")
        If t(i).Is_("WITH") Then i += 2
        Select Case t(i).Up()
            Case "ADD"
                i += 1
                For Each it In Lexer.SplitCommas(t, i, t.Count)
                    If it(0).Is_("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "DEFAULT") Then
                        Dim c = Tr.TableConstraint(it, table)
                        If ObjectType(c.Name) IsNot Nothing Then Throw New SqlErr(2714, "There is already an object named '" & c.Name & "' in the database.")
                        If c.XType = "PK" OrElse c.XType = "UQ" Then
                            If c.XType = "PK" AndAlso SqlType.ToLong(Exec("SELECT count(*) FROM sysobjects WHERE xtype = 'PK' AND parent_obj = t_objid(" & L(table) & ")").Rows(0)(0)) > 0 Then
                                Throw New SqlErr(1779, "Table '" & table & "' already has a primary key defined on it.")
                            End If
                            ' a key on the identity column alone is SQLite's rowid, unique already
                            If Not Columns(table).Any(Function(x) x.Type.Identity AndAlso x.Col.Equals(c.Cols, StringComparison.OrdinalIgnoreCase)) Then
                                ' Nullability of the key columns is not checked here, whereas SQL
                                ' Server refuses a PRIMARY KEY on a nullable column. A SQLite
                                ' unique index also admits several NULLs, where a SQL Server
                                ' UNIQUE constraint admits one.
                                Try
                                    Exec("CREATE UNIQUE INDEX " & Q(c.Name) & " ON " & Q(table) & " (" & String.Join(", ", c.Cols.Split(","c).Select(Function(x) Q(x.Trim().Replace("(-)", "")))) & ")")
                                Catch e As SqlErr When e.Number = 2627
                                    Throw New SqlErr(1505, "The CREATE UNIQUE INDEX statement terminated because a duplicate key was found for the object name 'dbo." & table & "'.")
                                End Try
                            End If
                        End If
                        RecordObject(c.Name, c.XType, table, c.Cols, c.Src)
                    Else
                        Dim cons As New List(Of Translator.Constraint_), ident = False, seed As Long
                        Exec("ALTER TABLE " & Q(table) & " ADD COLUMN " & Tr.ColumnDef(it, table, cons, ident, seed, True))
                        For Each c In cons : RecordObject(c.Name, c.XType, table, c.Cols, c.Src) : Next
                    End If
                Next
            Case "DROP"
                i += 1
                If t(i).Is_("CONSTRAINT") Then
                    i += 1
                    For Each it In Lexer.SplitCommas(t, i, t.Count)
                        Dim n = it(0).Text
                        Dim rs = Exec("SELECT xtype FROM __objs WHERE name = " & L(n) & " COLLATE NOCASE AND tbl = " & L(table) & " COLLATE NOCASE")
                        If rs.Rows.Count = 0 Then Throw New SqlErr(3728, "'" & n & "' is not a constraint.")
                        Exec("DROP INDEX IF EXISTS " & Q(n))
                        Exec("DELETE FROM __objs WHERE name = " & L(n) & " COLLATE NOCASE")
                    Next
                Else
                    If t(i).Is_("COLUMN") Then i += 1
                    For Each it In Lexer.SplitCommas(t, i, t.Count)
                        Exec("ALTER TABLE " & Q(table) & " DROP COLUMN " & Q(it(0).Text))
                    Next
                End If
            Case "CHECK", "NOCHECK" ' enabling or disabling a recorded constraint changes nothing here
            Case Else : Throw Unsupported(s)
        End Select
    End Sub

    Private Sub DoDrop(s As Stmt)
        Dim t = s.Toks, what = t(1).Up(), i = 2
        Dim ifExists = i + 1 < t.Count AndAlso t(i).Is_("IF") AndAlso t(i + 1).Is_("EXISTS")
        If ifExists Then i += 2
        For Each it In Lexer.SplitCommas(t, i, t.Count)
            Dim k = 0, parts = Lexer.ReadName(it, k), name = parts.Last()
            Select Case what
                Case "DATABASE" : DropDatabase(name, ifExists)
                Case "TABLE", "VIEW", "PROC", "PROCEDURE", "FUNCTION", "TRIGGER"
                    Dim want = If(what = "TABLE", "U", If(what = "VIEW", "V", If(what.StartsWith("PROC"), "P", "FN")))
                    If name.StartsWith("#") Then Exec("DROP TABLE " & If(ifExists, "IF EXISTS ", "") & "temp." & Q(name)) : Continue For
                    If ObjectType(name) <> want Then
                        If ifExists Then Continue For
                        Throw New SqlErr(3701, "Cannot drop the " & If(what.StartsWith("PROC"), "procedure", what.ToLowerInvariant()) & " '" & name & "', because it does not exist or you do not have permission.", 11)
                    End If
                    If want = "U" OrElse want = "V" Then Exec("DROP " & If(want = "U", "TABLE ", "VIEW ") & Q(name))
                    Exec("DELETE FROM __objs WHERE name = " & L(name) & " COLLATE NOCASE OR tbl = " & L(name) & " COLLATE NOCASE")
                Case "INDEX"
                    Dim idx = name
                    ' The table named after ON is read past and never compared, so the index is
                    ' found by its name alone; SQL Server looks it up on that table.
                    If k < it.Count AndAlso it(k).Is_("ON") Then k += 1 : Lexer.ReadName(it, k)
                    Dim rs = Exec("SELECT count(*) FROM sqlite_master WHERE type = 'index' AND name = " & L(idx) & " COLLATE NOCASE")
                    If SqlType.ToLong(rs.Rows(0)(0)) = 0 Then
                        If ifExists Then Continue For
                        Throw New SqlErr(3701, "Cannot drop the index '" & String.Join(".", parts) & "', because it does not exist or you do not have permission.", 11)
                    End If
                    Exec("DROP INDEX " & Q(idx))
                Case Else : Throw Unsupported(s)
            End Select
        Next
    End Sub

    ' ------------------------------------------------------------------ databases

    Private Shared Function DbName(t As List(Of Tok), i As Integer, s As Session) As String
        If t(i).Kind = TK.Var Then Return SqlType.AsText(s.Eval(t, i, i + 1))
        Return t(i).Text
    End Function

    Private Sub CreateDatabase(s As Stmt)
        Dim t = s.Toks, name = DbName(t, 2, Me)
        If FindDb(name) IsNot Nothing Then Throw New SqlErr(1801, "Database '" & name & "' already exists. Choose a different database name.")
        If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name = "" Then Throw New SqlErr(102, "Incorrect syntax near '" & name & "'.", 15)
        Dim attach = t.FindIndex(Function(x) x.Is_("ATTACH")) > 0
        If attach Then
            Dim f = t.FindIndex(Function(x) x.Is_("FILENAME"))
            AttachFile(name, t(f + 2).Text)
        Else
            CreateDbFile(name)
        End If
    End Sub

    Public Sub DropDatabase(name As String, ifExists As Boolean)
        Dim real = FindDb(name)
        If real Is Nothing Then
            If ifExists Then Return
            Throw New SqlErr(3701, "Cannot drop the database '" & name & "', because it does not exist or you do not have permission.", 11)
        End If
        If real.Equals("master", StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(3708, "Cannot drop the database 'master' because it is a system database.")
        If real.Equals(Db, StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(3702, "Cannot drop database """ & real & """ because it is currently in use.")
        ReleaseDb(real)
        File.Delete(DbFile(real))
    End Sub

    ''' <summary>Takes a SQLite database file in under a name (sp_attach_db, CREATE DATABASE ... FOR ATTACH).</summary>
    Public Sub AttachFile(name As String, file As String)
        If FindDb(name) IsNot Nothing Then Throw New SqlErr(1801, "Database '" & name & "' already exists. Choose a different database name.")
        Dim src = HostPath(file)
        If Not IO.File.Exists(src) Then
            Dim det = Path.Combine(DataDir, "detached", Path.GetFileName(src))
            If Not IO.File.Exists(det) Then Throw New SqlErr(5120, "Unable to open the physical file """ & file & """. Operating system error 2: ""2(The system cannot find the file specified.)"".")
            src = det
        End If
        CheckSqlite(src, file)
        If Path.GetDirectoryName(src) = Path.Combine(DataDir, "detached") Then IO.File.Move(src, DbFile(name)) Else IO.File.Copy(src, DbFile(name))
    End Sub

    Private Shared Sub CheckSqlite(file As String, shown As String)
        Dim head(15) As Byte
        Using fs = IO.File.OpenRead(file)
            fs.Read(head, 0, 16)
        End Using
        ' Backups here are SQLite files, so a .bak written by SQL Server itself is refused with
        ' 3241, and any SQLite file passes as backup media.
        If Encoding.ASCII.GetString(head, 0, 15) <> "SQLite format 3" Then
            Throw New SqlErr(3241, "The media family on device '" & shown & "' is incorrectly formed. SQL Server cannot process this media family.")
        End If
    End Sub

    ''' <summary>BACKUP DATABASE name TO DISK = 'file': a consistent copy of the database file.</summary>
    Private Sub DoBackup(s As Stmt)
        Dim t = s.Toks
        If t(1).Is_("LOG") Then Return ' the log is part of the SQLite file
        If Not t(1).Is_("DATABASE") Then Throw Unsupported(s)
        Dim name = DbName(t, 2, Me), real = FindDb(name)
        If real Is Nothing Then Throw New SqlErr(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        Dim d = t.FindIndex(Function(x) x.Is_("DISK"))
        If d < 0 Then Throw Unsupported(s)
        Dim target = SqlType.AsText(Eval(t, d + 2, d + 3)), dest = HostPath(target)
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(dest))
            If IO.File.Exists(dest) Then IO.File.Delete(dest)
        Catch e As Exception
            Throw New SqlErr(3201, "Cannot open backup device '" & target & "'. Operating system error 5(" & e.Message & ").")
        End Try
        Using cn As New SqliteConnection("Data Source=" & DbFile(real) & ";Pooling=False")
            cn.Open()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = "VACUUM INTO " & L(dest)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Pages come from the copy's size, not from pages read: a 20480-byte file gives 20480 \
        ' 8192 + 1 = 3. The elapsed time in the message below is fixed, and the MB/sec figure SQL
        ' Server appends is left out.
        Dim pages = New FileInfo(dest).Length \ 8192 + 1
        W.Message(False, 4035, 1, 0, "Processed " & pages & " pages for database '" & real & "', file '" & real & "' on file 1.", "", CurLine)
        W.Message(False, 3014, 1, 0, "BACKUP DATABASE successfully processed " & pages & " pages in 0.010 seconds.", "", CurLine)
    End Sub

    ''' <summary>RESTORE DATABASE name FROM DISK = 'file': the database file replaced by the copy.</summary>
    Private Sub DoRestore(s As Stmt)
        Dim t = s.Toks
        If Not t(1).Is_("DATABASE") Then Throw Unsupported(s)
        Dim name = DbName(t, 2, Me)
        Dim d = t.FindIndex(Function(x) x.Is_("DISK"))
        If d < 0 Then Throw Unsupported(s)
        Dim from = SqlType.AsText(Eval(t, d + 2, d + 3)), src = HostPath(from)
        If Not IO.File.Exists(src) Then Throw New SqlErr(3201, "Cannot open backup device '" & from & "'. Operating system error 2(The system cannot find the file specified.).")
        CheckSqlite(src, from)
        ' Options after the device, such as WITH REPLACE, are not read. An existing file is
        ' overwritten in any case, and a database that does not exist yet is created from the
        ' copy.
        Dim real = If(FindDb(name), name)
        If real.Equals(Db, StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(3102, "RESTORE cannot process database '" & real & "' because it is in use by this session. It is recommended that the master database be used when performing this operation.")
        ReleaseDb(real)
        IO.File.Copy(src, DbFile(real), True)
        Dim pages = New FileInfo(src).Length \ 8192 + 1
        W.Message(False, 4035, 1, 0, "Processed " & pages & " pages for database '" & real & "', file '" & real & "' on file 1.", "", CurLine)
        W.Message(False, 3014, 1, 0, "RESTORE DATABASE successfully processed " & pages & " pages in 0.010 seconds.", "", CurLine)
    End Sub
End Class
