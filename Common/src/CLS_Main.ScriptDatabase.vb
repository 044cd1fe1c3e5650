' Generates SQL Server scripts that rebuild a database and its user tables from what the system
' procedures sp_columns, sp_helpindex and sp_tables report. It also manages databases on the
' server: it drops and recreates them, finds their data files, and acts on a pending restore or
' install flag saved in the registry. _Ret_Script_Database writes the CREATE DATABASE text and
' then calls _Get_Script_For_All_Table. That method needs _Get_Ted_Tables to fill the shared
' _SCRIPT_NAME_TABLE list first, and then scripts each name with _Get_Script_Table. Table and
' database names passed in are bracket-quoted by _Sql_Name, and their string literals are escaped
' by _Sql_Text. Loops call Application.DoEvents so the UI keeps repainting while the server
' answers.
Option Explicit On

Imports Microsoft.Win32
Imports System.Management
Imports Common.CLS_Main

Partial Public Class CLS_Main

#Region "Script Table"
    ''' <summary>
    ''' Shared list of table names, shared by every caller. _Get_Ted_Tables clears and refills it,
    ''' and _Get_Script_For_All_Table reads it, so the two calls must stay in that order.
    ''' </summary>
    Public Shared _SCRIPT_NAME_TABLE As New ArrayList

    ''' <summary>
    ''' Returns DROP/CREATE TABLE text for one table, followed by its primary key and index
    ''' statements, or an empty string when sp_columns returns no rows for the name. SET_COLLATE and
    ''' COLLATE control the collation written on character columns, and Insert_GO puts GO batch
    ''' separators after the table and after each primary key.
    ''' </summary>
    Public Shared Function _Get_Script_Table(ByVal Table As String, Optional ByVal SET_COLLATE As Boolean = True, Optional ByVal COLLATE As Noe_COLLATE_DB = Noe_COLLATE_DB.Arabic_CS_AS_KS_WS, Optional ByVal Insert_GO As Boolean = True, Optional ByVal Run_Script As Boolean = False) As String
        Dim REC As Object

        Dim _COLLATE_MSSQL2000 As String
        Dim Proti As String = ""

        Dim Type As String = ""
        Dim Key_index As String = ""
        Dim Key_Colum_index As String = ""

        ' Any value other than the two named collations falls back to Arabic_CS_AS_KS_WS, the same
        ' as the default.
        Select Case COLLATE
            Case Noe_COLLATE_DB.Arabic_CI_AI_KS_WS
                _COLLATE_MSSQL2000 = " COLLATE Arabic_CI_AI_KS_WS "
            Case Noe_COLLATE_DB.Arabic_CS_AS_KS_WS
                _COLLATE_MSSQL2000 = " COLLATE Arabic_CS_AS_KS_WS "
            Case Else
                _COLLATE_MSSQL2000 = " COLLATE Arabic_CS_AS_KS_WS "
        End Select

        Dim Like_Collates As Boolean = False
        Dim Is_NULL As Boolean = True
        Dim _NULL_NAME As String = " NULL "
        Dim _NOT_NULL_NAME As String = " NOT NULL "

        Application.DoEvents()
        ' sp_columns gives one row per column, in column order. The table name is passed as an
        ' escaped N'' literal.
        REC = Run_Sql_Reader("sp_columns N'" & _Sql_Text(Table) & "'", True)
        Application.DoEvents()

        If REC.HasRows = True Then

            ' The script drops an existing user table of the same name first, so running it
            ' replaces that table and its data.
            Proti = " if exists (select * from sysobjects where id = object_id(N'" & _Sql_Text(_Sql_Name(Table)) & "') and OBJECTPROPERTY(id, N'IsUserTable') = 1 ) "
            Proti &= " drop table " & _Sql_Name(Table) & " " & vbCr

            Proti &= " CREATE TABLE " & _Sql_Name(Table) & " ( " & vbCr & Chr(9)

            While REC.Read
                Application.DoEvents()

                Dim Name_Colum_tbl As String = REC.Item("COLUMN_NAME")
                Dim Type_Colum_tbl As String = REC.Item("TYPE_NAME")
                Dim precision As String = REC.Item("PRECISION")
                Dim length As String = REC.Item("LENGTH")
                ' Only the exact text "YES" counts as nullable; any other value writes NOT NULL.
                Is_NULL = IIf(REC.Item("IS_NULLABLE") = "YES", True, False)
                ' sp_columns names an identity column's type "int identity"; the type is written bare
                ' and IDENTITY after it.
                Dim Is_Identity As Boolean = Type_Colum_tbl.EndsWith(" identity")
                If Is_Identity Then Type_Colum_tbl = Left(Type_Colum_tbl, Len(Type_Colum_tbl) - 9)

                ' The character types get a length and a collation, the binary types a length, and
                ' decimal and numeric a precision and scale (before IDENTITY). Every other type is
                ' written bare. A length of 0 is max.
                If Type_Colum_tbl = "nvarchar" Or Type_Colum_tbl = "varchar" Or Type_Colum_tbl = "char" Or Type_Colum_tbl = "nchar" Then
                    Like_Collates = True
                Else
                    Like_Collates = False
                End If
                Dim Is_Decimal As Boolean = Type_Colum_tbl = "decimal" Or Type_Colum_tbl = "numeric"
                Dim Is_Binary As Boolean = Type_Colum_tbl = "varbinary" Or Type_Colum_tbl = "binary"

                ' Writes the column's name and type. For example, decimal with precision 18 and
                ' scale 2 gives "[Amount] [decimal] (18,2) ", and an identity int gives "[Id]
                ' [int] IDENTITY ".
                Proti = Proti & "[" & Name_Colum_tbl & "] [" & Type_Colum_tbl & "] " & IIf(Is_Decimal, "(" & precision & "," & REC.Item("SCALE") & ") ", "") & IIf(Is_Identity, "IDENTITY ", "")

                If Type_Colum_tbl = "image" Then
                    Proti += "     " & IIf(Is_NULL, _NULL_NAME, _NOT_NULL_NAME) & " , " & vbCr & Chr(9)
                Else
                    If Like_Collates Then
                        ' Character columns take their length from PRECISION. For example,
                        ' nvarchar 50 with collation on gives "    (50)     COLLATE
                        ' Arabic_CS_AS_KS_WS  NULL  , ".
                        Proti += "    (" & IIf(precision = "0", "max", precision) & ")    " & IIf(SET_COLLATE, IIf(Like_Collates, _COLLATE_MSSQL2000, ""), "") & IIf(Is_NULL, _NULL_NAME, _NOT_NULL_NAME) & " , " & vbCr & Chr(9)
                    Else
                        Proti += "     " & IIf(Is_Binary, "(" & IIf(precision = "0", "max", precision) & ") ", "") & IIf(Is_NULL, _NULL_NAME, _NOT_NULL_NAME) & " , " & vbCr & Chr(9)
                    End If
                End If
            End While
            ' Each column ends in " , " plus vbCr and a tab, which is five characters. Cutting the
            ' last four removes the final comma and line break but keeps one space, so the column
            ' list closes cleanly before " ) ".
            Proti = Left(Proti, Len(Proti) - 4) & vbCr
            Proti += " ) " & vbCr & IIf(Insert_GO, " GO ", "") & vbCr

            Application.DoEvents()
            ' sp_helpindex returns one row per index. If it returns none, the script ends after
            ' CREATE TABLE.
            REC = Run_Sql_Reader("sp_helpindex N'" & _Sql_Text(Table) & "'", True)
            Application.DoEvents()
            If REC.HasRows = True Then

                While REC.Read
                    Application.DoEvents()

                    Key_index = REC.Item("index_name")
                    Type = REC.Item("index_description")
                    Key_Colum_index = REC.Item("index_keys")
                    Dim IS_PRIMARY As Boolean = False
                    Dim IS_Indexing As Boolean = False

                    ' The description reads like "nonclustered, unique, primary key located on PRIMARY":
                    ' a primary key is added as its constraint, any other index by CREATE INDEX.
                    If InStr(Type, "primary key") > 0 Then IS_PRIMARY = True Else IS_Indexing = True

                    If IS_PRIMARY = True Then

                        Proti += " ALTER TABLE " & _Sql_Name(Table) & " WITH NOCHECK ADD " & vbCr & Chr(9)
                        ' StartsWith("clustered") tells the two kinds apart, because a
                        ' "nonclustered" description does not start with that word.
                        Proti &= " CONSTRAINT [" & Key_index & "] PRIMARY KEY " & IIf(Type.StartsWith("clustered"), " CLUSTERED ", " NONCLUSTERED ") & vbCr & Chr(9)
                        Proti += " ( " & vbCr & Chr(9)

                        ' The loop bound and each column come from Fun_Get_Tedad_Level2 and
                        ' Fun_Get_Key, called on index_keys with a comma separator. Each column is
                        ' trimmed and bracketed.
                        For I As Integer = 1 To Fun_Get_Tedad_Level2(Key_Colum_index, ",", True)
                            Application.DoEvents()
                            Proti += " [" & Fun_Get_Key(I - 1, Key_Colum_index, ",", True).Trim & "] ," & vbCr & Chr(9)
                        Next
                        ' Each key column ends in " ," plus vbCr and a tab. Cutting three
                        ' characters drops the last comma and break, so "[Id] ," becomes "[Id] ".
                        Proti = Left(Proti, Len(Proti) - 3) & vbCr & Chr(9)
                        Proti += " ) " & vbCr

                        Proti &= IIf(Insert_GO, " GO ", "") & vbCr
                    End If

                    If IS_Indexing = True Then
                        Dim Ja As String = ""
                        Dim Ja2 As String = ""
                        Dim Kolid_index As String = ""

                        Dim j As Integer
                        For j = 1 To Fun_Get_Tedad_Level2(Key_Colum_index, ",", True)
                            Application.DoEvents()
                            Dim IS_DESC As Boolean = False
                            Ja = ""
                            Ja = Fun_Get_Key(j - 1, Key_Colum_index, ",", True).Trim

                            ' sp_helpindex marks a descending key as "Name(-)". The text before
                            ' "(" is the column name, and any "(" means DESC. For example, "Code,
                            ' Date(-)" becomes "[Code]  , [Date]  DESC , ".
                            Ja2 = Mid(Ja, 1, IIf(InStr(Ja, "(") > 0, InStr(Ja, "(") - 1, Len(Ja)))
                            If InStr(Ja, "(") > 0 Then IS_DESC = True
                            Kolid_index &= "[" & Ja2 & "] " & IIf(IS_DESC, " DESC , ", " , ")
                        Next

                        ' Drops the final ", " from the column list, leaving "[Code]  , [Date]
                        ' DESC ".
                        Kolid_index = Left(Kolid_index, Len(Kolid_index) - 2)
                        ' UNIQUE is added when the description contains ", unique", and CLUSTERED
                        ' when it starts with "clustered". Index statements end with two line
                        ' breaks and never get a GO.
                        Proti += " CREATE " & IIf(InStr(Type, ", unique") > 0, "UNIQUE ", "") & IIf(Type.StartsWith("clustered"), "CLUSTERED ", "") & "INDEX [" & Key_index & "] ON " & _Sql_Name(Table) & " ( " & Kolid_index & " ) " & vbCr & vbCr
                    End If

                End While

            End If
        End If
        Return Proti
    End Function
    ''' <summary>
    ''' Refills _SCRIPT_NAME_TABLE with the user tables sp_tables reports for Database and returns
    ''' how many were added.
    ''' </summary>
    Public Shared Function _Get_Ted_Tables(ByVal Database As String) As Integer
        _SCRIPT_NAME_TABLE.Clear()

        Dim REC As Object
        Dim Name_Table As String, Type_Table As String
        Dim _Ted_tabls As Integer = 0

        ' The USE is sent before sp_tables, which lists the tables of the current database.
        Run_Sql("use " & _Sql_Name(Database), False, True)
        Application.DoEvents()

        REC = Run_Sql_Reader("sp_tables", True)
        While REC.Read
            Application.DoEvents()
            Name_Table = REC.Item("TABLE_NAME")
            Type_Table = REC.Item("TABLE_TYPE")

            ' Only rows typed "TABLE" are kept, so views and system tables are skipped. Any name
            ' starting with "dt" is skipped too, whatever its type.
            If Type_Table = "TABLE" And Left(Name_Table, 2) <> "dt" Then
                _SCRIPT_NAME_TABLE.Add(REC.Item("TABLE_NAME"))
                _Ted_tabls += 1
            End If
        End While
        Return _Ted_tabls
    End Function
    ''' <summary>
    ''' Concatenates the _Get_Script_Table output of every table in Database, in the order sp_tables
    ''' returned them, passing the options through unchanged.
    ''' </summary>
    Public Shared Function _Get_Script_For_All_Table(ByVal Database As String, Optional ByVal SET_COLLATE As Boolean = True, Optional ByVal COLLATE As Noe_COLLATE_DB = Noe_COLLATE_DB.Arabic_CS_AS_KS_WS, Optional ByVal Insert_GO As Boolean = True, Optional ByVal Run_Script As Boolean = False) As String
        Dim Ret As String = ""

        Dim Ted_table = _Get_Ted_Tables(Database)

        For I As Integer = 0 To _SCRIPT_NAME_TABLE.Count - 1
            Ret &= _Get_Script_Table(_SCRIPT_NAME_TABLE(I), SET_COLLATE, COLLATE, Insert_GO, Run_Script)
            Application.DoEvents()
        Next
        Return Ret
    End Function

    ''' <summary>
    ''' Bracket-quotes an identifier and doubles any closing bracket inside it, so "a]b" becomes
    ''' "[a]]b]".
    ''' </summary>
    Private Shared Function _Sql_Name(ByVal Value As String) As String
        Return "[" & Replace(Value, "]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside an N'...' literal, so "O'Neil" becomes
    ''' "O''Neil".
    ''' </summary>
    Private Shared Function _Sql_Text(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function
#End Region

    ''' <summary>
    ''' Builds a script that drops and recreates New_Name, with its files placed in Path, and then
    ''' recreates every user table of the source Database inside it. Insert_Size adds SIZE = 2 and
    ''' FILEGROWTH = 10% to both files, and Only_DB stops after the database itself.
    ''' </summary>
    Public Shared Function _Ret_Script_Database(ByVal Database As String, ByVal New_Name As String, ByVal Path As String, Optional ByVal Set_COLLATE As Boolean = True, Optional ByVal COLLATE As Noe_COLLATE_DB = Noe_COLLATE_DB.Arabic_CS_AS_KS_WS, Optional ByVal Insert_GO As Boolean = True, Optional ByVal Insert_Size As Boolean = False, Optional ByVal Set_Option As Boolean = False, Optional ByVal Only_DB As Boolean = False, Optional ByVal Run_Script As Boolean = False) As String
        Dim Proti As String = ""
        Dim _COLLATE_MSSQL2000 As String
        ' Path is expected without a trailing backslash. For example, "C:\Data" with "Shop" gives
        ' the files "C:\Data\Shop.MDF" and "C:\Data\Shop_Log.LDF".
        Path += "\"

        If Insert_Size Then
            ' The script drops an existing database named New_Name before creating it, which loses
            ' that database's contents.
            Proti += "use master " & vbCr & "IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'" & _Sql_Text(New_Name) & "') " & vbCr
            Proti &= " " & vbTab & "DROP DATABASE " & _Sql_Name(New_Name) & vbCr & "  " & vbCr

            Proti &= " CREATE DATABASE " & _Sql_Name(New_Name) & " "
            Proti &= " ON (NAME = N'" & _Sql_Text(New_Name) & "', "
            Proti &= " FILENAME = N'" & _Sql_Text(Path & New_Name) & ".MDF' , "
            Proti += " SIZE = 2, FILEGROWTH = 10%) "
            Proti &= " LOG ON (NAME = N'" & _Sql_Text(New_Name) & "_Log', "
            Proti &= " FILENAME = N'" & _Sql_Text(Path & New_Name) & "_Log.LDF' ,"
            Proti += " SIZE = 2, FILEGROWTH = 10%) "
        Else
            Proti += " use master " & vbCr & " IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'" & _Sql_Text(New_Name) & "') " & vbCr
            Proti &= " " & vbTab & "DROP DATABASE " & _Sql_Name(New_Name) & vbCr & "  " & vbCr

            Proti &= " CREATE DATABASE " & _Sql_Name(New_Name) & " "
            Proti &= " ON (NAME = N'" & _Sql_Text(New_Name) & "', "
            Proti &= " FILENAME = N'" & _Sql_Text(Path & New_Name) & ".MDF' ) "
            Proti &= " LOG ON (NAME = N'" & _Sql_Text(New_Name) & "_Log', "
            Proti &= " FILENAME = N'" & _Sql_Text(Path & New_Name) & "_Log.LDF' ) "
        End If

        ' The COLLATE clause comes after the file clauses and sets the new database's default
        ' collation. Columns get the same collation separately through _Get_Script_Table.
        If Set_COLLATE Then
            Select Case COLLATE
                Case Noe_COLLATE_DB.Arabic_CI_AI_KS_WS
                    _COLLATE_MSSQL2000 = " COLLATE Arabic_CI_AI_KS_WS "
                Case Noe_COLLATE_DB.Arabic_CS_AS_KS_WS
                    _COLLATE_MSSQL2000 = " COLLATE Arabic_CS_AS_KS_WS "
                Case Else
                    _COLLATE_MSSQL2000 = " COLLATE Arabic_CS_AS_KS_WS "
            End Select
            Proti += _COLLATE_MSSQL2000

        End If
        Proti += " " & vbCr & IIf(Insert_GO, " GO ", "") & vbCr

        If Only_DB Then Return Proti & " use master "
        ' The USE line and the table scripts follow the CREATE DATABASE text.
        Proti &= " use " & _Sql_Name(New_Name) & vbCr & IIf(Insert_GO, " GO ", "") & vbCr

        ' Table definitions are read from the source Database but created in New_Name, because of
        ' the USE written just above.
        Proti &= _Get_Script_For_All_Table(Database, Set_COLLATE, COLLATE, Insert_GO, Run_Script)
        Return Proti & " use master "

    End Function
    ''' <summary>
    ''' Creates a stored procedure SP_DROP_DB that drops New_Name if it exists and recreates it with
    ''' files in Path, then runs it, and returns the full text that was built. Path is used as
    ''' given, with no backslash added, and the log file is named New_Name.LDF.
    ''' </summary>
    Public Shared Function Drop_Database(ByVal New_Name As String, ByVal Path As String) As String
        Dim Proti As String = ""
        Proti &= " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[SP_DROP_DB]') and OBJECTPROPERTY(id, N'IsProcedure') = 1)"
        Proti &= " drop procedure [dbo].[SP_DROP_DB] " & vbCr & "    " & vbCr
        ' CREATE PROCEDURE must be the first statement of its batch, so the drop runs on its own.
        Run_Sql(Proti, False, True)
        ' Proti still holds the drop text at this point. The procedure text is appended after it,
        ' and the Mid call below cuts the procedure text back out.
        Proti &= " create Procedure SP_DROP_DB as " & vbCr
        Proti += "  " & vbCr & " IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'" & _Sql_Text(New_Name) & "') "
        Proti &= " " & vbTab & "DROP DATABASE " & _Sql_Name(New_Name) & vbCr & "  " & vbCr

        Proti &= " CREATE DATABASE " & _Sql_Name(New_Name) & " "
        Proti &= " ON (NAME = N'" & _Sql_Text(New_Name) & "', "
        Proti &= " FILENAME = N'" & _Sql_Text(Path & New_Name) & ".MDF' ) "
        Proti &= " LOG ON (NAME = N'" & _Sql_Text(New_Name) & "_Log', "
        Proti &= " FILENAME = N'" & _Sql_Text(Path & New_Name) & ".LDF' ) " & vbCr & "   "

        ' InStr finds where " create Procedure" starts, and Mid takes everything from there, so
        ' only the procedure definition is sent.
        Run_Sql(Mid(Proti, InStr(Proti, " create Procedure")), False, True)
        ' Run_Sql leaves SQL_CONNECTION closed; the procedure call needs it open.
        SQL_CONNECTION.Open()
        ' Running the procedure drops and recreates the database on the server.
        Run_Sql_Store_Procedure("SP_DROP_DB", 0, True)
        Return Proti
    End Function
    ''' <summary>
    ''' Drops the named database if it exists. It returns True on success and False if Run_Sql
    ''' recorded an error or anything threw, and shows a confirmation box only when Show_MSG is set.
    ''' </summary>
    Public Shared Function Delete_Database(ByVal Name As String, Optional ByVal Show_MSG As Boolean = True) As Boolean
        Dim Proti As String = ""
        Try
            ' SQL Server refuses to drop a database that the session is using, so the session
            ' moves to master first. The script also begins with its own USE master.
            Run_Sql("use master", False, True)
            Proti += "use master " & "IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'" & Replace(Name, "'", "''") & "') "
            Proti += " drop database [" & Replace(Name, "]", "]]") & "]"
            ' Run_Sql shows and records an error instead of throwing it.
            _LastErrorMessage = ""
            Run_Sql(Proti, False, True)
            ' A non-empty _LastErrorMessage after the call means the drop failed, even though no
            ' exception reached this code.
            If _LastErrorMessage <> "" Then Return False
            If Show_MSG Then MsgBox("Delete ok ...", MsgBoxStyle.Information, "")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the filename column from master's sysdatabases for the named database, which is the
    ''' path of its primary data file. It returns an empty string when no database matches or any
    ''' step throws.
    ''' </summary>
    Public Shared Function _Get_Path_DataBase(ByVal Name As String, Optional ByVal Del_Pasvand As Boolean = False) As String
        Dim Ret_D_B As String = ""
        Dim Connect As String
        Dim R1 As SqlClient.SqlDataReader
        Dim Comand As SqlClient.SqlCommand

        Try
            Connect = ""
            ' SqlClient uses Windows authentication while Integrated Security is true and ignores
            ' Uid and Pwd, so it follows the program's connection.
            Connect = "Integrated Security=" & REC_CONNECTION.IntegratedSecurity & ";" & _
                      "Initial Catalog=master;" & _
                      "Data Source=" & REC_CONNECTION.server & ";" & _
                      "Uid=" & REC_CONNECTION.user & ";" & _
                      "Pwd=" & REC_CONNECTION.password & ";"

            ' Attach_Con is a shared field and is replaced with a new connection on each call.
            Attach_Con = New SqlClient.SqlConnection(Connect)
            Comand = New SqlClient.SqlCommand("select * from sysdatabases where name=@name", Attach_Con)
            ' The name is sent as a parameter, so quotes in it need no escaping here.
            Comand.Parameters.AddWithValue("@name", Name)


            Attach_Con.Close()
            Attach_Con.Open()
            R1 = Comand.ExecuteReader

            ' Only the first matching row is read; sysdatabases names are unique.
            If R1.HasRows Then
                R1.Read()
                Ret_D_B = R1.Item("filename")
            End If
            Attach_Con.Close()

            Return Ret_D_B

        Catch ex As Exception

            ' On any failure the caller gets whatever had been read so far, which is normally the
            ' empty string.
            Return Ret_D_B

        End Try

    End Function

    Private Shared Sub Set_Reg()
    End Sub
    ''' <summary>
    ''' Runs a restore saved in the registry when its details are complete, its date matches, its
    ''' backup file exists and the user confirms. It returns True only after RESTORE_DATABASE
    ''' succeeds, and every early Exit Function returns False.
    ''' </summary>
    Public Shared Function Do_Restore_If_Need() As Boolean

        Dim _Database_Restore As String = ""
        Dim _Time_Restore As String = ""
        Dim _Path_Restore As String = ""
        Dim _Date_Restore As String = ""

        Fill_Registry()
        Set_Reg()

        ' SAK_Path and SAK_DBNAME are cleared first, so callers see values in them only after a
        ' successful restore.
        SAK_Path = ""
        SAK_DBNAME = ""

        _Date_Restore = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Date_Restore, "")
        _Time_Restore = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Time_Restore, "")
        _Path_Restore = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Path_Restore, "")
        _Database_Restore = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_DataBase_Name, "")
        ' All four registry values are read before Clerar_the_reg runs, so the rest of the method
        ' works from these local copies.
        Clerar_the_reg(True)

        Dim REZULT As MsgBoxResult
        Dim AB As String
        ' A missing path, date or database name means nothing is pending. The time is only used in
        ' the message.
        If _Path_Restore = "" Or _Date_Restore = "" Or _Database_Restore = "" Then Exit Function

        ' The saved date has to equal the string f_date(False, False, True) returns; otherwise a
        ' warning is shown and no restore happens.
        If f_date(False, False, True) <> _Date_Restore Then
            MsgBox("مشخصات یک بازیابی نسخه پشتیبان مربوط به تاریخ # ذخیره شده است".Replace("#", _Date_Restore) & vbCr & vbCr & "ولی بعلت اینکه تاریخ ثبت آن مربوط به امروز نمی باشد عملیات بازیابی انجام نمی شود", MsgBoxStyle.Exclamation, "")
            Exit Function
        End If

        If Not My.Computer.FileSystem.FileExists(_Path_Restore) Then
            MsgBox("مشخصات یک بازیابی نسخه پشتیبان مربوط به تاریخ # ذخیره شده است".Replace("#", _Date_Restore) & vbCr & vbCr & "ولی بعلت اینکه فایل انتخاب شده در مسیر خود نمی باشد عملیات بازیابی انجام نمی شود" & vbCr & vbCr & "فایل انتخاب شده : " & vbCr & _Path_Restore, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "")
            Exit Function
        End If

        AB = ""
        AB = "مشخصات یک بازیابی نسخه پشتیبان در ساعت # به شرح زیر ذخیره شده است  ".Replace("#", _Time_Restore)
        AB &= vbCr & vbCr & "فایل مربوطه" & "  " & vbCr & _Path_Restore
        AB &= vbCr & vbCr & "بانک اطلاعاتی" & "  " & vbCr & _Database_Restore
        AB &= vbCr & vbCr & "آیا برای بازیابی مطمئن هستید؟"
        ' DefaultButton2 makes No the default answer.
        REZULT = MsgBox(AB, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.MsgBoxRight, "بازیابی نسخه پشتیبان")
        If REZULT = MsgBoxResult.No Then Exit Function

