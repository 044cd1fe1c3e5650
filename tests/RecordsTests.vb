Imports Common
Imports GALVANIX

' Records on the SQL Server stand-in through CLS_Main: connect, run SQL, generated procedures,
' T_CODING/T_CODING2 records, DBase grids, form fields by name, lookup box and combo.
Public Class RecordsTests

    ' Closes each modal window once open; Seen holds the error text or the message box text.
    Friend Class Modals
        Implements IDisposable
        Public ReadOnly Seen As New List(Of String)
        Private WithEvents T As New Timer With {.Interval = 50, .Enabled = True}
        Private Sub T_Tick(s As Object, e As EventArgs) Handles T.Tick
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                Seen.Add(If(TypeOf f Is Frm_Show_Error, f.Controls.Find("t_message", True)(0).Text, String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))))
                f.Close()
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            T.Dispose()
        End Sub
    End Class

    Private Shared Function Rows(sql As String) As String
        Return String.Join(";", CLS_Main.Get_DataTable(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    Private Shared Function Box(Of T As {Control, New})(f As Control, tag As String, Optional text As String = "") As T
        Dim c As New T With {.Tag = tag, .Text = text}
        f.Controls.Add(c)
        Return c
    End Function

    Private Shared ReadOnly Noe As CLS_Main.Noe_Record = CLS_Main.Noe_Record.جنسیت

    <Fact>
    Public Sub Connect_with_sql_login_and_access_file()
        Dim name = Db.Connect()
        Using m As New Modals
            ' A wrong password: Define_Memvar_Sql keeps the login failure quiet and marks _LastErrorCode.
            Dim c As New CLS_Main("", Db.Server, name, Db.User, "wrong", False)
            Assert.Equal("1", CLS_Main._LastErrorCode)
            Assert.Equal(ConnectionState.Closed, CLS_Main.SQL_CONNECTION.State)
            CLS_Main._Set_Connction("", Db.Server, name, Db.User, Db.Password, False)
            Assert.Equal("0", CLS_Main._LastErrorCode)
            Assert.Equal(ConnectionState.Open, CLS_Main.SQL_CONNECTION.State)
            ' An Access file takes the Jet (OleDb) path; Mono has no OleDb, which the connect reports.
            Dim mdb = IO.Path.Combine(IO.Path.GetTempPath(), name & ".mdb")
            IO.File.WriteAllText(mdb, "")
            CLS_Main._Set_Connction("", Db.Server, name, Db.User, Db.Password, False, False, mdb)
            Assert.True(CLS_Main.REC_CONNECTION.Connect_OLE)
            Assert.Equal("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb, CLS_Main.CONNECTION_STRING)
            Assert.Equal({"OleDb is not implemented."}, m.Seen)
            Assert.Equal(0, CLS_Main.Get_DataTable("select * from T_CODING").Rows.Count)
            IO.File.Delete(mdb)
        End Using
    End Sub

    <Fact>
    Public Sub Run_sql_and_read_results()
        Db.Connect()
        Assert.Equal(1, CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('7', 1, N'a')"))
        Assert.Equal(1, CLS_Main._LastIdentity)
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('8', 1, N'b')")
        Assert.Equal(2, CLS_Main._LastIdentity)
        Assert.Equal("7,a;8,b", Rows("select code, name1 from T_CODING2 order by id"))
        Assert.Equal("b", CLS_Main.Get_return_Sql("select name1 from T_CODING2 where code = '8'"))
        Assert.Equal(2L, CLS_Main.Get_return_Sql("select max(id) from T_CODING2", False))
        Assert.Equal("", CLS_Main.Get_return_Sql("select name1 from T_CODING2 where code = '9'"))
        Dim readers = {CLS_Main.Run_Sql_Reader("select code from T_CODING2 order by id"), CLS_Main.Run_Sql_Reader1("select code from T_CODING2 order by id"),
                       CLS_Main.Run_Sql_Reader2("select code from T_CODING2 order by id"), CLS_Main.Run_Sql_Reader3("select code from T_CODING2 order by id")}
        For Each r In readers
            Assert.True(r.Read())
            Assert.Equal("7", r.Item("code"))
        Next
        ' SQL that fails: each call takes its error path and says so.
        Using m As New Modals
            Assert.Equal(-1, CLS_Main.Run_Sql("insert into T_NONE (code) values ('7')", True, False))
            Assert.StartsWith("Invalid object name 'T_NONE'.", CLS_Main._LastErrorMessage)
            Assert.Equal("", CLS_Main.Get_return_Sql("select code from T_NONE", True, False))
            Assert.Equal(0, CLS_Main.Get_DataTable("select code from T_NONE", False, Nothing, False).Rows.Count)
            Assert.Null(CLS_Main.Run_Sql_Reader("select code from T_NONE", False))
            Assert.Null(CLS_Main.Run_Sql_Reader3("select code from T_NONE"))
            Assert.StartsWith("Invalid object name 'T_NONE'.", Assert.Single(m.Seen))
        End Using
    End Sub

    <Fact>
    Public Sub Generated_procedure_run_with_parameters_and_with_a_form()
        Db.Connect()
        Assert.True(CLS_Main.Create_Store_Procedure("T_CODING2", "SP_X", "where id=@id", "where id=@id", False, "id", False))
        Assert.True(CLS_Main.Create_Store_ProcedureEx("T_CODING2", "SP_Y", "where id=@id", "where id=@id", False, "id", False))
        Assert.Equal("2", CLS_Main.Get_return_Sql("select count(*) from sysobjects where name in ('SP_X', 'SP_Y') and type = 'P'"))
        CLS_Main.Run_Sql("insert into T_CODING2 (code, noe, name1) values ('7', 1, N'a')")
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        For Each p In {"action=update", "id=1", "code=8", "noe=1", "name1=b"}
            CLS_Main.Fill_Store_Procedure(0, p.Split("="c)(0), p.Split("="c)(1))
        Next
        ' Every column is a parameter: left out, the call fails; Run_Store_Procedure_Auto sends the rest empty.
        Assert.False(CLS_Main.Run_Sql_Store_Procedure("SP_X", 0, False))
        Assert.Equal("7,a", Rows("select code, name1 from T_CODING2"))
        Assert.True(CLS_Main.Run_Store_Procedure_Auto("T_CODING2", "SP_Y", False))
        Assert.Equal("8,b,0,False", Rows("select code, name1, id_parent, deleted from T_CODING2"))
        ' A form's tagged boxes fill the procedure's parameters; the new id comes back.
        Dim f As New Form
        Box(Of TextBox)(f, "code", "10") : Box(Of RALDATEC_TextBox)(f, "name1", "c")
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        CLS_Main.Fill_Store_Procedure(0, "action", "insert")
        CLS_Main.Fill_Store_Procedure(0, "noe", "3")
        Assert.True(CLS_Main.Fill_Store_Procedure_Auto(f, "T_CODING2", "SP_X", False))
        Assert.Equal(2, CLS_Main._LastIdentity)
        Assert.Equal("10,3,c", Rows("select code, noe, name1 from T_CODING2 where id = 2"))
        ' A procedure that is not there.
        Using m As New Modals
            Assert.False(CLS_Main.Run_Sql_Store_Procedure("SP_NONE", 0, False))
            Assert.False(CLS_Main.Run_Sql_Store_Procedure_End(f, "SP_NONE", 0, False))
            Assert.Empty(m.Seen)
        End Using
    End Sub

End Class
