' Stands in for SQL Server: its data types, the conversions between them, and its error messages.
Imports System.Globalization

''' <summary>An error as SQL Server reports it (number, class, state, message).</summary>
Public Class SqlErr
    Inherits Exception
    Public Number As Integer, Cls As Byte, State As Byte
    Public Sub New(num As Integer, msg As String, Optional cls As Byte = 16, Optional state As Byte = 1)
        MyBase.New(msg)
        Number = num : Me.Cls = cls : Me.State = state
    End Sub
End Class

''' <summary>A SQL Server type as declared ("nvarchar(50)", "decimal(18,2)", "int identity").</summary>
Public Class SqlType
    Public Name As String = "int"   ' lower case SQL Server name
    Public Len As Integer           ' characters or bytes as declared; -1 = max
    Public Prec As Integer, Scale As Integer
    Public Identity As Boolean

    Public Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public Const DateFmt As String = "yyyy-MM-dd HH:mm:ss.fff"

    ' name -> xtype, old syscolumns type, ODBC DATA_TYPE, fixed byte length (0 = sized)
    Private Shared ReadOnly Info As New Dictionary(Of String, Integer())(StringComparer.OrdinalIgnoreCase) From {
        {"bigint", {127, 63, -5, 8}}, {"int", {56, 56, 4, 4}}, {"smallint", {52, 52, 5, 2}}, {"tinyint", {48, 48, -6, 1}},
        {"bit", {104, 50, -7, 1}}, {"float", {62, 62, 6, 8}}, {"real", {59, 59, 7, 4}},
        {"decimal", {106, 55, 3, 17}}, {"numeric", {108, 63, 2, 17}}, {"money", {60, 60, 3, 8}}, {"smallmoney", {122, 122, 3, 4}},
        {"datetime", {61, 61, 11, 8}}, {"smalldatetime", {58, 58, 11, 4}}, {"date", {40, 61, 9, 3}}, {"datetime2", {42, 61, 11, 8}},
        {"nvarchar", {231, 39, -9, 0}}, {"varchar", {167, 39, 12, 0}}, {"nchar", {239, 47, -8, 0}}, {"char", {175, 47, 1, 0}},
        {"ntext", {99, 35, -10, 16}}, {"text", {35, 35, -1, 16}}, {"image", {34, 34, -4, 16}},
        {"varbinary", {165, 37, -3, 0}}, {"binary", {173, 45, -2, 0}}, {"uniqueidentifier", {36, 37, -11, 16}},
        {"sql_variant", {98, 39, -150, 8016}}, {"xml", {241, 35, -152, -1}}, {"timestamp", {189, 45, -2, 8}}}

    Public Shared Function Known(name As String) As Boolean
        Return Info.ContainsKey(name)
    End Function

    ''' <summary>Reads a declared type; SQLite's "INTEGER" is how an identity column is kept.</summary>
    Public Shared Function Parse(decl As String) As SqlType
        Dim t As New SqlType
        If String.IsNullOrWhiteSpace(decl) Then Return Nothing
        decl = decl.Trim()
        If decl.Equals("INTEGER", StringComparison.Ordinal) Then t.Name = "int" : t.Identity = True : Return t
        Dim p = decl.IndexOf("("c)
        Dim nm = If(p < 0, decl, decl.Substring(0, p)).Trim().ToLowerInvariant()
        If nm.EndsWith(" identity") Then nm = nm.Substring(0, nm.Length - 9).Trim() : t.Identity = True
        If nm = "integer" Then nm = "int"
        If nm = "double precision" OrElse nm = "double" Then nm = "float"
        If nm = "national varchar" OrElse nm = "sysname" Then nm = "nvarchar" : If p < 0 Then t.Len = 128
        If Not Info.ContainsKey(nm) Then Return Nothing
        t.Name = nm
        If p >= 0 Then
            Dim args = decl.Substring(p + 1).TrimEnd(")"c, " "c).Split(","c)
            Dim a0 = args(0).Trim()
            If a0.Equals("max", StringComparison.OrdinalIgnoreCase) OrElse a0 = "-1" OrElse a0 = "0" Then t.Len = -1 Else Integer.TryParse(a0, t.Len)
            If t.IsDecimal Then t.Prec = Math.Max(1, t.Len) : t.Len = 0 : If args.Length > 1 Then Integer.TryParse(args(1).Trim(), t.Scale)
        ElseIf Info(nm)(3) = 0 AndAlso t.Len = 0 Then
            t.Len = 1
        End If
        If t.IsDecimal AndAlso t.Prec = 0 Then t.Prec = If(nm.EndsWith("money"), 19, 18) : t.Scale = If(nm.EndsWith("money"), 4, 0)
        If nm = "ntext" OrElse nm = "text" OrElse nm = "image" OrElse nm = "xml" Then t.Len = -1
        Return t
    End Function

    Public ReadOnly Property IsInt As Boolean
        Get
            Return Name = "int" OrElse Name = "bigint" OrElse Name = "smallint" OrElse Name = "tinyint"
        End Get
    End Property
    Public ReadOnly Property IsDecimal As Boolean
        Get
            Return Name = "decimal" OrElse Name = "numeric" OrElse Name = "money" OrElse Name = "smallmoney"
        End Get
    End Property
    Public ReadOnly Property IsFloat As Boolean
        Get
            Return Name = "float" OrElse Name = "real"
        End Get
    End Property
    Public ReadOnly Property IsDate As Boolean
        Get
            Return Name.Contains("date")
        End Get
    End Property
    Public ReadOnly Property IsBinary As Boolean
        Get
            Return Name = "varbinary" OrElse Name = "binary" OrElse Name = "image" OrElse Name = "timestamp"
        End Get
    End Property
    Public ReadOnly Property IsChar As Boolean
        Get
            Return Not (IsInt OrElse IsDecimal OrElse IsFloat OrElse IsDate OrElse IsBinary OrElse Name = "bit")
        End Get
    End Property
    Public ReadOnly Property IsUnicode As Boolean
        Get
            Return Name.StartsWith("n")
        End Get
    End Property

    Public ReadOnly Property XType As Integer
        Get
            Return Info(Name)(0)
        End Get
    End Property
    Public ReadOnly Property OldType As Integer
        Get
            Return Info(Name)(1)
        End Get
    End Property
    Public ReadOnly Property OdbcType As Integer
        Get
            Return Info(Name)(2)
        End Get
    End Property
    ''' <summary>Storage length in bytes as syscolumns.length gives it (-1 for max).</summary>
    Public ReadOnly Property Bytes As Integer
        Get
            If Info(Name)(3) <> 0 Then Return If(IsDecimal AndAlso Not Name.EndsWith("money"), If(Prec <= 9, 5, If(Prec <= 19, 9, If(Prec <= 28, 13, 17))), Info(Name)(3))
            If Len = -1 Then Return -1
            Return If(IsUnicode, Len * 2, Len)
        End Get
    End Property
    ''' <summary>Precision as sp_columns gives it: characters for strings, digits for numbers.</summary>
    Public ReadOnly Property Precision As Integer
        Get
            If IsDecimal Then Return Prec
            Select Case Name
                Case "bigint" : Return 19
                Case "int" : Return 10
                Case "smallint" : Return 5
                Case "tinyint" : Return 3
                Case "bit" : Return 1
                Case "float" : Return 15
                Case "real" : Return 7
                Case "datetime", "datetime2" : Return 23
                Case "smalldatetime" : Return 16
                Case "date" : Return 10
                Case "ntext" : Return 1073741823
                Case "text", "image" : Return 2147483647
                Case "uniqueidentifier" : Return 36
            End Select
            Return If(Len = -1, 0, Len)
        End Get
    End Property

    Public Overrides Function ToString() As String
        If IsDecimal AndAlso Not Name.EndsWith("money") Then Return Name & "(" & Prec & "," & Scale & ")"
        If (IsChar OrElse IsBinary) AndAlso Info(Name)(3) = 0 Then Return Name & "(" & If(Len = -1, "max", Len.ToString()) & ")"
        Return Name
    End Function

    ''' <summary>The text SQLite keeps as the column's declared type (SQLite reads "(max)" as no number, so -1).</summary>
    Public Function SqliteDecl() As String
        If Identity Then Return "INTEGER"
        Return ToString().Replace("(max)", "(-1)")
    End Function

    ' ---------------------------------------------------------------- conversions

    Private Shared Function Conv(v As Object, target As String) As SqlErr
        Return New SqlErr(245, "Conversion failed when converting the " & If(TypeOf v Is String, "nvarchar", "varchar") & " value '" & Convert.ToString(v, Inv) & "' to data type " & target & ".")
    End Function

    ''' <summary>Converts a value to this type the way SQL Server does on assignment; the result is
    ''' what SQLite stores: Long, Double, String (dates as yyyy-MM-dd HH:mm:ss.fff) or Byte().</summary>
    Public Function Coerce(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        If IsInt OrElse Name = "bit" Then
            Dim l As Long = ToLong(v, Name)
            If Name = "bit" Then Return If(l <> 0, 1L, 0L)
            ' No range check is made for the declared width, so 300 stays 300 for tinyint and
            ' 3000000000 for int, where SQL Server raises arithmetic overflow error 8115.
            Return l
        ElseIf IsFloat Then
            Return ToDouble(v, Name)
        ElseIf IsDecimal Then
            Dim d = ToDouble(v, Name)
            ' Precision is not checked and the value is held as a Double rather than an exact
            ' decimal, so 1000 fits decimal(3,0) here, while SQL Server raises arithmetic overflow
            ' error 8115.
            Return If(Scale = 0, CObj(CLng(Math.Round(d, MidpointRounding.AwayFromZero))), CObj(Math.Round(d, Scale, MidpointRounding.AwayFromZero)))
        ElseIf IsDate Then
            ' Milliseconds are kept as given for every date type, and date keeps its time part.
            ' SQL Server rounds datetime to .000, .003 or .007 seconds, rounds smalldatetime to
            ' the minute, and stores no time in date.
            Return ToDate(v).ToString(DateFmt, Inv)
        ElseIf IsBinary Then
            If TypeOf v Is Byte() Then Return v
            If TypeOf v Is String Then Return Encoding.Unicode.GetBytes(CStr(v))
            If TypeOf v Is Long Then Dim b = BitConverter.GetBytes(CLng(v)) : Array.Reverse(b) : Return b
            Return Encoding.UTF8.GetBytes(Convert.ToString(v, Inv))
        End If
        Dim s = AsText(v)
        ' A string longer than Len is cut silently here, whereas SQL Server, with its default
        ' ANSI_WARNINGS on, rejects such an assignment with a truncation error.
        If Len > 0 AndAlso s.Length > Len Then s = s.Substring(0, Len)
        If (Name = "char" OrElse Name = "nchar") AndAlso Len > 0 Then s = s.PadRight(Len)
        Return s
    End Function

    Public Shared Function AsText(v As Object) As String
        ' SQL Server's default float-to-string conversion gives at most six significant digits, in
        ' scientific notation for large values (1234567e0 becomes 1.23457e+006); this gives
        ' fixed-point text with up to 14 decimals.
        If TypeOf v Is Double Then Return CDbl(v).ToString("0.##############", Inv)
        ' SQL Server's default datetime-to-string conversion uses style 0, with the month name
        ' first and no seconds; this uses yyyy-MM-dd HH:mm:ss.fff instead.
        If TypeOf v Is DateTime Then Return CDate(v).ToString(DateFmt, Inv)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        ' SQL Server converts binary to a string by keeping the bytes as characters, while this
        ' gives 0x followed by hex digits.
        If TypeOf v Is Byte() Then Return "0x" & Convert.ToHexString(CType(v, Byte()))
        Return Convert.ToString(v, Inv)
    End Function

    Public Shared Function ToLong(v As Object, Optional target As String = "int") As Long
        If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return CLng(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return CLng(Math.Truncate(Convert.ToDouble(v)))
        Dim s = AsText(v).Trim()
        If s = "" Then Return 0
        Dim l As Long
        If Long.TryParse(s, NumberStyles.AllowLeadingSign, Inv, l) Then Return l
        If target = "bit" Then
            If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1
            If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0
        End If
        Dim d As Double
        If target <> "bit" AndAlso Double.TryParse(s, NumberStyles.Float, Inv, d) AndAlso TypeOf v IsNot String Then Return CLng(Math.Truncate(d))
        Throw Conv(v, target)
    End Function

    Public Shared Function ToDouble(v As Object, Optional target As String = "float") As Double
        If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim(), d As Double
            If s = "" Then Return 0
            If Double.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
            Throw New SqlErr(8114, "Error converting data type nvarchar to " & target & ".")
        End If
        Return Convert.ToDouble(v, Inv)
    End Function

    Private Shared ReadOnly DateForms As String() = {DateFmt, "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "MM/dd/yyyy", "MM/dd/yyyy HH:mm:ss", "M/d/yyyy h:mm:ss tt", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss"}
    Public Shared Function ToDate(v As Object) As DateTime
        If TypeOf v Is DateTime Then Return CDate(v)
        If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Integer Then Return New DateTime(1900, 1, 1).AddDays(Convert.ToDouble(v))
        Dim s = AsText(v).Trim(), d As DateTime
        If s = "" Then Return New DateTime(1900, 1, 1)
        If DateTime.TryParseExact(s, DateForms, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        If DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Throw New SqlErr(241, "Conversion failed when converting date and/or time from character string.")
    End Function

    ''' <summary>The type SQL Server would give a value of this .NET type.</summary>
    Public Shared Function OfValue(v As Object) As SqlType
        If TypeOf v Is Long Then Return Parse(If(CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue, "int", "bigint"))
        If TypeOf v Is Double Then Return Parse("float")
        If TypeOf v Is Byte() Then Return Parse("varbinary(max)")
        Return Parse("nvarchar(max)")
    End Function
End Class

''' <summary>A result column: name and the SQL Server type the client receives.</summary>
Public Class ColDef
    Public Name As String, Type As SqlType, Table As String, Origin As String, Nullable As Boolean = True
    Public Sub New(n As String, t As SqlType)
        Name = n : Type = t
    End Sub
End Class

''' <summary>A result set computed by the engine.</summary>
Public Class ResultSet
    Public Cols As New List(Of ColDef)
    Public Rows As New List(Of Object())
    Public Shared Function Make(ParamArray spec As String()) As ResultSet
        ' spec: "name:type" pairs
        Dim r As New ResultSet
        For Each s In spec
            Dim p = s.IndexOf(":"c)
            r.Cols.Add(New ColDef(s.Substring(0, p), SqlType.Parse(s.Substring(p + 1))))
        Next
        Return r
    End Function
    Public Sub Add(ParamArray vals As Object())
        For i = 0 To vals.Length - 1
            If vals(i) Is Nothing Then vals(i) = DBNull.Value
        Next
        Rows.Add(vals)
    End Sub
End Class
