Imports Common
Imports System.Data.SqlClient
Imports Tests.Ui

' Menus from T_MENUS (CLS_Main.Menu, AccessMenu.FGetMenu), user rights (AccessUser), the desk
' (Frm_MizKar), find in the tree (Frm_Find) and folding a header (Menu.OnLeftRight).
Public Class MenuTests

    ''' <summary>Runs act while a timer closes each modal window that opens; returns their texts.</summary>
    Private Shared Function Dialogs(act As Action) As String
        ' Each line of the result is one modal window: its private string fields (where Mono's
        ' message box keeps its text) joined by "|" with the Text of every control that All(F)
        ' returns. If nothing modal opened while act ran, the result is "".
        Dim Said As New Text.StringBuilder
        Using T As New Timer With {.Interval = 50}
            AddHandler T.Tick, Sub()
                                   ' The list is snapshotted because setting DialogResult closes
                                   ' the form, which changes Application.OpenForms during the
                                   ' loop.
                                   For Each F In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal).ToList()
                                       ' Mono's message box keeps its text in a field, not a control.
                                       Dim Texts = F.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(X) X.FieldType Is GetType(String)).Select(Function(X) X.GetValue(F))
                                       Said.Append(String.Join("|", Texts.Concat(All(F).Select(Function(C) C.Text))) & vbLf)
                                       ' Setting DialogResult on a modal form ends its ShowDialog,
                                       ' so act can go on and the timer never sees the same window
                                       ' twice.
                                       F.DialogResult = DialogResult.OK
                                   Next
                               End Sub
            T.Start()
            act()
        End Using
        Return Said.ToString()
    End Function

    Private Shared Function Ctl(F As Control, Name As String) As Control
        ' Searches all nested controls; Single throws if the name matches none or more than one,
        ' so a renamed control fails the test loudly.
        Return F.Controls.Find(Name, True).Single()
    End Function

    ''' <summary>A user with rights f1, taken as logged in (as Frm_GetRamz does), and a main window.</summary>
    Private Shared Sub LogIn(Code As String, F1 As String)
        ' The code is stored as both code and name, f1 carries the rights string and f2 is left
        ' empty.
        Using Cn As New SqlConnection(CLS_Main.CONNECTION_STRING), Cmd As New SqlCommand("insert into T_USERS (code, name, active, f1, f2) values (@c, @c, 1, @f1, '')", Cn)
            Cn.Open()
            Cmd.Parameters.AddWithValue("@c", Code)
            Cmd.Parameters.AddWithValue("@f1", F1)
            Cmd.ExecuteNonQuery()
        End Using
        CLS_Main.REC_USER.User_Code = Code
        CLS_Main.REC_USER.User_Id_App = "7"
        CLS_Main.REC_USER.Date_App = CLS_Main.f_date(False, True)
        ' A bare form stands in as the main window; forms the menu opens become its owned forms,
        ' which Opened and Done rely on.
        CLS_Main.FrmMain = New Form
        CLS_Main.FrmMain.Show()
    End Sub

    Private Shared Function Opened() As Form
        ' The last owned form is the one opened most recently; this throws if nothing was opened.
        Return CLS_Main.FrmMain.OwnedForms.Last()
    End Function

    Private Shared Sub Done()
        ' Owned forms are disposed before the owner, and FrmMain is reset to Nothing so the next
        ' LogIn starts from a clean main window.
        For Each F In CLS_Main.FrmMain.OwnedForms
            F.Dispose()
        Next
        CLS_Main.FrmMain.Dispose()
        CLS_Main.FrmMain = Nothing
    End Sub

    <Fact>
    Public Sub Rows_stored_by_both_adders_load_into_tree_and_strip_and_open_their_forms_with_p1()
        Db.Connect()
        ' The table is emptied first so rows left by earlier runs cannot duplicate ids 5 to 8.
        CLS_Main.Menu.DeleteAllMenuFromTable()
        CLS_Main.MyApp = "Common|dll|"
        ' CreateTag takes a class name by index from Ar_Menu: index 0 gives Frm_Get_Password, as
        ' the tag asserted for row 6 shows.
        CLS_Main.Ar_Menu = {{"", "", "Frm_Get_Password"}, {"", "", "Frm_Lock"}}
        CLS_Main.Menu.Add_Menu2Table("5", "0", "Group", "||||5|100", "1")
        CLS_Main.Menu.Add_Menu2Table("6", "5", "Password", CLS_Main.Menu.CreateTag(0), "1", "pw,Enter the password")
        CLS_Main.Menu.Add_Menu2Table("7", "5", "Lock", CLS_Main.Menu.CreateTag(1, NoeFrm:=CLS_Main.Noe_Form.Form), "2", "Ali")
        CLS_Main.Menu.Add_Menu2TableNew("8", "0", "Date", "Common|dll|Frm_Change_Date|1|8|100|8", "3")
        Assert.Equal("Common|dll|Frm_Get_Password|2|0|100|6", CLS_Main.Get_return_Sql("select tag from T_MENUS where id = '6'"))
        Assert.Equal("Common Frm_Change_Date dll", CLS_Main.Get_return_Sql("select filename + ' ' + classname + ' ' + ext from T_MENUS where id = '8'"))
        ' The rights keys 5, 0, 1 and 8 match the fifth "|" field of each row's tag: 5 for the
        ' group, 0 and 1 for rows 6 and 7, and 8 for the date row.
        LogIn("u1", "5-1111111#0-1111111#1-1111111#8-1111111")
        Dim Tree As New TreeView, Strip As New MenuStrip
        ' Rows with parent "0" become children of the "Root" node and top-level strip items, and
        ' the others nest under their parent's id.
        Assert.True(CLS_Main.Menu.Load_Menu2Tree(CLS_Main.FrmMain, Tree, Strip, "Root", True))
        Assert.Equal({"Group", "Date"}, Tree.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
        Assert.Equal({"Password", "Lock"}, Tree.Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
        ' Strip items are keyed by menu id, so "5" finds the group and "6" and "7" find its
        ' drop-down items.
        Dim Group = CType(Strip.Items("5"), ToolStripMenuItem)
        Assert.Equal({"Password", "Lock"}, Group.DropDownItems.Cast(Of ToolStripItem).Select(Function(I) I.Text))
        ' The clicks below depend on the handlers this call attaches to the strip.
        CLS_Main.Menu.Add_Event_Click_Menu(Strip)
        Try
            Group.DropDownItems("6").PerformClick()
            Dim P = Opened()
            Assert.IsType(Of Frm_Get_Password)(P)
            ' The text after the comma in row 6's last argument, "pw,Enter the password", reaches
            ' the opened form's l_Msg label.
            Assert.Equal("Enter the password", Ctl(P, "l_Msg").Text)
            Dim Said = Dialogs(Sub() Group.DropDownItems("7").PerformClick())
            Assert.Equal("", Said)
            Assert.IsType(Of Frm_Lock)(Opened())
            Strip.Items("8").PerformClick()
            Assert.IsType(Of Frm_Change_Date)(Opened())
            ' A tag written by Add_Menu2TableNew is stored as given and handed to the opened form
            ' unchanged.
            Assert.Equal("Common|dll|Frm_Change_Date|1|8|100|8", Opened().Tag)
        Finally
            Done()
        End Try
    End Sub

    <Fact>
    Public Sub Rights_of_two_users_lock_the_opened_forms_controls_and_a_missing_dll_is_reported()
        Db.Connect()
        Const Tag = "Common|dll|Frm_Setting|1|40|100|40"
        ' For each of the four buttons this yields "" when it is enabled and visible, "off" when
        ' it is disabled and "hidden" when it is invisible, joined by commas. For example,
        ' ",off,off,off" means c_new is untouched and the other three are disabled but visible.
        Dim Locked = Function(F As Form) String.Join(",", {"c_new", "c_delete", "c_chap", "c_save"}.Select(Function(N) If(Ctl(F, N).Enabled, "", "off") & If(Ctl(F, N).Visible, "", "hidden")))
        LogIn("all", "40-1111111")
        Try
            Assert.True(CLS_Main.AccessMenu.FGetMenu(CLS_Main.FrmMain, Tag))
            Assert.Equal(",,,", Locked(Opened()))
            Assert.True(CLS_Main.AccessUser.CheckAccessUser(Opened()))
        Finally
            Done()
        End Try
        ' The form only: delete, print and save are hidden, or disabled when the user sees locked items.
        LogIn("look", "40-1000000")
        Try
            CLS_Main.REC_USER.UserNamayeshMenu = True
            CLS_Main.AccessMenu.FGetMenu(CLS_Main.FrmMain, Tag)
            Assert.Equal(",offhidden,offhidden,offhidden", Locked(Opened()))
            CLS_Main.REC_USER.UserNamayeshMenu = False
            CLS_Main.AccessMenu.FGetMenu(CLS_Main.FrmMain, Tag)
            Assert.Equal(",off,off,off", Locked(Opened()))
            Assert.True(CLS_Main.AccessUser.CheckAccessUser(Opened()))
            ' With rights "1000000" the form opens and the general check passes, but the
            ' delete-record right is refused.
            Assert.False(CLS_Main.AccessUser.CheckAccessUser(Opened(), CLS_Main.Noe_MSA_Mojavez.حذف_ركورد))
            ' A control named in capitals is found too.
            Dim Btn As New Button With {.Name = "btnDelete"}
            Opened().Controls.Add(Btn)
            ' With False, the delete lock reaches btnDelete even though its name is not one of the
            ' c_ names.
            CLS_Main.AccessUser.LockAccessUser(Opened(), CLS_Main.Noe_MSA_Mojavez.حذف_ركورد, False)
            Assert.False(Btn.Enabled)
            ' Key 41 has no entry in this user's rights, so the same form now fails the check.
            Opened().Tag = "Common|dll|Frm_Setting|1|41|100|41"
            Assert.False(CLS_Main.AccessUser.CheckAccessUser(Opened()))
            ' FGetMenu returns False, and the modal message it shows is caught by Dialogs so it
            ' can be searched for the file name.
            Dim Said = Dialogs(Sub() Assert.False(CLS_Main.AccessMenu.FGetMenu(CLS_Main.FrmMain, "Missing|dll|Frm_X|1|40|100|40")))
            Assert.Contains("فایل زیر پیدا نشد", Said)
            Assert.Contains("Missing.dll", Said)
            ' A class the dll lacks: no form, the loading screen closes and the menu reports failure.
            Assert.False(CLS_Main.AccessMenu.FGetMenu(CLS_Main.FrmMain, "Common|dll|Frm_NotThere|1|40|100|40"))
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(F) TypeOf F Is PleaseWait)
        Finally
            ' The shared flag is reset here so that tests running later see it off, even when an
            ' assertion failed.
            CLS_Main.REC_USER.UserNamayeshMenu = False
            Done()
        End Try
    End Sub

    Private Shared Sub Raise(C As Control, Name As String, E As EventArgs)
        ' The protected On* event methods are called by reflection, raising drag, click and key
        ' events without real input.
        GetType(Control).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C, {E})
    End Sub

    <Fact>
    Public Sub Desk_keeps_a_dropped_node_for_the_user_restores_opens_and_removes_it()
        Db.Connect()
        LogIn("u1", "12-1111111")
        Dim Node As New TreeNode("Date") With {.Name = "12", .Tag = "Common|dll|Frm_Change_Date|1|12|100|12"}
        Dim Desk As New Frm_MizKar, Desk2 As New Frm_MizKar
        Try
            Desk.Show()
            ' The dragged data wraps the TreeNode itself, and Copy is the only allowed effect.
            Dim E As New DragEventArgs(New DataObject(Node), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
            Raise(Ctl(Desk, "ListView1"), "OnDragEnter", E)
            Assert.Equal(DragDropEffects.Copy, E.Effect)
            Raise(Ctl(Desk, "ListView1"), "OnDragDrop", E)
            ' Fields f7, f8 and f9 hold the node's text, tag and name, each followed by ";".
            Assert.Equal("Date;|Common|dll|Frm_Change_Date|1|12|100|12;|12;", CLS_Main.Get_return_Sql("select f7 + '|' + f8 + '|' + f9 from T_USERS where code = 'u1'"))
            ' A second desk reloads its list from T_USERS, which shows the drop was stored rather
            ' than only shown.
            Desk2.Show()
            Dim L = CType(Ctl(Desk2, "ListView1"), ListView)
            Assert.Equal({"Date", Node.Tag, "12"}, {L.Items(0).Text, L.Items(0).Tag, L.Items(0).Name})
            L.Items(0).Selected = True
            Raise(L, "OnDoubleClick", EventArgs.Empty)
            Assert.IsType(Of Frm_Change_Date)(Opened())
            ' Pressing Delete removes the item from the list and clears the stored f7 to "".
            Raise(L, "OnKeyDown", New KeyEventArgs(Keys.Delete))
            Assert.Equal(0, L.Items.Count)
            Assert.Equal("", CLS_Main.Get_return_Sql("select f7 from T_USERS where code = 'u1'"))
        Finally
            Desk.Dispose()
            Desk2.Dispose()
            Done()
        End Try
    End Sub

    <Fact>
    Public Sub Find_marks_the_matching_nodes_at_every_depth()
        Dim T As New TreeView
        T.Nodes.Add("a", "Menu").Nodes.Add("b", "Backup").Nodes.Add("c", "Backup log")
        T.Nodes.Add("d", "Tools")
        ' Lists the keys of the nodes painted pink; Find with True searches every depth, so the
        ' grandchild "c" is included.
        Dim Marked = Function() String.Join(",", {"a", "b", "c", "d"}.Where(Function(K) T.Nodes.Find(K, True)(0).BackColor = Color.Pink))
        Using F As New Frm_Find(T)
            F.Show()
            Ctl(F, "txtSearchTerm").Text = "Backup"
            CType(Ctl(F, "btnFind"), Button).PerformClick()
            Assert.Equal("b,c", Marked())
            Ctl(F, "txtSearchTerm").Text = "Tools"
            CType(Ctl(F, "btnFind"), Button).PerformClick()
            ' Only "d" stays marked, so each new search clears the marks left by the previous one.
            Assert.Equal("d", Marked())
        End Using
    End Sub

    <Fact>
    Public Sub OnLeftRight_folds_a_header_and_opens_it_to_its_size()
        Dim H As New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup With {.Dock = DockStyle.Left, .Width = 200}
        H.ButtonSpecs.Add(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup)
        CLS_Main._Suppress = CLS_Main.Supppress.DontSupperess
        CLS_Main.Menu.OnLeftRight(H)
        ' The first call folds a left-docked header to a width of 23; the second call restores the
        ' width of 200 and sets the primary header to Left.
        Assert.Equal(23, H.Width)
        CLS_Main.Menu.OnLeftRight(H)
        Assert.Equal({200, ComponentFactory.Krypton.Toolkit.VisualOrientation.Left}, {H.Width, H.HeaderPositionPrimary})
        H.Dock = DockStyle.Top
        H.Height = 120
        ' When the header is docked to the top, the fold acts on Height instead of Width, going to
        ' 23 and then back to 120.
        CLS_Main.Menu.OnLeftRight(H)
        Assert.Equal(23, H.Height)
        CLS_Main.Menu.OnLeftRight(H)
        Assert.Equal(120, H.Height)
    End Sub

End Class
