Imports Common

' The program's start (start/): a new database made from Schema.sql and given its first user, then
' the routine behind the licence check: the login, the main window with the menu rows.
Public Class StartTests

    ''' <summary>Fills the login Frm_GetRamz (code, password, its sum question) and presses OK.</summary>
    Public Shared Sub LogIn(L As Frm_GetRamz, pCode As String, pPassword As String)
        L.t_code.Text = pCode
        L.t_code_Leave(L, EventArgs.Empty)
        L.t_ramz.Text = pPassword
        L.t_ans.Text = GetType(Frm_GetRamz).GetField("mAnsCap", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(L).ToString()
        L.c_ok.PerformClick()
    End Sub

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
            Assert.Equal(8, Rows.Rows.Count)
            For Each R As DataRow In Rows.Rows
                Dim N = F.Tree.Nodes.Find(R("id"), True).Single()
                Assert.Equal({R("name"), R("id_parent")}, {N.Text, N.Parent.Name})
                Assert.NotEqual(Color.Silver, N.ForeColor)
            Next
            ' The names as the program stores text (CLS_Main.OKSTR): Arabic ي and ك.
            Assert.Equal({"سيستم", "ابزار"}, F.Menu.Items.Cast(Of ToolStripItem).Select(Function(I) I.Text))
            Assert.Equal(3, CType(F.Menu.Items(1), ToolStripMenuItem).DropDownItems.Count)
            Assert.Equal(8, F.Grid.Dgv.Rows.Count)
            Application.DoEvents()
            Assert.True(F.Desk.Visible)
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub Persian_words_typed_into_find_and_the_grids_search_boxes_find_the_menu_rows()
        Assert.True(Start.Program.Connect(Db.Server, $"S_{Process.GetCurrentProcess().Id}_{Now.Ticks}", Db.User, Db.Password))
        Dim F = Start.Program.Run(Sub(L) LogIn(L, "1", "1"), False)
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

End Class
