' Stands in for SQL Server: its catalog (sysobjects, syscolumns, sys.*, INFORMATION_SCHEMA, sysdatabases)
' computed from SQLite's own catalog, its built-in functions, and the system procedures the code calls.

Partial Public Class Session
    Private Const CatalogVersion As Integer = 8
    Private Shared ReadOnly CatalogViews As String() = {"sysobjects", "syscolumns", "sys_objects", "sys_tables", "sys_views", "sys_procedures",
        "sys_columns", "sys_schemas", "sys_services", "sys_sql_modules", "sys_database_principals", "INFORMATION_SCHEMA_TABLES", "INFORMATION_SCHEMA_COLUMNS", "INFORMATION_SCHEMA_ROUTINES", "INFORMATION_SCHEMA_VIEWS",
        "INFORMATION_SCHEMA_TABLE_CONSTRAINTS", "INFORMATION_SCHEMA_CHECK_CONSTRAINTS"}

    ''' <summary>Creates the catalog table and views in a database file (again when their version changed).</summary>
    Public Shared Sub EnsureCatalog(cn As SqliteConnection)
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "PRAGMA user_version"
            If CLng(cmd.ExecuteScalar()) = CatalogVersion Then Return
            Dim user = "m.name NOT LIKE 'sqlite!_%' ESCAPE '!' AND m.name NOT LIKE '!_!_%' ESCAPE '!' AND m.name NOT IN (" & String.Join(",", CatalogViews.Select(Function(v) "'" & v & "'")) & ")"
            Dim sb As New StringBuilder("BEGIN;")
            sb.Append("CREATE TABLE IF NOT EXISTS __objs (name nvarchar(128) PRIMARY KEY COLLATE NOCASE, xtype nvarchar(2), tbl nvarchar(128) COLLATE NOCASE, cols nvarchar(-1), src nvarchar(-1), crdate datetime);")
            sb.Append("CREATE TABLE IF NOT EXISTS __services (name nvarchar(128) PRIMARY KEY COLLATE NOCASE, queue nvarchar(128) COLLATE NOCASE);")
            For Each v In CatalogViews
                sb.Append("DROP VIEW IF EXISTS """ & v & """;")
            Next
            sb.Append("CREATE VIEW sysobjects AS SELECT name COLLATE NOCASE AS name, t_objid(name) AS id, xtype, 1 AS uid, 0 AS info, 0 AS status, 0 AS base_schema_ver, 0 AS replinfo, " &
                "CASE WHEN tbl IS NULL THEN 0 ELSE t_objid(tbl) END AS parent_obj, crdate, 0 AS ftcatid, 0 AS schema_ver, 0 AS stats_schema_ver, xtype AS type, " &
                "CASE xtype WHEN 'U' THEN 1 ELSE 0 END AS userstat, CASE xtype WHEN 'U' THEN 3 WHEN 'V' THEN 2 WHEN 'P' THEN 4 WHEN 'D' THEN 6 WHEN 'S' THEN 1 ELSE 9 END AS sysstat, " &
                "0 AS indexdel, crdate AS refdate, 0 AS version, 0 AS deltrig, 0 AS instrig, 0 AS updtrig, 0 AS seltrig, 0 AS category, 0 AS cache FROM (" &
                "SELECT m.name AS name, CASE m.type WHEN 'table' THEN 'U' ELSE 'V' END AS xtype, NULL AS tbl, coalesce((SELECT o.crdate FROM __objs o WHERE o.name = m.name), '2000-01-01 00:00:00.000') AS crdate " &
                "FROM sqlite_master m WHERE m.type IN ('table','view') AND " & user &
                " UNION ALL SELECT name, xtype, tbl, crdate FROM __objs WHERE xtype NOT IN ('U','V')" &
                " UNION ALL SELECT m.name, 'S', NULL, '2000-01-01 00:00:00.000' FROM sqlite_master m WHERE m.type = 'view' AND m.name IN ('sysobjects','syscolumns'));")
            Dim ct = Function(what As String) "t_coltype(decl, '" & what & "')"
            sb.Append("CREATE VIEW syscolumns AS SELECT name COLLATE NOCASE AS name, t_objid(tbl) AS id, " & ct("xtype") & " AS xtype, 0 AS typestat, " & ct("xtype") & " AS xusertype, " &
                ct("length") & " AS length, " & ct("prec") & " AS xprec, " & ct("scale") & " AS xscale, cid + 1 AS colid, 0 AS xoffset, 0 AS bitpos, 0 AS reserved, 0 AS colstat, " &
                "0 AS cdefault, 0 AS domain, 0 AS number, cid + 1 AS colorder, NULL AS autoval, 0 AS offset, NULL AS collationid, 0 AS language, " &
                "CASE WHEN " & ct("identity") & " = 1 THEN 128 ELSE 0 END + CASE WHEN nn = 0 AND pk = 0 THEN 8 ELSE 0 END AS status, " &
                ct("type") & " AS type, " & ct("xtype") & " AS usertype, NULL AS printfmt, " & ct("prec") & " AS prec, " & ct("scale") & " AS scale, 0 AS iscomputed, 0 AS isoutparam, " &
                "CASE WHEN nn = 0 AND pk = 0 THEN 1 ELSE 0 END AS isnullable, NULL AS collation, tbl COLLATE NOCASE AS tbl, decl, dflt FROM (" &
                "SELECT m.name AS tbl, p.name AS name, p.cid AS cid, p.""notnull"" AS nn, p.pk AS pk, p.dflt_value AS dflt, " &
                "CASE WHEN p.type = 'INTEGER' THEN coalesce((SELECT o.cols FROM __objs o WHERE o.name = m.name AND o.xtype = 'U'), 'int') || ' identity' ELSE p.type END AS decl " &
                "FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND " & user & ");")
            Dim typeDesc = "CASE xtype WHEN 'U' THEN 'USER_TABLE' WHEN 'V' THEN 'VIEW' WHEN 'P' THEN 'SQL_STORED_PROCEDURE' WHEN 'PK' THEN 'PRIMARY_KEY_CONSTRAINT' WHEN 'UQ' THEN 'UNIQUE_CONSTRAINT' " &
                "WHEN 'F' THEN 'FOREIGN_KEY_CONSTRAINT' WHEN 'D' THEN 'DEFAULT_CONSTRAINT' WHEN 'C' THEN 'CHECK_CONSTRAINT' WHEN 'SQ' THEN 'SERVICE_QUEUE' ELSE 'SYSTEM_TABLE' END"
            Dim so = "SELECT name, id AS object_id, NULL AS principal_id, 1 AS schema_id, parent_obj AS parent_object_id, xtype AS type, " & typeDesc & " AS type_desc, " &
                "crdate AS create_date, crdate AS modify_date, CASE xtype WHEN 'S' THEN 1 ELSE 0 END AS is_ms_shipped, 0 AS is_published, 0 AS is_schema_published FROM sysobjects"
            sb.Append("CREATE VIEW sys_objects AS " & so & ";")
            sb.Append("CREATE VIEW sys_tables AS " & so & " WHERE xtype = 'U';")
            sb.Append("CREATE VIEW sys_views AS " & so & " WHERE xtype = 'V';")
            sb.Append("CREATE VIEW sys_procedures AS " & so & " WHERE xtype = 'P';")
            sb.Append("CREATE VIEW sys_columns AS SELECT id AS object_id, name, colid AS column_id, xtype AS system_type_id, xtype AS user_type_id, length AS max_length, " &
                "prec AS precision, scale, isnullable AS is_nullable, CASE WHEN status >= 128 THEN 1 ELSE 0 END AS is_identity, 0 AS is_computed FROM syscolumns;")
            sb.Append("CREATE VIEW sys_sql_modules AS SELECT t_objid(name) AS object_id, src AS definition, 1 AS uses_ansi_nulls, 1 AS uses_quoted_identifier, 0 AS is_schema_bound " &
                "FROM __objs WHERE xtype IN ('P','V');")
            ' Only the dbo schema exists here, and the principals view holds only public and dbo;
            ' a SQL Server database also lists guest, sys, INFORMATION_SCHEMA and the fixed roles.
            sb.Append("CREATE VIEW sys_schemas AS SELECT 'dbo' AS name, 1 AS schema_id, 1 AS principal_id;")
            sb.Append("CREATE VIEW sys_services AS SELECT name, t_objid(name) AS service_id, 1 AS principal_id, t_objid(queue) AS service_queue_id FROM __services;")
            sb.Append("CREATE VIEW sys_database_principals AS SELECT 'public' AS name, 0 AS principal_id, 'R' AS type, 'DATABASE_ROLE' AS type_desc " &
                "UNION ALL SELECT 'dbo', 1, 'S', 'SQL_USER';")
            sb.Append("CREATE VIEW INFORMATION_SCHEMA_TABLES AS SELECT t_db_name() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, " &
                "CASE xtype WHEN 'U' THEN 'BASE TABLE' ELSE 'VIEW' END AS TABLE_TYPE FROM sysobjects WHERE xtype IN ('U','V');")
            sb.Append("CREATE VIEW INFORMATION_SCHEMA_COLUMNS AS SELECT t_db_name() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, tbl AS TABLE_NAME, name AS COLUMN_NAME, " &
                "colid AS ORDINAL_POSITION, dflt AS COLUMN_DEFAULT, CASE isnullable WHEN 1 THEN 'YES' ELSE 'NO' END AS IS_NULLABLE, t_coltype(decl, 'name') AS DATA_TYPE, " &
                "t_coltype(decl, 'charlen') AS CHARACTER_MAXIMUM_LENGTH, t_coltype(decl, 'octetlen') AS CHARACTER_OCTET_LENGTH, t_coltype(decl, 'numprec') AS NUMERIC_PRECISION, " &
                "t_coltype(decl, 'numscale') AS NUMERIC_SCALE FROM syscolumns;")
            sb.Append("CREATE VIEW INFORMATION_SCHEMA_ROUTINES AS SELECT t_db_name() AS SPECIFIC_CATALOG, 'dbo' AS SPECIFIC_SCHEMA, name AS SPECIFIC_NAME, t_db_name() AS ROUTINE_CATALOG, " &
                "'dbo' AS ROUTINE_SCHEMA, name AS ROUTINE_NAME, 'PROCEDURE' AS ROUTINE_TYPE, substr(src, 1, 4000) AS ROUTINE_DEFINITION, 'SQL' AS ROUTINE_BODY, " &
                "crdate AS CREATED, crdate AS LAST_ALTERED FROM __objs WHERE xtype = 'P';")
            sb.Append("CREATE VIEW INFORMATION_SCHEMA_VIEWS AS SELECT t_db_name() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, " &
                "substr(coalesce((SELECT o.src FROM __objs o WHERE o.name = m.name), m.sql), 1, 4000) AS VIEW_DEFINITION, 'NONE' AS CHECK_OPTION, 'NO' AS IS_UPDATABLE " &
                "FROM sqlite_master m WHERE m.type = 'view' AND " & user & ";")
            sb.Append("CREATE VIEW INFORMATION_SCHEMA_TABLE_CONSTRAINTS AS SELECT t_db_name() AS CONSTRAINT_CATALOG, 'dbo' AS CONSTRAINT_SCHEMA, name AS CONSTRAINT_NAME, " &
                "t_db_name() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, tbl AS TABLE_NAME, CASE xtype WHEN 'PK' THEN 'PRIMARY KEY' WHEN 'UQ' THEN 'UNIQUE' WHEN 'F' THEN 'FOREIGN KEY' " &
                "ELSE 'CHECK' END AS CONSTRAINT_TYPE, 'NO' AS IS_DEFERRABLE, 'NO' AS INITIALLY_DEFERRED FROM __objs WHERE xtype IN ('PK','UQ','F','C');")
            sb.Append("CREATE VIEW INFORMATION_SCHEMA_CHECK_CONSTRAINTS AS SELECT t_db_name() AS CONSTRAINT_CATALOG, 'dbo' AS CONSTRAINT_SCHEMA, name AS CONSTRAINT_NAME, " &
                "trim(substr(src, 6)) AS CHECK_CLAUSE FROM __objs WHERE xtype = 'C';")
            sb.Append("PRAGMA user_version = " & CatalogVersion & ";COMMIT;")
            cmd.CommandText = sb.ToString()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>sysdatabases / sys.databases as temporary tables filled from the data folder.</summary>
    Private Sub RefreshSysDatabases(cn As SqliteConnection)
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "CREATE TEMP TABLE IF NOT EXISTS sysdatabases (name nvarchar(128) COLLATE NOCASE, dbid smallint, sid varbinary(85), mode smallint, status int, status2 int, crdate datetime, " &
                "reserved datetime, category int, cmptlevel tinyint, filename nvarchar(260), version smallint);" &
                "CREATE TEMP TABLE IF NOT EXISTS sys_databases (name nvarchar(128) COLLATE NOCASE, database_id int, source_database_id int, owner_sid varbinary(85), create_date datetime, " &
                "compatibility_level tinyint, collation_name nvarchar(128), state tinyint, state_desc nvarchar(60), physical_database_name nvarchar(260), is_broker_enabled bit);" &
                "DELETE FROM temp.sysdatabases; DELETE FROM temp.sys_databases;"
            cmd.ExecuteNonQuery()
            Dim id = 0
            ' Database ids are positions in ListDbs, numbered from 1 on each refresh. Detaching a
            ' database therefore renumbers the ones after it, whereas SQL Server keeps a
            ' database's id fixed. t_db_id and t_db_name number databases the same way.
            For Each n In ListDbs()
                id += 1
                Dim f = DbFile(n), cr = File.GetCreationTime(f).ToString(SqlType.DateFmt, SqlType.Inv)
                ' Every row gets the same fixed status, compatibility level 100, version 661,
                ' owner sid and Service Broker flag, where SQL Server reports each database's own
                ' settings.
                cmd.CommandText = "INSERT INTO temp.sysdatabases VALUES ($n, $id, x'01', 0, 16, 0, $cr, '1900-01-01 00:00:00.000', 0, 100, $f, 661);" &
                    "INSERT INTO temp.sys_databases VALUES ($n, $id, NULL, x'01', $cr, 100, 'SQL_Latin1_General_CP1_CI_AS', 0, 'ONLINE', $f, 1)" ' Service Broker: Broker.vb
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("$n", n) : cmd.Parameters.AddWithValue("$id", id)
                cmd.Parameters.AddWithValue("$cr", cr) : cmd.Parameters.AddWithValue("$f", f)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' ------------------------------------------------------------------ built-in functions

    Private Shared Function Nul(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    ''' <summary>A stable object id for a name.</summary>
    Public Shared Function ObjId(name As String) As Long
        ' A hash of the lowercased name, kept to 30 bits and raised by 1000. The same name always
        ' gives the same id, even after a drop and re-create, and two names can share an id. SQL
        ' Server instead allocates a new id for each object it creates.
        Dim h As UInteger = 2166136261UI
        For Each ch In name.ToLowerInvariant()
            h = CUInt((CULng(h Xor AscW(ch)) * 16777619UL) And &HFFFFFFFFUL)
        Next
        Return (h And &H3FFFFFFF) + 1000
    End Function

    Private Shared Function ColType(decl As Object, what As String) As Object
        Dim t = SqlType.Parse(If(Nul(decl), "", CStr(decl)))
        If t Is Nothing Then t = SqlType.Parse("sql_variant")
        Select Case what
            Case "xtype" : Return CLng(t.XType)
            Case "type" : Return CLng(t.OldType)
            Case "length" : Return CLng(t.Bytes)
            Case "prec" : Return CLng(If(t.IsChar OrElse t.IsBinary, If(t.Len = -1, -1, t.Len), t.Precision))
            Case "scale" : Return If(t.IsDecimal, CObj(CLng(t.Scale)), DBNull.Value)
            Case "identity" : Return If(t.Identity, 1L, 0L)
            Case "name" : Return t.Name
            Case "charlen" : Return If(t.IsChar OrElse t.IsBinary, CObj(CLng(If(t.Len = -1, -1, t.Len))), DBNull.Value)
            Case "octetlen" : Return If(t.IsChar OrElse t.IsBinary, CObj(CLng(t.Bytes)), DBNull.Value)
            Case "numprec" : Return If(t.IsInt OrElse t.IsDecimal OrElse t.IsFloat, CObj(CLng(t.Precision)), DBNull.Value)
            Case "numscale" : Return If(t.IsInt OrElse t.IsDecimal, CObj(CLng(t.Scale)), DBNull.Value)
        End Select
        Return DBNull.Value
    End Function

    ''' <summary>CAST/CONVERT with SQL Server's rules (styles 101-121 for dates written as text).</summary>
    Private Shared Function CastTo(v As Object, type As String, style As Object) As Object
        If Nul(v) Then Return DBNull.Value
        Dim t = SqlType.Parse(type)
        If t Is Nothing Then Throw New SqlErr(243, "Type " & type & " is not a defined system type.")
        If Not type.Contains("("c) AndAlso (t.IsChar OrElse t.IsBinary) AndAlso t.Len = 1 Then t.Len = 30
        If t.IsChar AndAlso Not Nul(style) AndAlso TypeOf v Is String Then
            Dim d As DateTime
            If DateTime.TryParseExact(CStr(v), SqlType.DateFmt, SqlType.Inv, Globalization.DateTimeStyles.None, d) Then
                Dim f = ""
                ' Only the styles listed change the text. Any other style, or a value not in
                ' SqlType.DateFmt form, is cast unchanged, where SQL Server formats further styles
                ' such as 104 and rejects unknown style numbers.
                Select Case SqlType.ToLong(style)
                    Case 101 : f = "MM/dd/yyyy"
                    Case 103 : f = "dd/MM/yyyy"
                    Case 108 : f = "HH:mm:ss"
                    Case 111 : f = "yyyy/MM/dd"
                    Case 112 : f = "yyyyMMdd"
                    Case 120 : f = "yyyy-MM-dd HH:mm:ss"
                    Case 121 : f = SqlType.DateFmt
                End Select
                If f <> "" Then v = d.ToString(f, SqlType.Inv)
            End If
        End If
        Return t.Coerce(v)
    End Function

    Private Shared Function StrFn(a As Object()) As Object
        If Nul(a(0)) Then Return DBNull.Value
        Dim len = If(a.Length > 1, CInt(SqlType.ToLong(a(1))), 10), dec = If(a.Length > 2, CInt(SqlType.ToLong(a(2))), 0)
        Dim s = Math.Round(SqlType.ToDouble(a(0)), Math.Min(dec, 15), MidpointRounding.AwayFromZero).ToString("F" & dec, SqlType.Inv)
        Return If(s.Length > len, New String("*"c, len), s.PadLeft(len))
    End Function

    Private Shared Function DatePartName(p As String) As String
        Select Case p.ToLowerInvariant().Trim("'"c)
            Case "yy", "yyyy", "year" : Return "y"
            Case "mm", "m", "month" : Return "M"
            Case "dd", "d", "day", "dy", "y", "dayofyear" : Return "d"
            Case "hh", "hour" : Return "h"
            Case "mi", "n", "minute" : Return "n"
            Case "ss", "s", "second" : Return "s"
            Case "ms", "millisecond" : Return "ms"
            Case "wk", "ww", "week" : Return "w"
            Case "dw", "weekday" : Return "dw"
            Case "qq", "q", "quarter" : Return "q"
        End Select
        Throw New SqlErr(155, "'" & p & "' is not a recognized datepart option.", 15)
    End Function

    Private Shared Function DateAdd(p As String, n As Long, d As DateTime) As DateTime
        Select Case DatePartName(p)
            Case "y" : Return d.AddYears(CInt(n))
            Case "q" : Return d.AddMonths(CInt(n) * 3)
            Case "M" : Return d.AddMonths(CInt(n))
            Case "d" : Return d.AddDays(n)
            Case "w" : Return d.AddDays(n * 7)
            Case "h" : Return d.AddHours(n)
            Case "n" : Return d.AddMinutes(n)
            Case "s" : Return d.AddSeconds(n)
            Case Else : Return d.AddMilliseconds(n)
        End Select
    End Function

    Private Shared Function DateDiff(p As String, a As DateTime, b As DateTime) As Long
        Select Case DatePartName(p)
            Case "y" : Return b.Year - a.Year
            Case "q" : Return (b.Year - a.Year) * 4 + (b.Month - 1) \ 3 - (a.Month - 1) \ 3
            Case "M" : Return (b.Year - a.Year) * 12 + b.Month - a.Month
            Case "d" : Return CLng((b.Date - a.Date).TotalDays)
            Case "w" : Return CLng(Math.Floor((b.Date.AddDays(-CInt(b.DayOfWeek)) - a.Date.AddDays(-CInt(a.DayOfWeek))).TotalDays / 7))
            Case "h" : Return CLng(Math.Floor((New DateTime(b.Year, b.Month, b.Day, b.Hour, 0, 0) - New DateTime(a.Year, a.Month, a.Day, a.Hour, 0, 0)).TotalHours))
            ' Minutes and seconds count whole elapsed units rather than boundaries crossed as in
            ' SQL Server. From 10:00:59 to 10:01:00 gives 0 minutes here and 1 in SQL Server.
            Case "n" : Return CLng(Math.Floor((b - a).TotalMinutes))
            Case "s" : Return CLng(Math.Floor((b - a).TotalSeconds))
            Case Else : Return CLng((b - a).TotalMilliseconds)
        End Select
    End Function

    Private Shared Function DatePart(p As String, d As DateTime) As Long
        Select Case DatePartName(p)
            Case "y" : Return d.Year
            Case "q" : Return (d.Month - 1) \ 3 + 1
            Case "M" : Return d.Month
            Case "d" : Return If(p.ToLowerInvariant().StartsWith("dy") OrElse p.ToLowerInvariant() = "y" OrElse p.ToLowerInvariant() = "dayofyear", d.DayOfYear, d.Day)
            ' Weeks start on Sunday and dw gives Sunday as 1 whatever SET DATEFIRST says; SQL
            ' Server shifts wk and dw with that setting.
            Case "w" : Return (d.DayOfYear + CInt(New DateTime(d.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1
            Case "dw" : Return CInt(d.DayOfWeek) + 1
            Case "h" : Return d.Hour
            Case "n" : Return d.Minute
            Case "s" : Return d.Second
            Case Else : Return d.Millisecond
        End Select
    End Function

    ''' <summary>CHECKSUM: a 32-bit hash of the values' text (rotate and xor per character).</summary>
    Public Shared Function Checksum(a As Object()) As Long
        Dim h As UInteger = 0
        For Each v In a
            Dim s = If(Nul(v), ChrW(0), SqlType.AsText(v))
            For Each ch In s
                h = ((h << 4) Or (h >> 28)) Xor CUInt(AscW(ch))
            Next
            h = ((h << 4) Or (h >> 28)) Xor &HA5UI
        Next
        Return BitConverter.ToInt32(BitConverter.GetBytes(h), 0)
    End Function

    ''' <summary>Registers SQL Server's built-in functions on a connection (s is the session, Nothing while a file is made).</summary>
    Public Shared Sub RegisterFunctions(cn As SqliteConnection, s As Session)
        Dim reg = Sub(name As String, det As Boolean, f As Func(Of Object(), Object))
                      Dim wrapped As Func(Of Object(), Object) =
                          Function(a)
                              Try
                                  Return f(a)
                              Catch e As Exception
                                  If s IsNot Nothing Then s.PendingErr = e
                                  Throw
                              End Try
                          End Function
                      cn.CreateFunction(Of Object)(name, wrapped, det)
                  End Sub
        Dim txt = Function(v As Object) If(Nul(v), Nothing, SqlType.AsText(v))
        reg("t_objid", True, Function(a) ObjId(CStr(a(0))))
        reg("t_objname", True, Function(a)
                                   If Nul(a(0)) Then Return DBNull.Value
                                   Dim toks = Lexer.Tokenize(CStr(a(0)).Trim())
                                   Dim i = 0
                                   Dim parts = Lexer.ReadName(toks, i)
                                   Return If(parts.Count = 0, CStr(a(0)), parts.Last())
                               End Function)
        reg("t_coltype", True, Function(a) ColType(a(0), CStr(a(1))))
        reg("getdate", False, Function(a) DateTime.Now.ToString(SqlType.DateFmt, SqlType.Inv))
        reg("t_cast", True, Function(a) CastTo(a(0), CStr(a(1)), If(a.Length > 2, a(2), Nothing)))
        reg("t_checksum", True, Function(a) Checksum(a))
        reg("t_str", True, AddressOf StrFn)
        reg("t_left", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), Left(txt(a(0)), CInt(SqlType.ToLong(a(1))))))
        reg("t_right", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), Right(txt(a(0)), CInt(SqlType.ToLong(a(1))))))
        reg("t_len", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), CLng(txt(a(0)).TrimEnd(" "c).Length)))
        ' Every string counts two bytes per character, and any value that is neither binary nor a
        ' string counts eight. SQL Server gives one byte per varchar character and 4 for an int,
        ' so DATALENGTH('ab') is 4 here and 2 in SQL Server.
        reg("t_datalength", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), CLng(If(TypeOf a(0) Is Byte(), CType(a(0), Byte()).Length, If(TypeOf a(0) Is String, CStr(a(0)).Length * 2, 8)))))
        reg("t_charindex", True, Function(a)
                                     If Nul(a(0)) OrElse Nul(a(1)) Then Return DBNull.Value
                                     Dim st = If(a.Length > 2, Math.Max(1, CInt(SqlType.ToLong(a(2)))), 1), hay = txt(a(1))
                                     If st > hay.Length Then Return 0L
                                     Return CLng(hay.IndexOf(txt(a(0)), st - 1, StringComparison.OrdinalIgnoreCase) + 1)
                                 End Function)
        reg("t_scope_identity", False, Function(a) If(s Is Nothing, DBNull.Value, s.Fr.ScopeIdentity))
        reg("t_identity", False, Function(a) If(s Is Nothing, DBNull.Value, s.LastIdentity))
        reg("t_rowcount", False, Function(a) If(s Is Nothing, 0L, s.RowCount))
        reg("t_spid", False, Function(a) CLng(If(s Is Nothing, 0, s.Spid)))
        ' The result is only ever 0 or 1, so nested transactions never raise it above 1 as they
        ' raise @@TRANCOUNT in SQL Server.
        reg("t_trancount", False, Function(a) If(s IsNot Nothing AndAlso s.InTran, 1L, 0L))
        reg("t_version", True, Function(a) "Microsoft SQL Server 2008 R2 (SP3) - 10.50.6000.34 (X64) (stand-in on SQLite " & SqliteVersion() & ")")
        reg("t_msversion", True, Function(a) CLng((10 << 24) Or (50 << 16) Or 6000))
        reg("t_servername", True, Function(a) Program.ServerName)
        ' USER is always dbo whatever the login, where SQL Server gives the database user that the
        ' login maps to.
        reg("t_user", False, Function(a) "dbo")
        reg("t_login", False, Function(a) If(s Is Nothing, Program.User, s.User))
        reg("t_host", False, Function(a) If(s Is Nothing, "", s.Host))
        reg("t_app", False, Function(a) If(s Is Nothing, "", s.App))
        reg("t_db_name", False, Function(a)
                                    If a.Length = 0 OrElse Nul(a(0)) Then Return If(s Is Nothing, "master", s.Db)
                                    Dim l = ListDbs(), i = CInt(SqlType.ToLong(a(0)))
                                    Return If(i >= 1 AndAlso i <= l.Count, CObj(l(i - 1)), DBNull.Value)
                                End Function)
        reg("t_db_id", False, Function(a)
                                  Dim n = If(a.Length = 0 OrElse Nul(a(0)), If(s Is Nothing, "master", s.Db), txt(a(0)))
                                  Dim i = ListDbs().FindIndex(Function(x) x.Equals(n, StringComparison.OrdinalIgnoreCase))
                                  Return If(i < 0, CObj(DBNull.Value), CLng(i + 1))
                              End Function)
        reg("t_newid", False, Function(a) Guid.NewGuid().ToString().ToUpperInvariant())
        reg("t_power", True, Function(a)
                                 If Nul(a(0)) OrElse Nul(a(1)) Then Return DBNull.Value
                                 Dim r = Math.Pow(SqlType.ToDouble(a(0)), SqlType.ToDouble(a(1)))
                                 Return If(TypeOf a(0) Is Long, CObj(CLng(Math.Truncate(r))), r)
                             End Function)
        reg("t_isnumeric", True, Function(a)
                                     Dim d As Double
                                     Return If(Not Nul(a(0)) AndAlso (TypeOf a(0) IsNot String OrElse Double.TryParse(CStr(a(0)), Globalization.NumberStyles.Any, SqlType.Inv, d)), 1L, 0L)
                                 End Function)
        reg("t_year", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), CLng(SqlType.ToDate(a(0)).Year)))
        reg("t_month", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), CLng(SqlType.ToDate(a(0)).Month)))
        reg("t_day", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), CLng(SqlType.ToDate(a(0)).Day)))
        reg("t_dateadd", True, Function(a) If(Nul(a(2)), CObj(DBNull.Value), DateAdd(CStr(a(0)), SqlType.ToLong(a(1)), SqlType.ToDate(a(2))).ToString(SqlType.DateFmt, SqlType.Inv)))
        reg("t_datediff", True, Function(a) If(Nul(a(1)) OrElse Nul(a(2)), CObj(DBNull.Value), DateDiff(CStr(a(0)), SqlType.ToDate(a(1)), SqlType.ToDate(a(2)))))
        reg("t_datepart", True, Function(a) If(Nul(a(1)), CObj(DBNull.Value), DatePart(CStr(a(0)), SqlType.ToDate(a(1)))))
        reg("t_replicate", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), String.Concat(Enumerable.Repeat(txt(a(0)), CInt(Math.Max(0, SqlType.ToLong(a(1))))))))
        reg("t_space", True, Function(a) New String(" "c, CInt(Math.Max(0, SqlType.ToLong(a(0))))))
        reg("t_floor", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), If(TypeOf a(0) Is Long, a(0), Math.Floor(SqlType.ToDouble(a(0))))))
        reg("t_ceiling", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), If(TypeOf a(0) Is Long, a(0), Math.Ceiling(SqlType.ToDouble(a(0))))))
        reg("t_sqrt", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), Math.Sqrt(SqlType.ToDouble(a(0)))))
        reg("t_square", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), Math.Pow(SqlType.ToDouble(a(0)), 2)))
        reg("t_log", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), Math.Log(SqlType.ToDouble(a(0)))))
        reg("t_quotename", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), "[" & txt(a(0)).Replace("]", "]]") & "]"))
        reg("t_reverse", True, Function(a) If(Nul(a(0)), CObj(DBNull.Value), New String(txt(a(0)).Reverse().ToArray())))
    End Sub

    Private Shared Function SqliteVersion() As String
        Return SQLitePCL.raw.sqlite3_libversion().utf8_to_string()
    End Function

    ' ------------------------------------------------------------------ system procedures

    Private Shared Function Arg(args As List(Of Param), idx As Integer, name As String) As Object
        Dim a = args.FirstOrDefault(Function(p) name.Equals(p.Name, StringComparison.OrdinalIgnoreCase))
        If a Is Nothing Then
            Dim pos = args.Where(Function(p) String.IsNullOrEmpty(p.Name)).ToList()
            If idx < pos.Count Then a = pos(idx)
        End If
        Return If(a Is Nothing, Nothing, If(Nul(a.Value), Nothing, a.Value))
    End Function

    ''' <summary>Columns of tables matching a name (LIKE pattern): table, column, type, nullable, default, ordinal.</summary>
    Private Function Columns(table As String) As List(Of (Tbl As String, Col As String, Type As SqlType, Nullable As Boolean, Dflt As Object, Ord As Integer))
        Dim rs = Exec("SELECT tbl, name, decl, isnullable, dflt, colid FROM syscolumns WHERE tbl LIKE " & L(table) & " ORDER BY tbl, colid")
        Return rs.Rows.Select(Function(r) (CStr(r(0)), CStr(r(1)), If(SqlType.Parse(If(Nul(r(2)), "", CStr(r(2)))), SqlType.Parse("sql_variant")), SqlType.ToLong(r(3)) = 1, r(4), CInt(SqlType.ToLong(r(5))))).ToList()
    End Function

    Private Function ObjName(v As Object) As String
        If v Is Nothing Then Return Nothing
        ' a name without brackets, quotes or dots is the name whole, spaces and apostrophes too (as OBJECT_ID reads it)
        If SqlType.AsText(v).IndexOfAny({"["c, """"c, "."c}) < 0 Then Return SqlType.AsText(v).Trim()
        Dim toks = Lexer.Tokenize(SqlType.AsText(v).Trim()), i = 0
        Return Lexer.ReadName(toks, i).Last()
    End Function

    Private Sub Need(db As Object, proc As String)
        If db Is Nothing OrElse FindDb(SqlType.AsText(db)) Is Nothing Then
            Throw New SqlErr(15010, "The database '" & If(db, "") & "' does not exist. Supply a valid database name. To see available databases, use sys.databases.", 16)
        End If
    End Sub

    ''' <summary>Runs a system procedure; Nothing when the name is not one.</summary>
    Private Function SystemProc(name As String, args As List(Of Param)) As Integer?
        Select Case name.ToLowerInvariant()
            Case "sp_executesql" : Return ExecuteSql(args)
            Case "sp_columns"
                Dim rs = ResultSet.Make("TABLE_QUALIFIER:nvarchar(128)", "TABLE_OWNER:nvarchar(128)", "TABLE_NAME:nvarchar(128)", "COLUMN_NAME:nvarchar(128)", "DATA_TYPE:smallint",
                    "TYPE_NAME:nvarchar(128)", "PRECISION:int", "LENGTH:int", "SCALE:smallint", "RADIX:smallint", "NULLABLE:smallint", "REMARKS:varchar(254)", "COLUMN_DEF:nvarchar(4000)",
                    "SQL_DATA_TYPE:smallint", "SQL_DATETIME_SUB:smallint", "CHAR_OCTET_LENGTH:int", "ORDINAL_POSITION:int", "IS_NULLABLE:varchar(254)", "SS_DATA_TYPE:tinyint")
                Dim colName = Arg(args, 3, "@column_name")
                For Each c In Columns(ObjName(Arg(args, 0, "@table_name")))
                    If colName IsNot Nothing AndAlso Not c.Col.Equals(CStr(colName), StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim t = c.Type, sized = t.IsChar OrElse t.IsBinary
                    rs.Add(Db, "dbo", c.Tbl, c.Col, CLng(t.OdbcType), t.Name & If(t.Identity, " identity", ""), CLng(t.Precision), CLng(If(sized AndAlso t.Len = -1, 0, If(t.IsDecimal, t.Prec + 2, t.Bytes))),
                        If(t.IsDecimal OrElse t.IsInt, CObj(CLng(t.Scale)), Nothing), If(t.IsInt OrElse t.IsDecimal OrElse t.IsFloat, CObj(If(t.IsFloat, 2L, 10L)), Nothing),
                        If(c.Nullable, 1L, 0L), Nothing, c.Dflt, CLng(If(t.IsDate, 9, t.OdbcType)), If(t.IsDate, CObj(3L), Nothing),
                        If(sized, CObj(CLng(If(t.Len = -1, 0, t.Bytes))), Nothing), CLng(c.Ord), If(c.Nullable, "YES", "NO"), CLng(t.OldType))
                Next
                SendResult(rs)
            Case "sp_mshelpcolumns"
                Dim rs = ResultSet.Make("col_name:nvarchar(128)", "col_id:int", "col_typename:nvarchar(128)", "col_len:int", "col_prec:int", "col_scale:int", "col_basetypename:nvarchar(128)",
                    "col_defname:nvarchar(128)", "col_rulname:nvarchar(128)", "col_null:bit", "col_identity:bit", "col_flags:int", "col_seed:int", "col_increment:int",
                    "col_dridefname:nvarchar(128)", "text:nvarchar(4000)", "col_iscomputed:int", "col_NotForRepl:int", "col_fulltext:int", "col_AnsiPad:int",
                    "col_DOwner:nvarchar(128)", "col_DName:nvarchar(128)", "col_ROwner:nvarchar(128)", "col_RName:nvarchar(128)", "col_collation:nvarchar(128)")
                For Each c In Columns(ObjName(Arg(args, 0, "@tablename")))
                    Dim t = c.Type
                    rs.Add(c.Col, CLng(c.Ord), t.Name, CLng(If(t.IsChar OrElse t.IsBinary, If(t.Len = -1, 0, t.Len), t.Bytes)), CLng(t.Precision), CLng(t.Scale), t.Name,
                        Nothing, Nothing, If(c.Nullable, 1L, 0L), If(t.Identity, 1L, 0L), 0L, If(t.Identity, CObj(1L), Nothing), If(t.Identity, CObj(1L), Nothing),
                        Nothing, c.Dflt, 0L, 0L, 0L, 0L, Nothing, Nothing, Nothing, Nothing, If(t.IsChar, "SQL_Latin1_General_CP1_CI_AS", Nothing))
                Next
                SendResult(rs)
            Case "sp_helpindex" : HelpIndex(ObjName(Arg(args, 0, "@objname")))
            Case "sp_helpfile"
                Dim rs = ResultSet.Make("name:nvarchar(128)", "fileid:smallint", "filename:nchar(260)", "filegroup:nvarchar(128)", "size:nvarchar(18)", "maxsize:nvarchar(18)", "growth:nvarchar(18)", "usage:varchar(9)")
                Cn()
                ' There is one row for the data file alone, with a fixed maxsize and growth; SQL
                ' Server also lists the log file and each file's real settings.
                rs.Add(Db, 1L, DbFile(Db), "PRIMARY", (New FileInfo(DbFile(Db)).Length \ 1024) & " KB", "Unlimited", "10%", "data only")
                SendResult(rs)
            Case "sp_tables"
                Dim rs = ResultSet.Make("TABLE_QUALIFIER:nvarchar(128)", "TABLE_OWNER:nvarchar(128)", "TABLE_NAME:nvarchar(128)", "TABLE_TYPE:varchar(32)", "REMARKS:varchar(254)")
                Dim pat = If(ObjName(Arg(args, 0, "@table_name")), "%")
                Dim q = Exec("SELECT name, xtype FROM sysobjects WHERE xtype IN ('U','V','S') AND name LIKE " & L(pat) & " ORDER BY CASE xtype WHEN 'S' THEN 0 WHEN 'U' THEN 1 ELSE 2 END, name")
                For Each r In q.Rows
                    rs.Add(Db, If(CStr(r(1)) = "S", "sys", "dbo"), r(0), If(CStr(r(1)) = "U", "TABLE", If(CStr(r(1)) = "V", "VIEW", "SYSTEM TABLE")), Nothing)
                Next
                SendResult(rs)
            Case "sp_fkeys" ' the recorded keys: [FOREIGN KEY (cols)] REFERENCES table [(cols)] [ON UPDATE|DELETE CASCADE|NO ACTION|SET NULL|SET DEFAULT]
                Dim rs = ResultSet.Make("PKTABLE_QUALIFIER:nvarchar(128)", "PKTABLE_OWNER:nvarchar(128)", "PKTABLE_NAME:nvarchar(128)", "PKCOLUMN_NAME:nvarchar(128)",
                    "FKTABLE_QUALIFIER:nvarchar(128)", "FKTABLE_OWNER:nvarchar(128)", "FKTABLE_NAME:nvarchar(128)", "FKCOLUMN_NAME:nvarchar(128)", "KEY_SEQ:smallint",
                    "UPDATE_RULE:smallint", "DELETE_RULE:smallint", "FK_NAME:nvarchar(128)", "PK_NAME:nvarchar(128)", "DEFERRABILITY:smallint")
                Dim pkT = ObjName(Arg(args, 0, "@pktable_name")), fkT = ObjName(Arg(args, 3, "@fktable_name"))
                For Each r In Exec("SELECT name, tbl, cols, src FROM __objs WHERE xtype = 'F' ORDER BY tbl, name").Rows
                    Dim tk = Lexer.Tokenize(CStr(r(3))), k = tk.FindIndex(Function(x) x.Is_("REFERENCES")) + 1
                    Dim ref = Lexer.ReadName(tk, k).Last()
                    If (pkT IsNot Nothing AndAlso Not ref.Equals(pkT, StringComparison.OrdinalIgnoreCase)) OrElse (fkT IsNot Nothing AndAlso Not CStr(r(1)).Equals(fkT, StringComparison.OrdinalIgnoreCase)) Then Continue For
                    Dim fkCols = CStr(r(2)).Split(","c).Select(Function(x) x.Trim()).ToList()
                    Dim pkCols = If(k < tk.Count AndAlso tk(k).IsOp("("), Lexer.SplitCommas(tk, k + 1, Lexer.Close(tk, k)).Select(Function(x) x(0).Text).ToList(), fkCols)
                    Dim rule = Function(what As String) As Long
                                   Dim j = tk.FindIndex(Function(x) x.Is_(what))
                                   If j < 0 OrElse j + 1 >= tk.Count Then Return 1
                                   Return If(tk(j + 1).Is_("CASCADE"), 0, If(tk(j + 1).Is_("SET"), If(j + 2 < tk.Count AndAlso tk(j + 2).Is_("NULL"), 2, 3), 1))
                               End Function
                    For n = 0 To fkCols.Count - 1
                        ' PK_NAME is always null here, where SQL Server names the referenced key.
                        rs.Add(Db, "dbo", ref, pkCols(Math.Min(n, pkCols.Count - 1)), Db, "dbo", r(1), fkCols(n), CLng(n + 1), rule("UPDATE"), rule("DELETE"), r(0), Nothing, 7L)
                    Next
                Next
                SendResult(rs)
            Case "sp_databases"
                Dim rs = ResultSet.Make("DATABASE_NAME:nvarchar(128)", "DATABASE_SIZE:int", "REMARKS:varchar(254)")
                For Each n In ListDbs()
                    rs.Add(n, New FileInfo(DbFile(n)).Length \ 1024, Nothing)
                Next
                SendResult(rs)
            Case "sp_who", "sp_who2"
                Dim rs = ResultSet.Make("spid:smallint", "ecid:smallint", "status:nchar(30)", "loginame:nchar(128)", "hostname:nchar(128)", "blk:char(5)", "dbname:nvarchar(128)", "cmd:nchar(16)", "request_id:int")
                Dim who = Arg(args, 0, "@loginame")
                For Each x In Program.Sessions.OrderBy(Function(y) y.Spid)
                    If who IsNot Nothing AndAlso Not x.User.Equals(CStr(who), StringComparison.OrdinalIgnoreCase) Then Continue For
                    ' Status and command are fixed here: this session is runnable running SELECT
                    ' and every other one is sleeping. No session is ever shown as blocked, unlike
                    ' SQL Server, which reports each session's real state.
                    rs.Add(CLng(x.Spid), 0L, If(x Is Me, "runnable", "sleeping"), x.User, x.Host, "0", x.Db, If(x Is Me, "SELECT", "AWAITING COMMAND"), 0L)
                Next
                SendResult(rs)
            Case "sp_attach_db"
                Dim db = Arg(args, 0, "@dbname"), f = Arg(args, 1, "@filename1")
                If db Is Nothing OrElse f Is Nothing Then Throw New SqlErr(201, "Procedure or function 'sp_attach_db' expects parameter '@filename1', which was not supplied.")
                AttachFile(CStr(db), CStr(f))
            Case "sp_detach_db"
                Dim db = Arg(args, 0, "@dbname")
                Need(db, name)
                Dim real = FindDb(CStr(db))
                If real.Equals(Me.Db, StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(3703, "Cannot detach the database '" & real & "' because it is currently in use.")
                If real.Equals("master", StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(3708, "Cannot detach the database 'master' because it is a system database.")
                ReleaseDb(real)
                ' The database file is moved into a detached folder under DataDir as name.mdf,
                ' replacing any file already there, whereas SQL Server leaves a detached
                ' database's files where they are.
                Dim det = Path.Combine(DataDir, "detached")
                Directory.CreateDirectory(det)
                File.Move(DbFile(real), Path.Combine(det, real & ".mdf"), True)
            ' sp_dboption and sp_defaultdb only check that the database exists and change no
            ' setting, unlike in SQL Server.
            Case "sp_dboption" : Need(Arg(args, 0, "@dbname"), name)
            Case "sp_defaultdb" : Need(Arg(args, 1, "@defdb"), name)
            Case "sp_helptext"
                Dim n = ObjName(Arg(args, 0, "@objname"))
                Dim q = Exec("SELECT src FROM __objs WHERE name = " & L(n) & " COLLATE NOCASE AND xtype IN ('P','V')")
                If q.Rows.Count = 0 Then Throw New SqlErr(15009, "The object '" & n & "' does not exist in database '" & Db & "' or is invalid for this operation.")
                Dim rs = ResultSet.Make("Text:nvarchar(255)")
                For Each line In CStr(q.Rows(0)(0)).Split(vbLf)
                    rs.Add(line & vbLf)
                Next
                SendResult(rs)
            Case "sp_tablecollations_100", "sp_tablecollations_90", "sp_tablecollations"
                Dim rs = ResultSet.Make("colid:int", "name:nvarchar(128)", "tds_collation:binary(5)", "collation_name:nvarchar(128)")
                For Each c In Columns(ObjName(Arg(args, 0, "@object")))
                    rs.Add(CLng(c.Ord), c.Col, If(c.Type.IsChar, TdsWriter.Collation, Nothing), If(c.Type.IsChar, "SQL_Latin1_General_CP1_CI_AS", Nothing))
                Next
                SendResult(rs)
            Case Else
                Return Nothing
        End Select
        Return 0
    End Function

    Private Sub HelpIndex(table As String)
        If ObjectType(table) <> "U" Then Throw New SqlErr(15009, "The object '" & table & "' does not exist in database '" & Db & "' or is invalid for this operation.")
        Dim rs = ResultSet.Make("index_name:nvarchar(128)", "index_description:varchar(210)", "index_keys:nvarchar(2078)")
        Dim cons = Exec("SELECT name, xtype, cols, src FROM __objs WHERE tbl = " & L(table) & " COLLATE NOCASE AND xtype IN ('PK','UQ')").Rows
        Dim says = Function(src As Object, word As String) Not Nul(src) AndAlso Lexer.Tokenize(CStr(src)).Any(Function(x) x.Is_(word))
        Dim descOf = Function(n As String, unique As Boolean, clustered As Boolean) As String
                         Dim c = cons.FirstOrDefault(Function(r) CStr(r(0)).Equals(n, StringComparison.OrdinalIgnoreCase))
                         ' a key is clustered as its text says; a primary key unless it says NONCLUSTERED
                         If c IsNot Nothing Then clustered = If(CStr(c(1)) = "PK", Not says(c(3), "NONCLUSTERED"), says(c(3), "CLUSTERED"))
                         Dim kind = If(clustered, "clustered", "nonclustered")
                         If c IsNot Nothing AndAlso CStr(c(1)) = "PK" Then Return kind & ", unique, primary key located on PRIMARY"
                         If c IsNot Nothing Then Return kind & ", unique, unique key located on PRIMARY"
                         Return kind & If(unique, ", unique", "") & " located on PRIMARY"
                     End Function
        ' a primary key on the identity column is SQLite's rowid, not an index
        For Each c In cons
            If Not Nul(c(2)) AndAlso Columns(table).Any(Function(x) x.Type.Identity AndAlso x.Col.Equals(CStr(c(2)), StringComparison.OrdinalIgnoreCase)) Then
                rs.Add(c(0), descOf(CStr(c(0)), True, False), c(2))
            End If
        Next
        For Each ix In Exec("SELECT l.name, l.""unique"", l.origin, m.sql FROM pragma_index_list(" & L(table) & ") l LEFT JOIN sqlite_master m ON m.name = l.name ORDER BY l.name").Rows
            Dim keys = String.Join(", ", Exec("SELECT name, ""desc"" FROM pragma_index_xinfo(" & L(CStr(ix(0))) & ") WHERE key = 1 ORDER BY seqno").Rows.Select(Function(r) CStr(r(0)) & If(SqlType.ToLong(r(1)) = 1, "(-)", "")))
            Dim n = CStr(ix(0))
            If n.StartsWith("sqlite_autoindex_") Then
                Dim c = cons.FirstOrDefault(Function(r) Not Nul(r(2)) AndAlso CStr(r(2)).Replace("(-)", "").Equals(keys.Replace("(-)", ""), StringComparison.OrdinalIgnoreCase))
                n = If(c Is Nothing, If(CStr(ix(2)) = "pk", "PK_", "UQ_") & table, CStr(c(0)))
                If c Is Nothing Then rs.Add(n, If(CStr(ix(2)) = "pk", "clustered, unique, primary key located on PRIMARY", "nonclustered, unique, unique key located on PRIMARY"), keys) : Continue For
            End If
            rs.Add(n, descOf(n, SqlType.ToLong(ix(1)) = 1, Not Nul(ix(3)) AndAlso CStr(ix(3)).Contains("/* CLUSTERED */")), keys)
        Next
        If rs.Rows.Count = 0 Then
            W.Message(False, 15472, 1, 0, "The object '" & table & "' does not have any indexes, or you do not have permissions.", "sp_helpindex", 1)
            Return
        End If
        SendResult(rs)
    End Sub

    ' ------------------------------------------------------------------ SqlBulkCopy

    Private BulkTable As String, BulkCols As List(Of String)

    ''' <summary>INSERT BULK table (columns...) announces the rows of the next BULK LOAD message.</summary>
    Private Sub InsertBulk(t As List(Of Tok))
        Dim i = 2
        BulkTable = Lexer.ReadName(t, i).Last()
        BulkCols = New List(Of String)
        If i < t.Count AndAlso t(i).IsOp("(") Then
            For Each it In Lexer.SplitCommas(t, i + 1, Lexer.Close(t, i))
                BulkCols.Add(it(0).Text)
            Next
        End If
        Done(&HF0, 0, False)
    End Sub

    ''' <summary>The BULK LOAD message: COLMETADATA, ROW tokens, DONE; rows go into the announced table.</summary>
    Public Sub BulkLoad(r As TdsReader)
        Try
            If BulkTable Is Nothing Then Throw New SqlErr(4804, "While reading current row from host, a premature end-of-message was encountered.")
            If r.B() <> &H81 Then Throw New SqlErr(4804, "The bulk data stream has no column metadata.")
            Dim n = r.U16(), descs As New List(Of TdsReader.TypeDesc), names As New List(Of String)
            For i = 0 To n - 1
                r.I32() : r.U16()
                Dim d = r.ReadType()
                If d.TT = &H22 OrElse d.TT = &H23 OrElse d.TT = &H63 Then
                    Dim parts = r.B()
                    For p = 1 To parts : r.UStr(r.U16()) : Next
                End If
                descs.Add(d) : names.Add(r.UStr(r.B()))
            Next
            Dim rs As New ResultSet
            For i = 0 To n - 1
                rs.Cols.Add(New ColDef(If(i < BulkCols.Count, BulkCols(i), names(i)), Nothing))
            Next
            While Not r.AtEnd
                Dim tok = r.B()
                If tok <> &HD1 Then Exit While
                Dim row(n - 1) As Object
                For i = 0 To n - 1 : row(i) = r.ReadValue(descs(i)) : Next
                rs.Rows.Add(row)
            End While
            Dim conn = Cn()
            Exec("BEGIN")
            Try
                InsertRows(BulkTable, rs)
                Exec("COMMIT")
            Catch
                Exec("ROLLBACK")
                Throw
            End Try
            W.Done(&HFD, &H10, 0, rs.Rows.Count)
        Catch e As Exception
            SendError(e)
            W.Done(&HFD, 2, 0, 0)
        Finally
            BulkTable = Nothing
        End Try
    End Sub
End Class
