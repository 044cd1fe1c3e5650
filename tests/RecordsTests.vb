Imports Common
Imports GALVANIX

' Records on the SQL Server stand-in through CLS_Main: connect, run SQL, generated procedures,
' T_CODING/T_CODING2 records, DBase grids, form fields by name, lookup box and combo.
Public Class RecordsTests

    ' Closes each modal window once open; Seen holds the error text or the message box text.
    Friend Class Modals
        Implements IDisposable
        ''' <summary>
        ''' Holds one entry per modal window found, in the order they were found. An error window
        ''' adds its message followed by its stack trace. A message box adds its text. Any other
        ''' modal window adds Nothing. Tests assert on the count and content of this list.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)
        ''' <summary>
        ''' A Windows Forms timer raises Tick through the message loop. It therefore still fires
        ''' while the code under test is blocked in a modal window's own loop, which is what lets it
        ''' close that window. It runs from construction at 50 ms until Dispose.
        ''' </summary>
        Private WithEvents T As New Timer With {.Interval = 50, .Enabled = True}
        Private Sub T_Tick(s As Object, e As EventArgs) Handles T.Tick
            ' ToList takes a snapshot because closing a form changes Application.OpenForms during
            ' the loop. Only modal forms are handled, so the test's own shown forms stay open.
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                ' For the error window, both named text boxes must exist, since Find(...)(0)
                ' throws otherwise. For other windows, reflection reads the private msgbox_text
                ' field. The null-conditional operators give Nothing when that field is absent.
                Seen.Add(If(TypeOf f Is Frm_Show_Error, f.Controls.Find("t_message", True)(0).Text & f.Controls.Find("t_stack_trac", True)(0).Text, f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f)?.ToString()))
                ' Closing the window ends its ShowDialog call, so the blocked call under test
                ' returns and the test goes on.
                f.Close()
            Next
        End Sub
        ''' <summary>
        ''' Only the timer is released. A window that opens after the Using block ends is not
        ''' handled.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            T.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Flattens a query result to text, with fields joined by "," and rows by ";". An empty result
    ''' gives "". A NULL becomes an empty field because DBNull's text is empty. For example,
    ''' "1,-60,a,z," has an empty id_parent at its end.
    ''' </summary>
    Private Shared Function Rows(sql As String) As String
        Return String.Join(";", CLS_Main.Get_DataTable(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ''' <summary>
    ''' Creates a control of type T whose Tag carries a column name and adds it to f. The name-based
    ''' fill and load calls match boxes by this Tag, as the "none" tag case below shows.
    ''' </summary>
    Private Shared Function Box(Of T As {Control, New})(f As Control, tag As String, Optional text As String = "") As T
        Dim c As New T With {.Tag = tag, .Text = text}
        f.Controls.Add(c)
        Return c
    End Function

    ''' <summary>
    ''' The record kind used by the T_CODING tests. Rows saved with it carry noe = -60, as the row
    ''' text checked further down shows.
    ''' </summary>
    Private Shared ReadOnly Noe As CLS_Main.Noe_Record = CLS_Main.Noe_Record.جنسیت

    <Fact>
    Public Sub Connect_with_sql_login_and_access_file()
        ' Db.Connect returns the database name, which is reused for the .mdb file name. The
        ' identity checks later in this file expect the first insert to get id 1, so each test
        ' needs fresh tables.
        Dim name = Db.Connect()
        Using m As New Modals
            ' A wrong password: Define_Memvar_Sql keeps the login failure quiet and marks _LastErrorCode.
            Dim c As New CLS_Main("", Db.Server, name, Db.User, "wrong", False)
            Assert.Equal("1", CLS_Main._LastErrorCode)
            Assert.Equal(ConnectionState.Closed, CLS_Main.SQL_CONNECTION.State)
            ' Connecting again with the right password sets the error code back to "0" and leaves
            ' the connection open.
            CLS_Main._Set_Connction("", Db.Server, name, Db.User, Db.Password, False)
            Assert.Equal("0", CLS_Main._LastErrorCode)
            Assert.Equal(ConnectionState.Open, CLS_Main.SQL_CONNECTION.State)
            ' An Access file takes the Jet (OleDb) path; Mono has no OleDb, which the connect reports.
            Dim mdb = IO.Path.Combine(IO.Path.GetTempPath(), name & ".mdb")
            ' The empty file only gives the path something to exist on; the OleDb failure comes
            ' before it is ever read.
            IO.File.WriteAllText(mdb, "")
            ' Passing a file path as the last argument is what selects the OleDb connection and
            ' its Jet connection string.
            CLS_Main._Set_Connction("", Db.Server, name, Db.User, Db.Password, False, False, mdb)
            Assert.True(CLS_Main.REC_CONNECTION.Connect_OLE)
            Assert.Equal("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb, CLS_Main.CONNECTION_STRING)
            ' Exactly one window opened during the whole Using block: the OleDb failure from the
            ' Access connect.
            Assert.StartsWith("OleDb is not implemented.", Assert.Single(m.Seen))
            ' A query made after the failed connect returns an empty table and does not throw.
            Assert.Equal(0, CLS_Main.Get_DataTable("select * from T_CODING").Rows.Count)
            IO.File.Delete(mdb)
        End Using
    End Sub

    <Fact>
    Public Sub Run_sql_and_read_results()
        Db.Connect()
        ' Run_Sql returns the count of affected rows and stores the new identity in _LastIdentity.
        Assert.Equal(1, CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('7', 1, N'a')"))
        Assert.Equal(1, CLS_Main._LastIdentity)
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('8', 1, N'b')")
        Assert.Equal(2, CLS_Main._LastIdentity)
        Assert.Equal("7,a;8,b", Rows("select code, name1 from T_CODING2 order by id"))
        Assert.Equal("b", CLS_Main.Get_return_Sql("select name1 from T_CODING2 where code = '8'"))
        ' With False as the second argument, the raw typed value comes back. Here max(id) is a
        ' bigint, so the result is the Long 2L, not the string that the first call returns.
        Assert.Equal(2L, CLS_Main.Get_return_Sql("select max(id) from T_CODING2", False))
        ' A query that matches no row gives "" here, not Nothing.
        Assert.Equal("", CLS_Main.Get_return_Sql("select name1 from T_CODING2 where code = '9'"))
        ' All four readers are opened before any of them is read, so each one must stay usable
        ' while the others are open. Each reads "7", the first row by id.
        Dim readers = {CLS_Main.Run_Sql_Reader("select code from T_CODING2 order by id"), CLS_Main.Run_Sql_Reader1("select code from T_CODING2 order by id"),
                       CLS_Main.Run_Sql_Reader2("select code from T_CODING2 order by id"), CLS_Main.Run_Sql_Reader3("select code from T_CODING2 order by id")}
        For Each r In readers
            Assert.True(r.Read())
            Assert.Equal("7", r.Item("code"))
        Next
        ' SQL that fails: each call takes its error path and says so.
        Using m As New Modals
            ' With these flags, a failed statement returns -1 and keeps the server's message in
            ' _LastErrorMessage.
            Assert.Equal(-1, CLS_Main.Run_Sql("insert into T_NONE (code) values ('7')", True, False))
            Assert.StartsWith("Invalid object name 'T_NONE'.", CLS_Main._LastErrorMessage)
            Assert.Equal("", CLS_Main.Get_return_Sql("select code from T_NONE", True, False))
            Assert.Equal(0, CLS_Main.Get_DataTable("select code from T_NONE", False, Nothing, False).Rows.Count)
            Assert.Null(CLS_Main.Run_Sql_Reader("select code from T_NONE", False))
            Assert.Null(CLS_Main.Run_Sql_Reader3("select code from T_NONE"))
            ' Across the five failing calls in this block, only one window opened.
            Assert.StartsWith("Invalid object name 'T_NONE'.", Assert.Single(m.Seen))
        End Using
        ' A failing extra reader closes its own connection; the main reader stays open.
        Dim main = CLS_Main.Run_Sql_Reader("select code from T_CODING2 order by id")
        ' Reader1's failure path closes only its own connection. The reader opened just above can
        ' still read its first row afterwards.
        Assert.Null(CLS_Main.Run_Sql_Reader1("select code from T_NONE", False))
        Assert.True(main.Read())
        Assert.Equal("7", main.Item("code"))
    End Sub

    <Fact>
    Public Sub Generated_procedure_run_with_parameters_and_with_a_form()
        Db.Connect()
        ' Both generators take the table, the procedure name, two where clauses and the key column
        ' "id". The count below returns "2" as text, proving that both procedures were created
        ' with type P.
        Assert.True(CLS_Main.Create_Store_Procedure("T_CODING2", "SP_X", "where id=@id", "where id=@id", False, "id", False))
        Assert.True(CLS_Main.Create_Store_ProcedureEx("T_CODING2", "SP_Y", "where id=@id", "where id=@id", False, "id", False))
        Assert.Equal("2", CLS_Main.Get_return_Sql("select count(*) from sysobjects where name in ('SP_X', 'SP_Y') and type = 'P'"))
        ' A decimal column's parameter keeps its scale, so a fraction is saved whole.
        CLS_Main.Run_Sql("create table T_PRICE (id bigint identity(1,1) not null, price decimal(18,2) null)")
        ' The generator is run on a table with a decimal(18,2) column to test that its parameter
        ' keeps scale 2.
        Assert.True(CLS_Main.Create_Store_ProcedureEx("T_PRICE", "SP_PRICE", "where id=@id", "where id=@id", False, "id", False))
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        ' Each "name=value" pair is split on "=" into a parameter name and its text value in slot
        ' 0. For example, "price=1.25" gives the price parameter "1.25". The count of rows with
        ' price = 1.25 proves that the fraction was not rounded away.
        For Each p In {"action=insert", "id=0", "price=1.25"}
            CLS_Main.Fill_Store_Procedure(0, p.Split("="c)(0), p.Split("="c)(1))
        Next
        Assert.True(CLS_Main.Run_Sql_Store_Procedure("SP_PRICE", 0, False))
        Assert.Equal("1", CLS_Main.Get_return_Sql("select count(*) from T_PRICE where price = 1.25"))
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('7', 1, N'a')")
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        ' This update leaves out id_parent, deleted and the other columns. That is why the plain
        ' run just below fails and the row keeps "7,a".
        For Each p In {"action=update", "id=1", "code=8", "noe=1", "name1=b"}
            CLS_Main.Fill_Store_Procedure(0, p.Split("="c)(0), p.Split("="c)(1))
        Next
        ' Every column is a parameter: left out, the call fails; Run_Store_Procedure_Auto sends the rest empty.
        Assert.False(CLS_Main.Run_Sql_Store_Procedure("SP_X", 0, False))
        Assert.Equal("7,a", Rows("select code, name1 from T_CODING2"))
        ' The Auto run sends every column not filled as empty. The row then reads "8,b,0,False":
        ' the empty id_parent is stored as 0 and deleted as False.
        Assert.True(CLS_Main.Run_Store_Procedure_Auto("T_CODING2", "SP_Y", False))
        Assert.Equal("8,b,0,False", Rows("select code, name1, id_parent, deleted from T_CODING2"))
        ' A form's tagged boxes fill the procedure's parameters; the new id comes back.
        Dim f As New Form
        ' A plain TextBox and the library's text box are both read by their Tag. The "action" and
        ' "noe" values come from the filled slot, and the form supplies code and name1. The row
        ' checked below, "10,3,c", is the merge of both sources.
        Box(Of TextBox)(f, "code", "10") : Box(Of RALDATEC_TextBox)(f, "name1", "c")
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        CLS_Main.Fill_Store_Procedure(0, "action", "insert")
        CLS_Main.Fill_Store_Procedure(0, "noe", "3")
        Assert.True(CLS_Main.Fill_Store_Procedure_Auto(f, "T_CODING2", "SP_X", False))
        ' The identity is 2 because the row inserted above already took id 1.
        Assert.Equal(2, CLS_Main._LastIdentity)
        Assert.Equal("10,3,c", Rows("select code, noe, name1 from T_CODING2 where id = 2"))
        ' A procedure that is not there.
        Using m As New Modals
            ' A procedure that does not exist makes both calls return False. With False as the
            ' last argument, neither call opens a window, so Seen stays empty.
            Assert.False(CLS_Main.Run_Sql_Store_Procedure("SP_NONE", 0, False))
            Assert.False(CLS_Main.Run_Sql_Store_Procedure_End(f, "SP_NONE", 0, False))
            Assert.Empty(m.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub Generated_procedure_stores_a_null_value()
        Db.Connect()
        Assert.True(CLS_Main.Create_Store_Procedure("T_CODING2", "SP_X", "where id=@id", "where id=@id", False, "id", False))
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('7', 1, N'a')")
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        For Each p In {"action=update", "id=1", "code=8", "noe=1"}
            CLS_Main.Fill_Store_Procedure(0, p.Split("="c)(0), p.Split("="c)(1))
        Next
        ' DBNull.Value passed as a parameter value is stored as SQL NULL. The count check below
        ' finds code 8 with name1 null.
        CLS_Main.Fill_Store_Procedure(0, "name1", DBNull.Value)
        Assert.True(CLS_Main.Run_Store_Procedure_Auto("T_CODING2", "SP_X", False))
        Assert.Equal("1", CLS_Main.Get_return_Sql("select count(*) from T_CODING2 where code = '8' and name1 is null"))
    End Sub

    <Fact>
    Public Sub Common_records_listed_numbered_saved_loaded_and_deleted()
        Db.Connect()
        ' Registers per-table clauses for T_CODING, with '#' and '@' left as placeholders for
        ' Common's later calls. The listing, numbering and leave steps below depend on this
        ' registration.
        CLS_Main.Common.AddWhere4Tables(CLS_Main.Noe_NameTable.T_CODING, "where code='#'", "and noe='@'", "order by id", "code", "where noe='#'")
        CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('7', -60, N'a')")
        Dim f As New Form, g As New MyDataGrid, nav As New RALDATEC_Nevigator, bs As New BindingSource
        f.Controls.AddRange({g, nav})
        Dim tid = Box(Of RALDATEC_TextBox)(f, "id"), tcode = Box(Of RALDATEC_TextBox)(f, "code"), tname = Box(Of RALDATEC_TextBox)(f, "name1", "x")
        ' Setting U_Ejbari on the name box makes the first save below refuse while that box is
        ' empty.
        tname.U_Ejbari = True
        f.Show()
        ' Given a code box, GetDataTarif loads the one noe -60 row into bs and the grid's own
        ' source, and binds the navigator to bs. It also resets the form: the code box gets the
        ' next number, 8, after the existing 7, and the name box is cleared.
        Assert.Equal(1, CLS_Main.Common.GetDataTarif("-60", bs, CLS_Main.Noe_NameTable.T_CODING, g, nav, tcode, f).Rows.Count)
        Assert.Equal({1, 1}, {bs.Count, g.bs.Count})
        Assert.Same(bs, nav.BindingNavigator1.BindingSource)
        Assert.Equal({"8", ""}, {tcode.Text, tname.Text})
        Using m As New Modals
            ' An empty required box stops the save.
            Assert.False(CLS_Main.Common.SaveForm(tcode, Noe, f, CLS_Main.Noe_NameTable.T_CODING, tcode))
            tname.Text = "b"
            ' An empty checked box stops the save also when its message is not to be shown.
            tcode.Text = ""
            ' The last argument False hides the message. The save is still refused, and the Seen
            ' check below proves no second window opened.
            Assert.False(CLS_Main.Common.SaveForm(tcode, Noe, f, CLS_Main.Noe_NameTable.T_CODING, tcode, True, True, False))
            tcode.Text = "8"
            Assert.True(CLS_Main.Common.SaveForm(tcode, Noe, f, CLS_Main.Noe_NameTable.T_CODING, tcode))
            ' Only the refusal at the first save showed its message. The successful save added
            ' nothing.
            Assert.Equal({"مقدار نمی تواند خالی باشد"}, m.Seen.Select(Function(x) x.Trim()))
        End Using
        Assert.Equal("7,a;8,b", Rows("select code, name1 from T_CODING where noe = -60 order by id"))
        ' The next number is max + 1. Codes 7 and 8 exist for noe -60, so it is "9".
        Assert.Equal("9", CLS_Main.Common.Get_Max_Number(CLS_Main.Noe_NameTable.T_CODING, "-60"))
        Dim add = True
        CLS_Main.Common.GetDataTarif("-60", bs, CLS_Main.Noe_NameTable.T_CODING, g, nav, Nothing, f)
        tcode.Text = "8"
        ' Leaving the code box with an existing code loads that record. Code 8 gives id 2 and name
        ' b, moves bs to position 1 (the second row), and sets add to False.
        CLS_Main.Common.LeaveControl(tcode, CLS_Main.Noe_NameTable.T_CODING, "-60", f, add, bs)
        Assert.Equal({"False", "2", "b", "1"}, {add.ToString(), tid.Text, tname.Text, bs.Position.ToString()})
        tname.Text = "c"
        ' Passing False saves the loaded record as an edit. Row 2 changes to name c, and no new
        ' row is added.
        Assert.True(CLS_Main.Common.SaveForm(tcode, Noe, f, CLS_Main.Noe_NameTable.T_CODING, tcode, False))
        Assert.Equal("7,a;8,c", Rows("select code, name1 from T_CODING where noe = -60 order by id"))
        ' Deleting by id returns the count of deleted rows, 1.
        Assert.Equal(1, CLS_Main.Common.Delete(CLS_Main.Noe_NameTable.T_CODING, "-60", tid.Text, "", False, False))
        Assert.Equal("7", Rows("select code from T_CODING"))
        f.Close()
    End Sub

    <Fact>
    Public Sub T_CODING_and_T_CODING2_records()
        Db.Connect()
        Dim f As New Form, g As New MyDataGrid, nav As New RALDATEC_Nevigator, bs As New BindingSource
        f.Controls.AddRange({g, nav})
        Dim tid = Box(Of RALDATEC_TextBox)(f, "id"), tcode = Box(Of RALDATEC_TextBox)(f, "code"), tname = Box(Of RALDATEC_TextBox)(f, "name1")
        f.Show()
        Using m As New Modals
            CLS_Main.T_CODING.GetDataTarif(Noe, bs, g, nav, tcode, f)
            ' With no T_CODING rows yet, GetDataTarif puts the first number, "1", in the code box.
            Assert.Equal("1", tcode.Text)
            ' The name box is the checked control here. Left empty, it refuses the save, and that
            ' refusal is the only message found in this block.
            Assert.False(CLS_Main.T_CODING.SaveForm(tcode, Noe, f, tname))
            tname.Text = "a"
            Assert.True(CLS_Main.T_CODING.SaveForm(tcode, Noe, f, tname))
            Assert.Equal(1, CLS_Main._LastIdentity)
            CLS_Main.T_CODING.GetDataTarif(Noe, bs, g, nav, tcode, f)
            Assert.Equal({"2", "1"}, {tcode.Text, bs.Count.ToString()})
            tcode.Text = "1"
            Dim add As Boolean
            ' Code 1 already exists, so leaving the box loads id 1 and name a and sets add to
            ' False.
            CLS_Main.T_CODING.LeaveControl(tcode, Noe, f, add, bs, True, True, "code")
            Assert.Equal({"False", "1", "a"}, {add.ToString(), tid.Text, tname.Text})
            Assert.True(CLS_Main.T_CODING.Update_T_CODING_FieldByID("1", "z", "name2"))
            ' noe is stored as -60 for this kind. The NULL id_parent shows as the trailing empty
            ' field.
            Assert.Equal("1,-60,a,z,", Rows("select code, noe, name1, name2, id_parent from T_CODING"))
            Assert.Equal(1, CLS_Main.T_CODING.Delete_T_CODING(Noe, "1", Nothing, False, False))
            ' T_CODING2 reads through its view, by id.
            tname.Text = "b" : tid.Text = ""
            Assert.True(CLS_Main.T_CODING2.SaveForm(tcode, Noe, f, tname))
            ' Only code 1 exists in T_CODING2 for this kind, so the next number is "2".
            Assert.Equal("2", CLS_Main.T_CODING2.Get_Max_Number_T_CODING(Noe))
            tid.Text = "1" : tname.Text = "" : tcode.Text = ""
            ' For T_CODING2 the id box is the one left. Id 1 loads code 1 and name b back into the
            ' form.
            CLS_Main.T_CODING2.LeaveControl(tid, Noe, f, add, bs)
            Assert.Equal({"False", "1", "b"}, {add.ToString(), tcode.Text, tname.Text})
            tname.Text = "c"
            Assert.True(CLS_Main.T_CODING2.SaveForm(tcode, Noe, f, tname, False))
            Assert.True(CLS_Main.T_CODING2.Update_T_CODING_FieldByID("1", "y", "name2"))
            Assert.Equal("1,c,y", Rows("select code, name1, name2 from T_CODING2"))
            ' After this call, listing with a filter that keeps only rows whose deleted flag is
            ' unset or 0 returns no rows.
            Assert.Equal(1, CLS_Main.T_CODING2.Delete_T_CODINGByID("1", Nothing, False, False, pDeleted:=True))
            Assert.Equal(0, CLS_Main.T_CODING2.GetDataTarif(Noe, bs, g, nav, Nothing, f, PWhere:="and isnull(deleted, 0) = 0").Rows.Count)
            Assert.Equal({"اطلاعات تكميل نيست"}, m.Seen.Select(Function(x) x.Trim()))
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub DBase_and_DBaseNEW_on_a_grid_and_navigator()
        Db.Connect()
        CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('1', -60, N'a')")
        Dim f As New Form, g As New MyDataGrid, nav As New RALDATEC_Nevigator, t As New TextBox
        ' The grid column is bound to code so the grid shows rows by their code.
        g.Dgv.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "code", .DataPropertyName = "code"})
        f.Controls.AddRange({g, nav, t})
        f.Show()
        Dim d As New CLS_Main.DBase("select * from T_CODING where noe = -60", "-60", "T_CODING")
        g.Dgv_SetData(g.Dgv, d.dt)
        nav.BindingNavigator1.BindingSource = d.bs
        ' The navigator copies the code field into t whenever its position moves.
        nav.U_Field = "code" : nav.U_Control = t
        Dim add = True
        ' NewRecord starts a row with the next code, 2 after the existing 1, and noe -60. It sets
        ' add to False, and a successful Save sets add to True again.
        d.NewRecord(add)
        Assert.Equal({"False", "2", "-60"}, {add.ToString(), d.GetItem("code").ToString(), d.GetItem("noe").ToString()})
        d.bs.Current.Item("name1") = "b"
        Assert.True(d.Save(g, add, False))
        Assert.True(add)
        Assert.Equal("1,a;2,b", Rows("select code, name1 from T_CODING order by id"))
        ' Save leaves the saved row current; the navigator copies the field when the position moves.
        Assert.Equal("2", d.GetItem("code").ToString())
        ' Moving first and then last forces a position change, which makes the navigator copy "2"
        ' into t. Without a move, t would not change.
        d.bs.MoveFirst()
        d.bs.MoveLast()
        Assert.Equal("2", t.Text)
        ' With False, a column that does not exist gives "" instead of failing.
        Assert.Equal("", d.GetItem("none", False))
        ' Position 0 of the grid's source is the row with code 1, so that row is deleted and "2"
        ' is left.
        g.bs.Position = 0
        Assert.True(d.Delete(g, False))
        Assert.Equal("2", Rows("select code from T_CODING"))
        ' DBaseNEW writes through its own commands; Delete saves the row the grid removed.
        Dim n As New CLS_Main.DBaseNEW("select * from T_CODING where noe = -60", "-60", "T_CODING", "id", "id", "id")
        g.Dgv_SetData(g.Dgv, n.dt)
        nav.BindingNavigator1.BindingSource = n.bs
        n.NewRecord(add)
        n.bs.Current.Item("name1") = "c"
        ' The new row gets code 3, one more than the existing 2.
        Assert.True(n.Save(g, add, False))
        Assert.Equal("2,b;3,c", Rows("select code, name1 from T_CODING order by id"))
        CLS_Main.Run_Sql("update T_CODING set name1 = N'd' where code = '2'")
        CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('4', -60, N'e')")
        ' RefreshData reads the table again, picking up the outside update (name d) and the
        ' outside insert (e) behind the existing row c.
        n.RefreshData()
        Assert.Equal("d,c,e", String.Join(",", n.dt.Rows.Cast(Of DataRow).Select(Function(r) r("name1"))))
        g.Dgv.CurrentCell = g.Dgv.Rows(0).Cells(0)
        ' Only the grid's source loses the first row, code 2. Delete then writes that removal,
        ' which leaves codes 3 and 4.
        g.bs.RemoveCurrent()
        Assert.True(n.Delete(g, False))
        Assert.Equal("3,4", Rows("select code from T_CODING order by id").Replace(";", ","))
        ' A column dropped under it: the save fails through its error path.
        Using m As New Modals
            ' The drop makes the save below fail, and the one error it shows names the column.
            CLS_Main.Run_Sql("alter table T_CODING drop column name16")
            n.bs.Position = 0
            n.bs.Current.Item("code") = "5"
            Assert.False(n.Save())
            Assert.Contains("name16", Assert.Single(m.Seen))
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub DBase_Delete_takes_the_row_the_sorted_grid_shows_and_reports_a_delete_that_failed()
        Db.Connect()
        CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('1', -60, N'a')")
        CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('2', -60, N'b')")
        Dim f As New Form, g As New MyDataGrid
        g.Dgv.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "code", .DataPropertyName = "code"})
        f.Controls.Add(g)
        f.Show()
        Dim d As New CLS_Main.DBase("select * from T_CODING where noe = -60", "-60", "T_CODING")
        g.Dgv_SetData(g.Dgv, d.dt)
        ' Sorted by code descending, the first row shown is code 2: that row goes, and only that one; an
        ' unsaved edit of another row is saved with it, not lost.
        g.bs.Sort = "code desc"
        g.bs.Position = 0
        ' This row is edited directly in dt and not saved. The check after Delete shows "1,a2":
        ' the edit was written along with the delete.
        d.dt.Select("code = '1'")(0)("name1") = "a2"
        Assert.True(d.Delete(g, False))
        Assert.Equal("1,a2", Rows("select code, name1 from T_CODING"))
        ' A row another user deleted first: the database deletes nothing, and Delete says so.
        CLS_Main.Run_Sql("delete from T_CODING where code = '1'")
        g.bs.Position = 0
        Using m As New Modals
            Assert.False(d.Delete(g, False))
            Assert.Single(m.Seen)
        End Using
        f.Close()
    End Sub

    Private Shared Sub Key(c As Control, k As Keys)
        ' Calls the protected OnKeyDown through reflection, so the control's key handling runs as
        ' if the key had been pressed, with no real input.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
    End Sub

    <Fact>
    Public Sub Record_loaded_into_form_fields_by_name_and_saved_back()
        Db.Connect()
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('21', 5, N'Tehran')")
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('22', 5, N'Qom')")
        ' id_parent 2 is the id of Qom, the second T_CODING2 row. name2 '21' is Tehran's code.
        ' deleted 1 loads as a checked box.
        CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1, id_parent, name2, deleted) values ('1', -60, N'a', 2, '21', 1)")
        Dim f As New Form
        Dim tcode = Box(Of TextBox)(f, "code"), tname = Box(Of RALDATEC_TextBox)(f, "name1"), chk = Box(Of CheckBox)(f, "deleted")
        Dim cmb = Box(Of RALDATEC_ComboBox)(f, "id_parent"), exc = Box(Of RALDATEC_TextBoxExc)(f, "name2")
        Box(Of TextBox)(f, "id")
        f.Show()
        cmb._Excute_Sql1("select id, code, name1 from T_CODING2 order by id", "name1", "id-code")
        ' U_SaveField "id" means the combo saves and loads through the id of the chosen row.
        cmb.U_SaveField = "id"
        exc.U_SetColumns("select code, name1 from T_CODING2 where name1 like N'%#%'", "code,name1", "code,name", "Auto", "code", "name1", 180, "code")
        Assert.True(CLS_Main.Get_Value_From_Sql_Data_Reader(f, CLS_Main.Run_Sql_Reader("select * from T_CODING")))
        ' Every box is matched to a column by its Tag. The combo finds id 2 and shows Qom. The
        ' lookup box shows code 21, and its name1 is Tehran.
        Assert.Equal({"1", "a", "True", "Qom", "21"}, {tcode.Text, tname.Text, chk.Checked.ToString(), cmb.Text, exc.Text})
        Assert.Equal("Tehran", exc.U_GetItem("name1"))
        Assert.Equal(2L, cmb.U_GetItem("id"))
        ' Changed in the form and saved back by name through SP_T_CODING.
        tname.Text = "b" : chk.Checked = False : cmb._Set_Item("1", "id") : exc.U_SetItem("code", "22")
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        CLS_Main.Fill_Store_Procedure(0, "action", "update")
        Assert.True(CLS_Main.Fill_Store_Procedure_Auto(f, "T_CODING", "SP_T_CODING", False))
        Assert.Equal("1,b,1,22,False", Rows("select code, name1, id_parent, name2, deleted from T_CODING"))
        ' Loaded again from a DataTable.
        Reset_and_load(f, CLS_Main.Get_DataTable("select * from T_CODING"))
        Assert.Equal({"1", "b", "Tehran", "22"}, {tcode.Text, tname.Text, cmb.Text, exc.Text})
        ' A name the record lacks: that box's load takes its error path, the others still load.
        Using m As New Modals
            ' No column is named "none", so only this box fails. Its one error message contains
            ' the tag.
            tname.Tag = "none"
            CLS_Main.Get_Value_From_Sql_Data_Reader(f, CLS_Main.Run_Sql_Reader("select * from T_CODING"))
            Assert.Contains("none", Assert.Single(m.Seen))
        End Using
        f.Close()
    End Sub

    Private Shared Sub Reset_and_load(f As Control, dt As DataTable)
        ' Clearing every box first makes the following load prove that the values came from the
        ' table, not from what the form already held.
        CLS_Main.Reset_Control(f)
        Assert.True(CLS_Main.Get_Value_From_Sql_Data_Reader(f, dt))
    End Sub

    <Fact>
    Public Sub Picture_saved_as_bytes_and_loaded_back()
        Db.Connect()
        ' The generated ITITLE procedure uses joz in both where clauses, and "" is passed where
        ' the other tests give the key column.
        Assert.True(CLS_Main.Create_Store_Procedure("ITITLE", "SP_ITITLE", "where joz=@joz", "where joz=@joz", False, "", False))
        Dim f As New Form, pic As New RALDATEC_PictureBox With {.Tag = "pic"}
        Box(Of TextBox)(f, "joz", "j1")
        f.Controls.Add(pic)
        ' PNG is lossless, so the red pixel at (3, 4) can be compared exactly after the round trip
        ' through the database.
        Dim bmp As New Bitmap(20, 10)
        bmp.SetPixel(3, 4, Color.Red)
        Dim ms As New IO.MemoryStream
        bmp.Save(ms, Imaging.ImageFormat.Png)
        pic.U_Picture.Image = Image.FromStream(ms)
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        CLS_Main.Fill_Store_Procedure(0, "action", "insert")
        Assert.True(CLS_Main.Fill_Store_Procedure_Auto(f, "ITITLE", "SP_ITITLE", False))
        ' The picture is cleared first, so the size and pixel checks prove that the load restored
        ' it.
        pic.DeletePicture()
        Assert.True(CLS_Main.Get_Value_From_Sql_Data_Reader(f, CLS_Main.Run_Sql_Reader("select * from ITITLE")))
        Assert.Equal(New Size(20, 10), pic.U_Picture.Image.Size)
        Assert.Equal(Color.Red.ToArgb(), CType(pic.U_Picture.Image, Bitmap).GetPixel(3, 4).ToArgb())
    End Sub

    <Fact>
    Public Sub Lookup_box_filters_as_typed_and_picks_with_enter()
        Db.Connect()
        For Each r In {"21,Tehran", "22,Qom", "23,Tabriz"}
            CLS_Main.Run_Sql($"insert into T_CODING2 (code, noe, name1) values ('{r.Split(","c)(0)}', 5, N'{r.Split(","c)(1)}')")
        Next
        Dim f As New Form, exc As New RALDATEC_TextBoxExc, lbl As New Label
        f.Controls.AddRange({exc, lbl})
        f.Show()
        exc.U_SetColumns("select code, name1 from T_CODING2 where name1 like N'%#%' order by code", "code,name1", "code,name", "Auto", "code", "name1", 180, "code")
        exc.U_NameControl4Fill = lbl : exc.U_NameFields4Fill = "name1"
        Assert.Equal(3, exc.U_DataTable.Rows.Count)
        exc.Focus()
        ' Typing fills '#' in the like clause. "T" keeps Tehran and Tabriz in code order and drops
        ' Qom.
        exc.Text = "T"
        Assert.Equal("Tehran,Tabriz", String.Join(",", exc.U_DataTable.Rows.Cast(Of DataRow).Select(Function(r) r("name1"))))
        ' Two Down keys and then Enter pick the second filtered row, Tabriz (code 23). The pick
        ' also copies name1 into the label set as U_NameControl4Fill.
        Key(exc, Keys.Down) : Key(exc, Keys.Down) : Key(exc, Keys.Enter)
        Assert.Equal({"23", "Tabriz", "Tabriz"}, {exc.Text, exc.U_GetItem("name1").ToString(), lbl.Text})
        exc.U_SetItem("code", "21")
        Assert.Equal({"21", "Tehran"}, {exc.Text, exc.U_GetItem("name1").ToString()})
        ' A value not in the list, typed or set.
        exc.Text = "Shiraz"
        Assert.Equal(0, exc.U_DataTable.Rows.Count)
        Assert.Equal("", exc.U_GetItem("name1"))
        exc.U_GetItemCanNull = True
        Assert.Equal(DBNull.Value, exc.U_GetItem("code"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Lookup_box_set_to_a_value_not_in_its_list_shows_no_item()
        Db.Connect()
        For Each r In {"21,Tehran", "22,Qom"}
            CLS_Main.Run_Sql($"insert into T_CODING2 (code, noe, name1) values ('{r.Split(","c)(0)}', 5, N'{r.Split(","c)(1)}')")
        Next
        Dim f As New Form, exc As New RALDATEC_TextBoxExc
        f.Controls.Add(exc)
        f.Show()
        exc.U_SetColumns("select code, name1 from T_CODING2 where name1 like N'%#%' order by code", "code,name1", "code,name", "Auto", "code", "name1", 180, "code")
        exc.U_SetItem("code", "22")
        Assert.Equal("22", exc.Text)
        ' Setting a code that is not in the list clears the text instead of keeping the old "22".
        exc.U_SetItem("code", "99")
        Assert.Equal("", exc.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Lookup_box_from_a_table_without_value_or_search_columns_takes_typing()
        Dim dt As New DataTable
        dt.Columns.Add("code")
        dt.Rows.Add("21") : dt.Rows.Add("22")
        Dim f As New Form, exc As New RALDATEC_TextBoxExc
        f.Controls.Add(exc)
        f.Show()
        Using m As New Modals
            ' Built from a table with only a code column, the box neither throws nor opens a
            ' window while typed into.
            Assert.Null(Record.Exception(Sub() exc.U_SetColumns(dt, "code", "code")))
            exc.Text = "2"
            Assert.Empty(m.Seen)
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub Combo_fills_from_sql_sets_and_gets_by_field()
        Db.Connect()
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('21', 5, N'Tehran')")
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('22', 5, N'Qom')")
        Dim f As New Form, cmb As New RALDATEC_ComboBox
        f.Controls.Add(cmb)
        f.Show()
        ' The display columns are joined with " ". The True flag puts "--" first, so the items are
        ' "--", "21 Tehran", "22 Qom".
        cmb._Excute_Sql1("select id, code, name1 from T_CODING2 order by id", "code-name1", "id-code", "--", True, " ")
        Assert.Equal({"--", "21 Tehran", "22 Qom"}, cmb.Items.Cast(Of Object).Select(Function(x) x.ToString()))
        cmb._Set_Item("22", "code")
        Assert.Equal({"22 Qom", "Qom", "2"}, {cmb.Text, cmb.U_GetItem("name1").ToString(), cmb.U_GetItem("id").ToString()})
        cmb._Set_Item("1", "id")
        Assert.Equal("Tehran", cmb.U_GetItem("name1"))
        ' Index 0 is the "--" item, which has no row behind it, so with True the id comes back as
        ' DBNull.
        cmb.SelectedIndex = 0
        Assert.Equal(DBNull.Value, cmb.U_GetItem("id", True))
        ' A value not in the list clears the choice; SQL that fails marks the combo.
        cmb._Set_Item("99", "code")
        Assert.Equal(-1, cmb.SelectedIndex)
        Assert.Equal(DBNull.Value, cmb.U_GetItem("id", True))
        Using m As New Modals
            ' Failing SQL sets U___Error and leaves the three earlier items in place.
            cmb._Excute_Sql1("select id from T_NONE", "id", "id")
            Assert.True(cmb.U___Error)
            Assert.Equal(3, cmb.Items.Count)
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub Combo_refilled_from_sql_that_returns_no_rows_is_empty()
        Db.Connect()
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('21', 5, N'Tehran')")
        Dim f As New Form, cmb As New RALDATEC_ComboBox
        f.Controls.Add(cmb)
        f.Show()
        cmb._Excute_Sql1("select id, code, name1 from T_CODING2 where noe = 5 order by id", "name1", "id-code")
        Assert.Equal({"Tehran"}, cmb.Items.Cast(Of Object).Select(Function(x) x.ToString()))
        ' A refill whose query returns no rows clears the list. The earlier Tehran item does not
        ' stay behind.
        cmb._Excute_Sql1("select id, code, name1 from T_CODING2 where noe = 6 order by id", "name1", "id-code")
        Assert.Empty(cmb.Items.Cast(Of Object))
        f.Close()
    End Sub

End Class
