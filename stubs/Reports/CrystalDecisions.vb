' Stand-in for Crystal Reports for .NET (CrystalDecisions.CrystalReports.Engine, .Shared, .ReportSource,
' .Windows.Forms): only the types and members Common calls (CLS_Main.NodesHashIni.vb and CLS_Main.ReportsRightsAttach.vb: Show_Report and the report logon,
' CachedG_Factor, Frm_Chap_Gozaresh).  The report engine is not rebuilt: a report keeps the tables, sections
' and parameters its report file names, the logon, data source, parameter values and selection formula it is
' given, and shows or prints them as plain text, with the rows the selection formula selects (RecordSelection).
'
' Report file (.rpt) read by Load(path) and by ReportClass from its embedded resource: plain UTF-8 text, one
' entry a line, "Kind=Name" with Kind one of Table, Section, Parameter, in report order; blank lines and lines
' starting with # are skipped.  Example:  Table=IREPORT / Section=Section1 / Parameter=noe

Imports System.ComponentModel
Imports System.IO
Imports System.Text

Namespace CrystalDecisions.[Shared]

    ''' <summary>Only named as the ToolboxBitmap type of CachedG_Factor.</summary>
    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

    Public Interface IParameterField
        ReadOnly Property Name As String
        Property CurrentValue As Object
    End Interface

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
        Public Property IntegratedSecurity As Boolean
    End Class

    Public Class TableLogOnInfo
        ''' <summary>
        ''' The library's TableLogOnInfo.ConnectionInfo can be set as well as read, but here it is
        ''' read-only, so code that assigns a whole ConnectionInfo will not compile against this
        ''' stub and must fill in the existing object's fields instead.
        ''' </summary>
        Public ReadOnly Property ConnectionInfo As New ConnectionInfo
    End Class

End Namespace

