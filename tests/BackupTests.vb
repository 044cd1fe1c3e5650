Imports System.IO
Imports Common
Imports Tests.Ui

' Database jobs on the SQL Server stand-in: back up (Frm_Backup_DataBase), restore at the next start
' (Frm_Restore_Database, CLS_Main.Do_Restore_If_Need), scripting, schema helpers, copying a DataTable,
' watching a query.
Public Class BackupTests

    ''' <summary>Runs act while a timer answers each modal window that opens (message boxes and the error
    ''' dialog: Yes/OK; others to onForm), and returns the texts they showed.</summary>
    Private Shared Function Dialogs(act As Action, Optional onForm As Action(Of Form) = Nothing) As String
        Dim said As New Text.StringBuilder, seen As New List(Of Form)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not seen.Contains(x)).ToList
                                       seen.Add(f)
                                       said.Append(f.GetType.Name & ": " & String.Join("|", f.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) x.GetValue(f)).Concat(All(f).Select(Function(c) c.Text))) & vbLf)
                                       If onForm IsNot Nothing AndAlso f.GetType.Name <> "MessageBoxForm" AndAlso f.GetType.Name <> "Frm_Show_Error" Then onForm(f) Else f.DialogResult = DialogResult.Yes
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
        Return said.ToString
    End Function

    <Fact>
    Public Sub Backup_by_BACKUP_DATABASE_and_by_SQLDMO_writes_the_file_to_the_folder_and_reports_it()
        Dim name = Db.Connect()
        Dim proposed = "/" & name & "_BACKUP"
        Try
            Using f As New Frm_Backup_DataBase
                f.Show()
                ' Load proposes <root of the program's drive>\<db>_BACKUP\<db>_<date>_<time> and makes the folder.
                Dim t1 = C(f, "t1")
                Assert.StartsWith(proposed & "\" & name & "_", t1.Text)
                Assert.Contains("موفقيت", Dialogs(Sub() Click(f, "c_run")))
                Assert.True(File.Exists(t1.Text.Replace("\", "/")))
                ' A relative path is the server's, in its own folder: the server's result is reported, not a file here.
                t1.Text = ".\m4.bak"
                Assert.Contains("موفقيت", Dialogs(Sub() Click(f, "c_run")))
                ' c_save: the folder dialog (its root, the desktop, chosen) gives <folder>\<db>_<date>_<time>.
                Dialogs(Sub() Click(f, "c_save"), Sub(d)
                                                      Dim tv = All(d).OfType(Of TreeView).First
                                                      tv.SelectedNode = tv.Nodes(0)
                                                      All(d).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                                  End Sub)
                Assert.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & name & "_", t1.Text)
                ' Method 2 (SQL-DMO) reports its progress; a missing folder is refused before any backup.
                CType(C(f, "rdo2"), RadioButton).Checked = True
                t1.Text = proposed & "\m2.bak"
                Assert.Contains("موفقيت", Dialogs(Sub() Click(f, "c_run")))
                Assert.True(File.Exists(proposed & "/m2.bak"))
                Assert.Equal("100 %", C(f, "l_prog").Text)
                t1.Text = proposed & "/nosuch\m3.bak"
                Assert.Contains("وجود ندارد", Dialogs(Sub() Click(f, "c_run")))
                Assert.False(File.Exists(proposed & "/nosuch/m3.bak"))
            End Using
        Finally
            If Directory.Exists(proposed) Then Directory.Delete(proposed, True)
        End Try
    End Sub

    <Fact>
    Public Sub Restore_is_queued_and_done_at_the_next_start_the_same_day_only()
        Dim name = Db.Connect()
        Dim file = Path.Combine(Path.GetTempPath(), name & ".bak")
        CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('1', 1, N'kept')", True, False)
        CLS_Main.Run_Sql("BACKUP DATABASE [" & name & "] TO Disk = '" & file & "'", True, False)
        CLS_Main.Run_Sql("delete from T_CODING", True, False)
        Dim reg = Function(v As String) Microsoft.Win32.Registry.GetValue(CLS_Main.REC_USER.REG_MAIN_KEY, v, Nothing)
        ' The server as named on its own machine: "127.0.0.1,port" counts as a client, and the form closes.
        Using f As New Frm_Restore_Database
            Assert.Contains("کلاینت", Dialogs(Sub() f.Show()))
        End Using
        CLS_Main.REC_USER.Server = Environment.MachineName
        Using f As New Frm_Restore_Database
            f.Show()
            Assert.Contains("ابتدا فایل", Dialogs(Sub() Click(f, "c_ok")))
            ' The file is chosen in the open-file dialog (c_brows).
            Dialogs(Sub() Click(f, "c_brows"), Sub(d)
                                                   All(d).OfType(Of ComboBox).First(Function(x) x.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                                   All(d).OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                                               End Sub)
            Assert.Equal(file, C(f, "T_Path").Text)
            Assert.Contains("ذخیره شد", Dialogs(Sub() Click(f, "c_ok")))
            Assert.True(CLS_Main.REC_USER.RESTORE_Should_Exit_Program)
        End Using
        Assert.Equal(file, reg(CLS_Main.REC_USER.REG_Path_Restore))
        Assert.Equal(name, reg(CLS_Main.REC_USER.REG_DataBase_Name))
        ' The next start: the program's sessions are gone; the queue is read, cleared and restored.
        Data.SqlClient.SqlConnection.ClearAllPools()
        Dim m As New CLS_Main("", Db.Server, name, Db.User, Db.Password, False, OpenConnection:=False, pShowError:=False)
        Dim done As Boolean
        Assert.Contains("با موفقیت", Dialogs(Sub() done = CLS_Main.Do_Restore_If_Need()))
        Assert.True(done)
        Assert.Equal("", reg(CLS_Main.REC_USER.REG_Path_Restore))
        Assert.Equal("1", CLS_Main.Get_return_Sql("select count(*) from T_CODING where name1 = N'kept'").ToString())
        ' A restore queued on another day is not done, and the queue is cleared.
        For Each v As String() In {({CLS_Main.REC_USER.REG_Path_Restore, file}), ({CLS_Main.REC_USER.REG_DataBase_Name, name}), ({CLS_Main.REC_USER.REG_Date_Restore, "00/01/01"})}
            Microsoft.Win32.Registry.SetValue(CLS_Main.REC_USER.REG_MAIN_KEY, v(0), v(1))
        Next
        Assert.Contains("00/01/01", Dialogs(Sub() done = CLS_Main.Do_Restore_If_Need()))
        Assert.False(done)
        Assert.Equal("", reg(CLS_Main.REC_USER.REG_DataBase_Name))
        IO.File.Delete(file)
    End Sub

    ''' <summary>The columns of a table as sp_columns gives them, and its indexes as sp_helpindex does.</summary>
    Private Shared Function Shape(table As String) As String
        Dim cols = CLS_Main.Get_DataTable("sp_columns N'" & table.Replace("'", "''") & "'").Rows.Cast(Of DataRow).Select(Function(r) r("COLUMN_NAME") & " " & r("TYPE_NAME") & "(" & r("PRECISION") & "," & r("SCALE") & ") " & r("IS_NULLABLE"))
        Dim ixs = CLS_Main.Get_DataTable("sp_helpindex N'" & table.Replace("'", "''") & "'").Rows.Cast(Of DataRow).Select(Function(r) r("index_name") & "(" & r("index_keys") & ") " & r("index_description"))
        Return String.Join(", ", cols) & " / " & String.Join(", ", ixs.OrderBy(Function(x) x))
    End Function

    <Fact>
    Public Sub Script_tables_by_SMO_and_by_sp_columns_to_make_them_again()
        Assert.Equal("", Dialogs(AddressOf ScriptBody))
    End Sub

    Private Sub ScriptBody()
        Dim name = Db.Connect()
        CLS_Main.Run_Sql("create table T_S (id int identity(1,1) not null primary key, name nvarchar(50) not null, amount float null)", True, True)
        CLS_Main.Run_Sql("create index IX_S_name on T_S (name desc)", True, True)
        CLS_Main.Run_Sql("create table T_K (a int not null, b nvarchar(20) not null, c int null, constraint PK_K primary key nonclustered (a)); create unique index UX_K_b on T_K (b); create clustered index CX_K_c on T_K (c)", True, True)
        CLS_Main.Run_Sql("create table [Order Item's] (a int not null primary key, b int null); create index IX_OI on [Order Item's] (b)", True, True)
        CLS_Main.Run_Sql("create table T_N (id numeric(12,0) identity(1,1) not null, a decimal(10,3) null, b nchar(5) null, c varbinary(16) null, d nvarchar(max) null, e varbinary(max) null, f binary(4) null)", True, True)
        Dim before = Shape("T_S")
        Assert.True(CLS_Main.Server.ConnectSmo("", name, "", ""))
        Dim table = CLS_Main.Server.GetScriptTables("T_S"), indexes = CLS_Main.Server.GetScriptIndexes("T_S")
        CLS_Main.Run_Sql("drop table T_S", True, True)
        CLS_Main.Run_Sql(table, True, True)
        CLS_Main.Run_Sql(indexes, True, True)
        Assert.Equal(before, Shape("T_S"))
        ' CLS_Main.ScriptDatabase.vb's scripter, one batch (no GO): its own drop, the table, its key and index.
        CLS_Main.Run_Sql(CLS_Main._Get_Script_Table("T_S", Insert_GO:=False), True, True)
        Assert.Equal(before, Shape("T_S"))
        ' Sized types keep their size, precision and scale.
        before = Shape("T_N")
        CLS_Main.Run_Sql(CLS_Main._Get_Script_Table("T_N", Insert_GO:=False), True, True)
        Assert.Equal(before, Shape("T_N"))
        ' A nonclustered primary key, a unique index and a plain clustered index are made again as they were.
        before = Shape("T_K")
        Assert.EndsWith(" / CX_K_c(c) clustered located on PRIMARY, PK_K(a) nonclustered, unique, primary key located on PRIMARY, UX_K_b(b) nonclustered, unique located on PRIMARY", before)
        CLS_Main.Run_Sql(CLS_Main._Get_Script_Table("T_K", Insert_GO:=False), True, True)
        Assert.Equal(before, Shape("T_K"))
        ' A table named with a reserved word, a space and an apostrophe, with its key and an index.
        before = Shape("Order Item's")
        CLS_Main.Run_Sql(CLS_Main._Get_Script_Table("Order Item's", Insert_GO:=False), True, True)
        Assert.Equal(before, Shape("Order Item's"))
        Assert.Equal("", CLS_Main._Get_Script_Table("T_NO"))
        ' The whole database under a new name: CREATE DATABASE with its files, then the tables, procedures, views.
        For Each s In {CLS_Main.Server._Ret_Script_Database(name, "N_" & name, "/data/"), CLS_Main._Ret_Script_Database(name, "N_" & name, "/data")}
            Assert.Contains("CREATE DATABASE [N_" & name & "]  ON (NAME = N'N_" & name & "',  FILENAME = N'/data", s)
            Assert.Contains("N_" & name & ".MDF'", s)
            Assert.Matches("CREATE TABLE (\[dbo\]\.)?\[T_S\]", s)
        Next
        Assert.Contains(vbCr & "IF EXISTS (SELECT name FROM sysobjects WHERE name = 'SP_T_CODING2'", CLS_Main.Server._Ret_Script_Database(name, "N_" & name, "/data/"))
        ' A new name with a space: the script moves into it by its bracketed name.
        Assert.Contains(" use [N " & name & "]", CLS_Main.Server._Ret_Script_Database(name, "N " & name, "/data/"))
    End Sub

    <Fact>
    Public Sub Procedures_and_views_longer_than_4000_characters_are_scripted_whole()
        Dim name = Db.Connect()
        Dim proc = "create procedure SP_LONG as select '" & New String("p"c, 5000) & "' as t"
        Dim view = "create view V_LONG as select '" & New String("v"c, 5000) & "' as t"
        CLS_Main.Run_Sql(proc, True, True)
        CLS_Main.Run_Sql(view, True, True)
        CLS_Main.Server._Get_Ted_Procedures(name, False)
        CLS_Main.Server._Get_Ted_Views(name, False)
        Assert.StartsWith(proc, CLS_Main.Server._SCRIPT_SCRIPT_PROCEDURE(CLS_Main.Server._SCRIPT_NAME_PROCEDURE.IndexOf("SP_LONG")))
        Assert.StartsWith(view, CLS_Main.Server._SCRIPT_SCRIPT_VIEW(CLS_Main.Server._SCRIPT_NAME_VIEW.IndexOf("V_LONG")))
    End Sub

    <Fact>
    Public Sub Exist_Add_and_Delete_helpers_do_what_they_name()
        Dim name = Db.Connect()
        CLS_Main.Run_Sql("create table T_A (id int not null primary key, name nvarchar(20))", True, True)
        CLS_Main.Run_Sql("insert into T_A (id, name) values (1, N'a')", True, True)
        Dim ok As Boolean
        Assert.Equal({True, False}, {CLS_Main.ChangeDB.Exist_Table("T_A"), CLS_Main.ChangeDB.Exist_Table("T_NO")})
        Assert.Equal({True, False}, {CLS_Main.ChangeDB.Exist_View("V_Acc_List_T_CODING2"), CLS_Main.ChangeDB.Exist_View("V_NO")})
        Assert.Equal({True, False}, {CLS_Main.ChangeDB.Exist_SP("SP_T_CODING"), CLS_Main.ChangeDB.Exist_SP("SP_NO")})
        ' Drop_*: True when dropped.
        CLS_Main.Run_Sql("create view V_A as select id from T_A", True, True)
        Assert.Equal({True, True}, {CLS_Main.ChangeDB.Drop_View("V_A"), CLS_Main.ChangeDB.Drop_SP("SP_T_CODING")})
        Assert.Equal({False, False}, {CLS_Main.ChangeDB.Exist_View("V_A"), CLS_Main.ChangeDB.Exist_SP("SP_T_CODING")})
        Assert.Equal({True, False}, {CLS_Main.ChangeDB.Exist_Col_Type("T_A", "name", "nvarchar"), CLS_Main.ChangeDB.Exist_Col_Type("T_A", "name", "int")})
        Assert.Equal({True, False}, {CLS_Main.ChangeDB.Exist_Col_Len("T_A", "name", "20"), CLS_Main.ChangeDB.Exist_Col_Len("T_A", "name", "30")})
        Assert.True(CLS_Main.ChangeDB.Exist_DataBase_Change(name))
        Assert.Contains("پيدا نشد", Dialogs(Sub() ok = CLS_Main.ChangeDB.Exist_DataBase_Change("NO_DB")))
        Assert.False(ok)
        ' A new column, set on the rows asked for; a missing table is reported.
        Assert.True(CLS_Main.ChangeDB.AddCol2Table("T_A", "ref", "bigint", "", "", "where id = 1", 7))
        Assert.Equal("7", CLS_Main.Get_return_Sql("select ref from T_A").ToString())
        Assert.Contains("T_NO", Dialogs(Sub() ok = CLS_Main.ChangeDB.AddCol2Table("T_NO", "x", "int")))
        Assert.False(ok)
        Assert.True(CLS_Main.ChangeDB.AddForignKey2Table("T_A", "T_CODING", "FK_A", {"ref"}, {"id"}, "dbo"))
        CLS_Main.Server.ConnectSmo("", name, "", "")
        Assert.Contains("[FK_A] FOREIGN KEY([ref])" & vbCrLf & "REFERENCES [dbo].[T_CODING] ([id])", CLS_Main.Server.GetScriptIndexes("T_A"))
        ' Delete_*: True and gone afterwards; a name that isn't there is passed over; a missing database fails.
        Assert.Equal({True, True, True}, {CLS_Main.Server.Delete_View(name, "V_Acc_List_T_CODING2"), CLS_Main.Server.Delete_Procedure(name, "SP_T_CODING2"), CLS_Main.Server.Delete_Table(name, "T_A")})
        Assert.Equal("", Dialogs(Sub() CLS_Main.Server.Delete_Function(name, "F_NO")))
        Assert.Contains("NO_DB", Dialogs(Sub() ok = CLS_Main.Server.Delete_Table("NO_DB", "T_A")))
        Assert.False(ok)
        Assert.Equal({False, False, False}, {CLS_Main.ChangeDB.Exist_View("V_Acc_List_T_CODING2"), CLS_Main.ChangeDB.Exist_SP("SP_T_CODING2"), CLS_Main.ChangeDB.Exist_Table("T_A")})
    End Sub

    <Fact>
    Public Sub Databases_are_made_listed_and_dropped()
        Dim name = Db.Connect()
        ' The procedure is made in a batch of its own (CREATE PROCEDURE must come first) and run, with no error shown.
        Assert.Equal("", Dialogs(Sub() CLS_Main.Drop_Database("N_" & name, "/data/")))
        Assert.True(CLS_Main.Exist_DataBase("N_" & name, False, False))
        Dim cb As New ComboBox
        Assert.True(CLS_Main.Server.Fill2Combobox(cb, CLS_Main.Server.GetNameDatabase(), True, "N_" & name))
        Assert.Equal("N_" & name, cb.Text)
        Assert.DoesNotContain("master", cb.Items.Cast(Of String))
        Assert.Contains("Delete ok", Dialogs(Sub() CLS_Main.Delete_Database("N_" & name, True)))
        Assert.False(CLS_Main.Exist_DataBase("N_" & name, False, False))
        ' By Windows login (Integrated Security, SQL-DMO's LoginSecure): all databases, the user ones with their
        ' folder; then one detached.
        Dim all = CLS_Main.Server.GetNameDataBasesSP(Db.Server).Cast(Of String).ToList()
        Assert.Contains(name, all)
        Assert.Equal(all.Where(Function(n) n <> "master").OrderBy(Function(n) n), CLS_Main.Server.GetNameDataBasesDMO(Db.Server).Cast(Of String).OrderBy(Function(n) n))
        Assert.Contains(IO.Path.Combine(Db.Root, "out", "sqlserver", "data"), CLS_Main.Server.GetPathDataBasesDMO(Db.Server).Cast(Of String))
        ' By the program's SQL login, on a server where this Windows user has no login: the database's file.
        Dim Users = Environment.GetEnvironmentVariable("NTLM_USER_FILE")
        Environment.SetEnvironmentVariable("NTLM_USER_FILE", Path.Combine(Db.Root, "out", "no-users.txt"))
        Data.SqlClient.SqlConnection.ClearAllPools()
        Try
            Assert.EndsWith(name & ".mdf", CLS_Main._Get_Path_DataBase(name))
        Finally
            Environment.SetEnvironmentVariable("NTLM_USER_FILE", Users)
        End Try
        Assert.True(CLS_Main.Server.DetachDB(Db.Server, name))
        Assert.DoesNotContain(name, CLS_Main.Server.GetNameDataBasesSP(Db.Server).Cast(Of String))
        ' Servers: this computer, and those whose SQL Server Browser answers (the stand-in runs none).
        Assert.Equal(Environment.MachineName, CLS_Main.Server.GetNameServers()(0))
    End Sub

    <Fact>
    Public Sub DataTable_is_copied_into_a_new_table()
        Db.Connect()
        Dim dt As New DataTable
        dt.Columns.Add("a", GetType(String)) : dt.Columns.Add("n", GetType(Integer)) : dt.Columns.Add("d-x", GetType(Double))
        dt.Rows.Add("x", 1, 2.5) : dt.Rows.Add("y", 2, 3.5)
        Assert.Equal("", CLS_Main.Table2Sql.CreateCopyTableDataSQLServer(dt, "T_COPY", CLS_Main.CONNECTION_STRING))
        Assert.Equal("6", CLS_Main.Get_return_Sql("select sum(d_x) from T_COPY").ToString())
        ' Rows appended to it on the program's connection, by column name.
        dt.Columns.Remove("d-x")
        Assert.True(CLS_Main.Table2Sql.SQLServerBulkCopy(dt, "T_COPY"))
        Assert.Equal("6", CLS_Main.Get_return_Sql("select sum(n) from T_COPY").ToString())
        Assert.Contains("zero (0) rows", CLS_Main.Table2Sql.CreateCopyTableDataSQLServer(dt.Clone(), "T_COPY2", CLS_Main.CONNECTION_STRING))
        Assert.False(CLS_Main.ChangeDB.Exist_Table("T_COPY2"))
    End Sub

    <Fact>
    Public Sub Watching_a_query_reports_an_insert_into_its_table_once_until_stopped()
        Db.Connect()
        CLS_Main.Run_Sql("create procedure SP_WATCH as select id, name1 from dbo.T_CODING", True, True)
        Dim seen As New List(Of SqlClient.SqlNotificationEventArgs)
        Dim insert = Sub(code As String)
                         CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('" & code & "', 1, N'w')", True, False)
                         Threading.Thread.Sleep(1000)
                     End Sub
        Dim m As New CLS_Main.MonitorDataBase
        AddHandler m.ChangeData, Sub(sender, e) seen.Add(e)
        m.StartService("SP_WATCH")
        insert("1")
        insert("2")
        Assert.Equal({"Change Data Insert"}, seen.Select(Function(e) e.Type.ToString & " " & e.Source.ToString & " " & e.Info.ToString))
        ' Watched again, then stopped: the next insert is not reported.
        m.StartService("SP_WATCH")
        m.StopService()
        insert("3")
        Assert.Single(seen)
    End Sub

End Class
