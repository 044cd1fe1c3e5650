' Wires the inner grid Dgv to the control's own events and keeps a companion summary grid,
' dgv_sum, in step with it. Dgv_SetData rebuilds the columns through Set_Cols and binds a
' DataTable through bs. MCalcSumIn stays False during that rebuild, so GetSumIn does its work only
' once, at the end. GetSumIn goes through every row of the columns listed in COLS_SUM and writes a
' total row plus one row picked by LastRowCalc. Entering a cell runs it again, because the "In"
' figures stop at the current row. Scroll and click handlers keep the summary grid's columns lined
' up with Dgv and open its menus.
Partial Public Class MyDataGrid
    Inherits System.Windows.Forms.UserControl

#Region "variable"

#End Region
#Region "Event Dgv"


    ''' <summary>
    ''' An attached DataError handler, even an empty one, stops the grid from showing its default
    ''' error dialog for bad cell values, so such errors are dropped silently.
    ''' </summary>
    Private Sub Dgv_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Dgv.DataError

    End Sub
    ''' <summary>
    ''' Each of these handlers re-raises the grid event through the control's own underscore-named
    ''' event, passing the original sender and arguments unchanged.
    ''' </summary>
    Private Sub Dgv_UserAddedRow(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs) Handles Dgv.UserAddedRow
        RaiseEvent _UserAddedRow(sender, e)
    End Sub

    Private Sub Dgv_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles Dgv.CellBeginEdit
        RaiseEvent _CellBeginEdit(sender, e)
    End Sub
    Private Sub Dgv_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Dgv.CellClick
        RaiseEvent _CellClick(sender, e)
    End Sub
    Private Sub Dgv_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        RaiseEvent _CellDoubleClick(sender, e)
    End Sub
#Region "DoCalc"
    ''' <summary>
    ''' pCols is a comma list of column indexes added to COLS_SUM; empty pCols adds every Int32, Int64 or Double
    ''' column by index. Without pClear_COLS_SUM entries are appended, so repeats can build up.
    ''' </summary>
    Public Sub U_SetColsSum(ByVal pCols As String, Optional ByVal pClear_COLS_SUM As Boolean = False, Optional ByVal Do_Calc As Boolean = True)
        ' A non-empty list is parsed with CInt, so "2,5" adds columns 2 and 5. The clear happens
        ' inside each branch, so a False flag keeps earlier entries in both paths.
        If pCols <> "" Then
            Dim VR() = pCols.Split(","c)
            If pClear_COLS_SUM Then COLS_SUM.Clear()
            For Z As Integer = LBound(VR) To UBound(VR)
                COLS_SUM.Add(CInt(VR(Z)))
            Next
        Else
            If pClear_COLS_SUM Then COLS_SUM.Clear()
            ' This runs when no list is given and picks columns by the runtime type name of
            ' ValueType. For example, an Int32 column at index 3 is added as 3, while a Decimal
            ' column is skipped.
            For i As Integer = 0 To Dgv.Columns.Count - 1
                Dim S1 = Dgv.Columns(i).ValueType.ToString
                If S1.ToLower = "system.int64" Or S1.ToLower = "system.int32" Or S1.ToLower = "system.double" Then
                    COLS_SUM.Add(i)
                End If
            Next

        End If
        ' _DoCalc must be True, or GetSumIn returns 0 early. Setting it here turns totals on from
        ' the first call that asks for a calculation.
        If Do_Calc Then
            _DoCalc = True
            GetSumIn()
        End If


    End Sub
    ''' <summary>
    ''' Nothing happens on an empty grid. Otherwise the row label shows total rows and the 1-based
    ''' current row, e.g. 10 rows with the current cell on index 3 gives "10:4".
    ''' </summary>
    Public Sub SetRowNumber()
        If Dgv.RowCount > 0 Then
            Try
                Tool_Row.Text = Dgv.RowCount & ":" & (Dgv.CurrentCell.RowIndex + 1)
            Catch ex As Exception
            End Try
            ' The matching column in the first summary row is selected so the selection follows
            ' Dgv. Both Try blocks absorb the error raised when CurrentCell is Nothing.
            Try
                dgv_sum.Item(Dgv.CurrentCell.ColumnIndex, 0).Selected = True
            Catch ex As Exception
            End Try
            ' This recomputes because the "In" figures depend on which row is current.
            GetSumIn()
        End If
    End Sub
    Private Sub dgv_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Dgv.CellEnter
        ' The event is always forwarded first. The row label and totals are refreshed only while
        ' _t1 is -1.
        RaiseEvent _CellEnter(sender, e)
        If _t1 <> -1 Then Exit Sub
        SetRowNumber()


    End Sub
