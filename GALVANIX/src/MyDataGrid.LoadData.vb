' Loads query results into the grid and keeps a summary strip, a text search box and row painting
' in step with that data. Dgv_SetData or _Excute_Sql run a query through Get_DataTable or
' Fill_Dgv_OLE, which each replace dt_main and bs. Set_Cols then adds the column set and records
' which columns can be searched (Ar_Find, matched to cmb_Search) and aggregated (COLS_SUM).
' GetCalc later walks those aggregated columns to fill the two rows of dgv_sum. The search
' handlers filter bs and dt_main through the column chosen in cmb_Search.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.ComponentModel

Imports ComponentFactory.Krypton.Toolkit
Imports Common

Partial Public Class MyDataGrid
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Returns 0 at once when the summary is switched off; otherwise it rebuilds every per-column
    ''' total before writing them to dgv_sum.
    ''' </summary>
    Public Function GetCalc() As Double
        If U_Show_Calc = False Then Return 0
        Dim RowID As Integer
        Dim CalVal As Double = 0
        Ar_Sum.Clear()
        Ar_SumIn.Clear()
        Ar_Avg.Clear()
        Ar_Min.Clear()
        Ar_Max.Clear()
        Dim i As Integer
        ' Each list gets one slot per grid column, so each list index equals a column index. The
        ' minimum starts at MaxValue and the maximum at MinValue, so the first value read replaces
        ' both.
        For i = 0 To Dgv.ColumnCount - 1
            Ar_Sum.Add(0)
            Ar_SumIn.Add(0)
            Ar_Avg.Add(0)
            Ar_Min.Add(Double.MaxValue)
            Ar_Max.Add(Double.MinValue)

        Next



        Tool_Label1.Text = "Calcing..."


        p1.Value = 0
        p1.Maximum = Dgv.RowCount

        Dim CurVal As Double

        Dim col As Integer
        Dim row As Integer
        CurVal = 0

        RowID = 0
        ' The running total covers rows 0 through the current row, inclusive; RowID stays 0 when
        ' there is no row or the option is off.
        If MCalcSumIn Then
            If Dgv.RowCount > 0 Then
                RowID = Dgv.CurrentCell.RowIndex
                Button2.Text = Dgv.CurrentCell.RowIndex
            End If
        End If
        For row = 0 To Dgv.RowCount - 1
            Try
                ' A failure to advance the progress bar is ignored so it cannot stop the totals.
                p1.Value += 1
            Catch ex As Exception
            End Try


            For col = 0 To Dgv.ColumnCount - 1

                If COLS_SUM.Contains(col) Then

                    ' Null cells count as 0, and Val turns other cell text into a number. For
                    ' example, values 2, 3 and 4 with the current row at 1 give a sum of 9 and a
                    ' running total of 5.
                    CurVal = Val(IIf(IsDBNull(Dgv.Item(col, row).Value), "0", Dgv.Item(col, row).Value))
                    Ar_Sum.Item(col) = Val(Ar_Sum.Item(col)) + CurVal

                    If row <= RowID And MCalcSumIn = True Then
                        Ar_SumIn.Item(col) = Val(Ar_SumIn.Item(col)) + CurVal
                    End If
                    If CurVal < Ar_Min.Item(col) Then
                        Ar_Min.Item(col) = CurVal
                    End If
                    If CurVal > Ar_Max.Item(col) Then
                        Ar_Max.Item(col) = CurVal
                    End If
                End If

            Next
        Next

        Tool_Label1.Text = ""


        p1.Value = 0
        Dim val1 As Double
        val1 = 0
        For col = 0 To Dgv.ColumnCount - 1

            If COLS_SUM.Contains(col) Then
                Try
                    ' Floating-point division keeps the fraction, so a sum of 7 over 2 rows stores
                    ' 3.5.
                    val1 = Val(Ar_Sum.Item(col)) / Dgv.RowCount
                Catch ex As Exception

                End Try
                ' With no rows the division is 0 / 0, which gives NaN, so the average is stored as
                ' 0.
                If Not Double.IsNaN(val1) Then
                    Ar_Avg.Item(col) = val1
                Else
                    Ar_Avg.Item(col) = 0
                End If

                ' MaxValue and MinValue are still there only when no row was read, so the minimum
                ' and maximum are shown as 0 instead.
                If Ar_Min.Item(col) = Double.MaxValue Then
                    Ar_Min.Item(col) = 0
                End If
                If Ar_Max.Item(col) = Double.MinValue Then
                    Ar_Max.Item(col) = 0
                End If

                ' Only the sum and the running total are written to the summary grid, into rows
                ' Row_Sum and Row_SumIn.
                dgv_sum.Item(col, Row_Sum).Value = Ar_Sum.Item(col)
                If MCalcSumIn Then
                    dgv_sum.Item(col, Row_SumIn).Value = Ar_SumIn.Item(col)
                End If

            End If
        Next

        Return CalVal
    End Function

    ''' <summary>
    ''' When COLS is given, the grid is emptied and rebuilt with those columns. When Pbs is given,
    ''' the control's bs is chained to it and dt_main takes Pbs's own source. Binding comes after
    ''' the columns, so the added columns are used rather than generated ones.
    ''' </summary>
    Public Sub Dgv_SetDataBs(ByVal Dgv As DataGridView, Optional ByRef Pbs As BindingSource = Nothing, Optional ByVal COLS() As DataGridViewColumn = Nothing)

        If COLS IsNot Nothing Then
            Dgv.DataSource = Nothing
            Dgv.DataMember = Nothing
            Dgv.Columns.Clear()
            Dgv.Rows.Clear()
            Me.cmb_Search.Items.Clear()
            Me.Set_Cols(Dgv, COLS)
            Me.p1.Value += 1

        End If
        Dgv.AutoGenerateColumns = False

        If Pbs Is Nothing Then
            Me.p1.Value = 0
        Else
            Me.bs.DataSource = Pbs
            Me.dt_main = Pbs.DataSource
            Dgv.DataSource = bs
            Me.p1.Value += 1
        End If
        Me.p1.Value = 0
    End Sub

    ''' <summary>
    ''' Order matters: the query runs first, so bs holds the new table. Then the columns are added
    ''' with auto-generation off, and only then is the grid bound, so it shows exactly the given
    ''' columns.
    ''' </summary>
    Public Sub Dgv_SetData(ByVal Dgv As DataGridView, ByVal SQL As String, ByVal COLS() As DataGridViewColumn, Optional ByVal Server As String = "")
        Dgv.DataSource = Nothing
        Dgv.DataMember = Nothing
        Dgv.Columns.Clear()
        Dgv.Rows.Clear()
        Me.cmb_Search.Items.Clear()
        With Me
            ._Excute_Sql(SQL, , , , , , , Server, "CALDAVO_DB")
        End With
        Dgv.AutoGenerateColumns = False
        Me.Set_Cols(Dgv, COLS)
        Dgv.DataSource = bs


    End Sub
    ''' <summary>
    ''' Does nothing without columns. Otherwise it resets the search list, the aggregate list and
    ''' the summary grid, then rebuilds all three from COLS in order.
    ''' </summary>
    Private Sub Set_Cols(ByVal Dgv As DataGridView, Optional ByVal COLS() As DataGridViewColumn = Nothing, Optional ByVal Dgv2 As DataGridView = Nothing)

        If COLS Is Nothing Then Exit Sub
        COLS_SUM = New ArrayList
        dgv_sum.Rows.Clear()
        dgv_sum.Columns.Clear()

        Dim Ctl As New Object
        Dim SearchCount As Integer = 0

        Ar_Find = New ArrayList
        COLS_TYPE = New ArrayList
        Dim _COLS() As DataGridViewColumn = COLS

        Dim Rtl As Double
        Dim _Frozen As Boolean
        For i As Integer = 0 To COLS.Length - 1
            COLS_TYPE.Add(New Object)
            COLS_TYPE(i) = CType(COLS(i), DataGridViewColumn)

            ' The column's Tag picks its kind: 1 is the text column, 2 the combo column and 3 the
            ' check box column. Other tags get no special setup.
            Rtl = Val(COLS(i).Tag)

            If Rtl = 1 Then
                Ctl = CType(COLS(i), RALDATECTextBoxColumn)

                ' A column keeps Frozen only if the column before it is frozen, because a grid's
                ' frozen columns must form one block from the left edge.
                If COLS(i).Frozen And i > 0 Then
                    If Not COLS(i - 1).Frozen Then COLS(i).Frozen = False

                End If

                ' Ar_Find holds the data property name at the same index that cmb_Search holds the
                ' header, so a selected index maps straight to a field.
                If Ctl.__IsSearchable = True Then
                    Ar_Find.Add(Ctl.DataPropertyName)
                    Me.cmb_Search.Items.Add(Ctl.HeaderText)
                    SearchCount = SearchCount + 1
                End If
                ' Any aggregate flag puts the column's index in COLS_SUM and turns the summary on
                ' for the whole control.
                If Ctl.__HasAvgFunctoin Or Ctl.__HasLastValue Or Ctl.__HasMaxFunctoin _
                 Or Ctl.__HasMinFunctoin Or Ctl.__HasSumFunctoin Then
                    U_Show_Calc = True
                    _DoCalc = True
                    COLS_SUM.Add(i)

                End If
                ' Currency columns are shown with thousands separators and no decimals.
                If CType(COLS(i), RALDATECTextBoxColumn).__InputType = Get_Noe._Currency Then
                    CType(COLS(i), RALDATECTextBoxColumn).DefaultCellStyle.Format = "N0"

                End If


            ElseIf Rtl = 2 Then
                Ctl = CType(COLS(i), RALDATECComboBoxColumn)
                ' A combo column gets its list source and its display and value members only when
                ' it has a data source of its own.
                If CType(COLS(i), RALDATECComboBoxColumn).__DataSource IsNot Nothing Then
                    Ctl.DataSource = CType(COLS(i), RALDATECComboBoxColumn).__DataSource
                    Ctl.DisplayMember = CType(COLS(i), RALDATECComboBoxColumn).__DisplayMember
                    Ctl.ValueMember = CType(COLS(i), RALDATECComboBoxColumn).__ValueMember
                End If
            ElseIf Rtl = 3 Then
                Ctl = CType(COLS(i), RALDATECCheckBoxColums)
                If COLS(i).Frozen And i > 0 Then
                    If Not COLS(i - 1).Frozen Then COLS(i).Frozen = False

                End If
            End If

            Try
                Dgv.Columns.Add(COLS(i))

                ' The summary grid gets one matching column per data column, with the same width
                ' and frozen state, so its totals line up under the data while scrolling. Its
                ' columns are not sortable, so the summary rows keep their order.
                dgv_sum.Columns.Add(i, i)
                dgv_sum.Columns(i).Width = COLS(i).Width
                dgv_sum.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                _Frozen = COLS(i).Frozen
                dgv_sum.Columns(i).Frozen = _Frozen

            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

        Next

        ' The summary panel is hidden when no column asked for an aggregate.
        a.Panel2Collapsed = Not U_Show_Calc

        Try
            ' Two summary rows are added, for the total and the running total.
            dgv_sum.Rows.Add(2)
        Catch ex As Exception

        End Try

        ' The first searchable column is selected by default so the search box works without a
        ' choice from the user.
        If Me.cmb_Search.Items.Count > 0 And Me.cmb_Search.SelectedIndex <= -1 Then Me.cmb_Search.SelectedIndex = 0
        Ctl = Nothing
        LoadDistance()
        LoadRowHeaderWidth()
        RebuildTextSearchs()

    End Sub
    ''' <summary>
    ''' Runs a query into dt_main and bs, choosing the engine by whether Access_File names an
    ''' existing file. An empty name is not an existing file, so it leads to SQL Server.
    ''' </summary>
    Public Sub _Excute_Sql(Optional ByVal SQL_STRING As String = Nothing,
                                         Optional ByVal Show_Cols As String = "",
                                         Optional ByVal AR_COLS As String = "",
                                         Optional ByVal Insert_Str_In_First_Cmb As String = "",
                                         Optional ByVal Cmb_Clear As Boolean = True,
                                         Optional ByVal Seperator As String = "",
                                         Optional ByVal Access_File As String = "",
                                         Optional ByVal Server As String = ".",
                                         Optional ByVal DB As String = "",
                                         Optional ByVal User As String = "sa",
                                         Optional ByVal Pass As String = "",
                                         Optional ByVal Integrated As Boolean = True) Handles Me.__Excute_Sql
        Dim SQL As Boolean = True

        If My.Computer.FileSystem.FileExists(Access_File) Then
            If Access_File <> "" And Not Define_Memvar_OLE(Access_File) Then
                Exit Sub
            End If
            SQL = False
        Else
            SQL = True
            ' An empty, blank or "." server name means this machine's name.
            If Server = Nothing OrElse Server.Trim = "" OrElse Server.Trim = "." Then
                Server = My.Computer.Name
            End If

            ' Stops quietly if the connection setup reports failure.
            If Not Define_Memvar_Sql(DB, Server, User, Pass, Integrated) Then
                Exit Sub
            End If
        End If

        Try

            If SQL Then
                If SQL_STRING <> "" Then
                    Get_DataTable(SQL_STRING)
                End If

            Else
                If SQL_STRING <> "" Then
                    Fill_Dgv_OLE(SQL_STRING)
                End If

            End If
        Catch ex As Exception
            ' On failure the control turns red and shows the message with its stack trace.
            Me.BackColor = Color.Red
            MessageBox.Show(ex.Message & vbCr & vbCr & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Every call replaces dt_main and bs with new objects, so any grid bound to the old bs must be
    ''' bound again, as Dgv_SetData does. On error the table is returned as far as it was filled.
    ''' </summary>
    Public Function Get_DataTable(ByVal sql As String, Optional ByVal DB_Access As Boolean = False, Optional ByVal PConnection As System.Data.SqlClient.SqlConnection = Nothing) As DataTable
        If DB_Access = False Then
            Try
                If PConnection Is Nothing Then
                    dt_main = New DataTable
                    bs = New BindingSource

                    ' Closing before opening resets the shared connection whatever state it was
                    ' left in.
                    SQL_CONNECTION.Close()
                    SQL_CONNECTION.Open()
                    Dim cmd As New SqlClient.SqlCommand(sql, SQL_CONNECTION)
                    Me.p1.Value += 1
                    Dim da As New SqlClient.SqlDataAdapter(cmd)
                    Me.p1.Value += 1
                    da.Fill(dt_main)
                    Me.p1.Value += 1
                    Me.bs.DataSource = dt_main

                    SQL_CONNECTION.Close()
                Else
                    dt_main = New DataTable
                    bs = New BindingSource
                    ' The caller's connection is neither opened nor closed here. The data adapter
                    ' opens a closed connection for Fill and closes it again, so its state stays
                    ' as the caller left it.
                    Dim cmd As New SqlClient.SqlCommand(sql, PConnection)
                    Me.p1.Value += 1
                    Dim da As New SqlClient.SqlDataAdapter(cmd)
                    Me.p1.Value += 1
                    da.Fill(dt_main)
                    Me.p1.Value += 1
                    Me.bs.DataSource = dt_main

                End If

                Return dt_main
            Catch ex As Exception
                MsgBox("Error in Get_DataTable ... " & ex.Message, MsgBoxStyle.Critical, "Error")
                If PConnection Is Nothing AndAlso SQL_CONNECTION IsNot Nothing Then SQL_CONNECTION.Close()
                Return dt_main
            End Try

        Else
            Try
                dt_main = New DataTable
                bs = New BindingSource
                OLE_CONNECTION.Close()
                OLE_CONNECTION.Open()
                Dim cmd As New OleDbCommand(sql, OLE_CONNECTION)
                Dim da As New OleDbDataAdapter(cmd)
                da.Fill(dt_main)
                bs.DataSource = dt_main
                OLE_CONNECTION.Close()
                Return dt_main
            Catch ex As Exception
                MsgBox("Error in Get_DataTable ... " & ex.Message, MsgBoxStyle.Critical, "Error")
                OLE_CONNECTION.Close()
                Return dt_main
            End Try

        End If


    End Function

    ''' <summary>
    ''' Like the Access branch of Get_DataTable, it rebuilds dt_main and bs from one OLE query and
    ''' returns the table, even if empty, when the query fails.
    ''' </summary>
    Public Function Fill_Dgv_OLE(ByVal sql As String) As DataTable

        Try
            dt_main = New DataTable
            bs = New BindingSource
            OLE_CONNECTION.Close()
            OLE_CONNECTION.Open()
            Dim cmd As New OleDbCommand(sql, OLE_CONNECTION)
            Dim da As New OleDbDataAdapter(cmd)
            da.Fill(dt_main)
            bs.DataSource = dt_main
            OLE_CONNECTION.Close()
        Catch ex As Exception
            MsgBox("Error in Fill_Dgv ... " & ex.Message, MsgBoxStyle.Critical, "Error")
            OLE_CONNECTION.Close()
            Return dt_main
        End Try
        Return dt_main
    End Function

    Private Sub t_search_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles t_search.KeyDown
        Dim PageSize As Integer = 0
        Try
            ' The page size is the number of row heights that fit in the grid. For example, a
            ' height of 300 with 22-pixel rows gives 13. If the row height is 0 the integer
            ' division throws, and 10 is used instead.
            PageSize = Me.Dgv.Height \ Me.Dgv.RowTemplate.Height
        Catch ex As Exception
            PageSize = 10
        End Try

        M_DGV.Set_Key_In_DataGrid(e, bs, PageSize)
    End Sub

    Private Sub t_search_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles t_search.ReadOnlyChanged

    End Sub

    ''' <summary>
    ''' Filters on the field chosen in cmb_Search, so it does nothing until a search column exists
    ''' and is selected.
    ''' </summary>
    Private Sub t_search_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles t_search.TextChanged

        If cmb_Search.Items.Count <= 0 Then
            Exit Sub
        End If

        If cmb_Search.SelectedIndex < 0 Then
            Exit Sub

        End If
        ' Setting Text moves the caret, so its position is saved and put back after the text is
        ' cleaned.
        Dim Sel As Integer = t_search.SelectionStart
        t_search.Text = CLS_Main.OKSTR(t_search.Text)
        t_search.SelectionStart = Sel
        If t_search.Text.Trim() = "" Then
            Me.bs.Filter = ""
            Me.dt_main.DefaultView.RowFilter = ""
        Else
            Try
                Dim Col As String = Ar_Find.Item(cmb_Search.SelectedIndex)
                Dim TypeCol As System.Type = dt_main.Columns(Col).DataType
                Dim row As Integer

                row = 0

                bs.MoveFirst()
                ' Adding '' turns the field into text, so LIKE also works on numeric columns.
                ' Brackets and quotes are removed, and * and % are bracketed so they match
                ' literally. For example, typing 5% on Code gives: Code+'' like '%5[%]%'.
                _FILTER_MAIN = Ar_Find.Item(cmb_Search.SelectedIndex) & "+'' like '%" & t_search.Text.Replace("]", "").Replace("'", "").Replace("*", "[*]").Replace("%", "[%]") & "%'"
                bs.Filter = _FILTER_MAIN


                bs.MoveFirst()
                GetSumIn()
                ' The same filter goes on the table's default view, so code reading dt_main sees
                ' the filtered rows too.
                dt_main.DefaultView.RowFilter = _FILTER_MAIN

            Catch ex As Exception
                CLS_Main.ShowError_Handle(ex, True)
            End Try

        End If

    End Sub

    Private Sub dgv_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles Dgv.RowPostPaint
        ' On the first paint only, the status strip is hidden and then shown again, and t stops it
        ' from happening a second time.
        If t = 0 And Me.U_ShowStatusBar Then
            Me.StatusStrip1.Visible = False
            StatusStrip1.Visible = True
            t += 1
        End If

        If U_UniqeColor Then
            ' Even rows (0, 2, 4 and so on) get the single row colour, so the odd rows keep the
            ' default.
            If e.RowIndex Mod 2 = 0 Then
                Try
                    Dgv.Rows.Item(e.RowIndex).DefaultCellStyle.BackColor = U_UniqeColorRow
                Catch ex As Exception
                End Try

            End If
        End If

        If U_DrawRowNumber Then
            Dim I As Integer = 0

            If Dgv.VerticalScrollingOffset <> 0 Then
                I = Dgv.VerticalScrollingOffset
            End If

            ' In right-to-left layout the row number is drawn at the offset where the row header
            ' sits on the right; otherwise it is drawn at 0.
            If Dgv.RightToLeft = Windows.Forms.RightToLeft.Yes Then
                CLS_Main.DataGrid_RowPostPaintEx(sender, e, Dgv.Width - Dgv.RowHeadersWidth, Default_Font, True)
            Else
                CLS_Main.DataGrid_RowPostPaintEx(sender, e, 0, Default_Font, True)

            End If
        End If

        ' The paint event is passed on to the control's users after the built-in drawing.
        RaiseEvent _RowPostPaint(sender, e)

    End Sub

    ''' <summary>
    ''' Draws the 1-based row number (row index 0 shows "1"), aligned right to a point 55 pixels
    ''' from the grid's right edge.
    ''' </summary>
    Sub DataGrid_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs, Optional ByVal X As Integer = 55)

        Try
            Dim sFormat As New StringFormat()
            sFormat.Alignment = StringAlignment.Far
            sFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft

            ' The brush uses the row header text colour and is disposed after the draw.
            Using brush As SolidBrush = New SolidBrush(DirectCast(sender, DataGridView).RowHeadersDefaultCellStyle.ForeColor)
                e.Graphics.DrawString(CStr(e.RowIndex + 1), Dgv.DefaultCellStyle.Font, brush, e.RowBounds.Location.X + DirectCast(sender, DataGridView).Width - 55, e.RowBounds.Location.Y, sFormat)

            End Using
        Catch ex As Exception
            MsgBox("Error in DataGrid_RowPostPaint... " & ex.Message, MsgBoxStyle.Critical, "")
        End Try
    End Sub


    Private Sub Dgv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgv.DoubleClick
        RaiseEvent _DoubleClick(sender, e)
    End Sub


    ''' <summary>
    ''' Choosing a search column clears the current filter and sorts the grid ascending by that
    ''' column. Any error is ignored, so the choice never interrupts the user.
    ''' </summary>
    Private Sub cmb_Search_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Search.SelectedIndexChanged

        Try
            If Me.cmb_Search.Items.Count <= 0 Then Exit Sub

            If Me.Dgv.RowCount <= 0 Then Exit Sub
            If Me.cmb_Search.SelectedIndex <= -1 Then Exit Sub

            Me.bs.Filter = ""

            Dgv.Sort(Dgv.Columns.Item(Ar_Find.Item(cmb_Search.SelectedIndex)), ListSortDirection.Ascending)

        Catch ex As Exception

        End Try
    End Sub

End Class
