' Builds and runs SQL Server maintenance statements and collects lists of servers, databases,
' database files and database objects for the rest of CLS_Main. The object readers run a catalog
' query through Run_Sql_Reader, walk the shared DR_PUBLIC reader, and fill shared name and script
' lists. The name and script lists match by index and are cleared at the start, so each call
' replaces the previous result. The Delete_ methods clear _LastErrorMessage before Run_Sql, so
' that its value afterwards reflects that statement alone. Identifiers go through QuoteName and
' string literals through QuoteLiteral before being spliced into SQL text, and several list
' methods show the WinForms wait cursor while they work.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.OleDb
Imports System.Math
Imports GALVANIX
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer.Management.Smo

'------------------------------------------
Partial Public Class CLS_Main
    Partial Public Class Server
        'delete tbale
        Public Shared Function Delete_Table(ByVal pDataBase As String, ByVal pTableName As String) As Boolean
            ' The existence check on sysobjects type 'U' (user table) makes the DROP a no-op when
            ' the table is absent, so deleting a missing table is not an error. The name is
            ' escaped two ways: it's becomes 'it''s' in the lookup literal and [it's] in the DROP.
            Dim Sql As String = "use " & QuoteName(pDataBase) & " IF EXISTS (SELECT name FROM sysobjects " & _
    "WHERE name = '" & QuoteLiteral(pTableName) & "' AND type = 'U')  DROP TABLE " & QuoteName(pTableName) & vbCr
            ' Cleared first so the check below sees only a message left by this statement.
            _LastErrorMessage = ""
            Dim a As Integer = Global.Common.CLS_Main.Run_Sql(Sql, True, True)

            ' DROP affects no rows, so Run_Sql gives -1 on success too; only an error leaves its
            ' message, as in AddCol2Table.
            If a <> -1 Or _LastErrorMessage = "" Then
                Return True
            Else
                Return False
            End If

        End Function
        ''' <summary>
        ''' Replaces _SCRIPT_NAME_TABLE with the user tables of Database and returns how many were
        ''' added; unlike the procedure, function and view readers it collects names only, no script
        ''' text.
        ''' </summary>
        Public Shared Function _Get_Ted_Tables(ByVal Database As String) As Integer

            _SCRIPT_NAME_TABLE.Clear()
            Dim MyScriptTable As String = ""
            Dim MyName_Table As String = ""


            Dim n As Integer = 0
            ' sp_tables reports objects of the current database, so the use runs first; the list
            ' reflects Database only when both calls share one connection.
            Global.Common.CLS_Main.Run_Sql("use " & QuoteName(Database), True, True)
            Global.Common.CLS_Main.Run_Sql_Reader("sp_tables", True)

            ' Rows are read from the shared DR_PUBLIC that the Run_Sql_Reader call filled.
            While DR_PUBLIC.Read
                Dim strtmp As String = DR_PUBLIC.Item("TABLE_NAME")
                Dim tmp As String = DR_PUBLIC.Item("TABLE_TYPE")

                ' sp_tables also returns views and system tables under other TABLE_TYPE values; of
                ' the TABLE rows, names starting with dt, such as dtproperties, are skipped.
                If ((tmp = "TABLE") And (Left(strtmp, 2) <> "dt")) Then

                    _SCRIPT_NAME_TABLE.Add(DR_PUBLIC.Item("TABLE_NAME"))
                    n = n + 1
                End If

            End While
            Return n
        End Function


        'scriptprocrdure

        Public Shared Function Delete_Procedure(ByVal pDataBase As String, ByVal pProcName As String) As Boolean

            ' Same guarded drop as Delete_Table, but for sysobjects type 'P' (stored procedures);
            ' a missing procedure is not an error.
            Dim Sql As String = "use " & QuoteName(pDataBase) & " IF EXISTS (SELECT name FROM sysobjects " & _
    "WHERE name = '" & QuoteLiteral(pProcName) & "' AND type = 'P')  DROP PROCEDURE " & _
           QuoteName(pProcName) & vbCr
            _LastErrorMessage = ""
            Dim a As Integer = Global.Common.CLS_Main.Run_Sql(Sql, True, True)


            ' As in Delete_Table, -1 with an empty _LastErrorMessage counts as success, since a
            ' DROP returns no row count.
            If a <> -1 Or _LastErrorMessage = "" Then
                Return True
            Else
                Return False
            End If

        End Function
        ''' <summary>
        ''' Same list as _Get_Ted_Procedures, but the body is scripted through SMO instead of read
        ''' from sys.sql_modules.
        ''' </summary>
        Public Shared Function _Get_Ted_Procedures2(ByVal Database As String, Optional ByVal pAddDropScript As Boolean = True) As Integer


            ' Both lists are rebuilt together, so index i in _SCRIPT_NAME_PROCEDURE and in
            ' _SCRIPT_SCRIPT_PROCEDURE refers to the same procedure.
            _SCRIPT_NAME_PROCEDURE.Clear()
            _SCRIPT_SCRIPT_PROCEDURE.Clear()


            Dim MyScriptProc As String = ""
            Dim MyName_Proc As String = ""
            Dim n As Integer = 0



            Dim SQL1 As String

            ' The three-part name lets the query read the catalog of Database whatever database is
            ' current. Names starting with dt and the listed names, which include the
            ' database-diagram support procedures, are left out.
            SQL1 = " select " & vbTab & "* from" & vbTab & QuoteName(Database) & ".INFORMATION_SCHEMA.ROUTINES where" & vbTab & _
          "ROUTINE_TYPE = 'PROCEDURE' and left(ROUTINE_NAME,2) not in ('dt' ) and ROUTINE_NAME not in ('sp_upgraddiagrams','proc_genscript','sp_helpdiagrams','sp_helpdiagramdefinition','sp_creatediagram','sp_renamediagram','sp_alterdiagram','sp_dropdiagram' ) "

            'GET:------------------------------------------------
            Run_Sql_Reader(SQL1, True)
            While DR_PUBLIC.Read


                SQL1 = ""
                MyName_Proc = DR_PUBLIC.Item("ROUTINE_NAME")
                _SCRIPT_NAME_PROCEDURE.Add(DR_PUBLIC.Item("ROUTINE_NAME"))

                If (pAddDropScript = True) Then
                    ' With pAddDropScript the entry starts with a guarded DROP, so running the
                    ' entry replaces an existing procedure of the same name.
                    SQL1 = "IF EXISTS (SELECT name FROM sysobjects " & _
                               "WHERE name = '" & QuoteLiteral(DR_PUBLIC.Item("ROUTINE_NAME").ToString) & "' AND type = 'P')  DROP PROCEDURE " & QuoteName(DR_PUBLIC.Item("ROUTINE_NAME").ToString) & vbCr
                End If


                ' SMO's Script on the procedure of this name returns a StringCollection; it goes
                ' through GetStr and is appended after the optional drop text.
                SQL1 = SQL1 & GetStr(db.StoredProcedures(MyName_Proc).Script())
                _SCRIPT_SCRIPT_PROCEDURE.Add(SQL1)

                n = n + 1
            End While
            Return n

        End Function

        ''' <summary>
        ''' Fills _SCRIPT_NAME_PROCEDURE and _SCRIPT_SCRIPT_PROCEDURE in step, one entry per
        ''' procedure, and returns how many entries were added.
        ''' </summary>
        Public Shared Function _Get_Ted_Procedures(ByVal Database As String, Optional ByVal pAddDropScript As Boolean = True) As Integer


            _SCRIPT_NAME_PROCEDURE.Clear()
            _SCRIPT_SCRIPT_PROCEDURE.Clear()


            Dim MyScriptProc As String = ""
            Dim MyName_Proc As String = ""
            Dim n As Integer = 0



            Dim SQL1 As String

            ' The correlated subquery builds a quoted catalog.schema.name, so OBJECT_ID resolves
            ' inside Database even when another database is current. An encrypted procedure has a
            ' NULL definition, which ToString below turns into an empty body.
            SQL1 = " select " & vbTab & "R.*, (select M.definition from " & QuoteName(Database) & ".sys.sql_modules M where M.object_id = OBJECT_ID(QUOTENAME(R.ROUTINE_CATALOG) + '.' + QUOTENAME(R.ROUTINE_SCHEMA) + '.' + QUOTENAME(R.ROUTINE_NAME))) AS FULL_DEFINITION from" & vbTab & QuoteName(Database) & ".INFORMATION_SCHEMA.ROUTINES R where" & vbTab & _
          "ROUTINE_TYPE = 'PROCEDURE' and left(ROUTINE_NAME,2) not in ('dt' ) and ROUTINE_NAME not in ('sp_upgraddiagrams','proc_genscript','sp_helpdiagrams','sp_helpdiagramdefinition','sp_creatediagram','sp_renamediagram','sp_alterdiagram','sp_dropdiagram' ) "

            'GET:------------------------------------------------
            Run_Sql_Reader(SQL1, True)
            While DR_PUBLIC.Read


                SQL1 = ""
                MyName_Proc = DR_PUBLIC.Item("ROUTINE_NAME")
                _SCRIPT_NAME_PROCEDURE.Add(DR_PUBLIC.Item("ROUTINE_NAME"))

                If (pAddDropScript = True) Then
                    SQL1 = "IF EXISTS (SELECT name FROM sysobjects " & _
                               "WHERE name = '" & QuoteLiteral(DR_PUBLIC.Item("ROUTINE_NAME").ToString) & "' AND type = 'P')  DROP PROCEDURE " & QuoteName(DR_PUBLIC.Item("ROUTINE_NAME").ToString) & vbCr
                End If

                ' ROUTINE_DEFINITION in INFORMATION_SCHEMA holds at most the first 4000 characters
                ' of the body, so the whole body is read from sys.sql_modules.
                SQL1 = SQL1 & DR_PUBLIC.Item("FULL_DEFINITION").ToString & vbCr
                ' The drop text, when present, and the body are stored as one string, separated by
                ' a carriage return.
                _SCRIPT_SCRIPT_PROCEDURE.Add(SQL1)

                n = n + 1
            End While
            Return n

        End Function

        'delete Function
        Public Shared Function Delete_Function(ByVal pDataBase As String, ByVal pFunctionName As String) As Boolean
            Dim Sql As String

            ' OBJECT_ID gets a dbo-qualified bracketed name inside an N'' literal, so the name is
            ' bracket-quoted first and its single quotes are then doubled; e.g. a]b'c becomes
            ' [a]]b''c]. The type list covers scalar, inline and multi-statement table functions
            ' and their CLR forms.
            Sql = "use " & QuoteName(pDataBase) & _
                  " IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo]." & QuoteLiteral(QuoteName(pFunctionName)) & "') " & _
                  "AND type in (N'FN', N'IF', N'TF', N'FS', N'FT')) " & vbCr

            ' Only the dbo schema is checked and dropped.
            Sql = Sql & " DROP FUNCTION [dbo]." & QuoteName(pFunctionName) & vbCr
            _LastErrorMessage = ""
            Dim a As Integer = Global.Common.CLS_Main.Run_Sql(Sql, True, True)


            If a <> -1 Or _LastErrorMessage = "" Then
                Return True
            Else
                Return False
            End If

        End Function
        ''' <summary>
        ''' Same pattern as _Get_Ted_Procedures for functions, filling _SCRIPT_NAME_FUNCTION and
        ''' _SCRIPT_SCRIPT_FUNCTION in step and returning the count.
        ''' </summary>
        Public Shared Function _Get_Ted_Functions(ByVal Database As String, Optional ByVal pAddDropScript As Boolean = True) As Integer

            _SCRIPT_NAME_FUNCTION.Clear()
            _SCRIPT_SCRIPT_FUNCTION.Clear()

            Dim MyScriptProc As String = ""
            Dim MyName_Proc As String = ""
            Dim n As Integer = 0


            Dim SQL1 As String

            ' Unlike the procedure query, this one has no dt-prefix filter; only fn_diagramobjects
            ' is excluded.
            SQL1 = " select " & vbTab & "R.*, (select M.definition from " & QuoteName(Database) & ".sys.sql_modules M where M.object_id = OBJECT_ID(QUOTENAME(R.ROUTINE_CATALOG) + '.' + QUOTENAME(R.ROUTINE_SCHEMA) + '.' + QUOTENAME(R.ROUTINE_NAME))) AS FULL_DEFINITION from" & vbTab & QuoteName(Database) & ".INFORMATION_SCHEMA.ROUTINES R where" & vbTab & _
                  "ROUTINE_TYPE = 'FUNCTION' and ROUTINE_NAME not in ('fn_diagramobjects' ) "
            'GET:------------------------------------------------
            Run_Sql_Reader(SQL1, True)
            While DR_PUBLIC.Read


                SQL1 = ""
                MyName_Proc = DR_PUBLIC.Item("ROUTINE_NAME")
                _SCRIPT_NAME_FUNCTION.Add(DR_PUBLIC.Item("ROUTINE_NAME"))
                If (pAddDropScript = True) Then


                    ' The drop prefix repeats the guarded, dbo-only statement of Delete_Function
                    ' for this row's name.
                    SQL1 = "IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo]." & QuoteLiteral(QuoteName(DR_PUBLIC.Item("ROUTINE_NAME").ToString)) & "') " & _
               "AND type in (N'FN', N'IF', N'TF', N'FS', N'FT')) " & vbCr
                    SQL1 = SQL1 & " DROP FUNCTION [dbo]." & QuoteName(DR_PUBLIC.Item("ROUTINE_NAME").ToString) & vbCr

                End If
                SQL1 = SQL1 & DR_PUBLIC.Item("FULL_DEFINITION").ToString & vbCr
                _SCRIPT_SCRIPT_FUNCTION.Add(SQL1)

                n = n + 1
            End While
            Return n

        End Function
        'end Function


        'delete View
        Public Shared Function Delete_View(ByVal pDataBase As String, ByVal pViewName As String) As Boolean
            Dim Sql As String

            ' Checks sys.views for the dbo-qualified name, quoted as in Delete_Function, and drops
            ' the view only if it exists.
            Sql = "use " & QuoteName(pDataBase) & _
                  " IF  EXISTS (SELECT * FROM sys.views WHERE object_id = OBJECT_ID(N'[dbo]." & QuoteLiteral(QuoteName(pViewName)) & "'))"
            Sql = Sql & " DROP VIEW [dbo]." & QuoteName(pViewName) & " " & vbCr
            _LastErrorMessage = ""
            Dim a As Integer = Global.Common.CLS_Main.Run_Sql(Sql, True, True)

            If a <> -1 Or _LastErrorMessage = "" Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Shared Function _Get_Ted_Views(ByVal Database As String, Optional ByVal pAddDropScript As Boolean = True) As Integer
            Dim SQL1 As String
            ' Rebuilds _SCRIPT_NAME_VIEW and _SCRIPT_SCRIPT_VIEW together; the returned count
            ' equals the number of entries added to each.
            _SCRIPT_NAME_VIEW.Clear()
            _SCRIPT_SCRIPT_VIEW.Clear()

            Dim MyScriptProc As String = ""
            Dim MyName_Proc As String = ""
            Dim n As Integer = 0

            ' INFORMATION_SCHEMA.VIEWS names views in TABLE_NAME; names starting with sys are
            ' skipped, and the body comes from sys.sql_modules as for procedures.
            SQL1 = " select " & vbTab & "V.*, (select M.definition from " & QuoteName(Database) & ".sys.sql_modules M where M.object_id = OBJECT_ID(QUOTENAME(V.TABLE_CATALOG) + '.' + QUOTENAME(V.TABLE_SCHEMA) + '.' + QUOTENAME(V.TABLE_NAME))) AS FULL_DEFINITION from" & vbTab & QuoteName(Database) & ".INFORMATION_SCHEMA.VIEWS V where TABLE_NAME not like 'sys%' "


            'GET:------------------------------------------------
            Run_Sql_Reader(SQL1, True)
            While DR_PUBLIC.Read


                SQL1 = ""
                MyName_Proc = DR_PUBLIC.Item("TABLE_NAME")
                _SCRIPT_NAME_VIEW.Add(DR_PUBLIC.Item("TABLE_NAME"))
                If (pAddDropScript = True) Then


                    SQL1 = "IF  EXISTS (SELECT * FROM sys.views WHERE object_id = OBJECT_ID(N'[dbo]." & QuoteLiteral(QuoteName(DR_PUBLIC.Item("TABLE_NAME").ToString)) & "'))"
                    SQL1 = SQL1 & " DROP VIEW [dbo]." & QuoteName(DR_PUBLIC.Item("TABLE_NAME").ToString) & " " & vbCr

                End If
                ' VIEW_DEFINITION holds at most the first 4000 characters, so the whole text is
                ' read from sys.sql_modules.
                SQL1 = SQL1 & DR_PUBLIC.Item("FULL_DEFINITION").ToString & vbCr
                _SCRIPT_SCRIPT_VIEW.Add(SQL1)

                n = n + 1
            End While
            Return n

        End Function

        'end View
        Enum Noe_Path

            ''' <summary>
            ''' Picks what GetPathDataBase returns per file: Path gives the physical filename and
            ''' Names gives the logical file name.
            ''' </summary>
            Path = 0
            Names = 1
        End Enum
        Public Shared Function _Insert_DB_Option(ByVal DB_NAME As String) As String
            Dim SQL_Option As String = ""
            ' Escaped once here, because every later use sits inside an N'...' literal.
            DB_NAME = QuoteLiteral(DB_NAME)

            ' Each sp_dboption call is followed by a GO line. GO is a batch separator for client
            ' tools, not T-SQL, so the returned script has to be split on it before it is sent to
            ' a server.
            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'autoclose', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'bulkcopy', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'trunc. log', N'true' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'torn page detection', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'read only', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'dbo use', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'single', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'autoshrink', N'true' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'ANSI null default', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'recursive triggers', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'ANSI nulls', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'concat null yields null', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'cursor close on commit', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'default to local cursor', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'quoted identifier', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'ANSI warnings', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'auto create statistics', N'true' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'auto update statistics', N'true' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            ' Makes DB_NAME the default database of the sa login.
            SQL_Option = SQL_Option & " EXEC sp_defaultdb 'sa', '" & DB_NAME & "' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            ' @@microsoftversion keeps the major version in its top byte and the build in its low
            ' 16 bits. E.g. 0x080002F8 / 2^24 = 8 and 0x02F8 = 760 >= 724, so db chaining is set.
            ' The IF covers only the next statement.
            SQL_Option = SQL_Option & " if( (@@microsoftversion / power(2, 24) = 8) and (@@microsoftversion & 0xffff >= 724) ) "
            SQL_Option = SQL_Option & vbCr
            SQL_Option = SQL_Option & " exec sp_dboption N'" & DB_NAME & "', N'db chaining', N'false' "
            SQL_Option = SQL_Option & vbCr & " GO " & vbCr

            Return SQL_Option
        End Function
        Public Shared Function GetNameServers(Optional ByVal PAddNameComputer As Boolean = True) As ArrayList

            ' The wait cursor shows during the network lookups and is set back to the default at
            ' the end.
            Cursor.Current = Cursors.WaitCursor

            Dim Al As New ArrayList

            If (PAddNameComputer = True) Then
                ' The local machine name, when requested, comes first, before any discovered
                ' server.
                Al.Add(My.Computer.Name)
            End If

            Dim SqlApp As New SQLDMO.Application
            Dim namelist As SQLDMO.NameList

            'list1
            namelist = SqlApp.ListAvailableSQLServers
            ' SQL-DMO collections are 1-based, hence loops from 1 to Count.
            For n As Integer = 1 To namelist.Count
                Al.Add(namelist.Item(n))
            Next

            Dim sql1 As New SQLDMO.SQLServer2
            ' LoginTimeout is in seconds.
            sql1.LoginTimeout = 10
            sql1.ODBCPrefix = False
            namelist = sql1.ListInstalledInstances

            'list2
            For n As Integer = 1 To namelist.Count
                ' Only the installed-instance list is checked against Al; entries of the first
                ' list are added as returned.
                If Not Al.Contains(namelist.Item(n)) Then
                    Al.Add(namelist.Item(n))
                End If

            Next
            Cursor.Current = Cursors.Default

            Return Al

        End Function
        Public Shared Function DeleteDataBase(ByVal pDataBaseName As String, ByVal pDO_MSG As Boolean) As Boolean
            Dim Buf As String = ""
            Try


                ' The session moves to master first, because a database cannot be dropped while
                ' the current connection is using it.
                Global.Common.CLS_Main.Run_Sql("use master", False, True)

                ' Quotes are doubled for the lookup literal, and ] is doubled inside the brackets
                ' for the DROP.
                Buf = Buf & "use master IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'" & Replace(pDataBaseName, "'", "''") & "') "
                Buf = Buf & " drop database [" & Replace(pDataBaseName, "]", "]]") & "]"
                ' The result of Run_Sql is not inspected; True is returned unless an exception
                ' reaches the Catch.
                Global.Common.CLS_Main.Run_Sql(Buf, False, True)
                If pDO_MSG Then MsgBox("Delete ok ...", MsgBoxStyle.Information, "")
                Return True
            Catch ew As Exception

                Return False
            End Try
        End Function
        Public Shared Function ExistDatabaseWithPath(Optional ByVal Pserver As String = Nothing, Optional ByVal DB As String = "") As Boolean
            Try

                ' sysdatabases.filename holds the primary data file path as the server sees it.
                Dim DT As DataTable = Global.Common.CLS_Main.Get_DataTable("use master select top 1 * from sysdatabases where name='" & Replace(DB, "'", "''") & "'", False, Nothing, True)

                If DT.Rows.Count > 0 Then
                    Dim DBNAME As String = DT.Rows(0).Item("name").ToString
                    Dim Namefile As String = DT.Rows(0).Item("filename").ToString
                    Dim Tmp As String = Namefile
                    ' File.Exists tests this machine's file system, so True needs that path to be
                    ' reachable from here; no row, a missing file or any exception gives False.
                    If IO.File.Exists(Tmp) = False Then
                        Return False
                    Else
                        Return True
                    End If

                Else
                    Return False
                End If


            Catch ex As Exception

            End Try

            Return False

        End Function
        Public Shared Function DetachDB(Optional ByVal Pserver As String = Nothing, Optional ByVal DB As String = "") As Boolean
            Try

                ' With Integrated Security=true, SqlClient uses Windows authentication and ignores
                ' Uid and Pwd; Pserver is the data source and master the catalog.
                Using pcnn As New SqlConnection("Integrated Security=true;" & "Initial Catalog=master;" & "Data Source=" & Pserver & ";Uid=sa;Pwd=;")
                    Dim cmd As New SqlCommand("sp_detach_db", pcnn)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@dbname", DB)
                    ' Close on a connection that was never opened does nothing, so this amounts to
                    ' a plain Open.
                    pcnn.Close()
                    pcnn.Open()
                    ' Any failure, such as the database being in use or absent, returns False; the
                    ' Using block closes the connection on every path.
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function
        Public Shared Function GetNameDataBasesSP(Optional ByVal Pserver As String = Nothing) As ArrayList
            Dim Al As New ArrayList
            Cursor.Current = Cursors.WaitCursor

            Try

                Using pcnn As New SqlConnection("Integrated Security=true;" & "Initial Catalog=master;" & "Data Source=" & Pserver & ";Uid=sa;Pwd=;")
                    ' The command keeps the default Text type; a procedure name alone as the first
                    ' statement of a batch is executed, so this runs sp_databases.
                    Dim cmd As New SqlCommand("sp_databases", pcnn)


                    ' conectare si transmisie
                    pcnn.Close()
                    pcnn.Open()
                    Using DR As SqlDataReader = cmd.ExecuteReader
                        If DR.HasRows Then
                            While DR.Read

                                ' On an error, the list holds whatever rows were read before it.
                                Al.Add(DR("DATABASE_NAME"))
                            End While

                        End If
                    End Using
                End Using


            Catch ex As Exception

                Cursor.Current = Cursors.Default

            End Try

            Cursor.Current = Cursors.Default

            Return Al

        End Function
        Public Shared Function GetNameDataBasesDMO(Optional ByVal PServer As String = Nothing) As ArrayList


            Cursor.Current = Cursors.WaitCursor

            Dim Al As New ArrayList

            Dim oSqlServer As New SQLDMO.SQLServer

            ' LoginSecure makes the DMO connection use Windows authentication.
            oSqlServer.LoginSecure = True

            Try
                ' A failed connect returns an empty list after restoring the cursor.
                oSqlServer.Connect(PServer)
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                Return Al
            End Try
            For nI As Integer = 1 To oSqlServer.Databases.Count
                Dim oSqlDb As SQLDMO._Database = oSqlServer.Databases.Item(nI)
                ' System databases are left out by the DMO SystemObject flag.
                If oSqlDb.SystemObject = False Then

                    Al.Add(oSqlDb.Name)
                End If
                oSqlDb = Nothing
            Next
            oSqlServer.DisConnect()
            Cursor.Current = Cursors.Default
            Return Al

        End Function
        Public Shared Function GetNameDatabase(Optional ByVal pRetDbSystemi As Boolean = False) As ArrayList
            Dim DT As DataTable
            Dim Al As New ArrayList

            Cursor.Current = Cursors.WaitCursor
            Try

                ' The reader is held as Object, so HasRows, Read and Item are resolved late, at
                ' run time.
                Dim DR As Object = Global.Common.CLS_Main.Run_Sql_Reader("use master select name from sysdatabases order by name", True)
                Dim strtmp As Object
                If DR.HasRows = True Then
                    While DR.Read

                        strtmp = DR.Item("name").ToString
                        If pRetDbSystemi = False Then
                            ' Unless pRetDbSystemi is True, master, model, tempdb and msdb are
                            ' dropped from the name-ordered list.
                            If strtmp <> "master" And strtmp <> "model" And strtmp <> "tempdb" And strtmp <> "msdb" Then
                                Al.Add(strtmp)
                            End If
                        Else
                            Al.Add(strtmp)
                        End If

                    End While
                End If

                Cursor.Current = Cursors.Default

            Catch ex As Exception
                Cursor.Current = Cursors.Default
            End Try
            ' After an exception, the names read so far are returned.
            Return Al


        End Function
        Public Shared Function GetNameDatabase2(Optional ByVal pRetDbSystemi As Boolean = False) As ArrayList
            Dim DT As DataTable
            Dim Al As New ArrayList

            Cursor.Current = Cursors.WaitCursor
            Try

                ' Same query and filtering as GetNameDatabase, with Run_Sql_Reader called without
                ' the Global.Common.CLS_Main qualifier.
                Dim DR As Object = Run_Sql_Reader("use master select name from sysdatabases order by name", True)
                Dim strtmp As Object
                If DR.HasRows = True Then
                    While DR.Read

                        strtmp = DR.Item("name").ToString
                        If pRetDbSystemi = False Then
                            If strtmp <> "master" And strtmp <> "model" And strtmp <> "tempdb" And strtmp <> "msdb" Then
                                Al.Add(strtmp)
                            End If
                        Else
                            Al.Add(strtmp)
                        End If

                    End While
                End If

                Cursor.Current = Cursors.Default

            Catch ex As Exception
                Cursor.Current = Cursors.Default
            End Try
            Return Al


        End Function

        Public Shared Function GetPathDataBasesDMO(Optional ByVal PServer As String = Nothing) As ArrayList


            Dim Al As New ArrayList

            Dim oSqlServer As New SQLDMO.SQLServer

            oSqlServer.LoginSecure = True

            Try
                ' Same connect and filter loop as GetNameDataBasesDMO, without the wait cursor, so
                ' on an unchanged server the two lists line up by index.
                oSqlServer.Connect(PServer)
            Catch ex As Exception
                Return Al
            End Try

            For nI As Integer = 1 To oSqlServer.Databases.Count
                Dim oSqlDb As SQLDMO._Database = oSqlServer.Databases.Item(nI)
                If oSqlDb.SystemObject = False Then

                    Al.Add(oSqlDb.PrimaryFilePath)
                End If
                oSqlDb = Nothing
            Next
            oSqlServer.DisConnect()

            Return Al

        End Function

        Public Shared Function GetPath1DataBase(ByVal Name As String, Optional ByVal Del_Pasvand As Boolean = False) As String

            Dim DT As DataTable
            Dim Al As New ArrayList
            Dim FILE As String = ""


            Try

                ' Returns the primary file path from sysdatabases, or an empty string when no row
                ' matches or the query fails.
                DT = Global.Common.CLS_Main.Get_DataTable("use master select * from sysdatabases where name='" & Replace(Name, "'", "''") & "'", False, Nothing, True)

                If DT.Rows.Count > 0 Then
                    FILE = DT.Rows(0).Item("filename").ToString
                    ' E.g. D:\Data\Shop.mdf becomes D:\Data\Shop when Del_Pasvand is True.
                    If Del_Pasvand = True Then
                        ' ChangeExtension with Nothing removes the extension and its dot.
                        FILE = System.IO.Path.ChangeExtension(FILE, Nothing)
                    End If
                End If

            Catch ex As Exception
                Return FILE
            End Try
            Return FILE

        End Function
        Public Shared Function GetPathDataBase(ByVal Pserver As String, ByVal PDataBase As String, Optional ByVal PNoe As Noe_Path = Noe_Path.Path) As ArrayList
            Dim Al As New ArrayList
            ' sys.database_files of PDataBase lists its files on the shared connection. PNoe
            ' picks the logical name column or the physical filename column.
            Dim Dr As Object = Global.Common.CLS_Main.Run_Sql_Reader("select name, physical_name as filename from " & QuoteName(PDataBase) & ".sys.database_files", True)

            ' One entry per file, data and log alike, in the order they are returned.
            If Dr.HasRows = True Then
                While Dr.Read

                    If PNoe = Noe_Path.Names Then
                        Al.Add(Global.Common.CLS_Main.Get_Value_Reader(Dr.Item("name")))
                    Else
                        Al.Add(Global.Common.CLS_Main.Get_Value_Reader(Dr.Item("filename")))

                    End If
                End While

            End If
            Return Al

        End Function


        Public Shared Function Fill2Combobox(ByVal Pcmb As ComboBox, ByVal Par As ArrayList, Optional ByVal PClearCombobox As Boolean = True, Optional ByVal PSelectIndex As String = Nothing, Optional ByVal PClearText As Boolean = False) As Boolean
            Try
                ' Items are cleared only when PClearCombobox is True, so False appends Par after
                ' the existing items.
                If PClearCombobox = True Then Pcmb.Items.Clear()
                If PClearText Then
                    Pcmb.Text = ""
                End If
                Pcmb.Items.AddRange(Par.ToArray)
                ' A String compared with Nothing is compared as an empty string, so both Nothing
                ' and "" skip the selection step.
                If Pcmb.Items.Count > 0 And PSelectIndex <> Nothing Then
                    ' When PSelectIndex passes IsNumeric with this character set, it is used as an
                    ' index; otherwise it is matched as item text.
                    If Global.Common.CLS_Main.IsNumeric(PSelectIndex, "1234567890-. ") Then
                        ' Val parses the string. With 3 items, "1" selects the second item, "5"
                        ' fails the bound check and is ignored, and "-1" clears the selection;
                        ' "-2" passes the check, but SelectedIndex throws, so False is returned.
                        If Val(PSelectIndex) <= Pcmb.Items.Count - 1 Then
                            Pcmb.SelectedIndex = CInt(Val(PSelectIndex))
                        End If
                    ElseIf Pcmb.Items.Contains(PSelectIndex) Then
                        ' Text is set only when an equal item exists.
                        Pcmb.Text = PSelectIndex

                    End If
                End If
            Catch ex As Exception
                ' Any exception, including an out-of-range SelectedIndex, yields False.
                Return False
            End Try
            Return True
        End Function

        Private Shared Function QuoteName(ByVal pName As String) As String
            ' Bracket-quotes an identifier by doubling ]; e.g. a]b becomes [a]]b].
            Return "[" & Replace(pName, "]", "]]") & "]"
        End Function

        Private Shared Function QuoteLiteral(ByVal pValue As String) As String
            ' Doubles single quotes for use inside a '...' literal and adds no quotes itself; e.g.
            ' it's becomes it''s.
            Return Replace(pValue, "'", "''")
        End Function

    End Class

End Class
'------------------------------------------
