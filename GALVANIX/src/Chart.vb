' Helpers that read cell values out of a DataGridView, count or evaluate them statistically, and
' put them into Dundas chart series, series styling and line annotations. GetValueFromDgv,
' GetValueFromDgvSTR and GetValueFromDgvOBJ each first call GetTedValueFromDgv to size their
' result array, then walk the same cells in the same order while skipping empty ones, so the count
' and the fill must stay in step. FillData and FillData2 pass those arrays to a series. ClearChart
' resets a chart to a single area named "main", which SeriesStyle reaches through its default area
' index 0. The chart helpers report failures through ShowError_Handle and return False instead of
' throwing.
Imports Dundas.Charting.WinControl
Imports Common.CLS_Main
Public Class Chart

#Region "Hàm xử lý số liệu"

    '****************************** HÀM TÍNH PHÂN BỐ TẦN SUẤT *********************************'
    Public Shared Function FREQUENCY(ByVal Data As Double(), ByVal _as As Double, ByVal _Ta As Double) As Double
        ' Counts values in the half-open range [_as, _Ta). A value equal to the lower bound counts
        ' but one equal to the upper bound does not, so adjacent bins that share an edge never
        ' count a value twice. For example, Data {1, 2, 3} with _as = 1 and _Ta = 3 gives 2. The
        ' Integer count is returned widened to Double.
        Dim T As Integer = 0
        Dim i As Integer = 0
        ' An empty array has UBound -1, so the loop does not run and the result is 0.
        For i = 0 To UBound(Data)
            If (Data(i) >= _as) And (Data(i) < _Ta) Then
                T = T + 1
            End If
        Next
        Return T
    End Function

    ''' <summary>
    ''' Returns the normal probability density at X: 1/sqrt(2πσ²) · e^(−(X−μ)²/(2σ²)). For example,
    ''' X = Mean with Stdev = 1 gives 1/sqrt(2π) ≈ 0.3989.
    ''' </summary>
    Public Shared Function NormDist(ByVal X As Double, ByVal Mean As Double, ByVal Stdev As Double) As Double
        Dim exp As Double
        Dim pi As Double = 3.141592653589793
        exp = 2.718281828459045
        Dim temp1 As Double
        Dim temp2 As Double
        ' Stdev is only ever squared, so a negative Stdev gives the same result as its absolute
        ' value. A Stdev of 0 makes both factors degenerate, and the product comes out NaN.
        temp1 = 1 / Math.Sqrt(2 * pi * Math.Pow(Stdev, 2))
        temp2 = Math.Pow(exp, -(Math.Pow(X - Mean, 2) / (2 * Math.Pow(Stdev, 2))))
        Return temp1 * temp2
    End Function


    ''' <summary>
    ''' Returns the numeric values of the non-empty cells. With PCol = -1 it reads every column in
    ''' turn, top to bottom within each column. Otherwise it reads only column PCol.
    ''' </summary>
    Public Shared Function GetValueFromDgv(ByVal Dg As DataGridView, Optional ByVal PCol As Integer = -1) As Double()
        Dim I As Integer
        I = GetTedValueFromDgv(Dg, PCol)
        ' The size comes from GetTedValueFromDgv with the same PCol, so the array holds exactly
        ' the non-empty cells. With none, RetArray(0 To -1) is an empty array.
        Dim RetArray(0 To I - 1) As Double
        Dim i1 As Integer = 0
        If PCol = -1 Then
            'Từ cột nào đến cột nào
            For cc As Integer = 0 To Dg.ColumnCount - 1
                For rr As Integer = 0 To Dg.RowCount - 1
                    ' The Dg indexer takes the column first and then the row. A cell whose Value
                    ' is Nothing becomes a Nothing string, which VB compares equal to "", so such
                    ' cells are skipped like empty text.
                    Dim strS As String = Dg(cc, rr).Value
                    If strS <> "" Then
                        ' Val parses only the leading numeric part of the text. "12abc" gives 12
                        ' and "abc" gives 0, so non-numeric text is stored as 0 rather than
                        ' skipped.
                        RetArray(i1) = Val(Dg(cc, rr).Value)
                        i1 = i1 + 1
                    End If
                Next
            Next cc
        Else
            'Nếu chỉ lấy 1 cột
            For rr As Integer = 0 To Dg.RowCount - 1
                Dim strS As String = Dg(PCol, rr).Value
                If strS <> "" Then
                    RetArray(i1) = Val(Dg(PCol, rr).Value)
                    i1 = i1 + 1
                End If
            Next rr
        End If
        Return RetArray
    End Function

    ''' <summary>
    ''' Counts the cells the three readers will return. It must keep their exact traversal and
    ''' emptiness test, or their arrays will be the wrong size.
    ''' </summary>
    Public Shared Function GetTedValueFromDgv(ByVal Dg As DataGridView, Optional ByVal PCol As Integer = -1) As Integer
        Dim dem As Integer = 0
        If PCol = -1 Then
            'Từ cột nào đến cột nào
            For cc As Integer = 0 To Dg.ColumnCount - 1
                For rr As Integer = 0 To Dg.RowCount - 1
                    Dim strS As String = Dg(cc, rr).Value
                    If strS <> "" Then
                        dem = dem + 1
                    End If
                Next
            Next cc
        Else
            'Nếu chỉ lấy 1 cột
            For rr As Integer = 0 To Dg.RowCount - 1
                Dim strS As String = Dg(PCol, rr).Value
                If strS <> "" Then
                    dem = dem + 1
                End If
            Next rr
        End If
        Return dem
    End Function
    ''' <summary>
    ''' Same traversal as GetValueFromDgv, but each cell's content is returned as a string without
    ''' numeric parsing.
    ''' </summary>
    Public Shared Function GetValueFromDgvSTR(ByVal Dg As DataGridView, Optional ByVal PCol As Integer = -1) As String()
        Dim I As Integer
        I = GetTedValueFromDgv(Dg, PCol)
        Dim RetArray(0 To I - 1) As String
        Dim i1 As Integer = 0
        If PCol = -1 Then
            'Từ cột nào đến cột nào
            For cc As Integer = 0 To Dg.ColumnCount - 1
                For rr As Integer = 0 To Dg.RowCount - 1
                    Dim strS As String = Dg(cc, rr).Value
                    If strS <> "" Then
                        RetArray(i1) = Dg(cc, rr).Value
                        i1 = i1 + 1
                    End If
                Next
            Next cc
        Else
            'Nếu chỉ lấy 1 cột
            For rr As Integer = 0 To Dg.RowCount - 1
                Dim strS As String = Dg(PCol, rr).Value
                If strS <> "" Then
                    RetArray(i1) = Dg(PCol, rr).Value
                    i1 = i1 + 1
                End If
            Next rr
        End If
        Return RetArray
    End Function
    ''' <summary>
    ''' Keeps each cell value in the type it is stored as. Emptiness is still tested through a
    ''' string conversion, so only cells that read as "" or Nothing are dropped.
    ''' </summary>
    Public Shared Function GetValueFromDgvOBJ(ByVal Dg As DataGridView, Optional ByVal PCol As Integer = -1) As Object()
        Dim I As Integer
        I = GetTedValueFromDgv(Dg, PCol)
        Dim RetArray(0 To I - 1) As Object
        Dim i1 As Integer = 0
        If PCol = -1 Then
            'Từ cột nào đến cột nào
            For cc As Integer = 0 To Dg.ColumnCount - 1
                For rr As Integer = 0 To Dg.RowCount - 1
                    Dim strS As String = Dg(cc, rr).Value
                    If strS <> "" Then
                        RetArray(i1) = Dg(cc, rr).Value
                        i1 = i1 + 1
                    End If
                Next
            Next cc
        Else
            'Nếu chỉ lấy 1 cột
            For rr As Integer = 0 To Dg.RowCount - 1
                Dim strS As String = Dg(PCol, rr).Value
                If strS <> "" Then
                    RetArray(i1) = Dg(PCol, rr).Value
                    i1 = i1 + 1
                End If
            Next rr
        End If
        Return RetArray
    End Function
    ''' <summary>
    ''' Reads column PCol1 as X values and column PCol2 as Y values, then binds them to the series
    ''' by array position. It returns the X array.
    ''' </summary>
    Public Shared Function FillData2(ByRef PSeri As Dundas.Charting.WinControl.Series, ByVal PdgvToRead As DataGridView, Optional ByVal PSetXY As String = "XY", Optional ByVal PCol1 As Integer = -1, Optional ByVal PCol2 As Integer = -1) As Object()
        Dim dtt1() As Object = GetValueFromDgvOBJ(PdgvToRead, PCol1)
        Dim dtt2() As Object = GetValueFromDgvOBJ(PdgvToRead, PCol2)
        PSeri.Points.DataBindXY(dtt1, dtt2)
        Return dtt1
    End Function
    ''' <summary>
    ''' Adds the values of column PCol (or of all columns) as points and returns the same array that
    ''' was plotted. The mode is compared after ToUpper, so "xy" behaves like "XY".
    ''' </summary>
    Public Shared Function FillData(ByRef PSeri As Dundas.Charting.WinControl.Series, ByVal PdgvToRead As DataGridView, Optional ByVal PSetXY As String = "XY", Optional ByVal PCol As Integer = -1) As Double()
        Dim dtt() As Double = GetValueFromDgv(PdgvToRead, PCol)
        ' For an empty array UBound is -1, so no points are added.
        For i As Integer = 0 To UBound(dtt)
            Select Case PSetXY.ToUpper
                Case "XY"
                    ' In XY mode the X value is the 1-based position. Three values v0, v1, v2
                    ' become points (1,v0), (2,v1) and (3,v2).
                    PSeri.Points.AddXY(CDbl(i + 1), dtt(i))
                Case "Y"
                    PSeri.Points.AddY(dtt(i))
                Case Else
                    PSeri.Points.AddY(dtt(i))
            End Select
        Next
        Return dtt
    End Function
    ''' <summary>
    ''' Leaves the chart with exactly one area, "main", at index 0, and with no series or
    ''' annotations.
    ''' </summary>
    Public Shared Function ClearChart(ByRef Pchart As Dundas.Charting.WinControl.Chart) As Boolean
        Try
            Pchart.ChartAreas.Clear()
            Pchart.ChartAreas.Add("main")
            Pchart.Series.Clear()
            Pchart.Annotations.Clear()
        Catch ex As Exception
            ' Any exception is passed to ShowError_Handle and reported to the caller as False.
            ShowError_Handle(ex, True)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' A zero interval, minimum or maximum means "leave this axis setting unchanged", so this
    ''' method cannot set an axis bound of exactly 0.
    ''' </summary>
    Public Shared Function SeriesStyle(ByVal PChart As Dundas.Charting.WinControl.Chart, ByVal PSeri As Dundas.Charting.WinControl.Series, ByVal PColor As Color, Optional ByVal PSeriesChartType As SeriesChartType = SeriesChartType.Line, Optional ByVal PShowLabelValue As Boolean = True, Optional ByVal PLineWidth As Double = 2, Optional ByVal PMarkerStyle As MarkerStyle = MarkerStyle.None, Optional ByVal PMarkerSize As Double = 0, Optional ByVal PAxisXInterVal As Double = 0, Optional ByVal PAxisYInterVal As Double = 0, Optional ByVal PAxisXMin As Double = 0, Optional ByVal PAxisYMin As Double = 0, Optional ByVal PAxisXMax As Double = 0, Optional ByVal PAxisYMax As Double = 0, Optional ByVal PLableText As String = Nothing, Optional ByVal PChartArea As Integer = 0) As Boolean
        Try
            If PAxisXInterVal <> 0 Then PChart.ChartAreas(PChartArea).AxisX.Interval = PAxisXInterVal
            If PAxisYInterVal <> 0 Then PChart.ChartAreas(PChartArea).AxisY.Interval = PAxisYInterVal
            If PAxisXMin <> 0 Then PChart.ChartAreas(PChartArea).AxisX.Minimum = PAxisXMin
            If PAxisYMin <> 0 Then PChart.ChartAreas(PChartArea).AxisY.Minimum = PAxisYMin
            If PAxisXMax <> 0 Then PChart.ChartAreas(PChartArea).AxisX.Maximum = PAxisXMax
            If PAxisYMax <> 0 Then PChart.ChartAreas(PChartArea).AxisY.Maximum = PAxisYMax

            ' The series is looked up by name in PChart.Series, so PSeri must already belong to
            ' PChart under that name.
            PChart.Series(PSeri.Name).Color = PColor
            PChart.Series(PSeri.Name).ShadowColor = PColor
            PChart.Series(PSeri.Name).ShowLabelAsValue = PShowLabelValue
            PChart.Series(PSeri.Name).Type = PSeriesChartType
            PChart.Series(PSeri.Name).MarkerStyle = PMarkerStyle
            ' CInt rounds to the nearest integer, with halves going to even, so 2.5 becomes 2 and
            ' 3.5 becomes 4.
            PChart.Series(PSeri.Name).MarkerSize = CInt(PMarkerSize)
            PChart.Series(PSeri.Name).BorderWidth = CInt(PLineWidth)
            ' VB compares Nothing equal to "", so both Nothing and an empty string leave the
            ' existing label unchanged.
            If PLableText <> Nothing Then PChart.Series(PSeri.Name).Label = PLableText
            PChart.ChartAreas(PChartArea).AxisX.MajorGrid.LineColor = Color.Silver
            PChart.ChartAreas(PChartArea).AxisY.MajorGrid.LineColor = Color.Silver
            PChart.ChartAreas(PChartArea).AxisX.Margin = True
            ' Attaches the series to the chosen area by that area's name.
            PSeri.ChartArea = PChart.ChartAreas(PChartArea).Name
        Catch ex As Exception
            ShowError_Handle(ex, True)
            Return False
        End Try
        Return True
    End Function


    Public Shared Function AddLine(ByVal PChart As Dundas.Charting.WinControl.Chart, ByVal PColor As Color, Optional ByVal PLineStyle As ChartDashStyle = ChartDashStyle.Solid, Optional ByVal PLineWidth As Integer = 1, Optional ByVal PShowText As Boolean = True, Optional ByVal PText As String = Nothing, Optional ByVal x1 As Double = 0, Optional ByVal y1 As Double = 0, Optional ByVal x2 As Double = 0, Optional ByVal y2 As Double = 0, Optional PIsUcl As Boolean = True) As Boolean
        Try
            Dim IsSet As Boolean = False
            If (x1 <> 0 And x2 <> 0 And y1 <> 0 And y2 <> 0) Then
                IsSet = True
            End If
            ' The annotation name is built from Rnd, which returns the next value in [0, 1) for a
            ' positive argument. Repeated calls therefore usually get different names.
            With PChart.Annotations.AddLine("L" & Rnd(10) * 15, x1, y1, x2, y2)
                .LineColor = PColor : .LineStyle = PLineStyle : .LineWidth = PLineWidth
                ' When PShowText is False, no text is assigned to the line.
                If PShowText Then .Text = PText
            End With
        Catch ex As Exception
            ShowError_Handle(ex, True)
            Return False
        End Try
        Return True
    End Function
#End Region


End Class
