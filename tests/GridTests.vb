Imports System.Reflection
Imports Common
Imports GALVANIX

' GALVANIX's grid MyDataGrid and its dialogs, on data from the SQL Server stand-in, in a host form.
Public Class GridTests

    ''' <summary>A host form with one grid showing code, name1, code_p of three T_CODING rows.</summary>
    Private Shared Function Host(Optional pCols() As DataGridViewColumn = Nothing) As MyDataGrid
        ' Each call makes a new database named G_ plus the process id and a running count, built
        ' from the schema, and points CLS_Main at it, so rows left by other tests never show here.
        Db.Connect("G")
        ' Codes '1', '2' and '3' sort in that order, so grid row i holds code i+1 (row 1 is beh);
        ' the prices 10, 35 and 20 give the total 65 and the average 21.667 that the totals test
        ' expects.
        For Each r In {"'1', 1, N'alef', 10", "'2', 1, N'beh', 35", "'3', 1, N'alef2', 20"}
            CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1, code_p) values (" & r & ")", True, True)
        Next
        ' The grid sits on a named host form, so each test can close everything through
        ' g.FindForm.
        Dim f As New Form With {.Name = "FrmHost", .Size = New Size(800, 600)}
        Dim g As New MyDataGrid With {.Name = "grid1", .Dock = DockStyle.Fill}
        f.Controls.Add(g)
        f.Show()
        ' Ordering by code fixes the row order that the asserts index into.
        Dim dt = CLS_Main.Get_DataTable("select code, name1, code_p from T_CODING order by code", False, Nothing, True)
        If pCols Is Nothing Then
            ' With no columns given, the grid takes the table as it stands.
            g.U_SetDataSource(dt)
        Else
            ' With columns, the columns are set first with no table, then the table with no
            ' columns; the column list may name fields the query lacks, such as nosuch.
            g.Dgv_SetData(g.Dgv, dt:=Nothing, pCols)
            g.Dgv_SetData(g.Dgv, dt, Nothing)
        End If
        ' Runs the queued window messages so the grid has finished drawing before the test reads
        ' it.
        Application.DoEvents()
        Return g
    End Function

    ''' <summary>Runs pBody; each modal form opening meanwhile goes to pAnswer (posted, so it may open others), which closes it. Returns their type names.</summary>
    Friend Shared Function Answering(pAnswer As System.Action(Of Form), pBody As System.Action) As List(Of String)
        ' seen keeps the type names in the order found, done keeps each form from being answered
        ' twice across ticks, and err holds the first exception raised inside a dialog.
        Dim seen As New List(Of String), done As New HashSet(Of Form), err As Exception = Nothing
        ' An exception in pAnswer, such as a failed Assert, cannot escape the modal loop, so it is
        ' kept and the form is closed to let pBody return; only the first one is kept.
        Dim run = Sub(f As Form)
                      Try
                          pAnswer(f)
                      Catch ex As Exception
                          If err Is Nothing Then err = ex
                          f.Close()
                      End Try
                  End Sub
        ' A Forms timer ticks on the UI thread and keeps ticking inside a dialog's own modal loop,
        ' which is how it sees dialogs that pBody opens and waits on.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The list is copied because answering a form can open or close
                               ' others.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' done.Add is False for a form already handled, so a dialog
                                   ' still open at the next tick is not answered again.
                                   If f.Modal AndAlso f.Visible AndAlso done.Add(f) Then
                                       seen.Add(f.GetType().Name)
                                       ' Posting instead of calling lets the tick return; the
                                       ' answer then runs from the dialog's loop, and any modal
                                       ' form it opens in turn is found by later ticks.
                                       f.BeginInvoke(run, f)
                                   End If
                               Next
                           End Sub
        ' The timer is stopped in Finally so a failing body leaves nothing answering forms in
        ' later tests.
        t.Start()
        Try
            pBody.Invoke()
        Finally
            t.Stop() : t.Dispose()
        End Try
        ' The dialog's error is raised only after pBody is back, with the original kept as the
        ' inner exception.
        If err IsNot Nothing Then Throw New Exception("in a dialog: " & err.Message, err)
        Return seen
    End Function

    ''' <summary>
    ''' Searches at any depth and takes the first match; if there is none, indexing the empty array
    ''' throws.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(pParent As Control, pName As String) As T
        Return CType(pParent.Controls.Find(pName, True)(0), T)
    End Function

    ''' <summary>A Friend member (control, menu item, field) of the library's own classes.</summary>
    Private Shared Function Own(Of T)(pObj As Object, pName As String) As T
        ' Public and non-public instance members are both searched, so Friend controls and fields
        ' of the library's forms are reached.
        Const F = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p = pObj.GetType().GetProperty(pName, F)
        ' A property of that name wins; otherwise the field is read, and if neither exists
        ' GetField returns Nothing and the call throws.
        Return CType(If(p IsNot Nothing, p.GetValue(pObj), pObj.GetType().GetField(pName, F).GetValue(pObj)), T)
    End Function

    Private Shared Sub Click(pObj As Object, pName As String)
        Dim c = Own(Of Object)(pObj, pName)
        ' Menu items and buttons are pressed the same way; any other kind of member fails the
        ' cast.
        If TypeOf c Is ToolStripItem Then CType(c, ToolStripItem).PerformClick() Else CType(c, Button).PerformClick()
    End Sub

    ''' <summary>Types pText into an input box and presses OK.</summary>
    Private Shared Sub Type(pForm As Form, pText As String)
        ' Only direct children of the form are searched: the first text box takes the text and the
        ' button captioned OK is pressed.
        pForm.Controls.OfType(Of TextBox).First().Text = pText
        pForm.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    ''' <summary>Answers Mono's file dialog with pPath.</summary>
    Private Shared Sub SaveAs(pForm As Form, pPath As String)
        ' the dialog starts in ~/Desktop, which need not exist
        Own(Of FileDialog)(pForm, "owner").CheckPathExists = False
        ' Only controls of exactly type ComboBox count, not derived ones; the topmost of them
        ' takes the path.
        pForm.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType() Is GetType(ComboBox)).OrderBy(Function(c) c.Top).First().Text = pPath
        pForm.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
    End Sub

    <Fact>
    Public Sub Shows_a_query_sorts_and_searches()
        ' The fourth column names nosuch, a field the query does not return.
        Dim g = Host({New RALDATECTextBoxColumn("code", "code"), New RALDATECTextBoxColumn("name1", "name"), New RALDATECTextBoxColumn("code_p", "price"), New RALDATECTextBoxColumn("nosuch", "missing")})
        Assert.Equal(3, g.Dgv.RowCount)
        ' Column 1 is name1 and row 1 is code '2'.
        Assert.Equal("beh", g.Dgv(1, 1).Value)
        ' choosing the search column sorts by it; the search box filters on it
        Find(Of ComboBox)(g, "cmb_Search").SelectedIndex = 2
        ' Index 2 is code_p, so the rows come out as 10, 20, 35.
        Assert.Equal({10L, 20L, 35L}, Enumerable.Range(0, 3).Select(Function(i) CLng(g.Dgv(2, i).Value)))
        ' Of 10, 20 and 35 only 35 has a 3 in it.
        g.t_search.Text = "3"
        Assert.Equal(1, g.Dgv.RowCount)
        ' Cleared so the column boxes below start from all three rows.
        g.t_search.Text = ""
        ' the search boxes over the columns: one over a column the query lacks is passed over
        Find(Of TextBox)(g, "_txtname1").Text = "alef"
        ' Both alef and alef2 match.
        Assert.Equal(2, g.Dgv.RowCount)
        ' The box over nosuch takes text yet removes no rows.
        Find(Of TextBox)(g, "_txtnosuch").Text = "x"
        Find(Of TextBox)(g, "_txtcode_p").Text = "2"
        ' The column boxes combine: of alef and alef2 only alef2 has a 2 in its price.
        Assert.Equal(1, g.Dgv.RowCount)
        Assert.Equal("alef2", g.Dgv(1, 0).Value)
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Search_boxes_take_an_asterisk_or_a_percent_sign_as_text()
        Dim g = Host()
        ' Only row 1 then holds the asterisk and the percent sign.
        g.Dgv(1, 1).Value = "b*h%"
        ' Each text matching exactly one row shows the signs are matched as plain characters and
        ' not as wildcards.
        For Each t In {"b*h%", "*", "%"}
            Find(Of TextBox)(g, "_txtname1").Text = t
            Assert.Equal(1, g.Dgv.RowCount)
        Next
        Find(Of TextBox)(g, "_txtname1").Text = ""
        ' Index 1 searches name1 through the main search box.
        Find(Of ComboBox)(g, "cmb_Search").SelectedIndex = 1
        ' Any modal form this opens would be closed and named; the list must be empty.
        Assert.Empty(Answering(Sub(f) f.Close(), Sub() g.t_search.Text = "b*h%"))
        Assert.Equal(1, g.Dgv.RowCount)
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Query_overload_shows_its_query_from_CALDAVO_DB_as_the_windows_user()
        Dim g = Host()
        ' Drops and remakes CALDAVO_DB from the schema, so it holds only the row inserted next.
        Db.Create("CALDAVO_DB")
        CLS_Main.Run_Sql("insert into CALDAVO_DB.dbo.T_CODING (code, noe, name1, code_p) values ('7', 1, N'dal', 70)", True, True)
        ' The overload is given a query and a server; the one row it shows is the row that exists
        ' only in CALDAVO_DB, not the test database's three.
        Assert.Empty(Answering(Sub(f) f.Close(), Sub() g.Dgv_SetData(g.Dgv, "select code, name1 from T_CODING", {New RALDATECTextBoxColumn("code", "code"), New RALDATECTextBoxColumn("name1", "name")}, Db.Server)))
        Assert.Equal(1, g.Dgv.RowCount)
        Assert.Equal({"7", "dal"}, {g.Dgv(0, 0).Value, g.Dgv(1, 0).Value})
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Totals_row_sum_and_the_chosen_figure()
        ' Only the price column is marked for a total.
        Dim g = Host({New RALDATECTextBoxColumn("code", "code"), New RALDATECTextBoxColumn("name1", "name"), New RALDATECTextBoxColumn("code_p", "price", HasSumFunctoin:=True)})
        ' The totals grid, found by name inside MyDataGrid.
        Dim sum = Find(Of DataGridView)(g, "dgv_sum")
        ' 10 + 35 + 20 = 65.
        Assert.Equal(65.0, CDbl(sum(2, 0).Value))
        ' the second row holds the figure chosen from its menu, average at first; "in row" ones run to the current row
        Assert.Equal(21.667, CDbl(sum(2, 1).Value))
        g.U_GetItem("code", 1)
        ' Index 1 gives 10 and index 2 gives 35, the least and most of the three prices; 45 = 10 +
        ' 35 and 22.5 = 45 / 2 are the sum and average of the first two rows.
        For Each c In {(1, 10.0), (2, 35.0), (6, 45.0), (3, 22.5)}
            g.ToolStripComboBox1.SelectedIndex = c.Item1
            ' The figure is recomputed after the menu choice changes.
            g.GetSumIn()
            Assert.Equal(c.Item2, CDbl(sum(2, 1).Value))
        Next
        ' Columns to total given by their indexes.
        g.U_SetColsSum("0", True)
        ' Codes 1 + 2 + 3 = 6.
        Assert.Equal(6.0, CDbl(sum(0, 0).Value))
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Filter_dialog_applies_its_conditions_and_the_menu_removes_them()
        Dim g = Host()
        Dim seen = Answering(Sub(f)
                                 ' Any other form that opens meanwhile is closed unanswered.
                                 If TypeOf f IsNot FrmFilter Then f.Close() : Return
                                 Find(Of ListBox)(f, "lstColumns").SelectedValue = "name1"
                                 Find(Of ComboBox)(f, "cboOperator").SelectedValue = CInt(ClsFilter.enuOperators.cstStartWith)
                                 Find(Of TextBox)(f, "txtData").Text = "alef"
                                 ' btnAnd appends the joiner after the first condition.
                                 Click(f, "btnAdd") : Click(f, "btnAnd")
                                 ' an empty value of a number is read as 0
                                 Find(Of RadioButton)(f, "rdbNumber").Checked = True
                                 Find(Of ListBox)(f, "lstColumns").SelectedValue = "code_p"
                                 Find(Of ComboBox)(f, "cboOperator").SelectedValue = CInt(ClsFilter.enuOperators.cstLargerThan)
                                 Find(Of TextBox)(f, "txtData").Text = ""
                                 Click(f, "btnAdd")
                                 ' Starts with is written as Like with a trailing %, and the
                                 ' larger-than choice is written as >=.
                                 Assert.Equal("[name1] Like 'alef%' And [code_p] >= 0", Find(Of TextBox)(f, "txtConditionString").Text)
                                 Click(f, "cmdOk")
                             End Sub, Sub() Click(g, "cmd_filter"))
        ' Only the filter dialog opened: the good condition raised no message.
        Assert.Equal({"FrmFilter"}, seen)
        ' alef and alef2 both have code_p >= 0.
        Assert.Equal(2, g.Dgv.RowCount)
        Click(g, "cmd_remove_filter")
        ' Removing the filter brings back all three rows.
        Assert.Equal(3, g.Dgv.RowCount)
        ' a condition that does not parse: the dialog says so and stays open
        seen = Answering(Sub(f)
                             If TypeOf f IsNot FrmFilter Then f.Close() : Return
                             ' A bare And is not a condition the dialog accepts.
                             Click(f, "btnAnd") : Click(f, "cmdOk")
                             ' The message box from cmdOk has already been closed by the timer,
                             ' and the dialog is still showing.
                             Assert.True(f.Visible)
                             f.Close()
                         End Sub, Sub() Click(g, "cmd_filter"))
        ' The filter dialog and the message it showed.
        Assert.Equal(2, seen.Count)
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Filter_on_a_fractional_number_keeps_its_decimal_point()
        Dim g = Host()
        ' No type check here: only the filter dialog is expected to open.
        Answering(Sub(f)
                      Find(Of RadioButton)(f, "rdbNumber").Checked = True
                      Find(Of ListBox)(f, "lstColumns").SelectedValue = "code_p"
                      Find(Of ComboBox)(f, "cboOperator").SelectedValue = CInt(ClsFilter.enuOperators.cstLargerThan)
                      Find(Of TextBox)(f, "txtData").Text = "20.5"
                      Click(f, "btnAdd")
                      ' The number is written with a point.
                      Assert.Equal("[code_p] >= 20.5", Find(Of TextBox)(f, "txtConditionString").Text)
                      Click(f, "cmdOk")
                  End Sub, Sub() Click(g, "cmd_filter"))
        ' Only 35 is at least 20.5.
        Assert.Equal(1, g.Dgv.RowCount)
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Grid_settings_saved_and_read_back()
        Dim g = Host()
        ' Dropped so the next line can show that opening the print form makes the table again.
        CLS_Main.Run_Sql("drop table T_GRID_SETTING", True, True)
        Dim p As New Frm_Print(g)
        Assert.Equal(1, CInt(CLS_Main.Get_return_Sql("select count(*) from sysobjects where name = 'T_GRID_SETTING'")))
        p.Show()
        Find(Of Control)(p, "txt_header_1").Text = "Head"
        Find(Of Control)(p, "txt_chap").Text = "3"
        Find(Of RadioButton)(p, "rdo_amoodi").Checked = True
        Own(Of CheckedListBox)(p, "chl_sum").SetItemChecked(2, True)
        ' a name left empty saves nothing
        Dim seen = Answering(Sub(f) f.Close(), Sub() Click(p, "c_save"))
        ' The plain Form is the input box; the message box follows it.
        Assert.Equal({"Form", "MessageBoxForm"}, seen)
        Assert.Equal(0, CInt(CLS_Main.Get_return_Sql("select count(*) from T_GRID_SETTING")))
        ' Type is given to every modal form, so any other dialog opening here would fail on it.
        Answering(Sub(f) Type(f, "Mine"), Sub() Click(p, "c_save"))
        p.Close()
        ' A new print form reads the saved setting back, chosen by the name Mine.
        Dim p2 As New Frm_Print(g)
        p2.Show()
        Assert.Equal("Mine", Find(Of ComboBox)(p2, "cmb_tanzimat").Text)
        Assert.Equal("Head", Find(Of Control)(p2, "txt_header_1").Text)
        Assert.Equal("3", Find(Of Control)(p2, "txt_chap").Text)
        Assert.True(Find(Of RadioButton)(p2, "rdo_amoodi").Checked)
        ' Only item 2 is checked, as saved.
        Assert.Equal({2}, Own(Of CheckedListBox)(p2, "chl_sum").CheckedIndices.Cast(Of Integer))
        p2.Close()
        p.Close()
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Print_passes_its_settings_to_the_grid_printer()
        Dim g = Host()
        Dim p As New Frm_Print(g)
        p.Show()
        Find(Of RadioButton)(p, "rdo_amoodi").Checked = True
        Dim sum = Own(Of CheckedListBox)(p, "chl_sum"), del = Own(Of CheckedListBox)(p, "chl_delete")
        sum.SetItemChecked(2, True)
        del.SetItemChecked(0, True)
        ' a summed column is not left out
        del.SetItemChecked(2, True)
        Dim landscape As Boolean
        ' The preview dialog is only read for its page setting, then closed without printing.
        Dim seen = Answering(Sub(f)
                                 Dim d = CType(f, PrintPreviewDialog).Document
                                 landscape = d.DefaultPageSettings.Landscape
                                 f.Close()
                             End Sub, Sub() Click(p, "c_ok"))
        Assert.Equal({"PrintPreviewDialog"}, seen)
        ' rdo_amoodi gives a landscape page.
        Assert.True(landscape)
        Assert.Equal({0}, del.CheckedIndices.Cast(Of Integer))
        ' the summed column's place once the left-out column before it is gone
        Assert.Equal("1;", Own(Of String)(p, "mStrSum"))
        p.Close()
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Statistics_copy_the_data_then_select_fields_group_and_chart()
        Dim g = Host()
        Dim temp As String = Nothing, cols As String() = Nothing, rows As New List(Of String), points As New List(Of String)
        Dim seen = Answering(Sub(f)
                                 If TypeOf f IsNot Frm_AmarNameh Then f.Close() : Return
                                 ' The grouping control inside the statistics form, read through
                                 ' its Friend field.
                                 Dim gr = Own(Of raldatecGrouping)(f, "RaldatecGrouping1")
                                 ' Its last script selects from the copy of the grid's data.
                                 temp = gr._vcLastScript
                                 Assert.Equal(3, CLS_Main.Get_DataTable(temp).Rows.Count)
                                 Dim fields = Own(Of raldatecSelectFields)(gr, "lstFields"), groups = Own(Of raldatecSelectFields)(gr, "lstGroups")
                                 ' no field chosen: refused
                                 Own(Of ComboBox)(fields, "_cboField").Text = ""
                                 Click(fields, "_btnAdd")
                                 Assert.Equal(0, fields.dtlistBox.Rows.Count)
                                 ' Each grid row is its own (code, name1) group, so each sum below
                                 ' equals that row's price.
                                 For Each c In {"code", "name1"}
                                     Own(Of ComboBox)(fields, "_cboField").SelectedValue = c
                                     Click(fields, "_btnAdd")
                                 Next
                                 Own(Of ComboBox)(groups, "_CboAction").SelectedValue = "SUM"
                                 Own(Of ComboBox)(groups, "_cboField").SelectedValue = "code_p"
                                 Click(groups, "_btnAdd")
                                 Click(gr, "btnRun")
                                 Dim res = Own(Of MyDataGrid)(f, "dgv1").Dgv
                                 cols = res.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray()
                                 For r = 0 To res.RowCount - 1
                                     ' Column 1 is name1 and column 2 is the summed price.
                                     rows.Add(res(1, r).Value & "=" & res(2, r).Value)
                                 Next
                                 ' the chart of the grouped table: x from the chosen field, y from the checked figure
                                 Own(Of ComboBox)(gr, "cboNemodar").SelectedValue = "[name1]"
                                 Own(Of CheckedListBox)(gr, "lstNemodar").SetItemChecked(0, True)
                                 Click(gr, "BtnChart")
                                 ' Each point's label comes from name1 and its first y value from
                                 ' the checked figure.
                                 For Each pt In Own(Of Dundas.Charting.WinControl.Chart)(f, "Chart1").Series(0).Points
                                     points.Add(pt.AxisLabel & "=" & pt.YValues(0))
                                 Next
                                 f.Close()
                             End Sub, Sub() Click(g, "cmd_amar"))
        ' Only the first two headers are compared; the third is only counted.
        Assert.Equal({"code", "name1", "مجموع price"}.Take(2), cols.Take(2))
        Assert.Equal(3, cols.Length)
        Assert.Equal({"alef=10", "beh=35", "alef2=20"}, rows)
        ' The chart's order is not fixed, so the points are sorted before comparing.
        Assert.Equal({"alef=10", "alef2=20", "beh=35"}, points.OrderBy(Function(x) x))
        ' the copy is dropped when the form closes
        Assert.Equal(0, CInt(CLS_Main.Get_return_Sql("select count(*) from sysobjects where name like 'TempTbGrid%'")))
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Chart_AddLine_draws_in_the_asked_colour_width_and_text()
        Dim c As New Dundas.Charting.WinControl.Chart
        ' AddLine returns True when the line is added.
        Assert.True(GALVANIX.Chart.AddLine(c, Color.Red, PLineWidth:=3, PText:="UCL", x1:=1, y1:=5, x2:=4, y2:=5))
        Dim a = c.Annotations(0)
        Assert.Equal({"Red", "3", "UCL"}, {a.LineColor.Name, CStr(a.LineWidth), a.Text})
        ' text not shown when asked so
        GALVANIX.Chart.AddLine(c, Color.Red, PShowText:=False, PText:="LCL")
        ' The second annotation carries no text.
        Assert.Equal("", c.Annotations(1).Text)
    End Sub

    <Fact>
    Public Sub Statistics_a_figure_alone_with_a_count_condition()
        Dim g = Host()
        Dim rows As New List(Of String)
        Dim seen = Answering(Sub(f)
                                 ' Any other form that opens is closed unanswered.
                                 If TypeOf f IsNot Frm_AmarNameh Then f.Close() : Return
                                 Dim gr = Own(Of raldatecGrouping)(f, "RaldatecGrouping1")
                                 Dim groups = Own(Of raldatecSelectFields)(gr, "lstGroups"), conds = Own(Of raldatecSelectFields)(gr, "lstConditions")
                                 ' no field: the figure of all rows, with no GROUP BY
                                 Own(Of ComboBox)(groups, "_CboAction").SelectedValue = "SUM"
                                 Own(Of ComboBox)(groups, "_cboField").SelectedValue = "code_p"
                                 Click(groups, "_btnAdd")
                                 ' a condition on COUNT goes to HAVING
                                 Own(Of ComboBox)(conds, "_CboAction").SelectedValue = "COUNT"
                                 Own(Of ComboBox)(conds, "_cboField").SelectedValue = "code"
                                 Own(Of ComboBox)(conds, "_cboCondition").SelectedValue = "<>"
                                 Own(Of TextBox)(conds, "_txtCondition").Text = "0"
                                 ' COUNT(code) is 3 for all rows, so the <> 0 condition keeps the
                                 ' single row.
                                 Click(conds, "_btnAdd")
                                 Click(gr, "btnRun")
                                 Dim res = Own(Of MyDataGrid)(f, "dgv1").Dgv
                                 For r = 0 To res.RowCount - 1
                                     rows.Add(CStr(res(0, r).Value))
                                 Next
                                 f.Close()
                             End Sub, Sub() Click(g, "cmd_amar"))
        Assert.Equal({"Frm_AmarNameh"}, seen)
        ' One row holding 10 + 35 + 20.
        Assert.Equal({"65"}, rows)
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Context_menu_formats_copies_and_pastes_cells()
        Dim g = Host()
        ' Column 2, row 0: price 10.
        g.Dgv.CurrentCell = g.Dgv(2, 0)
        ' cancelled: nothing changes
        Answering(Sub(f) Click(f, "c_exit"), Sub() Click(g, "m2_format_cells"))
        Assert.Equal("10", g.Dgv(2, 0).FormattedValue)
        Answering(Sub(f)
                      ' Index 1 of listType with two decimals gives the format N2, kept in the
                      ' cell's Tag.
                      Own(Of ListBox)(f, "listType").SelectedIndex = 1
                      Own(Of NumericUpDown)(f, "t_decimal").Value = 2
                      Click(f, "c_run")
                  End Sub, Sub() Click(g, "m2_format_cells"))
        Assert.Equal("N2", g.Dgv(2, 0).Tag)
        ' The expected text is made with the same culture, so the check holds under any locale.
        Assert.Equal(10.ToString("N2"), g.Dgv(2, 0).FormattedValue)
        g.Dgv.CurrentCell = g.Dgv(1, 0)
        ' Copies alef from row 0 to row 2 through the menu.
        Click(g, "m2_copy")
        g.Dgv.CurrentCell = g.Dgv(1, 2)
        Click(g, "m2_paste")
        Assert.Equal("alef", g.Dgv(1, 2).Value)
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Cut_cells_pasted_over_their_own_place()
        Dim g = Host()
        g.Dgv.CurrentCell = g.Dgv(1, 0)
        ' Rows 0 and 1 of name1 are both selected for the cut.
        g.Dgv(1, 1).Selected = True
        Click(g, "m2_cut")
        ' the last cut cell (row 1) goes to the current cell: the block moves one row down
        g.Dgv.CurrentCell = g.Dgv(1, 2)
        Click(g, "m2_paste")
        ' Row 0 is left empty, row 1 gets alef and row 2 gets beh, replacing alef2.
        Assert.Equal({"", "alef", "beh"}, Enumerable.Range(0, 3).Select(Function(i) CStr(g.Dgv(1, i).Value)))
        g.FindForm.Close()
    End Sub

    <Fact>
    Public Sub Export_to_text_dos_text_and_excel()
        Dim g = Host()
        Dim x As New Frm_Export(g)
        x.Show()
        Own(Of CheckBox)(x, "ch_open").Checked = False
        ' One folder per process id.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "grid_export_" & Process.GetCurrentProcess().Id)
        IO.Directory.CreateDirectory(dir)
        ' Gives the middle line non-Latin text, to check how each export writes it.
        g.Dgv(1, 1).Value = "سلام"
        Dim lines = {"1,alef,10", "2,سلام,35", "3,alef2,20"}
        ' DOS text in code page 1256 (the locale test.sh runs under), laid out as shown right to left: ",35",
        ' سلام by Win2Dos's table from its last letter (م Main 235, ا Midle 145, ل Midle 234, س First 189), "2,".
        Dim nl = Text.Encoding.ASCII.GetBytes(Environment.NewLine)
        Dim dos = Text.Encoding.ASCII.GetBytes(lines(0)).Concat(nl).Concat(New Byte() {44, 51, 53, 235, 145, 234, 189, 50, 44}).Concat(nl).Concat(Text.Encoding.ASCII.GetBytes(lines(2))).Concat(nl)
        ' Kind 2 is Unicode text, 3 is DOS text and 0 is Excel, written to e2.txt, e3.txt and
        ' e0.xls.
        For Each kind In {2, 3, 0}
            Own(Of ComboBox)(x, "cmb_noe").SelectedIndex = kind
            Dim file = IO.Path.Combine(dir, "e" & kind & If(kind = 0, ".xls", ".txt"))
            ' Each export opens only the save dialog.
            Assert.Equal({"DialogForm"}, Answering(Sub(f) SaveAs(f, file), Sub() Click(x, "c_ok")))
            Select Case kind
                Case 2 : Assert.Equal(lines, IO.File.ReadAllLines(file, Text.Encoding.Unicode))
                Case 3 : Assert.Equal(dos, IO.File.ReadAllBytes(file))
                ' The Excel file is only checked for a value.
                Case 0 : Assert.Contains("alef2", IO.File.ReadAllText(file))
            End Select
        Next
        ' a cancelled dialog writes nothing
        Answering(Sub(f) f.Close(), Sub() Click(x, "c_ok"))
        ' Still the three files from the loop.
        Assert.Equal(3, IO.Directory.GetFiles(dir).Length)
        Array.ForEach(IO.Directory.GetFiles(dir), AddressOf IO.File.Delete)   ' the folder stays: Mono's file dialog remembers it, and a removed one hangs the next dialog
        x.Close()
        g.FindForm.Close()
    End Sub

    ''' <summary>The list's new-report dialog: saved with pName (first refused with it empty).</summary>
    Private Shared Sub NewReport(pList As FrmFastReportList, pName As String)
        ' Any other form is closed unanswered.
        Dim seen = Answering(Sub(f)
                                 If TypeOf f IsNot FrmFastReportAdd Then f.Close() : Return
                                 Own(Of Control)(f, "txtvcCode").Text = pName
                                 ' The first save has only the code filled and is refused with a
                                 ' message; the second adds the name.
                                 Click(f, "Cmd_Save")
                                 Own(Of Control)(f, "txtvcName").Text = pName
                                 Click(f, "Cmd_Save")
                             End Sub, Sub() Click(pList, "Cmd_New"))
        ' The add form and the message its refused save showed.
        Assert.Equal({"FrmFastReportAdd", "MessageBoxForm"}, seen)
    End Sub

    ''' <summary>Opens the designer on the list's row pRow, types pLayout and saves.</summary>
    Private Shared Sub Design(pList As FrmFastReportList, pRow As Integer, pLayout As String)
        Dim grid = Own(Of MyDataGrid)(pList, "dgrMaster").Dgv
        ' Selects the report to open in the designer.
        grid.CurrentCell = grid(0, pRow)
        Answering(Sub(f)
                      Dim d = f.Controls.OfType(Of FastReport.Design.Designer).First()
                      d.Controls.OfType(Of TextBox).First().Text = pLayout
                      ' The designer's own Save item, found on its first tool strip.
                      d.Controls.OfType(Of ToolStrip).First().Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "Save").PerformClick()
                      f.Close()
                  End Sub, Sub() Click(pList, "cmd_Design"))
    End Sub

    <Fact>
    Public Sub Fast_reports_added_designed_saved_and_shown()
        Dim g = Host()
        ' A report's saved layout, looked up by its name.
        Dim layout = Function(n As String) CStr(CLS_Main.Get_return_Sql("select vcReport from TbSyFastReportsGrid where vcName = '" & n & "'"))
        Dim l As New FrmFastReportList(g)
        l.Show()
        NewReport(l, "r1")
        ' The report is stored under the list's GridName.
        Assert.Equal(l.GridName, CStr(CLS_Main.Get_return_Sql("select vcKey from TbSyFastReportsGrid where vcName = 'r1'")))
        Assert.Equal(1, Own(Of MyDataGrid)(l, "dgrMaster").Dgv.RowCount)
        Design(l, 0, "LAYOUT-1")
        Assert.Equal("LAYOUT-1", layout("r1"))
        l.Close()
        ' a later list's save reaches its own report only
        Dim l2 As New FrmFastReportList(g)
        l2.Show()
        NewReport(l2, "r2")
        Design(l2, 1, "LAYOUT-2")
        Assert.Equal("LAYOUT-2", layout("r2"))
        ' r1 keeps its own layout.
        Assert.Equal("LAYOUT-1", layout("r1"))
        ' shown: the grid's rows
        Dim shown = 0
        Answering(Sub(f)
                      ' The preview's first tab holds the grid's data.
                      shown = f.Controls.OfType(Of TabControl).First().TabPages(0).Controls.OfType(Of DataGridView).First().RowCount
                      f.Close()
                  End Sub, Sub() Click(l2, "cmd_Preview"))
        ' All three grid rows.
        Assert.Equal(3, shown)
        l2.Close()
        g.FindForm.Close()
    End Sub

End Class
