Imports Common
Imports System.Reflection

' Web-service mode: CLS_Main created with a service address reads and writes through the SOAP
' stand-in (stubs/WebService), which runs the SQL on the SQL Server stand-in's database WS_DB.
Public Class WebServiceTests

    ' Common's settings. The service address is Tests.dll.config's (tests/App.config): Mono's settings
    ' provider reads only the entry program's config (here xunit's), so it is handed on from there.
    Friend Shared ReadOnly Settings As Object = GetType(CLS_Main).Assembly.GetType("Common.My.MySettings").GetProperty("Default", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing)
    Friend Const Url As String = "Common_WebReference_WS_DRAVADEX_DEH"

    Shared Sub New()
        Dim section = CType(Configuration.ConfigurationManager.GetSection("applicationSettings/Common.My.MySettings"), Configuration.ClientSettingsSection)
        Settings(Url) = section.Settings.Get(Url).Value.ValueXml.InnerText
    End Sub

    Private Shared Function Rows(sql As String) As String
        Using cn As New SqlClient.SqlConnection($"Data Source={Db.Server};Initial Catalog=WS_DB;User ID={Db.User};Password={Db.Password};Pooling=false"), da As New SqlClient.SqlDataAdapter(sql, cn)
            Dim dt As New DataTable
            da.Fill(dt)
            Return String.Join(";", dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
        End Using
    End Function

    <Fact>
    Public Sub Read_and_write_through_the_web_service()
        Assert.StartsWith("http://127.0.0.1:", CStr(Settings(Url)))
        Db.Create("WS_DB")
        Dim m As New CLS_Main("", Db.Server, "WS_DB", Db.User, Db.Password, False, pShowError:=False, pWebService:="ws")
        Assert.True(CLS_Main.__WebService_Enable)
        Assert.Equal("0", CLS_Main._LastErrorCode)
        Assert.Equal(1, CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('7', -60, N'" & ChrW(1705) & "')"))
        Assert.Equal("7," & ChrW(1705), Rows("select code, name1 from T_CODING"))
        Dim dt = CLS_Main.Get_DataTable("select code, name1 from T_CODING where noe = -60")
        Assert.Equal({"7", ChrW(1705).ToString()}, dt.Rows(0).ItemArray)
        Dim r = CLS_Main.Run_Sql_Reader("select id, code from T_CODING")
        Assert.True(r.Read())
        Assert.Equal({"1", "7"}, {r("id").ToString(), r("code").ToString()})
        Assert.False(r.Read())
        Assert.Equal("1", CLS_Main.Get_return_Sql("select count(*) from T_CODING"))
        Assert.Equal(-1, CLS_Main.Run_Sql("insert into T_NONE (code) values ('7')"))
        Assert.True(CLS_Main.T_CODING.Update_T_CODING_FieldByID("1", "z", "name2"))
        ' A form saved through the generated procedure, NULLs and all.
        Dim f As New Form
        f.Controls.Add(New TextBox With {.Tag = "code", .Text = "8"})
        f.Controls.Add(New GALVANIX.RALDATEC_TextBox With {.Tag = "name1", .Text = "b"})
        Assert.True(CLS_Main.T_CODING.SaveForm(f.Controls(0), CLS_Main.Noe_Record.جنسیت, f))
        Assert.Equal("7,z,;8,,", Rows("select code, name2, id_parent from T_CODING order by id"))
        ' Records through GetDataSet and Update_T_CODING.
        Dim d As New CLS_Main.DBaseNEW_WEB("select * from T_CODING where noe = -60 order by id", "-60", "T_CODING", "id", "id", "id")
        Assert.Equal(2, d.dt.Rows.Count)
        Assert.Equal("7", d.GetItem("code").ToString())
        d.dt.Rows(0)("name1") = "a"
        d.dt.Rows(1).Delete()
        Dim add = False
        Assert.True(d.Save(New GALVANIX.MyDataGrid, add, False))
        Assert.True(add)
        Assert.Equal("7,a", Rows("select code, name1 from T_CODING"))
        ' Save shows the set it got back, so a second change is saved too.
        CType(d.bs.Current, DataRowView)("name1") = "b"
        Assert.True(d.Save(New GALVANIX.MyDataGrid, add, False))
        Assert.Equal("7,b", Rows("select code, name1 from T_CODING"))
        Dim n As New CLS_Main.DBaseNEW("select * from T_CODING where noe = -60 order by id", "-60", "T_CODING", "id", "id", "id")
        n.NewRecord(add)
        n.ds.Tables(0).Rows(1)("name1") = "c"
        n.bs.Position = 1
        Assert.True(n.Save())
        Assert.Equal("7,b;8,c", Rows("select code, name1 from T_CODING order by id"))
        Assert.Equal(2, n.dt.Rows.Count)
        ' The current row stays current in the set Save got back, and its next change is saved.
        CType(n.bs.Current, DataRowView)("name1") = "d"
        Assert.True(n.Save())
        Assert.Equal("7,b;8,d", Rows("select code, name1 from T_CODING order by id"))
    End Sub

    <Fact>
    Public Sub Wrong_service_address_fails_through_the_connect_error_path()
        Dim good = CStr(Settings(Url))
        Assert.StartsWith("http://127.0.0.1:", good)
        Settings(Url) = "http://127.0.0.1:1/ws_dravadex_deh.asmx"
        Try
            Using m As New RecordsTests.Modals
                Dim c As New CLS_Main("", Db.Server, "WS_DB", Db.User, Db.Password, False, pWebService:="ws")
                Assert.Equal("1", CLS_Main._LastErrorCode)
                Assert.Single(m.Seen)
            End Using
        Finally
            Settings(Url) = good
        End Try
    End Sub

End Class