Namespace CrystalDecisions.ReportSource

    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public NotInheritable Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(10)
    End Class

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class Section
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String
    End Class

    Public Class ParameterFieldDefinition
        Implements CrystalDecisions.Shared.IParameterField
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String Implements CrystalDecisions.Shared.IParameterField.Name
        Public Property CurrentValue As Object Implements CrystalDecisions.Shared.IParameterField.CurrentValue
    End Class

    Public Class Table
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String
        ''' <summary>
        ''' This stays Nothing until ApplyLogOnInfo is called, unlike Crystal Reports, where a
        ''' table's LogOnInfo is already an object that callers can read, edit and pass back; code
        ''' that reads it first and edits it gets a NullReferenceException here.
        ''' </summary>
        Public ReadOnly Property LogOnInfo As CrystalDecisions.Shared.TableLogOnInfo
        Public Sub ApplyLogOnInfo(logOnInfo As CrystalDecisions.Shared.TableLogOnInfo)
            _LogOnInfo = logOnInfo
        End Sub
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New List(Of Table)
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New List(Of ParameterFieldDefinition)
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = ""
    End Class

    Public Class ReportOptions
        Public Property EnableSaveDataWithReport As Boolean
        Public Property EnableSavePreviewPicture As Boolean
        Public Property EnableSaveSummariesWithReport As Boolean
        Public Property EnableUseDummyData As Boolean
    End Class

    Public Class ReportDocument
        Inherits Component

        Private mLoaded As Boolean
        Private mName As String = ""
        Private ReadOnly mDatabase As New Database
        Private ReadOnly mReportDefinition As New ReportDefinition
        Private ReadOnly mDataDefinition As New DataDefinition
        Private mDataSource As Object

        Public Property RecordSelectionFormula As String = ""
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property ReportOptions As New ReportOptions

        Public ReadOnly Property Database As Database
            Get
                EnsureLoaded()
                Return mDatabase
            End Get
        End Property

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                EnsureLoaded()
                Return mReportDefinition
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                EnsureLoaded()
                Return mDataDefinition
            End Get
        End Property

        ''' <summary>Reads a report file in the plain form described at the top of this file.</summary>
        Public Sub Load(filename As String)
            Using r As New StreamReader(filename, Encoding.UTF8)
                Read(r, Path.GetFileNameWithoutExtension(filename))
            End Using
        End Sub

        Public Sub SetDataSource(dataSource As Object)
            mDataSource = dataSource
        End Sub

        Public Sub SetParameterValue(name As String, value As Object)
            Dim p = DataDefinition.ParameterFields.Find(Function(f) String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase))
            If p Is Nothing Then Throw New ArgumentException("The report has no parameter named '" & name & "'.")
            p.CurrentValue = value
        End Sub

        ''' <summary>Prints the plain rendering on the printer named in PrintOptions (the default printer when empty).</summary>
        Public Sub PrintToPrinter(nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            Dim lines = ToText().Replace(vbCrLf, vbLf).Split(CChar(vbLf))
            Using doc As New Global.System.Drawing.Printing.PrintDocument
                Dim installed As New List(Of String)
                Try
                    installed.AddRange(Global.System.Drawing.Printing.PrinterSettings.InstalledPrinters.Cast(Of String))
                Catch ex As Exception
                End Try
                Dim name = PrintOptions.PrinterName
                If name <> "" AndAlso Not installed.Contains(name) Then Throw New Exception("Invalid printer specified: " & name)
                If name <> "" Then doc.PrinterSettings.PrinterName = name
                If Not doc.PrinterSettings.IsValid Then Throw New Exception("Invalid printer specified: " & name)
                doc.PrinterSettings.Copies = CShort(Math.Max(1, nCopies))
                doc.PrinterSettings.Collate = collated
                doc.DocumentName = mName
                Dim font As New Font(FontFamily.GenericMonospace, 9)
                Dim first As Integer = -1, line As Integer, page As Integer
                AddHandler doc.PrintPage,
                    Sub(s As Object, e As Global.System.Drawing.Printing.PrintPageEventArgs)
                        Dim perPage = Math.Max(1, CInt(Math.Floor(e.MarginBounds.Height / font.GetHeight(e.Graphics))))
                        If first < 0 Then
                            page = Math.Max(1, startPageN)
                            first = (page - 1) * perPage
                            line = first
                        End If
                        Dim y As Single = e.MarginBounds.Top
                        For i = 1 To perPage
                            If line >= lines.Length Then Exit For
                            e.Graphics.DrawString(lines(line), font, Brushes.Black, e.MarginBounds.Left, y)
                            y += font.GetHeight(e.Graphics)
                            line += 1
                        Next
                        ' A page is printed only while page is below endPageN, so a call with 0, 0
                        ' prints just the first page, unlike Crystal Reports, where 0, 0 prints
                        ' every page.
                        e.HasMorePages = line < lines.Length AndAlso page < endPageN
                        page += 1
                    End Sub
                doc.Print()
                font.Dispose()
            End Using
        End Sub

        ''' <summary>
        ''' The plain rendering: report name, selection formula, tables with their logon, parameter values, data; of the
        ''' table the selection formula names, only the rows it selects.
        ''' </summary>
        Friend Function ToText(Optional selectionFormula As String = Nothing) As String
            EnsureLoaded()
            Dim sb As New StringBuilder
            sb.AppendLine(mName)
            If selectionFormula Is Nothing Then selectionFormula = RecordSelectionFormula
            Dim selection = If(selectionFormula <> "", New RecordSelection(selectionFormula), Nothing)
            If selectionFormula <> "" Then sb.AppendLine("Selection: " & selectionFormula)
            For Each t In mDatabase.Tables
                sb.Append("Table: " & t.Name)
                If t.LogOnInfo IsNot Nothing Then sb.Append(" (" & t.LogOnInfo.ConnectionInfo.ServerName & " / " & t.LogOnInfo.ConnectionInfo.DatabaseName & ")")
                sb.AppendLine()
            Next
            For Each p In mDataDefinition.ParameterFields
                sb.AppendLine(p.Name & " = " & Convert.ToString(p.CurrentValue))
            Next
            Dim tables As New List(Of DataTable)
            If TypeOf mDataSource Is DataSet Then
                tables.AddRange(DirectCast(mDataSource, DataSet).Tables.Cast(Of DataTable))
            ElseIf TypeOf mDataSource Is DataTable Then
                tables.Add(DirectCast(mDataSource, DataTable))
            ElseIf TypeOf mDataSource Is DataView Then
                tables.Add(DirectCast(mDataSource, DataView).ToTable())
            ElseIf TypeOf mDataSource Is IEnumerable Then
                For Each item In DirectCast(mDataSource, IEnumerable)
                    sb.AppendLine(Convert.ToString(item))
                Next
            End If
            If selection IsNot Nothing AndAlso mDataSource IsNot Nothing Then selection.CheckTable(tables)
            For Each dt In tables
                sb.AppendLine()
                If dt.TableName <> "" Then sb.AppendLine(dt.TableName)
                sb.AppendLine(String.Join(" | ", dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                For Each row As DataRow In If(selection Is Nothing, dt.Rows.Cast(Of DataRow), selection.Rows(dt))
                    sb.AppendLine(String.Join(" | ", row.ItemArray.Select(Function(v) Convert.ToString(v))))
                Next
            Next
            Return sb.ToString()
        End Function

        Friend Overridable Sub LoadDefault()
        End Sub

        Private Sub EnsureLoaded()
            If mLoaded Then Return
            mLoaded = True
            LoadDefault()
        End Sub

        Friend Sub Read(r As TextReader, name As String)
            mLoaded = True
            mName = name
            mDatabase.Tables.Clear()
            mReportDefinition.Sections.Clear()
            mDataDefinition.ParameterFields.Clear()
            Dim l As String = r.ReadLine()
            Do While l IsNot Nothing
                l = l.Trim()
                If l <> "" AndAlso Not l.StartsWith("#") Then
                    Dim i = l.IndexOf("="c)
                    Dim v = If(i > 0, l.Substring(i + 1).Trim(), "")
                    Select Case If(i > 0, l.Substring(0, i).Trim().ToLowerInvariant(), "")
                        Case "table" : mDatabase.Tables.Add(New Table(v))
                        Case "section" : mReportDefinition.Sections.Add(New Section(v))
                        Case "parameter" : mDataDefinition.ParameterFields.Add(New ParameterFieldDefinition(v))
                        Case Else : Throw New FormatException("Not a report file line: " & l)
                    End Select
                End If
                l = r.ReadLine()
            Loop
        End Sub
    End Class

    ''' <summary>
    ''' A record selection formula as the callers write it: {Table.Field} compared (=, &lt;&gt;, &lt;, &lt;=, &gt;, &gt;=) with a
    ''' number, quoted text ("..." or '...') or another field of the same table, joined with and, or, not and
    ''' parentheses. Anything else throws an exception that says so, so a report never shows unselected rows.
    ''' A row whose field the formula names is empty (null) is not selected.
    ''' </summary>
    Friend NotInheritable Class RecordSelection
        Private ReadOnly mText As String
        Private ReadOnly mTokens As New List(Of String)
        Private ReadOnly mFields As New List(Of String)
        Private ReadOnly mTest As Func(Of DataRow, Boolean)
        Private mPos As Integer
        ''' <summary>The table the formula's fields belong to (Nothing when it names none).</summary>
        Public ReadOnly Property Table As String

        Public Sub New(text As String)
            mText = text
            For Each m As RegularExpressions.Match In RegularExpressions.Regex.Matches(text, "\s*(\{[^}]*\}|-?\d+(?:\.\d+)?|""(?:[^""]|"""")*""|'(?:[^']|'')*'|<>|<=|>=|[=<>()]|\w+|\S)")
                mTokens.Add(m.Groups(1).Value)
            Next
            mTest = ParseOr()
            If mPos < mTokens.Count Then Fail("'" & mTokens(mPos) & "' is not understood there")
        End Sub

        ''' <summary>Throws when the report's data has no table the formula names.</summary>
        Public Sub CheckTable(tables As List(Of DataTable))
            If Table IsNot Nothing AndAlso Not tables.Any(Function(t) IsTable(t)) Then Fail("the report's data has no table " & Table)
        End Sub

        ''' <summary>The rows of dt the formula selects; all of them when it is about another table.</summary>
        Public Function Rows(dt As DataTable) As IEnumerable(Of DataRow)
            If Table IsNot Nothing AndAlso Not IsTable(dt) Then Return dt.Rows.Cast(Of DataRow)
            For Each f In mFields
                If Not dt.Columns.Contains(f) Then Fail("table " & Table & " has no field " & f)
            Next
            Return dt.Rows.Cast(Of DataRow).Where(Function(r) mFields.All(Function(f) Not IsDBNull(r(f))) AndAlso mTest(r)).ToList()
        End Function

        Private Function IsTable(dt As DataTable) As Boolean
            Return String.Equals(dt.TableName, Table, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Sub Fail(why As String)
            Throw New Exception("Selection formula " & mText & ": " & why & ". The report stand-in applies {Table.Field} compared with numbers or quoted text, joined with and, or, not.")
        End Sub

        Private Function Take(word As String) As Boolean
            If mPos >= mTokens.Count OrElse Not String.Equals(mTokens(mPos), word, StringComparison.OrdinalIgnoreCase) Then Return False
            mPos += 1
            Return True
        End Function

        Private Function ParseOr() As Func(Of DataRow, Boolean)
            Dim test = ParseAnd()
            Do While Take("or")
                Dim a = test, b = ParseAnd()
                test = Function(r) a(r) OrElse b(r)
            Loop
            Return test
        End Function

        Private Function ParseAnd() As Func(Of DataRow, Boolean)
            Dim test = ParseNot()
            Do While Take("and")
                Dim a = test, b = ParseNot()
                test = Function(r) a(r) AndAlso b(r)
            Loop
            Return test
        End Function

        Private Function ParseNot() As Func(Of DataRow, Boolean)
            If Take("not") Then
                Dim a = ParseNot()
                Return Function(r) Not a(r)
            End If
            If Take("(") Then
                Dim a = ParseOr()
                If Not Take(")") Then Fail("a closing parenthesis is missing")
                Return a
            End If
            Dim left = Operand()
            Dim op = If(mPos < mTokens.Count, mTokens(mPos), "")
            If Not {"=", "<>", "<", "<=", ">", ">="}.Contains(op) Then Fail(If(op = "", "a comparison is missing at the end", "'" & op & "' is not a comparison"))
            mPos += 1
            Dim right = Operand()
            Return Function(r) Compare(left(r), right(r), op)
        End Function

        Private Function Operand() As Func(Of DataRow, Object)
            Dim t = If(mPos < mTokens.Count, mTokens(mPos), "")
            mPos += 1
            If t.StartsWith("{") Then
                Dim parts = t.Trim("{"c, "}"c).Split("."c)
                If parts.Length <> 2 OrElse parts.Any(Function(p) p.Trim() = "") Then Fail(t & " is not a {Table.Field}")
                If Table IsNot Nothing AndAlso Not String.Equals(Table, parts(0).Trim(), StringComparison.OrdinalIgnoreCase) Then Fail("it names fields of more than one table")
                _Table = parts(0).Trim()
                Dim field = parts(1).Trim()
                mFields.Add(field)
                Return Function(r) r(field)
            End If
            Dim n As Double
            If RegularExpressions.Regex.IsMatch(t, "^-?\d") AndAlso Double.TryParse(t, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, n) Then Return Function(r) n
            If t.Length >= 2 AndAlso (t(0) = """"c OrElse t(0) = "'"c) AndAlso t(t.Length - 1) = t(0) Then
                Dim text = t.Substring(1, t.Length - 2).Replace(t(0) & t(0), t(0))
                Return Function(r) text
            End If
            Fail(If(t = "", "a value is missing at the end", "'" & t & "' is not a field, number or quoted text"))
            Return Nothing
        End Function

        Private Function Compare(a As Object, b As Object, op As String) As Boolean
            Dim c As Integer
            If IsNumber(a) AndAlso IsNumber(b) Then
                c = Convert.ToDouble(a).CompareTo(Convert.ToDouble(b))
            ElseIf TypeOf a Is String AndAlso TypeOf b Is String Then
                c = String.CompareOrdinal(DirectCast(a, String), DirectCast(b, String))
            Else
                Fail("a value of type " & a.GetType().Name & " can't be compared with one of type " & b.GetType().Name)
            End If
            Select Case op
                Case "=" : Return c = 0
                Case "<>" : Return c <> 0
                Case "<" : Return c < 0
                Case "<=" : Return c <= 0
                Case ">" : Return c > 0
                Case Else : Return c >= 0
            End Select
        End Function

        Private Shared Function IsNumber(v As Object) As Boolean
            Dim code = Type.GetTypeCode(v.GetType())
            Return code >= TypeCode.SByte AndAlso code <= TypeCode.Decimal
        End Function
    End Class

    ''' <summary>A report compiled into an assembly: reads the report file embedded under ResourceName.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String

        Friend Overrides Sub LoadDefault()
            If ResourceName = "" Then Return
            Dim asm = Me.GetType().Assembly
            Dim res = asm.GetManifestResourceNames().FirstOrDefault(Function(n) n = ResourceName OrElse n.EndsWith("." & ResourceName))
            If res Is Nothing Then Throw New FileNotFoundException("Report resource not found: " & ResourceName)
            Using r As New StreamReader(asm.GetManifestResourceStream(res), Encoding.UTF8)
                Read(r, Path.GetFileNameWithoutExtension(ResourceName))
            End Using
        End Sub
    End Class

End Namespace

Namespace CrystalDecisions.Windows.Forms

    ''' <summary>Shows the plain rendering of its report in a read-only text box.</summary>
    Public Class CrystalReportViewer
        Inherits Global.System.Windows.Forms.UserControl

        Private ReadOnly mText As New Global.System.Windows.Forms.TextBox With {
            .Multiline = True, .ReadOnly = True, .WordWrap = False,
            .ScrollBars = Global.System.Windows.Forms.ScrollBars.Both,
            .Dock = Global.System.Windows.Forms.DockStyle.Fill,
            .Font = New Font(FontFamily.GenericMonospace, 9)}
        Private mSource As Object

        Public Sub New()
            Controls.Add(mText)
        End Sub

        Public Property ActiveViewIndex As Integer
        Public Property DisplayGroupTree As Boolean
        Public Property SelectionFormula As String = ""
        ''' <summary>
        ''' This value is stored but never applied, so it filters nothing, while the library's
        ''' viewer uses it to filter the records it shows.
        ''' </summary>
        Public Property ViewTimeSelectionFormula As String = ""

        ''' <summary>A ReportDocument, an ICachedReport, or the path of a report file.</summary>
        Public Property ReportSource As Object
            Get
                Return mSource
            End Get
            Set(value As Object)
                mSource = value
                Dim doc = TryCast(value, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                If TypeOf value Is CrystalDecisions.ReportSource.ICachedReport Then doc = DirectCast(value, CrystalDecisions.ReportSource.ICachedReport).CreateReport()
                If TypeOf value Is String Then
                    doc = New CrystalDecisions.CrystalReports.Engine.ReportDocument
                    doc.Load(DirectCast(value, String))
                End If
                mText.Text = If(doc Is Nothing, "", doc.ToText(If(SelectionFormula <> "", SelectionFormula, Nothing)).Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
            End Set
        End Property
    End Class

End Namespace