lb:
        ' OkCancel plus YesNo adds up to the value of RetryCancel, so the box shows Retry and
        ' Cancel. Any answer except Cancel checks the connections again, looping until
        ' Check_Ted_Connect returns True.
        If Check_Ted_Connect(_Database_Restore, True) = False Then
            REZULT = MsgBox("بانک اطلاعاتی در حال حاضر توسط کاربر دیگری باز بوده و قابل بازیابی نمی باشد", MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "")
            If REZULT = MsgBoxResult.Cancel Then Exit Function
            GoTo lb
        End If


        ' On success, the restored file and database are published through SAK_Path and SAK_DBNAME
        ' for the caller.
        If RESTORE_DATABASE(_Path_Restore, _Database_Restore, True) Then
            MsgBox("بازیابی نسخه پشتیبان با موفقیت انجام شد", MsgBoxStyle.Information, "")
            SAK_Path = _Path_Restore
            SAK_DBNAME = _Database_Restore
            Return True
        Else
            MsgBox("بازیابی نسخه پشتیبان انجام نشد", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, "")
        End If
        Return False
    End Function
    ''' <summary>
    ''' Reads the registry install flag, resets it to an empty string, and returns True only if it
    ''' was "-" followed by ChrW(160), a non-breaking space. Once the reset succeeds, the next call
    ''' returns False until the flag is written again.
    ''' </summary>
    Public Shared Function Do_Attach_DB_If_Need() As Boolean

        Dim _Database_Restore As String = ""
        Dim _Time_Restore As String = ""
        Dim _Path_Restore As String = ""
        Dim _Date_Restore As String = ""
        Dim _New_Install As String = ""

        SAK_Path = ""
        SAK_DBNAME = ""

        _Date_Restore = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Date_Restore, "")
        _Time_Restore = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Time_Restore, "")
        _Path_Restore = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Path_Restore, "")
        _Database_Restore = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_DataBase_Name, "")
        _New_Install = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_New_Install, "")

        Try
            ' If writing the registry fails, the error is shown and the method goes on with the
            ' value it has already read.
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_New_Install, "")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Clerar_the_reg")
        End Try

        If _New_Install <> "-" & ChrW(160) Then Return False

        Return True

    End Function
End Class
