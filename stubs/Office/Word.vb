' Stand-in for Microsoft Word's automation objects, which the code reaches late-bound with
' CreateObject("Word.Application") (there is no COM here; Excel.vb says how CreateObject finds these
' classes under Mono). A template is a text file (UTF-8, or any encoding
' with a byte order mark; HTML is text too) in which a bookmark is written {Name} (letters, digits, _).
' Setting Bookmarks(Name).Range.Text puts the text in place of the marker, which ends the bookmark as in
' Word when the bookmark's whole range is replaced. Documents.Add(template) makes a new document from it,
' whose file is <template name>_<n><extension> beside the template; Close(True) writes it there.
' Application.PrintOut prints the active document's text on the default printer. Only the members the
' code calls.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Office.Word

    <ProgId("Word.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Documents As Documents
        Friend ActiveDocument As Document

        Public Sub New()
            Documents = New Documents(Me)
        End Sub

        Public Sub PrintOut()
            If ActiveDocument Is Nothing Then Throw New InvalidOperationException("No document is open.")
            ActiveDocument.Print()
        End Sub

        ''' <summary>Ends Word: documents still open are dropped unsaved.</summary>
        Public Sub Quit()
            ActiveDocument = Nothing
        End Sub
    End Class

    Public Class Documents
        Private ReadOnly App As Application
        Private Made As Integer

        Friend Sub New(ByVal a As Application)
            App = a
        End Sub

        Public Function Add(Optional ByVal Template As Object = Nothing) As Document
            Add = New Document
            If Template IsNot Nothing Then
                Dim t As String = CStr(Template)
                Using r As New StreamReader(t, New System.Text.UTF8Encoding(True), True)
                    Add.Text = r.ReadToEnd
                    Add.Encoding = r.CurrentEncoding
                End Using
                Made += 1
                Add.FullName = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(t)), Path.GetFileNameWithoutExtension(t) & "_" & Made & Path.GetExtension(t))
            End If
            App.ActiveDocument = Add
        End Function
    End Class

    Public Class Document
        Friend Text As String = ""
        Friend FullName As String = ""
        Friend Encoding As System.Text.Encoding = New System.Text.UTF8Encoding(True)
        Public ReadOnly Property Bookmarks As Bookmarks

        Public Sub New()
            Bookmarks = New Bookmarks(Me)
        End Sub

        ''' <summary>With SaveChanges True writes the text to the document's file.</summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            If SaveChanges Is Nothing OrElse Not CBool(SaveChanges) Then Return
            If FullName = "" Then Throw New InvalidOperationException("The document has no file to be saved in.")
            File.WriteAllText(FullName, Text, Encoding)
        End Sub

        ''' <summary>Prints the text page by page inside the margins, right to left when it holds Arabic script.</summary>
        Friend Sub Print()
            Dim rest As String = Text
            Using pd As New PrintDocument, f As New Font("Tahoma", 11), fmt As New StringFormat
                If Regex.IsMatch(rest, "[\u0600-\u06FF]") Then fmt.FormatFlags = StringFormatFlags.DirectionRightToLeft
                pd.DocumentName = If(FullName = "", "Document", Path.GetFileName(FullName))
                AddHandler pd.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        Dim chars, lines As Integer
                        e.Graphics.MeasureString(rest, f, e.MarginBounds.Size, fmt, chars, lines)
                        chars = Math.Max(1, Math.Min(chars, rest.Length))
                        e.Graphics.DrawString(rest.Substring(0, chars), f, Brushes.Black, e.MarginBounds, fmt)
                        rest = rest.Substring(chars)
                        e.HasMorePages = rest.Length > 0
                    End Sub
                pd.Print()
            End Using
        End Sub
    End Class

    Public Class Bookmarks
        Private ReadOnly Doc As Document

        Friend Sub New(ByVal d As Document)
            Doc = d
        End Sub

        Friend Shared Function Marker(ByVal name As Object) As String
            Return Regex.Escape("{" & CStr(name) & "}")
        End Function

        ''' <summary>Bookmark names are matched with case ignored, as in Word.</summary>
        Public Function Exists(ByVal Name As Object) As Boolean
            Return Regex.IsMatch(Doc.Text, Marker(Name), RegexOptions.IgnoreCase)
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Object) As Bookmark
            Get
                If Not Exists(Index) Then Throw New ArgumentException("The requested member of the collection does not exist: " & CStr(Index))
                Return New Bookmark(Doc, CStr(Index))
            End Get
        End Property
    End Class

    Public Class Bookmark
        Public ReadOnly Property Range As Range

        Friend Sub New(ByVal d As Document, ByVal name As String)
            Range = New Range(d, name)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly Doc As Document
        Private ReadOnly Name As String

        Friend Sub New(ByVal d As Document, ByVal n As String)
            Doc = d
            Name = n
        End Sub

        ''' <summary>Puts the text in place of the bookmark's marker.</summary>
        Public WriteOnly Property Text As String
            Set(ByVal value As String)
                Doc.Text = Regex.Replace(Doc.Text, Bookmarks.Marker(Name), Function(m) If(value, ""), RegexOptions.IgnoreCase)
            End Set
        End Property
    End Class

End Namespace