#End Region
    Private Sub dgv1_Scroll(sender As Object, e As ScrollEventArgs) Handles Dgv.Scroll
        Try
            ' The summary grid copies the first visible column and the horizontal pixel offset, so
            ' its cells stay under the matching Dgv columns. Errors, e.g. from an index the
            ' summary grid lacks, are ignored.
            dgv_sum.FirstDisplayedScrollingColumnIndex = Dgv.FirstDisplayedScrollingColumnIndex
            If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
                dgv_sum.HorizontalScrollingOffset = e.NewValue
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub dgv_MouseClick(sender As Object, e As MouseEventArgs) Handles Dgv.MouseClick

        ' Menu2 opens on right-click only when U_Show_Right_Menu is False and
        ' U_Show_Right_Menu_Format is True.
        If Not U_Show_Right_Menu And Not U_Show_Right_Menu_Format Then Exit Sub
        If U_Show_Right_Menu Then
            If e.Button = Windows.Forms.MouseButtons.Right Then

            End If
        Else
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.Menu2.Show(Dgv, e.X, e.Y)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Builds a fixed five-slot column array (upper bound 4) and passes it with no table.
    ''' Dgv_SetData therefore clears and rebuilds the layout only, leaving Dgv with no data source.
    ''' </summary>
    Public Sub Init_Dgv()
        Dim list(4) As DataGridViewColumn
        list(4) = New RALDATECTextBoxColumn("noe", "نوع", Nothing, Get_Noe._Date, 100, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, False, True, DataGridViewColumnSortMode.Automatic, True, False, False, False, False, 5, Nothing, Nothing, Nothing, "", Nothing)
        list(0) = New RALDATECTextBoxColumn("noe", "نوع", Nothing, Get_Noe._Nomreh, 100, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, False, True, DataGridViewColumnSortMode.Automatic, True, False, False, False, False, 5, Nothing, Nothing, Nothing, "", Nothing)
        list(1) = New RALDATECTextBoxColumn("code", "كد", Nothing, Get_Noe._None, 100, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, True, False, DataGridViewColumnSortMode.Automatic, False, False, False, False, False, 5, Nothing, Nothing, Nothing, "", Nothing)
        list(2) = New RALDATECTextBoxColumn("name", "عنوان", Nothing, Get_Noe._None, 100, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, True, False, DataGridViewColumnSortMode.Automatic, False, False, False, False, False, 5, Nothing, Nothing, Nothing, "", Nothing)
        list(3) = New RALDATECTextBoxColumn("mab", "formol", Nothing, Get_Noe._None, 100, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, True, False, DataGridViewColumnSortMode.Automatic, False, False, False, False, False, 5, Nothing, Nothing, Nothing, "C0+C1", Nothing)
        Dgv_SetData(Dgv, dt:=Nothing, list)
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Nothing loads unless Define_Memvar_Sql succeeds. The grouping settings are set before
        ' binding so they are in place when the data arrives.
        If Not Define_Memvar_Sql("SHBDB2", My.Computer.Name, "", "", True) Then Exit Sub
        p1.Value = 0 : p1.Maximum = 4
        U_ColumnForGroupingIndex = 0
        U_ColumnForGroupingNoRepeat = True
        Dim dt As DataTable = Get_DataTable("select * from T_CODING", False, Nothing)

        ' No column array is passed, so the existing columns are kept. With AutoGenerateColumns
        ' off, only columns whose DataPropertyName matches a T_CODING field show values.
        Dgv_SetData(Dgv, dt, Nothing)
    End Sub
    Private Function New_TextBoxColumn(ByVal Name As String, ByVal HeaderText As String, Optional ByVal Field_Name As String = Nothing, Optional ByVal InputType As Get_Noe = Get_Noe._None, Optional ByVal Width As Integer = 100, Optional ByVal MaxInputLength As Integer = 100, Optional ByVal Tol_Asahr As Integer = 0, Optional ByVal IsSearchable As Boolean = True, Optional ByVal SearchMode As Noe_SearchMode = Noe_SearchMode._Like, Optional ByVal Alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet, Optional ByVal Resizable As System.Windows.Forms.DataGridViewTriState = System.Windows.Forms.DataGridViewTriState.True, Optional ByVal Read_Only As Boolean = True, Optional ByVal Frozen As Boolean = False, Optional ByVal SortMode As System.Windows.Forms.DataGridViewColumnSortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic, Optional ByVal HasSumFunctoin As Boolean = False, Optional ByVal HasMaxFunctoin As Boolean = False, Optional ByVal HasMinFunctoin As Boolean = False, Optional ByVal HasAvgFunctoin As Boolean = False, Optional ByVal HasLastValue As Boolean = False, Optional ByVal MinimumWidth As Integer = 5, Optional ByVal Tag As Object = Nothing, Optional ByVal ToolTipText As String = Nothing, Optional ByVal FilterItems As ArrayList = Nothing) As System.Windows.Forms.DataGridViewColumn
        Dim c As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Try

            With c
                .Name = Name
                .HeaderText = HeaderText
                .Width = Width
                ' For String values in VB, Nothing = "" is True, so both checks send an empty
                ' field name back to the column Name.
                If Field_Name = Nothing Or Field_Name = "" Then Field_Name = Name
                .DataPropertyName = Field_Name
                .ReadOnly = Read_Only
                .Frozen = Frozen
                .SortMode = SortMode
                ' Searchable columns add their header text to cmb_Search. Dgv_SetData clears that
                ' list before it rebuilds columns.
                If IsSearchable Then cmb_Search.Items.Add(HeaderText)
            End With
        Catch ex As Exception
            ' On an error the column is still returned, with whatever properties were set before
            ' the failure.
            Return c
        End Try
        Return c
    End Function
    Public Sub Dgv_SetData(ByVal Dgv As DataGridView, Optional ByVal dt As DataTable = Nothing, Optional ByVal COLS() As DataGridViewColumn = Nothing)

        p1.Value = 0 : p1.Maximum = 4
        ' Turning MCalcSumIn off makes any GetSumIn call triggered while columns or the data
        ' source change return 0 at once. It is turned back on below so that totals are computed
        ' once, over the finished state.
        MCalcSumIn = False

        If COLS IsNot Nothing Then
            Dgv.DataSource = Nothing
            Dgv.DataMember = Nothing
            ' Both grids and the search list are cleared together so their columns stay in step
            ' before Set_Cols adds the new set to Dgv and dgv_sum.
            Dgv.Columns.Clear()
            Dgv.Rows.Clear()
            dgv_sum.Columns.Clear()
            dgv_sum.Rows.Clear()

            cmb_Search.Items.Clear()
            Set_Cols(Dgv, COLS, dgv_sum)

            p1.Value += 1
        End If

        Dgv.AutoGenerateColumns = False
        If dt Is Nothing Then
            p1.Value = 0
        Else
            ' The table is bound through bs, and dt_main keeps a reference to it. A Nothing dt
            ' leaves the current data source unchanged unless COLS cleared it above.
            bs.DataSource = dt
            dt_main = dt
            Dgv.DataSource = bs
            p1.Value += 1
        End If

        p1.Value = 0

        MCalcSumIn = True
        GetSumIn()

    End Sub

    Private Sub dgv_sum_Paint(sender As Object, e As PaintEventArgs) Handles dgv_sum.Paint
    End Sub

    Private Sub dgv_sum_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles dgv_sum.RowPostPaint
        ' Row numbers are painted only when the summary grid has two or more rows.
        If dgv_sum.Rows.Count < 2 Then Exit Sub
        Dim p As Integer = 0
        If dgv_sum.VerticalScrollingOffset <> 0 Then p = dgv_sum.VerticalScrollingOffset
        ' In right-to-left layout the x offset passed is the grid width minus the row header
        ' width; otherwise it is 0. MStrRowPostPaint supplies the text.
        If dgv_sum.RightToLeft = Windows.Forms.RightToLeft.Yes Then
            Common.CLS_Main.DataGrid_RowPostPaintExc(sender, e, dgv_sum.Width - dgv_sum.RowHeadersWidth, Default_Font, True, MStrRowPostPaint)

        Else
            Common.CLS_Main.DataGrid_RowPostPaintExc(sender, e, 0, Default_Font, True, MStrRowPostPaint)

        End If
    End Sub

