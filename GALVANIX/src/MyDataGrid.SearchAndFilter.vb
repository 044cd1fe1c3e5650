' Filters the grid from a row of per-column search boxes and binds, sizes and relays events for
' the inner grid Dgv. Each search box in pnlSearchTexts is found by the name "_txt" plus its grid
' column's name. _DoFilter joins their text with vcFilterString into one filter on the binding
' source bs, then sets _DoCalc, runs GetSumIn and resizes the search boxes. Typing in a box
' re-runs _DoFilter, and its key presses go to M_DGV for moving through bs. Grid events are raised
' again as this control's own events.
Imports Common.CLS_Main
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Navigator


Partial Public Class MyDataGrid
    Inherits System.Windows.Forms.UserControl




    ''' <summary>
    ''' Signatures of the events this control raises again for its host, mirroring the grid's own
    ''' event arguments.
    ''' </summary>
    Public Delegate Sub _CellClickEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Delegate Sub _CellDoubleClickEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Delegate Sub _CellBeginEditEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
    Public Delegate Sub _CellEndEditEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Delegate Sub _DoubleClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub _RowPostPaintEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
    Public Delegate Sub _ColumnHeaderMouseClickEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
    Public Delegate Sub _RowEnterEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Delegate Sub _CellEnterEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Delegate Sub _UserAddedRowEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)
    Public Delegate Sub _UserDeletedRowEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)
    Public Enum Noe_Calc
        Avg
        Min
        Max
        AvgIn
        MinIn
        MaxIn
        SumIn
        Sum
    End Enum
    Public Delegate Sub _U_GetItemEventHandler(ByVal Field As String)
    Public Delegate Sub __U_GetItemEventHandler(ByVal Field As String, ByVal Prow As Integer)
    Public Delegate Sub __Excute_SqlEventHandler(ByVal SQL_STRING As String, ByVal Show_Cols As String, ByVal AR_COLS As String, ByVal Insert_Str_In_First_Cmb As String, ByVal Cmb_Clear As Boolean, ByVal Seperator As String, ByVal Access_File As String, ByVal Server As String, ByVal DB As String, ByVal User As String, ByVal Pass As String, ByVal Integrated As Boolean)


    Private Sub Dgv_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Dgv.ColumnDisplayIndexChanged
        ' dgv_sum is addressed by the moved column's index, so it must have the same columns in
        ' the same order as Dgv; until it has columns there is nothing to follow.
        If dgv_sum.ColumnCount <= 0 Then Exit Sub
        Try

            dgv_sum.Columns(e.Column.Index).DisplayIndex = e.Column.DisplayIndex
        Catch ex As Exception
            ShowError_Handle(ex, True)
        End Try
    End Sub
    Private Sub _txtSeraches_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is late-bound as the search TextBox; assigning Text moves the caret, so its
        ' position is saved and put back after OKSTR reworks the text.
        Dim si As Integer = sender.SelectionStart
        sender.Text = OKSTR(sender.Text)
        sender.SelectionStart = si
        Me._DoFilter()
    End Sub
    Private Sub _txtSeraches_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim row = 0
        Try
            ' Integer division gives the whole rows that fit, e.g. 300 \ 22 = 13, which M_DGV uses
            ' as the page size; a zero row height throws, and 10 is used instead.
            row = Me.Dgv.Height \ Me.Dgv.RowTemplate.Height
        Catch ex As Exception
            row = 10
        End Try
        M_DGV.Set_Key_In_DataGrid(e, Me.bs, row)
    End Sub
    Public Sub _DoFilter()
        ' _bFiltering stays True only while the filter string is built and applied.
        _bFiltering = True
        Dim STR As String = ""
        ' Only columns that are visible, have a search box and exist in dt_main add a condition;
        ' empty boxes are skipped, and conditions are joined with AND.
        For Each c As DataGridViewColumn In Dgv.Columns
            If c.Visible = False Then Continue For
            Dim C1() = pnlSearchTexts.Controls.Find("_txt" & c.Name, True)
            If C1.Length < 1 Or dt_main.Columns.Contains(c.Name) = False Then Continue For
            Dim Cntl = C1(0)
            Dim T As System.Type = dt_main.Columns(c.Name).DataType
            Dim txt As TextBox = Cntl
            If txt.Text.Length < 1 Then Continue For
            If STR.Length > 0 Then STR += " AND "
            ' Brackets and single quotes are removed because they would close the column name or
            ' the quoted pattern; * and % are bracketed so they match as plain characters.
            Dim Typed As String = txt.Text.Replace("]", "").Replace("'", "").Replace("[", "").Replace("*", "[*]").Replace("%", "[%]")

            ' Numeric columns are prefixed with ''+ so LIKE compares them as text; typing 12 for
            ' an Int32 column Qty gives ''+[Qty] like '%12%', while text and other columns give
            ' [Name] like '%abc%'.
            Select Case T.ToString.ToLower
                Case "system.double", "system.int64", "system.int32", "system.int16"
                    STR += "''+[" & c.Name & "] like '%" & Typed & "%'"
                Case "system.string"
                    STR += "[" & c.Name & "] like '%" & Typed & "%'"
                Case Else
                    STR += "[" & c.Name & "] like '%" & Typed & "%'"
            End Select

        Next
        ' vcFilterString is ANDed on after the box conditions, so it applies even when every box
        ' is empty.
        If vcFilterString.Length > 0 Then
            If STR.Length > 0 Then STR += " AND "
            STR += vcFilterString

        End If
        ' The position moves to the first row only when a filter is set; an empty STR clears the
        ' filter on bs.
        If STR <> "" Then bs.MoveFirst()
        bs.Filter = STR
        _bFiltering = False
        Me._DoCalc = True
        GetSumIn()
        RefreshSearchTextSize()
    End Sub

    Private Sub cmd_filter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_filter.Click
        ' The filter dialog gets this grid and dtFilters, opens modal over the parent form and is
        ' disposed once it closes.
        Dim F As New FrmFilter(Me, dtFilters)
        F.ShowDialog(Me.FindForm)
        F.Dispose()
    End Sub

    Private Sub cmd_remove_filter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_remove_filter.Click
        ' Dropping dtFilters and re-running _DoFilter rebuilds the filter from the search boxes
        ' and vcFilterString.
        dtFilters = Nothing
        _DoFilter()
    End Sub

    Public Sub SetColumnAutoSize()
        ' The grid stays hidden while each visible column is sized to its content, then is shown
        ' again.
        Dgv.Visible = False
        For i = 0 To Dgv.ColumnCount - 1
            If Dgv.Columns(i).Visible = True Then
                Dgv.AutoResizeColumn(i)
            End If
        Next
        Dgv.Visible = True
    End Sub

    Private Sub cmd_setcolumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_setcolumns.Click
        SetColumnAutoSize()
    End Sub
    Public ReadOnly Property CurrentDataViewRow() As DataRow
        Get

            Try


                If bs Is Nothing Then Return Nothing
                If Me.Dgv.CurrentRow Is Nothing Then Return Nothing
                ' ToTable builds a new table from the view, so the returned row is a copy in that
                ' table, picked by the grid's current row index; edits to it do not reach the
                ' bound data. Errors show a message box and give Nothing.
                Return CType(bs.Current, DataRowView).DataView.ToTable.Rows(Me.Dgv.CurrentRow.Index)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Err")
                Return Nothing
            End Try
        End Get

    End Property
    Public ReadOnly Property CurrentDataView() As DataView
        Get
            Try
                ' Nothing when there is no binding source or no current item, e.g. a filter that
                ' leaves no rows.
                If bs Is Nothing OrElse bs.Current Is Nothing Then Return Nothing
                Return CType(bs.Current, DataRowView).DataView
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Err")
                Return Nothing
            End Try
        End Get

    End Property

    Private Sub cmd_gozaresh_saz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_gozaresh_saz.Click
        ' The report list dialog gets this grid and is disposed after it closes.
        Dim F As New FrmFastReportList(Me)
        F.ShowDialog(Me)
        F.Dispose()
    End Sub

    Public Sub U_SetDataSource(ByVal dt As DataTable)
        ' A Nothing table leaves the grid unchanged.
        If dt Is Nothing Then Exit Sub
        Dim RALDATEC(dt.Columns.Count - 1) As DataGridViewColumn
        For Column_Index = 0 To dt.Columns.Count - 1
            ' One text column per DataTable column, headed by its Caption and bound by ColumnName;
            ' every other setting is the same for all columns.
            RALDATEC(Column_Index) = New RALDATECTextBoxColumn(dt.Columns(Column_Index).ColumnName, dt.Columns(Column_Index).Caption, Nothing, Get_Noe._None, 90, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, True, False, DataGridViewColumnSortMode.Automatic, False, False, False, False, False, 5, Nothing, Nothing, Nothing, "", Nothing)
        Next
        ' Columns are installed with no data first, then the table is bound in a second call.
        Dgv_SetData(Me.Dgv, dt:=Nothing, RALDATEC)
        Dgv_SetData(Me.Dgv, dt, Nothing)
        ' When U_SetAutoColSum is set, column sums are set up again for the new data.
        If U_SetAutoColSum = True Then U_SetColsSum("", True, True)
    End Sub
    Private Sub Dgv_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles Dgv.UserDeletedRow
        ' The grid's deleted-row notice is passed on unchanged as this control's own event.
        RaiseEvent _UserDeletedRow(sender, e)
    End Sub

    Private Sub Dgv_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles Dgv.UserDeletingRow

    End Sub

    Private Sub Dgv_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles Dgv.RowsRemoved

    End Sub

    Private Sub Dgv_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgv.RowEnter
        ' The grid's row-enter notice is passed on unchanged as this control's own event.
        RaiseEvent _RowEnter(sender, e)
    End Sub

End Class
