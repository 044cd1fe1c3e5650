Imports Common

' The program's start (start/): a new database made from Schema.sql and given its first user, then
' the routine behind the licence check: a queued restore, the login, the main window with the menu
' rows, and jobs from its menu and grid.
Public Class StartTests

    ''' <summary>Fills the login Frm_GetRamz (code, password, its sum question) and presses OK.</summary>
    Public Shared Sub LogIn(L As Frm_GetRamz, pCode As String, pPassword As String)
        L.t_code.Text = pCode
        L.t_code_Leave(L, EventArgs.Empty)
        L.t_ramz.Text = pPassword
        L.t_ans.Text = GetType(Frm_GetRamz).GetField("mAnsCap", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(L).ToString()
        L.c_ok.PerformClick()
        ' A refused login is left, so that Run returns Nothing.
        If L.DialogResult <> DialogResult.OK Then L.Close()
    End Sub

    ''' <summary>Clicks the main window's menu item pText, answering the windows it shows (Yes).</summary>
    Private Shared Sub MenuClick(F As Start.Frm_Main, pText As String)
        Dim Item = F.Menu.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(I) I.DropDownItems.Cast(Of ToolStripItem)).Single(Function(I) I.Text = pText)
        GridTests.Answering(Sub(D) D.DialogResult = DialogResult.Yes, Sub() Item.PerformClick())
    End Sub

    ''' <summary>Presses button pName of the open form of type T, answering the windows it shows (Yes).</summary>
    Private Shared Sub Press(Of T As Form)(pName As String)
        Dim B = CType(Application.OpenForms.OfType(Of T).Single().Controls.Find(pName, True)(0), Button)
        GridTests.Answering(Sub(D) D.DialogResult = DialogResult.Yes, Sub() B.PerformClick())
    End Sub

    ''' <summary>A new database made by the start, and the main window after user 1 has logged in.</summary>
    Public Shared Function Started() As Start.Frm_Main
        Assert.True(Start.Program.Connect(Db.Server, $"S_{Process.GetCurrentProcess().Id}_{Now.Ticks}", Db.User, Db.Password))
        Return Start.Program.Run(Sub(L) LogIn(L, "1", "1"), False)
    End Function

    ''' <summary>Runs the main window's message loop, as the program does, until it closes; False when it was still open after 10 s.</summary>
    Private Shared Function Ends(F As Start.Frm_Main) As Boolean
        Dim Open As Boolean
        Using T As New Timer With {.Interval = 10000}
            AddHandler T.Tick, Sub()
                                   Open = True
                                   F.Close()
                               End Sub
            T.Start()
            Application.Run(F)
        End Using
        Return Not Open
    End Function

    ''' <summary>Closes the main window the start returned, with its desk.</summary>
    Public Shared Sub Close(F As Start.Frm_Main)
        F.Close()
        F.Dispose()
        CLS_Main.FrmMain = Nothing
    End Sub

    <Fact>
    Public Sub New_database_then_login_reaches_main_window_with_the_menu_rows()
        Dim Name = $"S_{Process.GetCurrentProcess().Id}_{Now.Ticks}"
        Assert.True(Start.Program.Connect(Db.Server, Name, Db.User, Db.Password))
        ' The first user, as CLS_Main.Add_One_User stores it.
        Assert.Equal("1", CLS_Main.Get_return_Sql("select count(*) from T_CODING where noe = 2 and name1 = '1'"))
        Dim F = Start.Program.Run(Sub(L) LogIn(L, "1", "1"), False)
        Try
            Assert.Same(F, CLS_Main.FrmMain)
            Assert.Equal("1", CLS_Main.REC_USER.User_Code)
            Dim Rows = CLS_Main.Get_DataTable("select id, id_parent, name from T_MENUS where noe = 0")
            Assert.Equal(9, Rows.Rows.Count)
            For Each R As DataRow In Rows.Rows
                Dim N = F.Tree.Nodes.Find(R("id"), True).Single()
                Assert.Equal({R("name"), R("id_parent")}, {N.Text, N.Parent.Name})
                Assert.NotEqual(Color.Silver, N.ForeColor)
            Next
            ' The names as the program stores text (CLS_Main.OKSTR): Arabic ي and ك.
            Assert.Equal({"سيستم", "ابزار"}, F.Menu.Items.Cast(Of ToolStripItem).Select(Function(I) I.Text))
            Assert.Equal(3, CType(F.Menu.Items(1), ToolStripMenuItem).DropDownItems.Count)
            Assert.Equal(9, F.Grid.Dgv.Rows.Count)
            Application.DoEvents()
            Assert.True(F.Desk.Visible)
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub Persian_words_typed_into_find_and_the_grids_search_boxes_find_the_menu_rows()
        Dim F = Started()
        Try
            ' Ctrl+F finds in the tree; the words are typed with Persian ی and ک.
            GetType(Form).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {New KeyEventArgs(Keys.Control Or Keys.F)})
            Dim Find = F.OwnedForms.OfType(Of Frm_Find).Single()
            Find.Controls.Find("txtSearchTerm", True)(0).Text = "تغییر"
            CType(Find.Controls.Find("btnFind", True)(0), Button).PerformClick()
            Assert.Equal({"11", "12"}, {"1", "2", "11", "12", "13", "21", "22", "23"}.Where(Function(K) F.Tree.Nodes.Find(K, True)(0).BackColor = Color.Pink))
            ' The grid's search box on the name column, then the search box over that column.
            Dim Ids = Function() F.Grid.Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells(0).Value))
            CType(F.Grid.Controls.Find("cmb_Search", True)(0), ComboBox).SelectedIndex = 2
            F.Grid.t_search.Text = "کاری"
            Assert.Equal({"12"}, Ids())
            F.Grid.t_search.Text = ""
            F.Grid.Controls.Find("_txtname", True)(0).Text = "پشتیبان گیری"
            Assert.Equal({"21"}, Ids())
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub Print_preview_from_the_main_windows_grid()
        Dim F = Started()
        Try
            ' Frm_Print (its settings kept under the main window's name) and its print preview.
            Dim Seen = GridTests.Answering(Sub(D)
                                               If TypeOf D Is GALVANIX.Frm_Print Then CType(D.Controls.Find("c_ok", True)(0), Button).PerformClick()
                                               D.Close()
                                           End Sub, AddressOf F.Grid.U_Print)
            Assert.Equal({"Frm_Print", "PrintPreviewDialog"}, Seen)
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub Password_changed_from_the_menu_is_the_one_the_next_login_takes()
        Dim F = Started()
        MenuClick(F, "تغيير رمز عبور")
        For Each T In {"t_ramz_ghadim|1", "t_ramz_jadid|n1", "t_tekrar_ramz|n1"}
            Application.OpenForms.OfType(Of Frm_Change_Password).Single().Controls.Find(T.Split("|"c)(0), True)(0).Text = T.Split("|"c)(1)
        Next
        Press(Of Frm_Change_Password)("c_ok")
        Close(F)
        GridTests.Answering(Sub(D) D.Close(), Sub() F = Start.Program.Run(Sub(L) LogIn(L, "1", "n1"), False))
        Assert.NotNull(F)
        Close(F)
    End Sub

    <Fact>
    Public Sub Restore_queued_from_the_menu_is_done_by_the_next_start()
        ' The program's own server as start.sh runs it, "(local)" on port 1433, with a data folder of its own.
        Dim Data = IO.Path.Combine(IO.Path.GetTempPath(), $"local_{Process.GetCurrentProcess().Id}")
        Dim Server = Process.Start(New ProcessStartInfo("dotnet", $"out/sqlserver/SqlServer.dll --settings stubs/SqlServer/local.ini --data {Data}") With {.WorkingDirectory = Db.Root, .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Name = $"S_{Process.GetCurrentProcess().Id}_{Now.Ticks}", File = IO.Path.Combine(IO.Path.GetTempPath(), Name & ".bak")
        Try
            Assert.StartsWith("SQLSERVER READY 127.0.0.1,1433 ", Server.StandardOutput.ReadLine())
            Assert.True(Start.Program.Connect("(local)", Name, Db.User, Db.Password))
            CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('1', 1, N'kept')", True, False)
            CLS_Main.Run_Sql("BACKUP DATABASE [" & Name & "] TO Disk = '" & File & "'", True, False)
            CLS_Main.Run_Sql("delete from T_CODING where name1 = N'kept'", True, False)
            Dim F = Start.Program.Run(Sub(L) LogIn(L, "1", "1"), False)
            MenuClick(F, "بازيابي اطلاعات")
            Application.OpenForms.OfType(Of Frm_Restore_Database).Single().Controls.Find("T_Path", True)(0).Text = File
            Press(Of Frm_Restore_Database)("c_ok")
            ' The program ends, and its sessions with it; at the next start the restore is confirmed.
            Assert.True(Ends(F))
            Close(F)
            For Each Cn In {CLS_Main.SQL_CONNECTION, CLS_Main.SQL_CONNECTION1, CLS_Main.SQL_CONNECTION2, CLS_Main.SQL_CONNECTION3, CLS_Main.SQL_CONNECTION4}
                Cn.Close()
            Next
            Assert.True(Start.Program.Connect("(local)", Name, Db.User, Db.Password))
            GridTests.Answering(Sub(D) If TypeOf D IsNot Frm_GetRamz Then D.DialogResult = DialogResult.Yes,
                                Sub() F = Start.Program.Run(Sub(L) LogIn(L, "1", "1"), False))
            Close(F)
            Assert.Equal("1", CLS_Main.Get_return_Sql("select count(*) from T_CODING where name1 = N'kept'").ToString())
        Finally
            ' A queue left by a failure would be met by every later start.
            Microsoft.Win32.Registry.SetValue(CLS_Main.REC_USER.REG_MAIN_KEY, CLS_Main.REC_USER.REG_Path_Restore, "")
            Server.Kill()
            IO.File.Delete(File)
            IO.Directory.Delete(Data, True)
        End Try
    End Sub

    <Fact>
    Public Sub Exit_row_of_the_menu_closes_the_main_window()
        Dim F = Started()
        MenuClick(F, "خروج از برنامه")
        Assert.True(Ends(F))
        Close(F)
    End Sub

    <Fact>
    Public Sub Web_service_login_on_a_new_service_database()
        ' The service's address as WebServiceTests hands it to Common's settings.
        Assert.StartsWith("http://127.0.0.1:", CStr(WebServiceTests.Settings(WebServiceTests.Url)))
        Using Cn As New SqlClient.SqlConnection($"Data Source={Db.Server};Initial Catalog=master;User ID={Db.User};Password={Db.Password};Pooling=false"),
              Cmd As New SqlClient.SqlCommand("IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'WS_DB') DROP DATABASE [WS_DB]", Cn)
            Cn.Open()
            Cmd.ExecuteNonQuery()
        End Using
        Assert.True(Start.Program.Connect(Db.Server, "WS_DB", Db.User, Db.Password, "ws"))
        Dim F As Start.Frm_Main = Nothing
        GridTests.Answering(Sub(D) D.Close(), Sub() F = Start.Program.Run(Sub(L) LogIn(L, "1", "1"), False))
        Try
            Assert.Equal("1", CLS_Main.REC_USER.User_Code)
            Assert.Equal(9, F.Grid.Dgv.Rows.Count)
        Finally
            Close(F)
        End Try
    End Sub

End Class