#End Region

    Private Sub dgvsum_MouseClick(sender As Object, e As MouseEventArgs) Handles dgv_sum.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.MenuCalc.Show(dgv_sum, e.X, e.Y)
        End If

    End Sub
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' The SelectedIndex is stored as LastRowCalc, which GetSumIn compares with Noe_Calc
        ' values. Each item's position therefore decides which figure it selects. Index 2 gives
        ' MStrRowPostPaint "Sum,2". The figures change only at the next GetSumIn.
        LastRowCalc = ToolStripComboBox1.SelectedIndex
        MStrRowPostPaint = "Sum," & LastRowCalc.ToString
    End Sub

    Public Function GetSumIn() As Double
        ' Any of the three flags being off skips the whole calculation. The function returns 0 in
        ' every case, and its real output is written into dgv_sum.
        If Not U_Show_Calc Then Return 0
        If Not MCalcSumIn Then Return 0
        If Not _DoCalc Then Return 0
        Dim CurRow As Integer
        Dim Total As Double = 0
        Ar_Sum.Clear()
        Ar_SumIn.Clear()
        Ar_AvgIn.Clear()
        Ar_Avg.Clear()
        Ar_Min.Clear()
        Ar_Max.Clear()
        Ar_MaxIn.Clear()
        Ar_MinIn.Clear()
        ' Each per-column list is refilled so that index equals column index. Min lists start at
        ' Double.MaxValue and Max lists at Double.MinValue, so the first value read replaces them.
        For i As Integer = 0 To Dgv.ColumnCount - 1
            Ar_Sum.Add(0)
            Ar_SumIn.Add(0)
            Ar_Avg.Add(0)
            Ar_Min.Add(Double.MaxValue)
            Ar_Max.Add(Double.MinValue)
            Ar_AvgIn.Add(0)
            Ar_MaxIn.Add(Double.MinValue)
            Ar_MinIn.Add(Double.MaxValue)
        Next
        Dim CellVal As Double = 0
        CurRow = 0
        If Dgv.RowCount > 0 AndAlso Dgv.CurrentCell IsNot Nothing Then
            CurRow = Dgv.CurrentCell.RowIndex
        End If
        For RowIdx As Integer = 0 To Dgv.RowCount - 1
            For ColIdx As Integer = 0 To Dgv.ColumnCount - 1
                If COLS_SUM.Contains(ColIdx) Then
                    ' DBNull and Nothing count as 0. Other values have commas stripped before
                    ' CDbl, so "1,250.5" becomes 1250.5.
                    If IsDBNull(Dgv.Item(ColIdx, RowIdx).Value) Then
                        CellVal = CDbl("0")
                    Else
                        Dim Obj As Object = Dgv.Item(ColIdx, RowIdx).Value
                        If Obj Is Nothing Then
                            CellVal = CDbl("0")
                        Else
                            CellVal = CDbl(Obj.ToString.Replace(",", ""))
                        End If
                    End If
                    Ar_Sum(ColIdx) = Val(Ar_Sum(ColIdx)) + CellVal
                    If CellVal > Ar_Max(ColIdx) Then Ar_Max(ColIdx) = CellVal
                    If CellVal < Ar_Min(ColIdx) Then Ar_Min(ColIdx) = CellVal
                    ' The "In" figures cover rows 0 through CurRow inclusive. CurRow is 0 when
                    ' there is no current cell.
                    If RowIdx <= CurRow Then
                        Ar_SumIn(ColIdx) = Val(Ar_SumIn(ColIdx)) + CellVal
                        If CellVal > Ar_MaxIn(ColIdx) Then Ar_MaxIn(ColIdx) = CellVal
                        If CellVal < Ar_MinIn(ColIdx) Then Ar_MinIn(ColIdx) = CellVal
                    End If
                End If
            Next
        Next
        p1.Value = 0
        Dim AvgVal As Double = 0
        For j As Integer = 0 To Dgv.ColumnCount - 1
            If COLS_SUM.Contains(j) Then
                Try
                    ' Values 4, 6 and 8 with CurRow 1 give SumIn 10 and AvgIn 10/2 = 5, while Avg
                    ' is 18/3 = 6. CurRow is at least 0, so the divisor is never zero.
                    AvgVal = Val(Ar_SumIn(j)) / (CurRow + 1)
                    If Dgv.RowCount > 0 Then Ar_Avg(j) = Val(Ar_Sum(j)) / Dgv.RowCount
                Catch ex As Exception
                End Try
                If Not Double.IsNaN(AvgVal) Then
                    Ar_AvgIn(j) = AvgVal
                Else
                    Ar_AvgIn(j) = 0
                End If
                ' When no row was reached, 0 is shown instead of Double.MaxValue or Double.MinValue.
                If Ar_MinIn(j) = Double.MaxValue Then Ar_MinIn(j) = 0
                If Ar_Min(j) = Double.MaxValue Then Ar_Min(j) = 0
                If Ar_MaxIn(j) = Double.MinValue Then Ar_MaxIn(j) = 0
                If Ar_Max(j) = Double.MinValue Then Ar_Max(j) = 0
                ' The Row_SumIn row shows the single figure chosen by LastRowCalc. Any value
                ' outside the listed cases shows the full column sum.
                Select Case LastRowCalc
                    Case Noe_Calc.AvgIn
                        dgv_sum.Item(j, Row_SumIn).Value = Math.Round(Ar_AvgIn(j), 3)
                    Case Noe_Calc.MinIn
                        dgv_sum.Item(j, Row_SumIn).Value = Ar_MinIn(j)
                    Case Noe_Calc.MaxIn
                        dgv_sum.Item(j, Row_SumIn).Value = Ar_MaxIn(j)
                    Case Noe_Calc.Avg
                        dgv_sum.Item(j, Row_SumIn).Value = Math.Round(Ar_Avg(j), 3)
                    Case Noe_Calc.Min
                        dgv_sum.Item(j, Row_SumIn).Value = Ar_Min(j)
                    Case Noe_Calc.Max
                        dgv_sum.Item(j, Row_SumIn).Value = Ar_Max(j)
                    Case Noe_Calc.SumIn
                        dgv_sum.Item(j, Row_SumIn).Value = Ar_SumIn(j)
                    Case Else
                        dgv_sum.Item(j, Row_SumIn).Value = Ar_Sum(j)
                End Select
                ' The Row_Sum row always holds the full column sum, rounded to three decimals,
                ' whatever LastRowCalc is.
                dgv_sum.Item(j, Row_Sum).Value = Math.Round(Ar_Sum(j), 3)
                Try
                    Dim SumText As String = dgv_sum.Item(j, Row_Sum).Value
                    ' A positive GetTedAshar result for the sum text sets the "N3" format on the
                    ' whole summary column; otherwise it gets "N0".
                    If GetTedAshar(SumText) > 0 Then
                        dgv_sum.Columns(j).DefaultCellStyle.Format = "N3"
                    Else
                        dgv_sum.Columns(j).DefaultCellStyle.Format = "N0"
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
        Return 0
    End Function
End Class
