' Stands in for SQL Server: rewrites T-SQL statements into SQLite where the two differ
' (TOP, [names], N'', dbo./sys./INFORMATION_SCHEMA names, functions, CAST/CONVERT, 'alias' = expr,
' string +, DELETE without FROM, table hints, CREATE TABLE types and IDENTITY).

Public Class Translator
    Private ReadOnly S As Session
    Private Uniq As Integer
    ''' <summary>Declared type of the identity column last read by ColumnDef.</summary>
    Public IdentityType As String

    Public Sub New(sess As Session)
        S = sess
    End Sub

    Private Shared Function W(text As String, Optional kind As TK = TK.Word) As Tok
        Return New Tok With {.Kind = kind, .Text = text}
    End Function

    Public Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function
    Public Shared Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ''' <summary>Translates a SELECT/INSERT/UPDATE/DELETE (or an expression) into SQLite text.</summary>
    Public Function Sql(src As List(Of Tok)) As String
        Dim toks = New List(Of Tok)(src)
        DropHints(toks)
        For k = toks.Count - 1 To 0 Step -1
            If toks(k).Is_("SELECT") Then TopToLimit(toks, k)
        Next
        For k = 0 To toks.Count - 1
            If toks(k).Is_("SELECT") Then AliasAssign(toks, k)
        Next
        Return Emit(toks, 0, toks.Count)
    End Function

    Private Shared ReadOnly Hints As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "NOLOCK", "READUNCOMMITTED", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "TABLOCK", "TABLOCKX", "NOWAIT", "READPAST", "PAGLOCK", "XLOCK", "SERIALIZABLE", "READCOMMITTED", "REPEATABLEREAD"}
    ''' <summary>
    ''' Table hints and the WITH before them are removed and have no effect here, unlike SQL Server,
    ''' which applies their locking and isolation behaviour.
    ''' </summary>
    Private Shared Sub DropHints(toks As List(Of Tok))
        For k = toks.Count - 3 To 0 Step -1
            If k + 2 < toks.Count AndAlso toks(k).IsOp("(") AndAlso toks(k + 1).Kind = TK.Word AndAlso Hints.Contains(toks(k + 1).Text) AndAlso toks(k + 2).IsOp(")") Then
                toks.RemoveRange(k, 3)
                If k > 0 AndAlso toks(k - 1).Is_("WITH") Then toks.RemoveAt(k - 1)
            End If
        Next
    End Sub

    ''' <summary>SELECT [DISTINCT] TOP n ... becomes SELECT [DISTINCT] ... LIMIT n at the end of that SELECT.</summary>
    Private Shared Sub TopToLimit(toks As List(Of Tok), k As Integer)
        Dim j = k + 1
        If j < toks.Count AndAlso toks(j).Is_("DISTINCT", "ALL") Then j += 1
        If j >= toks.Count OrElse Not toks(j).Is_("TOP") Then Return
        Dim e = j + 1, n As List(Of Tok)
        If e < toks.Count AndAlso toks(e).IsOp("(") Then
            Dim c = Lexer.Close(toks, e)
            n = toks.GetRange(e, c - e + 1) : e = c + 1
        Else
            n = toks.GetRange(e, 1) : e += 1
        End If
        Dim percent = e < toks.Count AndAlso toks(e).Is_("PERCENT")
        If percent Then e += 1
        If e + 1 < toks.Count AndAlso toks(e).Is_("WITH") AndAlso toks(e + 1).Is_("TIES") Then e += 2
        toks.RemoveRange(j, e - j)
        ' With PERCENT the TOP clause is removed and no LIMIT is added, so every row comes back,
        ' unlike SQL Server, which returns only that percentage. WITH TIES is also dropped, so
        ' tied rows past n are cut, where SQL Server keeps them.
        If percent Then Return
        Dim d = 0, p = k
        While p < toks.Count
            If toks(p).IsOp("(") Then d += 1
            If toks(p).IsOp(")") Then d -= 1 : If d < 0 Then Exit While
            If d = 0 AndAlso toks(p).IsOp(";") Then Exit While
            p += 1
        End While
        toks.Insert(p, W("LIMIT"))
        toks.InsertRange(p + 1, n)
    End Sub

    Private Shared ReadOnly ListEnd As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"FROM", "INTO", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "LIMIT"}

    ''' <summary>Range of the select list of the SELECT at k: (start, end exclusive).</summary>
    Public Shared Function SelectList(toks As List(Of Tok), k As Integer) As (Integer, Integer)
        Dim j = k + 1
        If j < toks.Count AndAlso toks(j).Is_("DISTINCT", "ALL") Then j += 1
        Dim e = j, d = 0
        While e < toks.Count
            If toks(e).IsOp("(") Then d += 1
            If toks(e).IsOp(")") Then d -= 1 : If d < 0 Then Exit While
            If d = 0 AndAlso toks(e).Kind = TK.Word AndAlso ListEnd.Contains(toks(e).Text) Then Exit While
            e += 1
        End While
        Return (j, e)
    End Function

    ''' <summary>In a select list, name = expr and 'name' = expr become expr AS "name".</summary>
    Private Shared Sub AliasAssign(toks As List(Of Tok), k As Integer)
        Dim r = SelectList(toks, k)
        Dim items = Lexer.SplitCommas(toks, r.Item1, r.Item2), changed = False
        Dim outl As New List(Of Tok)
        For Each it In items
            If outl.Count > 0 Then outl.Add(W(",", TK.Op))
            If it.Count >= 3 AndAlso (it(0).IsName OrElse it(0).Kind = TK.Str) AndAlso it(1).IsOp("=") Then
                outl.AddRange(it.GetRange(2, it.Count - 2)) : outl.Add(W("AS")) : outl.Add(W(it(0).Text, TK.QName)) : changed = True
            Else
                outl.AddRange(it)
            End If
        Next
        If Not changed Then Return
        toks.RemoveRange(r.Item1, r.Item2 - r.Item1)
        toks.InsertRange(r.Item1, outl)
    End Sub

    ''' <summary>
    ''' GETUTCDATE and SYSDATETIME call the same getdate as GETDATE, and DATENAME calls the same
    ''' t_datepart as DATEPART. In SQL Server, GETUTCDATE gives UTC time and DATENAME gives a name
    ''' string such as the month name.
    ''' </summary>
    Private Shared ReadOnly FuncMap As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"ISNULL", "ifnull"}, {"LEN", "t_len"}, {"DATALENGTH", "t_datalength"}, {"GETDATE", "getdate"}, {"GETUTCDATE", "getdate"},
        {"SYSDATETIME", "getdate"}, {"SUBSTRING", "substr"}, {"CHARINDEX", "t_charindex"}, {"LEFT", "t_left"}, {"RIGHT", "t_right"},
        {"STR", "t_str"}, {"CHECKSUM", "t_checksum"}, {"BINARY_CHECKSUM", "t_checksum"}, {"SCOPE_IDENTITY", "t_scope_identity"},
        {"USER_NAME", "t_user"}, {"SUSER_SNAME", "t_login"}, {"SUSER_NAME", "t_login"}, {"DB_NAME", "t_db_name"}, {"DB_ID", "t_db_id"},
        {"NEWID", "t_newid"}, {"POWER", "t_power"}, {"ISNUMERIC", "t_isnumeric"}, {"YEAR", "t_year"}, {"MONTH", "t_month"},
        {"DAY", "t_day"}, {"REPLICATE", "t_replicate"}, {"SPACE", "t_space"}, {"FLOOR", "t_floor"}, {"CEILING", "t_ceiling"},
        {"QUOTENAME", "t_quotename"}, {"REVERSE", "t_reverse"}, {"HOST_NAME", "t_host"}, {"APP_NAME", "t_app"}, {"NCHAR", "char"},
        {"ASCII", "unicode"}, {"UNICODE", "unicode"}, {"SQRT", "t_sqrt"}, {"SQUARE", "t_square"}, {"DATEADD", "t_dateadd"},
        {"DATEDIFF", "t_datediff"}, {"DATEPART", "t_datepart"}, {"DATENAME", "t_datepart"}, {"LOG", "t_log"}}
    Private Shared ReadOnly SysVars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"@@IDENTITY", "t_identity()"}, {"@@ROWCOUNT", "t_rowcount()"}, {"@@SPID", "t_spid()"}, {"@@VERSION", "t_version()"},
        {"@@MICROSOFTVERSION", "t_msversion()"}, {"@@SERVERNAME", "t_servername()"}, {"@@TRANCOUNT", "t_trancount()"},
        {"@@ERROR", "0"}, {"@@LANGUAGE", "'us_english'"}, {"@@SERVICENAME", "'MSSQLSERVER'"}, {"@@MAX_CONNECTIONS", "32767"}, {"@@DATEFIRST", "7"}}

    ''' <summary>Writes toks(a..b-1) as SQLite text.</summary>
    Public Function Emit(toks As List(Of Tok), a As Integer, b As Integer) As String
        Dim sb As New StringBuilder, k = a
        While k < b
            Dim t = toks(k)
            Dim piece As String = Nothing
            Select Case t.Kind
                Case TK.Str : piece = Lit(t.Text) : k += 1
                Case TK.Num : piece = t.Text : k += 1
                Case TK.Var : piece = t.Text : k += 1
                Case TK.SysVar
                    If Not SysVars.TryGetValue(t.Text, piece) Then Throw New SqlErr(137, "Must declare the scalar variable """ & t.Text & """.", 15)
                    k += 1
                Case TK.Op
                    piece = t.Text
                    If t.Text = "+" AndAlso IsStringy(toks, k - 1, a) OrElse t.Text = "+" AndAlso IsStringy(toks, k + 1, b) Then piece = "||"
                    If t.Text = "!<" Then piece = ">="
                    If t.Text = "!>" Then piece = "<="
                    k += 1
                Case Else
                    Dim fn = t.Kind = TK.Word AndAlso k + 1 < b AndAlso toks(k + 1).IsOp("(") AndAlso Not (k > a AndAlso toks(k - 1).IsOp("."))
                    If fn Then
                        piece = Func(toks, k, b)
                    ElseIf t.Is_("COLLATE") Then
                        ' COLLATE and its collation name are dropped, so comparisons keep SQLite's
                        ' collation rather than the one SQL Server would apply.
                        k += 2 : piece = ""
                    ElseIf t.Is_("CURRENT_TIMESTAMP") Then
                        piece = "getdate()" : k += 1
                    ElseIf t.Is_("DELETE") AndAlso k + 1 < b AndAlso Not toks(k + 1).Is_("FROM") Then
                        piece = "DELETE FROM" : k += 1
                    ElseIf t.Is_("INSERT") AndAlso k + 1 < b AndAlso Not toks(k + 1).Is_("INTO") Then
                        piece = "INSERT INTO" : k += 1
                    ElseIf t.Kind = TK.QName OrElse (k + 1 < b AndAlso toks(k + 1).IsOp(".")) Then
                        Dim parts = Lexer.ReadName(toks, k)
                        piece = MapName(parts)
                    Else
                        piece = t.Text : k += 1
                    End If
            End Select
            If sb.Length > 0 AndAlso piece <> "" Then sb.Append(" "c)
            sb.Append(piece)
        End While
        Return sb.ToString()
    End Function

    ''' <summary>True when the operand next to a + is text, so + means concatenation.</summary>
    Private Function IsStringy(toks As List(Of Tok), k As Integer, limit As Integer) As Boolean
        If k < 0 OrElse k >= toks.Count Then Return False
        Dim t = toks(k)
        If t.Kind = TK.Str Then Return True
        If t.Kind = TK.Var Then
            Dim v = S.FindVar(t.Text)
            Return v IsNot Nothing AndAlso v.Type IsNot Nothing AndAlso v.Type.IsChar
        End If
        While t.IsName AndAlso k + 2 < toks.Count AndAlso toks(k + 1).IsOp(".") AndAlso toks(k + 2).IsName
            k += 2 : t = toks(k)
        End While
        If t.IsName AndAlso Not (k + 1 < toks.Count AndAlso toks(k + 1).IsOp("(")) AndAlso Not t.Is_("NULL") Then Return S.IsTextColumn(t.Text)
        ' a CAST(... AS nvarchar) or a string function just before/after
        If t.IsOp(")") Then
            Dim d = 0
            For p = k To 0 Step -1
                If toks(p).IsOp(")") Then d += 1
                If toks(p).IsOp("(") Then d -= 1
                If d = 0 Then
                    If p > 0 AndAlso toks(p - 1).Is_("CAST", "CONVERT") Then
                        Dim inner = Lexer.Text(toks, p, k + 1).ToLowerInvariant()
                        Return inner.Contains("char") OrElse inner.Contains("text")
                    End If
                    Return p > 0 AndAlso toks(p - 1).Is_("LTRIM", "RTRIM", "UPPER", "LOWER", "SUBSTRING", "LEFT", "RIGHT", "REPLACE", "STR", "REPLICATE", "SPACE", "QUOTENAME", "DB_NAME", "USER_NAME", "NCHAR", "CHAR")
                End If
            Next
        End If
        If t.Is_("LTRIM", "RTRIM", "UPPER", "LOWER", "SUBSTRING", "LEFT", "RIGHT", "REPLACE", "STR", "CAST", "CONVERT") AndAlso k + 1 < limit Then
            If t.Is_("CAST", "CONVERT") Then
                Dim c = Lexer.Close(toks, k + 1)
                Dim inner = Lexer.Text(toks, k + 1, c).ToLowerInvariant()
                Return inner.Contains("char") OrElse inner.Contains("text")
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>Maps a possibly qualified name: drops dbo., sys.x -> sys_x, db.dbo.t -> attached schema.</summary>
    Public Function MapName(parts As List(Of String)) As String
        Dim p = New List(Of String)(parts)
        Dim star = p.Count > 1 AndAlso p(p.Count - 1) = ""
        If star Then p.RemoveAt(p.Count - 1)
        If p.Count = 4 Then p.RemoveAt(0)
        Dim obj = p(p.Count - 1), schema = If(p.Count >= 2, p(p.Count - 2), Nothing), db = If(p.Count = 3, p(0), Nothing)
        Dim result As String
        If schema IsNot Nothing AndAlso schema.Equals("sys", StringComparison.OrdinalIgnoreCase) Then
            result = Q("sys_" & obj.ToLowerInvariant())
        ElseIf schema IsNot Nothing AndAlso schema.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) Then
            result = Q("INFORMATION_SCHEMA_" & obj.ToUpperInvariant())
        ElseIf p.Count = 2 AndAlso Not (schema = "" OrElse schema.Equals("dbo", StringComparison.OrdinalIgnoreCase)) Then
            Return Q(schema) & "." & Q(obj) & If(star, ".", "")
        Else
            result = Q(obj)
        End If
        If db IsNot Nothing AndAlso db <> "" Then
            If Not (obj.Equals("sysdatabases", StringComparison.OrdinalIgnoreCase) OrElse obj.Equals("databases", StringComparison.OrdinalIgnoreCase)) Then
                Dim alias_ = S.AttachDb(db)
                If alias_ IsNot Nothing Then result = Q(alias_) & "." & result
            End If
        End If
        Return result & If(star, ".", "")
    End Function

    Private Function Func(toks As List(Of Tok), ByRef k As Integer, b As Integer) As String
        Dim name = toks(k).Text, open = k + 1, close = Lexer.Close(toks, open)
        Dim args = Lexer.SplitCommas(toks, open + 1, close)
        Dim ea = Function(i As Integer) If(i < args.Count, Emit(args(i), 0, args(i).Count), "NULL")
        k = close + 1
        Select Case name.ToUpperInvariant()
            Case "CAST"
                Dim inner = toks.GetRange(open + 1, close - open - 1), d = 0, asAt = -1
                For p = 0 To inner.Count - 1
                    If inner(p).IsOp("(") Then d += 1
                    If inner(p).IsOp(")") Then d -= 1
                    If d = 0 AndAlso inner(p).Is_("AS") Then asAt = p
                Next
                If asAt < 0 Then Throw New SqlErr(1035, "Incorrect syntax near 'CAST', expected 'AS'.", 15)
                Return "t_cast(" & Emit(inner, 0, asAt) & ", " & Lit(TypeText(inner, asAt + 1, inner.Count)) & ")"
            Case "CONVERT"
                If args.Count < 2 Then Throw New SqlErr(174, "The convert function requires 2 to 3 arguments.", 15)
                Return "t_cast(" & ea(1) & ", " & Lit(TypeText(args(0), 0, args(0).Count)) & If(args.Count > 2, ", " & ea(2), "") & ")"
            Case "OBJECT_ID"
                Uniq += 1
                Dim al = "o__" & Uniq
                Return "(SELECT " & al & ".id FROM sysobjects " & al & " WHERE " & al & ".name = t_objname(" & ea(0) & ") COLLATE NOCASE" &
                    If(args.Count > 1, " AND " & al & ".xtype = trim(" & ea(1) & ")", "") & ")"
            Case "OBJECT_NAME"
                Uniq += 1
                Return "(SELECT o__" & Uniq & ".name FROM sysobjects o__" & Uniq & " WHERE o__" & Uniq & ".id = (" & ea(0) & "))"
            Case "OBJECTPROPERTY"
                Dim prop = If(args.Count > 1 AndAlso args(1).Count = 1, args(1)(0).Text, "")
                Dim types As String
                Select Case prop.ToUpperInvariant()
                    Case "ISUSERTABLE" : types = "'U'"
                    Case "ISTABLE" : types = "'U','S'"
                    Case "ISVIEW" : types = "'V'"
                    Case "ISPROCEDURE" : types = "'P'"
                    Case "ISDEFAULTCNST" : types = "'D'"
                    Case "ISPRIMARYKEY" : types = "'PK'"
                    Case "ISFOREIGNKEY" : types = "'F'"
                    Case "ISUNIQUECNST" : types = "'UQ'"
                    Case "ISCHECKCNST" : types = "'C'"
                    Case "ISCONSTRAINT" : types = "'PK','UQ','F','D','C'"
                    Case "ISTRIGGER" : types = "'TR'"
                    Case "ISMSSHIPPED", "ISSYSTEMTABLE" : types = "'S'"
                    Case "OWNERID" : Return "1"
                    Case Else : Throw New SqlErr(50000, "OBJECTPROPERTY property '" & prop & "' is not supported by this server.")
                End Select
                ' the id is read in the caller's scope (OBJECTPROPERTY(id, ...) over sysobjects), before the alias is named
                Dim objId = ea(0)
                Uniq += 1
                Return "(CASE WHEN (" & objId & ") IN (SELECT o__" & Uniq & ".id FROM sysobjects o__" & Uniq & " WHERE o__" & Uniq & ".xtype IN (" & types & ")) THEN 1 ELSE 0 END)"
            Case "IDENT_CURRENT"
                Return "(SELECT seq FROM sqlite_sequence WHERE name = t_objname(" & ea(0) & ") COLLATE NOCASE)"
            Case "IDENT_SEED", "IDENT_INCR" ' the seed kept with the table; identities here (AUTOINCREMENT) step by 1
                Dim tbl = ea(0)
                Uniq += 1
                Return "(SELECT " & If(name.Equals("IDENT_SEED", StringComparison.OrdinalIgnoreCase), "CAST(o__" & Uniq & ".src AS integer)", "1") & " FROM __objs o__" & Uniq &
                    " WHERE o__" & Uniq & ".name = t_objname(" & tbl & ") COLLATE NOCASE AND o__" & Uniq & ".xtype = 'U' AND o__" & Uniq & ".src IS NOT NULL)"
            Case "DATEADD", "DATEDIFF", "DATEPART", "DATENAME"
                Dim rest = New List(Of String)
                For i = 1 To args.Count - 1 : rest.Add(ea(i)) : Next
                Return FuncMap(name) & "(" & Lit(Lexer.Text(args(0))) & ", " & String.Join(", ", rest) & ")"
        End Select
        Dim mapped As String = Nothing
        If Not FuncMap.TryGetValue(name, mapped) Then mapped = name
        Dim all As New List(Of String)
        For i = 0 To args.Count - 1
            If args(i).Count > 0 Then all.Add(ea(i))
        Next
        Return mapped & "(" & String.Join(", ", all) & ")"
    End Function

    ''' <summary>Type name text of a CAST/CONVERT target, e.g. "nvarchar(20)".</summary>
    Private Shared Function TypeText(toks As List(Of Tok), a As Integer, b As Integer) As String
        Dim sb As New StringBuilder
        For p = a To b - 1
            If sb.Length > 0 AndAlso toks(p).Kind = TK.Word AndAlso toks(p - 1).Kind = TK.Word Then sb.Append(" "c)
            sb.Append(toks(p).Text)
        Next
        Return sb.ToString()
    End Function

    ' ------------------------------------------------------------------ DDL

    ''' <summary>A constraint written in a CREATE/ALTER TABLE (kept in the catalog).</summary>
    Public Class Constraint_
        Public Name As String, XType As String, Cols As String, Src As String, OnIdentity As Boolean
    End Class

    ''' <summary>Reads a column definition; returns SQLite text. Sets identity and the constraints it carries.</summary>
    Public Function ColumnDef(it As List(Of Tok), table As String, cons As List(Of Constraint_), ByRef identity As Boolean, ByRef seed As Long, forAlter As Boolean) As String
        Dim p = 0
        Dim name = it(p).Text : p += 1
        ' Computed columns raise an error here, while SQL Server accepts them.
        If p < it.Count AndAlso it(p).Is_("AS") Then Throw New SqlErr(50000, "Computed column '" & name & "' is not supported by this server.")
        ' type: words up to an optional (args)
        Dim ts = p
        While p < it.Count AndAlso it(p).IsName AndAlso Not it(p).Is_("IDENTITY", "NULL", "NOT", "DEFAULT", "CONSTRAINT", "PRIMARY", "UNIQUE", "REFERENCES", "COLLATE", "ROWGUIDCOL", "CHECK", "SPARSE", "FOREIGN") : p += 1 : End While
        If p < it.Count AndAlso it(p).IsOp("(") Then p = Lexer.Close(it, p) + 1
        Dim typeTxt = TypeText(it, ts, p)
        If it(ts).Kind = TK.QName AndAlso p - ts = 1 Then typeTxt = it(ts).Text
        Dim t = SqlType.Parse(typeTxt)
        If t Is Nothing Then Throw New SqlErr(2715, "Column, parameter, or variable #" & (cons.Count + 1) & ": Cannot find data type " & typeTxt & ".")
        Dim sb As New StringBuilder(Q(name) & " ")
        Dim notNull = False, pk = False, unique = False, def As String = Nothing, cname As String = Nothing
        While p < it.Count
            Dim x = it(p)
            If x.Is_("IDENTITY") Then
                identity = True : p += 1
                If p < it.Count AndAlso it(p).IsOp("(") Then
                    Dim c = Lexer.Close(it, p)
                    Dim a = Lexer.SplitCommas(it, p + 1, c)
                    ' Only the seed is read and the increment argument is ignored, so the column
                    ' steps by 1 whatever increment SQL Server would use.
                    If a.Count > 0 AndAlso a(0).Count > 0 Then Long.TryParse(Lexer.Text(a(0)).Replace(" ", ""), seed)
                    p = c + 1
                End If
            ElseIf x.Is_("NOT") AndAlso p + 1 < it.Count AndAlso it(p + 1).Is_("NULL") Then
                notNull = True : p += 2
            ElseIf x.Is_("NULL", "ROWGUIDCOL", "SPARSE", "CLUSTERED", "NONCLUSTERED", "ASC", "DESC") Then
                p += 1
            ElseIf x.Is_("COLLATE") Then
                p += 2
            ElseIf x.Is_("CONSTRAINT") Then
                cname = it(p + 1).Text : p += 2
            ElseIf x.Is_("PRIMARY") Then
                pk = True : p += 2
                cons.Add(New Constraint_ With {.Name = If(cname, "PK_" & table), .XType = "PK", .Cols = name}) : cname = Nothing
            ElseIf x.Is_("UNIQUE") Then
                unique = True : p += 1
                cons.Add(New Constraint_ With {.Name = If(cname, "UQ_" & table & "_" & name), .XType = "UQ", .Cols = name}) : cname = Nothing
            ElseIf x.Is_("DEFAULT") Then
                p += 1
                Dim st = p
                If it(p).IsOp("(") Then
                    p = Lexer.Close(it, p) + 1
                ElseIf it(p).IsOp("-") OrElse it(p).IsOp("+") Then
                    p += 2
                ElseIf p + 1 < it.Count AndAlso it(p + 1).IsOp("(") Then
                    p = Lexer.Close(it, p + 1) + 1
                Else
                    p += 1
                End If
                def = Emit(it, st, p)
                ' A DEFAULT without a CONSTRAINT name gets no catalog entry, while SQL Server
                ' creates a system-named default constraint for it.
                If cname IsNot Nothing Then cons.Add(New Constraint_ With {.Name = cname, .XType = "D", .Cols = name, .Src = Lexer.Text(it, st, p)}) : cname = Nothing
            ElseIf x.Is_("REFERENCES", "FOREIGN") Then
                Dim st = p
                p += 1
                While p < it.Count AndAlso Not it(p).IsOp("(") : p += 1 : End While
                If p < it.Count Then p = Lexer.Close(it, p) + 1
                While p < it.Count AndAlso it(p).Is_("ON", "DELETE", "UPDATE", "CASCADE", "NO", "ACTION", "SET", "NULL", "DEFAULT") : p += 1 : End While
                ' The REFERENCES clause is never written into the SQLite column text, so the
                ' foreign key is not enforced, unlike SQL Server.
                If cname IsNot Nothing Then cons.Add(New Constraint_ With {.Name = cname, .XType = "F", .Cols = name, .Src = Lexer.Text(it, st, p)}) : cname = Nothing
            ElseIf x.Is_("CHECK") Then
                ' A column CHECK is skipped, so it is neither enforced nor recorded, while SQL
                ' Server enforces it.
                p = Lexer.Close(it, p + 1) + 1
            ElseIf x.Is_("WITH", "ON") Then
                p += 1
                If p < it.Count AndAlso it(p).IsOp("(") Then p = Lexer.Close(it, p) + 1 Else p += 1
            Else
                Throw New SqlErr(102, "Incorrect syntax near '" & x.Text & "' in the definition of column '" & name & "'.", 15)
            End If
        End While
        If identity Then
            IdentityType = t.ToString()
            If forAlter Then Throw New SqlErr(50000, "Adding an IDENTITY column with ALTER TABLE is not supported by this server.")
            For Each c In cons
                If c.XType = "PK" AndAlso c.Cols = name Then c.OnIdentity = True
            Next
            ' Any IDENTITY column becomes INTEGER PRIMARY KEY, whatever its declared type and even
            ' without PRIMARY KEY, whereas SQL Server keeps the declared type and makes no key
            ' from IDENTITY alone.
            Return sb.Append("INTEGER PRIMARY KEY AUTOINCREMENT").ToString()
        End If
        sb.Append(t.SqliteDecl())
        ' When ALTER TABLE adds a NOT NULL column without a DEFAULT, the NOT NULL is dropped and
        ' the column stays nullable. SQL Server keeps the NOT NULL and refuses such a column on a
        ' table that has rows.
        If notNull AndAlso Not (forAlter AndAlso def Is Nothing) Then sb.Append(" NOT NULL")
        If def IsNot Nothing Then sb.Append(" DEFAULT (" & def & ")")
        If pk Then sb.Append(" PRIMARY KEY")
        If unique Then sb.Append(" UNIQUE")
        Return sb.ToString()
    End Function

    ''' <summary>Reads a table constraint (PRIMARY KEY / UNIQUE / FOREIGN KEY / CHECK / DEFAULT ... FOR).</summary>
    Public Function TableConstraint(it As List(Of Tok), table As String) As Constraint_
        Dim p = 0, c As New Constraint_
        If it(p).Is_("CONSTRAINT") Then c.Name = it(p + 1).Text : p += 2
        Dim kind = it(p).Up()
        c.XType = If(kind = "PRIMARY", "PK", If(kind = "UNIQUE", "UQ", If(kind = "FOREIGN", "F", If(kind = "CHECK", "C", If(kind = "DEFAULT", "D", "")))))
        If c.XType = "" Then Throw New SqlErr(102, "Incorrect syntax near '" & it(p).Text & "'.", 15)
        c.Src = Lexer.Text(it, p)
        If c.XType = "D" Then
            Dim f = it.FindIndex(Function(x) x.Is_("FOR"))
            c.Cols = If(f >= 0 AndAlso f + 1 < it.Count, it(f + 1).Text, "")
        Else
            Dim o = it.FindIndex(p, Function(x) x.IsOp("("))
            If o >= 0 AndAlso c.XType <> "C" Then
                Dim cl = Lexer.Close(it, o)
                Dim cols As New List(Of String)
                For Each part In Lexer.SplitCommas(it, o + 1, cl)
                    cols.Add(part(0).Text & If(part.Count > 1 AndAlso part(1).Is_("DESC"), "(-)", ""))
                Next
                c.Cols = String.Join(", ", cols)
            End If
        End If
        If c.Name Is Nothing Then c.Name = c.XType & "_" & table & "_" & If(c.Cols, "").Replace(", ", "_").Replace("(-)", "")
        Return c
    End Function
End Class
