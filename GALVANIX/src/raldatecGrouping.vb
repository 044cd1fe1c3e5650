Imports Common
Imports ComponentFactory.Krypton.Toolkit

Public Class raldatecGrouping
    ''' <summary>
    ''' Grid whose visible columns supply the selectable field list.
    ''' </summary>
    Public _dgvSource As MyDataGrid
    ''' <summary>
    ''' Grid that receives the grouped result; the chart helpers also read cells from it.
    ''' </summary>
    Public _dgvDestenation As MyDataGrid
    ''' <summary>
    ''' Inner SQL, wrapped in parentheses as the derived table "Box" in every generated query.
    ''' </summary>
    Public _vcLastScript As String

    ''' <summary>
    ''' Separates the Latin name from the display name inside one saved entry, so a pair A/X is
    ''' stored as "A^X@".
    ''' </summary>
    Const vcFSeperator As String = "^"
    Const vcRSeperator As String = "@"

    Public _Chart As Dundas.Charting.WinControl.Chart

    ''' <summary>
    ''' Fields are assigned before FillData because GetFields reads _dgvSource. FillReportList uses
    ''' FormName, which calls FindForm, so the control must already sit on a form.
    ''' </summary>
    Public Sub Init(ByVal dgvSource As MyDataGrid, ByVal dgvDestenation As MyDataGrid, ByVal vcLastScript As String, ByVal pChart As Dundas.Charting.WinControl.Chart)
        _dgvSource = dgvSource
        _dgvDestenation = dgvDestenation
        _vcLastScript = vcLastScript
        Me._Chart = pChart

        FillData()
        FillReportList()
    End Sub

    ''' <summary>
    ''' The action table holds the five aggregate names, and the conditions table starts empty. The
    ''' fields table comes from the source grid.
    ''' </summary>
    Private Sub FillData()
        Dim dtAction As New DataTable
        Dim dtFields As New DataTable
        Dim dtConditions As New DataTable

        dtAction.Columns.Add("vcLatinName")
        dtAction.Columns.Add("vcfarsiName")

        dtConditions.Columns.Add("vcLatinName")
        dtConditions.Columns.Add("vcfarsiName")

        AddRow(dtAction, "SUM", "مجموع")
        AddRow(dtAction, "MIN", "کوچکترین")
        AddRow(dtAction, "MAX", "بزرگترین")
        AddRow(dtAction, "AVG", "میانگین")
        AddRow(dtAction, "COUNT", "تعداد")

        dtFields = GetFields(_dgvSource)
        Me.lstFields.Init(dtAction, dtFields, dtConditions)
        ' lstGroups and lstConditions each receive copies of the tables, so they do not share the
        ' instances given to lstFields.
        Me.lstGroups.Init(dtAction.Copy, dtFields.Copy, dtConditions.Copy)

        ' Runs after lstFields and lstGroups are initialised, because it binds to their dtlistBox
        ' tables.
        Bind2ListBoxnemodar()

        Me.lstConditions.Init(dtAction.Copy, dtFields.Copy, dtConditions.Copy)
    End Sub
    ''' <summary>
    ''' Only visible columns are offered. The column Name is the SQL identifier, and HeaderText
    ''' becomes the display name and later the column alias.
    ''' </summary>
    Private Function GetFields(ByVal dgv As MyDataGrid) As DataTable
        Dim dtFields As New DataTable
        Dim dr As DataRow

        dtFields.Columns.Add("vcLatinName")
        dtFields.Columns.Add("vcFarsiName")

        For I As Integer = 0 To CType(dgv.Dgv, DataGridView).ColumnCount - 1
            If CType(dgv.Dgv, DataGridView).Columns(I).Visible = True Then
                dr = dtFields.NewRow
                dr("vcFarsiName") = CType(dgv.Dgv, DataGridView).Columns(I).HeaderText
                dr("vcLatinName") = CType(dgv.Dgv, DataGridView).Columns(I).Name
                dtFields.Rows.Add(dr)
            End If
        Next
        Return dtFields
    End Function
    ''' <summary>
    ''' The "vcFarsiname" lookup still resolves, because DataColumnCollection falls back to a
    ''' case-insensitive match on the "vcfarsiName" column.
    ''' </summary>
    Private Sub AddRow(ByVal dt As DataTable, ByVal vcLName As String, ByVal vcFName As String)
        Dim dr As DataRow
        dr = dt.NewRow
        dr("vcLatinName") = vcLName
        dr("vcFarsiname") = vcFName
        dt.Rows.Add(dr)
    End Sub
    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        _Run(False)
    End Sub
    ''' <summary>
    ''' Assembles SELECT fields, aggregates FROM (inner) Box WHERE … GROUP BY fields HAVING …, then
    ''' executes it. When bOnlyReturnData is True the table is only returned; otherwise it is also
    ''' bound to the destination grid.
    ''' </summary>
    Public Function _Run(ByVal bOnlyReturnData As Boolean) As DataTable
        Dim vcScript As String
        Dim vcFields As String = ""
        Dim vcFieldsGroup As String

        Dim vcGroups As String = ""

        vcFieldsGroup = ""

        Dim vcHaving As String = ""
        Dim vcWhere As String = ""

        ' Each field appears as "name AS [display]" in the select list and as its bare name in
        ' GROUP BY. Both strings get their comma from the same vcFields length check.
        For I As Integer = 0 To Me.lstFields.dtlistBox.Rows.Count - 1
            If vcFields.Length > 0 Then
                vcFields += ",": vcFieldsGroup += ","
            End If
            vcFields += Me.lstFields.dtlistBox.Rows(I).Item("vcLatinName") + " AS [" + Me.lstFields.dtlistBox.Rows(I).Item("vcFarsiName") + "]"
            vcFieldsGroup += Me.lstFields.dtlistBox.Rows(I).Item("vcLatinName")
        Next
        Dim i1, i2 As String
        Dim vcCafye As String

        ' Aggregate entries are appended after the grouping fields, each aliased by its display
        ' name.
        For I As Integer = 0 To Me.lstGroups.dtlistBox.Rows.Count - 1
            If vcGroups.Length > 0 Then
                vcGroups += ","
            End If

            vcCafye = Me.lstGroups.dtlistBox.Rows(I).Item("vcLatinName").ToString()

            ' The check is case-sensitive, and Mid(…,5) assumes a four-character prefix such as
            ' "SUM(". Example: "SUM(Qty)" gives "Qty)", then "Qty", then " FLOOR(SUM(cast(Qty as
            ' float ))) ". MIN, MAX and COUNT entries pass through unchanged.
            If InStr(vcCafye, "SUM") > 0 Then
                i1 = " FLOOR(SUM(cast(" & Mid(vcCafye, 5).Replace(")", "") & " as float ))) "
                vcCafye = i1
            End If

            If InStr(vcCafye, "AVG") > 0 Then
                i2 = " FLOOR(AVG(cast(" & Mid(vcCafye, 5).Replace(")", "") & " as float ))) "
                vcCafye = i2
            End If

            vcGroups += vcCafye

            vcGroups += " AS [" + Me.lstGroups.dtlistBox.Rows(I).Item("vcFarsiName").ToString() + "]"
        Next

        ' Conditions containing an aggregate call go to HAVING and the rest go to WHERE, each
        ' joined with AND. For example, "Qty>5" becomes " WHERE Qty>5", while "SUM(Qty)>10"
        ' becomes " HAVING SUM(Qty)>10".
        For I As Integer = 0 To Me.lstConditions.dtlistBox.Rows.Count - 1
            If bIsAggrigate(Me.lstConditions.dtlistBox.Rows(I).Item("vcLatinName")) Then
                If vcHaving.Length = 0 Then
                    vcHaving += " HAVING "
                Else
                    vcHaving += " AND "
                End If
                vcHaving += Me.lstConditions.dtlistBox.Rows(I).Item("vcLatinName")
            Else
                If vcWhere.Length = 0 Then
                    vcWhere += " WHERE "
                Else
                    vcWhere += " AND "
                End If
                vcWhere += Me.lstConditions.dtlistBox.Rows(I).Item("vcLatinName")
            End If
        Next

        vcScript = " SELECT " + vcFields + " "

        ' A comma is inserted only when both the field list and the aggregate list are non-empty.
        vcScript += IIf(vcFields.Length > 0 And vcGroups.Length > 0, ",", "") + vcGroups + " FROM "
        vcScript += "(" + _vcLastScript + ") Box "

        vcScript += vcWhere

        ' With no fields there is no GROUP BY, so the aggregates are computed over the whole
        ' filtered set.
        If vcFieldsGroup.Length > 0 Then vcScript += " GROUP BY " + vcFieldsGroup

        vcScript += vcHaving

        Dim dt As DataTable = CLS_Main.Get_DataTable(vcScript, False, Nothing, True)
        If bOnlyReturnData = False Then
            ' Clearing first detaches the grid from the previous result before the new table is
            ' bound.
            Me._dgvDestenation.Dgv.DataSource = Nothing
            Me._dgvDestenation.Dgv.DataSource = dt
        End If
        Return dt
    End Function
    ''' <summary>
    ''' Spaces are removed and the text is lowercased before the substring tests, so "Sum ( x )"
    ''' counts as an aggregate.
    ''' </summary>
    Private Function bIsAggrigate(ByVal vcLatinName As String) As Boolean
        If vcLatinName.Replace(" ", "").ToLower.Contains("sum(") = True Or vcLatinName.Replace(" ", "").ToLower.Contains("min(") = True Or vcLatinName.Replace(" ", "").ToLower.Contains("max(") = True Or vcLatinName.Replace(" ", "").ToLower.Contains("avg(") = True Or vcLatinName.Replace(" ", "").ToLower.Contains("count(") = True Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Same assembly as _Run, except that the grouping column is the single cboNemodar selection
    ''' and only the checked lstNemodar items are aggregated. The result's first column is the
    ''' category, followed by one column per checked item; DrawNemodar relies on this layout.
    ''' </summary>
    Private Function GetTableForChart() As DataTable
        Dim vcScript As String
        Dim vcFields As String = ""
        Dim vcFieldsGroup As String

        Dim vcGroups As String = ""

        vcFieldsGroup = ""

        Dim vcHaving As String = ""
        Dim vcWhere As String = ""

        ' Every pass assigns the same value, so the loop's only effect is to leave vcFields empty
        ' when lstFields has no rows. The selected column gets no alias.
        For I As Integer = 0 To Me.lstFields.dtlistBox.Rows.Count - 1
            vcFields = cboNemodar.SelectedValue
            vcFieldsGroup = cboNemodar.SelectedValue
        Next
        Dim i1, i2 As String
        Dim vcCafye As String
        For I As Integer = 0 To Me.lstNemodar.Items.Count - 1
            If Me.lstNemodar.GetItemCheckState(I) = CheckState.Checked Then
                If vcGroups.Length > 0 Then
                    vcGroups += ","
                End If
                ' lstNemodar is bound to lstGroups.dtlistBox, so each item is indexed by column
                ' name.
                vcCafye = Me.lstNemodar.Items(I)("vcLatinName")
                If InStr(vcCafye, "SUM") > 0 Then
                    i1 = " FLOOR(SUM(cast(" & Mid(vcCafye, 5).Replace(")", "") & " as float ))) "
                    vcCafye = i1
                End If
                If InStr(vcCafye, "AVG") > 0 Then
                    i2 = " FLOOR(AVG(cast(" & Mid(vcCafye, 5).Replace(")", "") & " as float ))) "
                    vcCafye = i2
                End If
                vcGroups += vcCafye
                ' The alias is read from the lstGroups.dtlistBox row at the same index as the
                ' checked item.
                vcGroups += " AS [" + Me.lstGroups.dtlistBox.Rows(I).Item("vcFarsiName").ToString() + "]"
            End If
        Next

        For I As Integer = 0 To Me.lstConditions.dtlistBox.Rows.Count - 1
            If bIsAggrigate(Me.lstConditions.dtlistBox.Rows(I).Item("vcLatinName")) Then
                If vcHaving.Length = 0 Then
                    vcHaving += " HAVING "
                Else
                    vcHaving += " AND "
                End If
                vcHaving += Me.lstConditions.dtlistBox.Rows(I).Item("vcLatinName")
            Else
                If vcWhere.Length = 0 Then
                    vcWhere += " WHERE "
                Else
                    vcWhere += " AND "
                End If
                vcWhere += Me.lstConditions.dtlistBox.Rows(I).Item("vcLatinName")
            End If
        Next

        vcScript = " SELECT " + vcFields + " "

        vcScript += IIf(vcFields.Length > 0 And vcGroups.Length > 0, ",", "") + vcGroups + " FROM "
        vcScript += "(" + _vcLastScript + ") Box "

        vcScript += vcWhere

        If vcFieldsGroup.Length > 0 Then vcScript += " GROUP BY " + vcFieldsGroup

        vcScript += vcHaving

        Dim dt As DataTable = CLS_Main.Get_DataTable(vcScript, False, Nothing, True)
        Return dt
    End Function
    ''' <summary>
    ''' Val turns an empty or missing selection into 0, which is rejected. Columns name2, name3 and
    ''' name4 hold fields, groups and conditions, in the order btnSaveNew writes them.
    ''' </summary>
    Private Sub btnLoadReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadReport.Click
        If Val(cboSavedReports.SelectedValue) <= 0 Then
            MsgBox("ابتدا گزارش را از لیست انتخاب نمائید")
            Exit Sub
        End If
        Dim dt As DataTable = CLS_Main.Get_DataTable("select name2,name3, name4 from T_CODING where id=" & Val(cboSavedReports.SelectedValue), False, Nothing, True)
        If dt.Rows.Count > 0 Then
            Dim vcFields As String, vcGroups As String, vcConditions As String
            vcFields = dt.Rows(0).Item("name2")
            vcGroups = dt.Rows(0).Item("name3")
            vcConditions = dt.Rows(0).Item("name4")

            Dim dt1, dt2, dt3 As DataTable

            dt2 = CreateTableFromString(vcFields)
            dt3 = CreateTableFromString(vcGroups)
            dt1 = CreateTableFromString(vcConditions)
            lstFields.dtlistBox = dt2
            lstFields.Update()

            lstGroups.dtlistBox = dt3
            lstGroups.Update()
            ' The list controls now hold new table instances, so the chart list and combo are
            ' rebound; otherwise they would still point at the old tables.
            Bind2ListBoxnemodar()

            lstConditions.dtlistBox = dt1
            lstConditions.Update()

        Else
            MsgBox("اطلاعاتی برای گزارش وجود ندارد")
        End If
    End Sub
    ''' <summary>
    ''' The chart's checked list shows the aggregate entries and the combo shows the grouping
    ''' fields. Both display the display name and carry the Latin name as their value.
    ''' </summary>
    Private Sub Bind2ListBoxnemodar()

        lstNemodar.DataSource = Me.lstGroups.dtlistBox
        lstNemodar.DisplayMember = "vcFarsiName"
        lstNemodar.ValueMember = "vcLatinName"

        cboNemodar.DataSource = Me.lstFields.dtlistBox
        cboNemodar.DisplayMember = "vcFarsiName"
        cboNemodar.ValueMember = "vcLatinName"

    End Sub

    ''' <summary>
    ''' Example: "A^X@B^Y@" splits on "@" into "A^X", "B^Y" and "". The trailing blank piece is
    ''' skipped, and each remaining piece is split on "^" into Latin and display names. A piece
    ''' without "^" throws at arrData(1).
    ''' </summary>
    Private Function CreateTableFromString(ByVal vcData As String) As DataTable
        Dim arr() As String
        Dim dt As DataTable
        Dim dr As DataRow
        Dim arrData() As String

        arr = vcData.Split(vcRSeperator)
        dt = New DataTable

        dt.Columns.Add("vcLatinName")
        dt.Columns.Add("vcFarsiName")

        For i As Integer = 0 To arr.Length - 1
            If arr(i).Trim.Length > 0 Then
                arrData = arr(i).Split(vcFSeperator)
                dr = dt.NewRow
                dr("vcLatinName") = arrData(0)
                dr("vcFarsiName") = arrData(1)
                dt.Rows.Add(dr)
            End If
        Next
        Return dt
    End Function
    ''' <summary>
    ''' When the host form is Frm_AmarNameh (compared case-insensitively) and has an owner, the
    ''' owner's name is used, so reports are keyed to the owning form. FindForm must return a form,
    ''' or frm.Name throws.
    ''' </summary>
    Private ReadOnly Property FormName() As String
        Get
            Dim frm As Form
            frm = Me.FindForm
            If frm.Name.ToLower() = "Frm_AmarNameh".ToLower And Not (frm.Owner Is Nothing) Then
                Return frm.Owner.Name
            Else
                Return frm.Name
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lists only the rows with noe=-12 that belong to this form and the current user. Because
    ''' name5 is compared with LIKE, any "_" or "%" in the form name acts as a wildcard.
    ''' </summary>
    Private Sub FillReportList()
        Dim dtReports As DataTable = CLS_Main.Get_DataTable("select id,name1 from T_CODING where noe=-12" _
        & "  and name5 LIKE '" & FormName.Replace("'", "''") & "' and name6='" _
        & Replace(CLS_Main.REC_USER.USER_ID, "'", "''") & "'", False, Nothing, True)
        cboSavedReports.ValueMember = "id"
        cboSavedReports.DisplayMember = "name1"
        cboSavedReports.DataSource = dtReports
    End Sub
    ''' <summary>
    ''' The combo's typed text serves as the report title. A title that already exists for this form
    ''' and user is overwritten only if the user confirms.
    ''' </summary>
    Private Sub btnSaveNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveNew.Click
        If cboSavedReports.Text.Length = 0 Then
            MsgBox("عنوان گزارش را مشخص نمائید")
            cboSavedReports.Focus()
            Exit Sub
        End If

        Dim idSavedReportualeRepeat As Integer
        ' isnull(min(id),0) returns 0 when no report with this title exists, which selects the
        ' insert branch below.
        idSavedReportualeRepeat = CLS_Main.Get_return_Sql("select isnull(min(id),0) from T_CODING where noe=-12" _
        & " and name1='" & cboSavedReports.Text.Trim.Replace("'", "''") & "'" _
        & " and name5 LIKE '" & FormName.Replace("'", "''") & "' and name6='" _
        & Replace(CLS_Main.REC_USER.USER_ID, "'", "''") & "'", True, True)
        If idSavedReportualeRepeat > 0 Then
            If MsgBox("گزارشی با این عنوان از قبل وجود دارد، آیا گزارش بروز رسانی گردد؟ ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        End If


        Dim vcScript As String
        Dim qryFields As String = ""
        Dim qryGroups As String = ""
        Dim qryConditions As String = ""


        ' Each list is serialized as "latin^display@" per row. Names containing either separator
        ' would split differently when loaded back by CreateTableFromString.
        For I As Integer = 0 To Me.lstFields.dtlistBox.Rows.Count - 1
            qryFields += Me.lstFields.dtlistBox.Rows(I).Item("vcLatinName") + vcFSeperator + Me.lstFields.dtlistBox.Rows(I).Item("vcFarsiName") + vcRSeperator
        Next

        For I As Integer = 0 To Me.lstGroups.dtlistBox.Rows.Count - 1
            qryGroups += Me.lstGroups.dtlistBox.Rows(I).Item("vcLatinName") + vcFSeperator + Me.lstGroups.dtlistBox.Rows(I).Item("vcFarsiName") + vcRSeperator
        Next

        For I As Integer = 0 To Me.lstConditions.dtlistBox.Rows.Count - 1
            qryConditions += Me.lstConditions.dtlistBox.Rows(I).Item("vcLatinName") + vcFSeperator + Me.lstConditions.dtlistBox.Rows(I).Item("vcFarsiName") + vcRSeperator
        Next
        ' Quotes are doubled only after serialization, so the stored text keeps single quotes
        ' intact.
        qryConditions = qryConditions.Replace("'", "''")
        qryFields = qryFields.Replace("'", "''")
        qryGroups = qryGroups.Replace("'", "''")
        If idSavedReportualeRepeat <= 0 Then
            vcScript = "insert into t_coding(noe,name1,name2,name3,name4, name5, name6) " & " values(-12,'" & cboSavedReports.Text.Trim.Replace("'", "''") & "','" & qryFields & "','" & qryGroups & "','" & qryConditions & "','" & FormName.Replace("'", "''") & "','" & Replace(CLS_Main.REC_USER.USER_ID, "'", "''") & "')"
        Else
            vcScript = "update T_CODING set  name2='" & qryFields & "',name3='" & qryGroups & "', name4='" & qryConditions & "'  WHERE noe=-12 and id=" & idSavedReportualeRepeat
        End If
        CLS_Main.Run_Sql(vcScript, True, True)
        ' Reloading refreshes the combo so a newly inserted report appears in it.
        FillReportList()

        MsgBox("ثبت گزارش انجام شد")
    End Sub

    ''' <summary>
    ''' After confirmation, this handler deletes the selected saved report rather than updating it,
    ''' then reloads the list.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim intIDcombo As Integer = Val(cboSavedReports.SelectedValue)
        If intIDcombo <= 0 Then
            MsgBox("ابتدا گزارش را از لیست انتخاب نمائید")
            Exit Sub
        End If

        If MsgBox("آیا برای حذف گزارش انتخابی مطمئن هستید؟", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
            CLS_Main.Run_Sql("delete from T_CODING where id=" & intIDcombo, True, True)
            FillReportList()
        End If

    End Sub

    Private Sub BtnChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChart.Click
        Me.DrawNemodar()
    End Sub
    ''' <summary>
    ''' Exits when no chart was supplied to Init. Otherwise it rebuilds the chart from
    ''' GetTableForChart's result. Note that the query runs before the empty-list check below.
    ''' </summary>
    Private Sub DrawNemodar()
        If Me._Chart Is Nothing Then Exit Sub
        Dim dt As DataTable = GetTableForChart()
        Try
            Chart.ClearChart(Me._Chart)
            Dim vcy, vcx As Object
            Dim i, j As Integer

            Dim sr As Dundas.Charting.WinControl.DataPointCollection
            If Me.lstNemodar.Items.Count = 0 Then Exit Sub
            Dim nColor As Integer
            Dim Series1 As Dundas.Charting.WinControl.Series
            ' Column 0 gives the X values as text, and each later column becomes one series named
            ' after the column. Example: columns [Category, Total, Avg] with 3 rows produce 2
            ' series of 3 points each.
            For i = 1 To dt.Columns.Count - 1
                Series1 = New Dundas.Charting.WinControl.Series(dt.Columns(i).ColumnName)
                For j = 0 To dt.Rows.Count - 1
                    vcx = dt.Rows(j)(0).ToString
                    vcy = dt.Rows(j)(i)
                    sr = Series1.Points
                    sr.AddXY(vcx, vcy)
                Next
                Me._Chart.Series.Add(Series1)
                ' Format the series by looping through
                nColor = CInt(Rnd(9))
                Chart.SeriesStyle(Me._Chart, Series1, CLS_Main.ColorClass.RandomRGBColor, Dundas.Charting.WinControl.SeriesChartType.Column, True, 2, Dundas.Charting.WinControl.MarkerStyle.None, 7, 0, 0, 0, 0, 0, 0, Nothing, 0)
            Next

        Catch ex As Exception
            ' Any failure during drawing is passed to the shared error handler instead of
            ' propagating.
            CLS_Main.ShowError_Handle(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Draws one column series per distinct "seri" value from PrepareData, with each series' points
    ''' taken from its matching rows as (item, value).
    ''' </summary>
    Private Sub LoadDataNomodar()
        Dim dtSource As DataTable = PrepareData()

        Chart.ClearChart(Me._Chart)

        Dim Dv As DataView = dtSource.DefaultView

        ' ToTable(True, …) returns the distinct series names.
        Dim dtSeries As DataTable = Dv.ToTable(True, New String() {"seri"})

        Dim drSeries As DataRow, vcSeri As String, drFilter As DataRow()
        Dim series As Dundas.Charting.WinControl.Series, nColor As Integer

        For Each drSeries In dtSeries.Rows
            vcSeri = drSeries("seri")
            series = New Dundas.Charting.WinControl.Series(vcSeri)
            drFilter = dtSource.Select("seri='" & vcSeri & "'")
            Dim dr As DataRow
            For Each dr In drFilter
                series.Points.AddXY(dr("item"), dr("value"))
            Next

            Me._Chart.Series.Add(series)

            ' Format the series by looping through
            nColor = CInt(Rnd(9))
            Chart.SeriesStyle(Me._Chart, series, CLS_Main.ColorClass.RandomRGBColor, Dundas.Charting.WinControl.SeriesChartType.Column, True, 2, nColor, 7, 0, 0, 0, 0, 0, 0, Nothing, 0)
        Next
    End Sub

    ''' <summary>
    ''' Key type for PrepareData. Its value field stays 0 in every key built there, so keys compare
    ''' by x (category) and y (series name).
    ''' </summary>
    Public Structure sttData
        Dim x As String, y As String
        Dim value As Double
    End Structure
    ''' <summary>
    ''' Sums destination-grid values per (category, series) pair, using every checked lstNemodar
    ''' item as a series. The category cell comes from the grid column named by cboNemodar.Text, and
    ''' the amount from the column named by the item's display name. Example: rows (A,5), (A,3) and
    ''' (B,2) under series S give A/S=8 and B/S=2.
    ''' </summary>
    Private Function PrepareData() As DataTable
        Dim h As New Dictionary(Of sttData, Double)
        For i As Integer = 0 To Me.lstNemodar.Items.Count - 1
            If Me.lstNemodar.GetItemCheckState(i) = CheckState.Checked Then
                For j As Integer = 0 To _dgvDestenation.Dgv.RowCount - 1
                    Dim stt As New sttData
                    stt.x = CType(_dgvDestenation.Dgv, DataGridView)(cboNemodar.Text, j).Value
                    stt.y = Me.lstNemodar.Items(i)("vcFarsiName")

                    If Not h.ContainsKey(stt) Then
                        h.Add(stt, _dgvDestenation.Dgv(Me.lstNemodar.Items(i)("vcFarsiName"), j).Value)
                    Else
                        h(stt) += _dgvDestenation.Dgv(Me.lstNemodar.Items(i)("vcFarsiName"), j).Value
                    End If
                Next
            End If
        Next

        Dim dtSource As New DataTable
        dtSource.Columns.Add("seri")
        dtSource.Columns.Add("item")
        dtSource.Columns.Add("value")

        Dim dr As DataRow, p As sttData
        For Each p In h.Keys
            dr = dtSource.NewRow
            dr("seri") = p.y
            dr("item") = p.x
            dr("value") = h(p)
            dtSource.Rows.Add(dr)
        Next
        ' Marks the built rows as unchanged before the table is handed to the caller.
        dtSource.AcceptChanges()
        Return dtSource
    End Function
    ''' <summary>
    ''' Draws one series per lstGroups row directly from the destination grid, looking up columns by
    ''' display name. Each point takes the first field's cell as X and that group's cell as Y. It
    ''' exits when either list is empty.
    ''' </summary>
    Private Sub LoadDataNomodar1()
        If Me._Chart Is Nothing Then Exit Sub
        Try
            Chart.ClearChart(Me._Chart)
            If Me.lstFields.dtlistBox.Rows.Count = 0 Then Exit Sub
            If Me.lstGroups.dtlistBox.Rows.Count = 0 Then Exit Sub
            Dim vcy_Title, vcx_Title As String
            Dim vcy, vcx As Object
            Dim i, j As Integer
            Dim sr As Dundas.Charting.WinControl.Series
            Dim nColor As Integer
            For i = 0 To Me.lstGroups.dtlistBox.Rows.Count - 1
                sr = New Dundas.Charting.WinControl.Series(Me.lstGroups._Listbox.Items(i)("vcFarsiName"))
                vcy_Title = Me.lstFields._Listbox.Items(0)("vcFarsiName")
                vcx_Title = Me.lstGroups._Listbox.Items(i)("vcFarsiName")
                For j = 0 To _dgvDestenation.Dgv.RowCount - 1
                    vcy = _dgvDestenation.Dgv(vcy_Title, j).Value
                    vcx = _dgvDestenation.Dgv(vcx_Title, j).Value

                    sr.Points.AddXY(vcy, vcx)
                Next
                Me._Chart.Series.Add(sr)
                ' Format the series by looping through
                nColor = CInt(Rnd(9))
                Chart.SeriesStyle(Me._Chart, sr, CLS_Main.ColorClass.RandomRGBColor, Dundas.Charting.WinControl.SeriesChartType.Column, True, 2, nColor, 7, 0, 0, 0, 0, 0, 0, Nothing, 0)
            Next
        Catch ex As Exception
            CLS_Main.ShowError_Handle(ex, True)
        End Try
    End Sub


End Class
