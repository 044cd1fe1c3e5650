' Stand-in for Dundas Chart for .NET (Dundas.Charting.WinControl): only the types and members GALVANIX calls
' (Chart.vb, raldatecGrouping.vb, Frm_AmarNameh.Designer.vb).  The chart engine is not rebuilt: Mono's
' System.Windows.Forms.DataVisualization throws NotImplementedException on ChartAreas.Add, so this is a plain
' control that keeps its areas, series, points, legends and line annotations and draws them simply
' (columns or lines on value axes with grid lines, value labels, a legend; annotation lines in their colour,
' width and style, their text beside the end).

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Dundas.Charting.WinControl

    ''' <summary>
    ''' Only these two chart types exist here, so a designer or caller that sets any other type of
    ''' the library enum will not compile against this stub.
    ''' </summary>
    Public Enum SeriesChartType
        Column
        Line
    End Enum

    Public Enum MarkerStyle
        None
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Solid
    End Enum

    Public Enum BorderSkinStyle
        None
        Emboss
    End Enum

    ''' <summary>A collection that redraws its chart when it changes.</summary>
    Public Class ChartCollection(Of T)
        Inherits Collection(Of T)
        Friend Owner As Control

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Dim s = TryCast(CObj(item), Series)
            If s IsNot Nothing Then s.Points.Owner = Owner
            Changed()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub
        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class NamedElement
        Public Property Name As String = ""
    End Class

    Public Class NamedCollection(Of T As {NamedElement, New})
        Inherits ChartCollection(Of T)

        Public Overloads Function Add(name As String) As T
            Dim item As New T With {.Name = name}
            Add(item)
            Return item
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                For Each x In Me
                    If x.Name = name Then Return x
                Next
                Throw New ArgumentException("No element named '" & name & "'.")
            End Get
        End Property
    End Class

    Public Class Grid
        Public Property LineColor As Color = Color.Gray
    End Class

    Public Class Axis
        Public Property Interval As Double
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Margin As Boolean = True
        Public ReadOnly Property MajorGrid As New Grid
    End Class

    Public Class ChartArea
        Inherits NamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Legend
        Inherits NamedElement
    End Class

    Public Class Annotation
        Inherits NamedElement
        Public Property X1 As Double
        Public Property Y1 As Double
        Public Property X2 As Double
        Public Property Y2 As Double
        Public Property LineColor As Color = Color.Black
        Public Property LineWidth As Integer = 1
        Public Property LineStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property Text As String = ""
    End Class

    Public Class AnnotationCollection
        Inherits NamedCollection(Of Annotation)

        ''' <summary>A line between two points given in axis values of the first chart area.</summary>
        Public Function AddLine(name As String, x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Annotation
            Dim a As New Annotation With {.Name = name, .X1 = x1, .Y1 = y1, .X2 = x2, .Y2 = y2}
            Add(a)
            Return a
        End Function
    End Class

    ''' <summary>A point: its X value (0 when the X given was text, which becomes the axis label) and its Y values.</summary>
    Public Class DataPoint
        Public Property XValue As Double
        Public Property AxisLabel As String = ""
        Public Property YValues As Double() = New Double() {}
        Public Property IsEmpty As Boolean
    End Class

    Public Class DataPointCollection
        Inherits ChartCollection(Of DataPoint)

        Public Function AddXY(xValue As Object, yValue As Object) As Integer
            Dim p = NewPoint(yValue)
            Dim x As Double
            If TypeOf xValue IsNot String AndAlso ToNumber(xValue, x) Then p.XValue = x Else p.AxisLabel = Convert.ToString(xValue)
            Add(p)
            Return Count - 1
        End Function

        Public Function AddY(ParamArray yValue As Object()) As Integer
            Add(NewPoint(yValue))
            Return Count - 1
        End Function

        Public Sub DataBindXY(xValue As IEnumerable, ParamArray yValues As IEnumerable())
            Clear()
            Dim ys = yValues.Select(Function(v) v.Cast(Of Object)().ToList()).ToList()
            Dim i = 0
            For Each x In xValue
                Dim k = i
                Dim p = NewPoint(ys.Select(Function(l) If(k < l.Count, l(k), Nothing)).ToArray())
                Dim d As Double
                If TypeOf x IsNot String AndAlso ToNumber(x, d) Then p.XValue = d Else p.AxisLabel = Convert.ToString(x)
                Add(p)
                i += 1
            Next
        End Sub

        Private Shared Function NewPoint(ParamArray y As Object()) As DataPoint
            If y.Length = 1 AndAlso TypeOf y(0) Is Object() Then y = DirectCast(y(0), Object())
            Dim p As New DataPoint
            Dim v(y.Length - 1) As Double
            For i = 0 To y.Length - 1
                If Not ToNumber(y(i), v(i)) Then p.IsEmpty = True
            Next
            p.YValues = v
            Return p
        End Function

        Friend Shared Function ToNumber(v As Object, ByRef d As Double) As Boolean
            If v Is Nothing OrElse IsDBNull(v) Then Return False
            If TypeOf v Is String Then Return Double.TryParse(DirectCast(v, String), d)
            Try
                d = Convert.ToDouble(v)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    Public Class Series
        Inherits NamedElement

        Public Sub New()
        End Sub
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Points As New DataPointCollection
        Public Property Type As SeriesChartType
        Public Property Color As Color = Color.Empty
        Public Property ShadowColor As Color = Color.Empty
        Public Property ShowLabelAsValue As Boolean
        Public Property Label As String = ""
        Public Property MarkerStyle As MarkerStyle
        Public Property MarkerSize As Integer = 5
        Public Property BorderWidth As Integer = 1
        Public Property ChartArea As String = ""
        Public Property PaletteCustomColors As Color() = New Color() {}
    End Class

    Public Class BorderSkin
        Public Property SkinStyle As BorderSkinStyle
    End Class

    Public Class ChartUIElement
        Public Property Enabled As Boolean
    End Class

    ''' <summary>
    ''' Enabling ContextMenu or Toolbar here only stores the flag, and no menu or toolbar ever
    ''' appears on the chart.
    ''' </summary>
    Public Class ChartUI
        Public ReadOnly Property ContextMenu As New ChartUIElement
        Public ReadOnly Property Toolbar As New ChartUIElement
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly Palette As Color() = {Color.SteelBlue, Color.OrangeRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Sienna, Color.DeepPink, Color.Teal}

        Public ReadOnly Property ChartAreas As New NamedCollection(Of ChartArea)
        Public ReadOnly Property Series As New NamedCollection(Of Series)
        Public ReadOnly Property Legends As New NamedCollection(Of Legend)
        Public ReadOnly Property Annotations As New AnnotationCollection
        Public ReadOnly Property BorderSkin As New BorderSkin
        Public ReadOnly Property UI As New ChartUI
        Public Property BorderLineColor As Color = Color.Black
        Public Property BorderLineStyle As ChartDashStyle
        Public Property BorderLineWidth As Integer = 1
        Public Property AlwaysRecreateHotregions As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            ChartAreas.Owner = Me : Series.Owner = Me : Legends.Owner = Me : Annotations.Owner = Me
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Private Function SeriesColor(s As Series) As Color
            If Not s.Color.IsEmpty Then Return s.Color
            If s.PaletteCustomColors IsNot Nothing AndAlso s.PaletteCustomColors.Length > 0 Then Return s.PaletteCustomColors(Series.IndexOf(s) Mod s.PaletteCustomColors.Length)
            Return Palette(Series.IndexOf(s) Mod Palette.Length)
        End Function

        Private Shared Function NiceStep(range As Double) As Double
            If range <= 0 Then Return 1
            Dim raw = range / 5, mag = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            For Each m In {1, 2, 5, 10}
                If raw <= m * mag Then Return m * mag
            Next
            Return 10 * mag
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(BackColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim inner = Rectangle.Inflate(ClientRectangle, -8, -8)
            If Legends.Count > 0 AndAlso Series.Count > 0 Then
                Dim lw = CInt(Series.Max(Function(s) g.MeasureString(s.Name, Font).Width)) + 30
                Dim ly = inner.Top
                For Each s In Series
                    Using b As New SolidBrush(SeriesColor(s))
                        g.FillRectangle(b, inner.Right - lw + 4, ly + 3, 12, 10)
                    End Using
                    g.DrawString(s.Name, Font, Brushes.Black, inner.Right - lw + 20, ly)
                    ly += Font.Height + 2
                Next
                inner.Width -= lw
            End If
            For a = 0 To ChartAreas.Count - 1
                Dim h = inner.Height \ ChartAreas.Count
                DrawArea(g, ChartAreas(a), a = 0, New Rectangle(inner.Left, inner.Top + a * h, inner.Width, h))
            Next
            If BorderLineStyle <> ChartDashStyle.NotSet AndAlso BorderLineWidth > 0 Then
                Using p As New Pen(BorderLineColor, BorderLineWidth)
                    g.DrawRectangle(p, BorderLineWidth \ 2, BorderLineWidth \ 2, Width - BorderLineWidth, Height - BorderLineWidth)
                End Using
            End If
            If BorderSkin.SkinStyle = BorderSkinStyle.Emboss Then ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Raised)
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawArea(g As Graphics, area As ChartArea, isFirst As Boolean, r As Rectangle)
            Dim names = ChartAreas.Select(Function(c) c.Name).ToList()
            Dim list = Series.Where(Function(s) s.ChartArea = area.Name OrElse (isFirst AndAlso Not names.Contains(s.ChartArea))).ToList()
            ' A series whose points all have X = 0 is plotted by position (1, 2, ...), labelled with the X text.
            Dim px = Function(s As Series, i As Integer) If(s.Points.All(Function(p) p.XValue = 0), i + 1.0, s.Points(i).XValue)
            Dim xs As New List(Of Double), ys As New List(Of Double) From {0}
            For Each s In list
                For i = 0 To s.Points.Count - 1
                    If s.Points(i).IsEmpty OrElse s.Points(i).YValues.Length = 0 Then Continue For
                    xs.Add(px(s, i)) : ys.Add(s.Points(i).YValues(0))
                Next
            Next
            Dim pad = If(area.AxisX.Margin, 0.5, 0)
            Dim xMin = If(Double.IsNaN(area.AxisX.Minimum), If(xs.Count > 0, xs.Min() - pad, 0), area.AxisX.Minimum)
            Dim xMax = If(Double.IsNaN(area.AxisX.Maximum), If(xs.Count > 0, xs.Max() + pad, 1), area.AxisX.Maximum)
            Dim yMin = If(Double.IsNaN(area.AxisY.Minimum), ys.Min(), area.AxisY.Minimum)
            Dim yMax = If(Double.IsNaN(area.AxisY.Maximum), ys.Max(), area.AxisY.Maximum)
            If xMax <= xMin Then xMax = xMin + 1
            If yMax <= yMin Then yMax = yMin + 1
            Dim yStep = If(area.AxisY.Interval > 0, area.AxisY.Interval, NiceStep(yMax - yMin))
            If Double.IsNaN(area.AxisY.Maximum) Then yMax = Math.Ceiling(yMax / yStep) * yStep
            Dim plot = Rectangle.FromLTRB(r.Left + 50, r.Top + 10, r.Right - 10, r.Bottom - 22)
            If plot.Width < 10 OrElse plot.Height < 10 Then Return
            Dim mx = Function(x As Double) CSng(plot.Left + (x - xMin) / (xMax - xMin) * plot.Width)
            Dim my = Function(y As Double) CSng(plot.Bottom - (y - yMin) / (yMax - yMin) * plot.Height)
            Using gy As New Pen(area.AxisY.MajorGrid.LineColor), gx As New Pen(area.AxisX.MajorGrid.LineColor)
                Dim y = Math.Ceiling(yMin / yStep) * yStep
                Do While y <= yMax + yStep / 1000
                    g.DrawLine(gy, plot.Left, my(y), plot.Right, my(y))
                    g.DrawString(y.ToString("G6"), Font, Brushes.Black, r.Left, my(y) - Font.Height \ 2)
                    y += yStep
                Loop
                ' X labels: the point texts of the first series plotted by position, else values at the interval.
                Dim labelled = list.FirstOrDefault(Function(s) s.Points.Count > 0 AndAlso s.Points.All(Function(p) p.XValue = 0))
                If labelled IsNot Nothing Then
                    For i = 0 To labelled.Points.Count - 1
                        Dim t = If(labelled.Points(i).AxisLabel <> "", labelled.Points(i).AxisLabel, CStr(i + 1))
                        g.DrawString(t, Font, Brushes.Black, mx(i + 1) - g.MeasureString(t, Font).Width / 2, plot.Bottom + 3)
                    Next
                Else
                    Dim xStep = If(area.AxisX.Interval > 0, area.AxisX.Interval, NiceStep(xMax - xMin))
                    Dim x = Math.Ceiling(xMin / xStep) * xStep
                    Do While x <= xMax
                        g.DrawLine(gx, mx(x), plot.Top, mx(x), plot.Bottom)
                        g.DrawString(x.ToString("G6"), Font, Brushes.Black, mx(x) - 8, plot.Bottom + 3)
                        x += xStep
                    Loop
                End If
            End Using
            g.DrawRectangle(Pens.Black, plot)
            Dim columns = list.Where(Function(s) s.Type = SeriesChartType.Column).ToList()
            Dim slot = CSng(plot.Width / (xMax - xMin) * 0.8 / Math.Max(1, columns.Count))
            For Each s In list
                Dim c = SeriesColor(s)
                Dim pts As New List(Of PointF)
                For i = 0 To s.Points.Count - 1
                    Dim p = s.Points(i)
                    If p.IsEmpty OrElse p.YValues.Length = 0 Then Continue For
                    Dim pt As New PointF(mx(px(s, i)), my(p.YValues(0)))
                    If s.Type = SeriesChartType.Column Then
                        pt.X += (columns.IndexOf(s) - columns.Count / 2.0F + 0.5F) * slot
                        Dim zero = my(Math.Max(yMin, Math.Min(yMax, 0)))
                        Using b As New SolidBrush(c)
                            g.FillRectangle(b, pt.X - slot / 2, Math.Min(pt.Y, zero), slot, Math.Abs(zero - pt.Y))
                        End Using
                    End If
                    pts.Add(pt)
                    ' A Label is drawn exactly as written; keywords such as #VALY, which the
                    ' library replaces with point values, are not replaced here.
                    Dim label = If(s.Label <> "", s.Label, If(s.ShowLabelAsValue, p.YValues(0).ToString("G6"), ""))
                    If label <> "" Then g.DrawString(label, Font, Brushes.Black, pt.X - g.MeasureString(label, Font).Width / 2, pt.Y - Font.Height - 2)
                Next
                If s.Type = SeriesChartType.Line Then
                    Using p As New Pen(c, Math.Max(1, s.BorderWidth))
                        If pts.Count > 1 Then g.DrawLines(p, pts.ToArray())
                    End Using
                    If s.MarkerStyle <> MarkerStyle.None AndAlso s.MarkerSize > 0 Then
                        Using b As New SolidBrush(c)
                            For Each pt In pts
                                g.FillEllipse(b, pt.X - s.MarkerSize / 2.0F, pt.Y - s.MarkerSize / 2.0F, s.MarkerSize, s.MarkerSize)
                            Next
                        End Using
                    End If
                End If
            Next
            If isFirst Then
                For Each a In Annotations
                    If a.LineStyle <> ChartDashStyle.NotSet AndAlso a.LineWidth > 0 Then
                        Using p As New Pen(a.LineColor, a.LineWidth)
                            g.DrawLine(p, mx(a.X1), my(a.Y1), mx(a.X2), my(a.Y2))
                        End Using
                    End If
                    If a.Text <> "" Then g.DrawString(a.Text, Font, Brushes.Black, mx(a.X2) + 2, my(a.Y2) - Font.Height)
                Next
            End If
        End Sub
    End Class

End Namespace
