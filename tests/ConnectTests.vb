Imports Common

' Connecting to SQL Server (the stand-in) through CLS_Main, and running SQL on it.
Public Class ConnectTests

    <Fact>
    Public Sub Connect_with_sql_login_then_write_and_read_back()
        Db.Connect()
        Assert.Equal(ConnectionState.Open, CLS_Main.SQL_CONNECTION.State)
        ' Writes a row whose name1 is a non-ASCII character, sent in an N'' literal so it stays
        ' Unicode.
        CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('7', 1, N'" & ChrW(1705) & "')", True, True)
        Dim dt As DataTable = CLS_Main.Get_DataTable("select code, name1 from T_CODING where noe = 1")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("7", dt.Rows(0)("code").ToString())
        ' A count of 1 holds only if T_CODING was empty before this test's insert.
        Assert.Equal("1", CLS_Main.Get_return_Sql("select count(*) from T_CODING").ToString())
    End Sub

End Class
