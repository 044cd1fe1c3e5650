' Stand-in for Microsoft Excel's automation objects, which the code reaches late-bound with
' CreateObject("Excel.Application") (there is no COM here). Under Mono, Visual Basic's CreateObject
' looks through the calling assembly and every *.dll/*.exe in the application folder and in the caller's
' folder for a class whose ProgId attribute (or else full name) is the one asked, so this assembly only
' has to lie beside the program. A workbook keeps its cells; SaveAs writes them to the named file as an
' HTML table (UTF-8), which spreadsheet programs open as a sheet. Only the members the code calls.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Office.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>Closes the workbooks without saving them.</summary>
        Public Sub Quit()
            Workbooks.List.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly List As New List(Of Workbook)

        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Add = New Workbook
            List.Add(Add)
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly Sheets As New List(Of Worksheet) From {New Worksheet}

        ''' <summary>Sheets are numbered from 1; a new workbook has one.</summary>
        Public ReadOnly Property Worksheets(ByVal Index As Object) As Worksheet
            Get
                Return Sheets(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Writes the first sheet; the file is always an HTML table, whatever FileFormat says.</summary>
        Public Sub SaveAs(ByVal Filename As Object, Optional ByVal FileFormat As Object = Nothing)
            Sheets(0).SaveAs(Filename)
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly Values As New Dictionary(Of Point, Range)
        Friend ReadOnly Widths As New Dictionary(Of Integer, Double)
        ' Excel's first 16 ColorIndex colours.
        Private Shared ReadOnly Palette() As String = {"000000", "FFFFFF", "FF0000", "00FF00", "0000FF", "FFFF00", "FF00FF", "00FFFF", "800000", "008000", "000080", "808000", "800080", "008080", "C0C0C0", "808080"}

        Friend Function Cell(ByVal row As Integer, ByVal col As Integer) As Range
            Dim k As New Point(col, row)
            If Not Values.ContainsKey(k) Then Values(k) = New Range(Me, col)
            Return Values(k)
        End Function

        ''' <summary>One cell by its A1 address, e.g. "B7" or "AC1".</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object) As Range
            Get
                Dim a As String = CStr(Cell1).Trim.ToUpperInvariant
                Dim i As Integer = 0, col As Integer = 0
                While i < a.Length AndAlso Char.IsLetter(a(i))
                    col = col * 26 + AscW(a(i)) - 64
                    i += 1
                End While
                If col = 0 OrElse i = a.Length Then Throw New ArgumentException("Not a cell address: " & a)
                Return Cell(CInt(a.Substring(i)), col)
            End Get
        End Property

        ''' <summary>Cells(row, column) = value sets the cell's value.</summary>
        Public Property Cells(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
            Get
                Return Cell(CInt(RowIndex), CInt(ColumnIndex))
            End Get
            Set(ByVal value As Object)
                Cell(CInt(RowIndex), CInt(ColumnIndex)).Value = value
            End Set
        End Property

        ''' <summary>Writes rows 1 to the last used one and columns 1 to the last used one as an HTML table, with column widths and cell colours.</summary>
        Public Sub SaveAs(ByVal Filename As Object)
            Dim rows As Integer = If(Values.Count = 0, 0, Values.Keys.Max(Function(k) k.Y))
            Dim cols As Integer = Math.Max(If(Values.Count = 0, 0, Values.Keys.Max(Function(k) k.X)), If(Widths.Count = 0, 0, Widths.Keys.Max))
            Dim sb As New System.Text.StringBuilder("<html><head><meta charset=""utf-8""></head><body><table border=""1"">" & vbCrLf)
            For c As Integer = 1 To cols
                sb.Append(If(Widths.ContainsKey(c), "<col width=""" & CInt(Widths(c) * 7 + 5) & """>", "<col>"))
            Next
            For r As Integer = 1 To rows
                sb.Append(vbCrLf & "<tr>")
                For c As Integer = 1 To cols
                    Dim v As Range = Nothing
                    Values.TryGetValue(New Point(c, r), v)
                    Dim ci As Integer = If(v Is Nothing, 0, CInt(Val(Convert.ToString(v.Interior.ColorIndex))))
                    sb.Append("<td" & If(ci >= 1 AndAlso ci <= Palette.Length, " bgcolor=""#" & Palette(ci - 1) & """", "") & ">")
                    If v IsNot Nothing Then sb.Append(Convert.ToString(v.Value).Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;"))
                    sb.Append("</td>")
                Next
                sb.Append("</tr>")
            Next
            sb.Append(vbCrLf & "</table></body></html>" & vbCrLf)
            File.WriteAllText(CStr(Filename), sb.ToString, New System.Text.UTF8Encoding(True))
        End Sub
    End Class

    Public Class Range
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly Col As Integer
        Public Property Value As Object
        Public ReadOnly Property Interior As New Interior

        Friend Sub New(ByVal s As Worksheet, ByVal c As Integer)
            Sheet = s
            Col = c
        End Sub

        ''' <summary>The width of the cell's column, in characters.</summary>
        Public Property ColumnWidth As Object
            Get
                Return If(Sheet.Widths.ContainsKey(Col), Sheet.Widths(Col), 8.43)
            End Get
            Set(ByVal value As Object)
                Sheet.Widths(Col) = CDbl(value)
            End Set
        End Property
    End Class

    Public Class Interior
        Public Property ColorIndex As Object
    End Class

End Namespace
