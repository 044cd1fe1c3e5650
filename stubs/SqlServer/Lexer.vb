' Stands in for SQL Server: reads T-SQL text into tokens and statements (batches, IF/ELSE, BEGIN/END).

Public Enum TK
    Word     ' identifier or keyword; #temp names too
    QName    ' [bracketed] or "quoted" identifier
    Str      ' 'text' or N'text' (Text holds the content)
    Num      ' number or 0x hex
    Var      ' @name
    SysVar   ' @@name
    Op       ' punctuation and operators
End Enum

Public Class Tok
    Public Kind As TK, Text As String, Pos As Integer, EndPos As Integer
    Public Function Up() As String
        Return If(Kind = TK.Word, Text.ToUpperInvariant(), "")
    End Function
    Public Function Is_(ParamArray words As String()) As Boolean
        If Kind <> TK.Word Then Return False
        For Each w In words
            If Text.Equals(w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function
    ''' <summary>True for a name: a word or a bracketed/quoted identifier.</summary>
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.QName
        End Get
    End Property
    Public Overrides Function ToString() As String
        Select Case Kind
            Case TK.Str : Return "'" & Text.Replace("'", "''") & "'"
            Case TK.QName : Return "[" & Text & "]"
        End Select
        Return Text
    End Function
End Class

''' <summary>A statement: a simple one (tokens), IF (condition, then, else) or a BEGIN ... END block.</summary>
Public Class Stmt
    Public Kind As String        ' "SIMPLE", "IF", "BLOCK", "WHILE"
    Public Toks As New List(Of Tok)
    Public Body As New List(Of Stmt)
    Public ElseStmt As Stmt
    Public Src As String, Line As Integer
    Public ReadOnly Property First As String
        Get
            Return If(Toks.Count = 0, "", Toks(0).Up())
        End Get
    End Property
End Class

Public Module Lexer
    Public ReadOnly Starters As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "USE", "EXEC", "EXECUTE", "IF", "ELSE",
        "BEGIN", "END", "DECLARE", "SET", "PRINT", "RETURN", "BACKUP", "RESTORE", "GO", "TRUNCATE", "WHILE",
        "COMMIT", "ROLLBACK", "GRANT", "DBCC", "RAISERROR", "CHECKPOINT", "WAITFOR", "DENY", "REVOKE"}

    Public Function Tokenize(s As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = s.Length
        While i < n
            Dim c = s(i), st = i
            If Char.IsWhiteSpace(c) Then i += 1 : Continue While
            If c = "-"c AndAlso i + 1 < n AndAlso s(i + 1) = "-"c Then
                While i < n AndAlso s(i) <> vbLf : i += 1 : End While
                Continue While
            End If
            If c = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then
                Dim depth = 0
                Do
                    If i + 1 < n AndAlso s(i) = "/"c AndAlso s(i + 1) = "*"c Then depth += 1 : i += 2 : Continue Do
                    If i + 1 < n AndAlso s(i) = "*"c AndAlso s(i + 1) = "/"c Then depth -= 1 : i += 2 : If depth = 0 Then Exit Do Else Continue Do
                    i += 1
                Loop While i < n
                Continue While
            End If
            Dim t As New Tok With {.Pos = st}
            If c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso s(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                i += 1
                Dim sb As New StringBuilder
                Do
                    If i >= n Then Throw New SqlErr(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.", 15)
                    If s(i) = "'"c Then
                        If i + 1 < n AndAlso s(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue Do
                        i += 1 : Exit Do
                    End If
                    sb.Append(s(i)) : i += 1
                Loop
                t.Kind = TK.Str : t.Text = sb.ToString()
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c), sb As New StringBuilder
                i += 1
                Do
                    If i >= n Then Throw New SqlErr(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.", 15)
                    If s(i) = close Then
                        If i + 1 < n AndAlso s(i + 1) = close Then sb.Append(close) : i += 2 : Continue Do
                        i += 1 : Exit Do
                    End If
                    sb.Append(s(i)) : i += 1
                Loop
                t.Kind = TK.QName : t.Text = sb.ToString()
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(s(i + 1))) Then
                If c = "0"c AndAlso i + 1 < n AndAlso (s(i + 1) = "x"c OrElse s(i + 1) = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(s(i)) : i += 1 : End While
                Else
                    While i < n AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
                    If i < n AndAlso (s(i) = "e"c OrElse s(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(s(i + 1)) OrElse s(i + 1) = "-"c OrElse s(i + 1) = "+"c) Then
                        i += 2
                        While i < n AndAlso Char.IsDigit(s(i)) : i += 1 : End While
                    End If
                End If
                t.Kind = TK.Num : t.Text = s.Substring(st, i - st)
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                i += 1
                If c = "@"c AndAlso i < n AndAlso s(i) = "@"c Then i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c OrElse s(i) = "#"c OrElse s(i) = "@"c OrElse s(i) = "$"c) : i += 1 : End While
                t.Text = s.Substring(st, i - st)
                t.Kind = If(t.Text.StartsWith("@@"), TK.SysVar, If(c = "@"c, TK.Var, TK.Word))
            Else
                Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                ' Compound assignments such as += come out as two Op tokens.
                If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "!<" OrElse two = "!>" OrElse two = "||" Then
                    i += 2 : t.Text = two
                Else
                    i += 1 : t.Text = c
                End If
                t.Kind = TK.Op
            End If
            t.EndPos = i
            r.Add(t)
        End While
        Return r
    End Function

    ''' <summary>Splits a batch into statements. GO lines also separate statements.</summary>
    Public Function Parse(src As String) As List(Of Stmt)
        Dim toks = Tokenize(src), i = 0, list As New List(Of Stmt)
        ' a batch that starts with a procedure name runs it, as if EXEC were written
        If toks.Count > 0 AndAlso toks(0).IsName AndAlso Not Starters.Contains(toks(0).Text) AndAlso Not toks(0).Is_("WITH") Then
            toks.Insert(0, New Tok With {.Kind = TK.Word, .Text = "EXEC", .Pos = toks(0).Pos, .EndPos = toks(0).Pos})
        End If
        While i < toks.Count
            Dim s = ParseStmt(toks, i, src)
            If s IsNot Nothing Then list.Add(s)
        End While
        Return list
    End Function

    Private Function LineOf(src As String, pos As Integer) As Integer
        Dim l = 1
        For k = 0 To Math.Min(pos, src.Length) - 1
            If src(k) = vbLf Then l += 1
        Next
        Return l
    End Function

    Private Function ParseStmt(toks As List(Of Tok), ByRef i As Integer, src As String) As Stmt
        Dim t = toks(i)
        ' GO counts as a separator wherever the word stands, not only alone on its own line as in
        ' SQL Server's client tools. A repeat count after it is not read as part of GO.
        If t.IsOp(";") OrElse t.Is_("GO") Then i += 1 : Return Nothing
        Dim s As New Stmt With {.Kind = "SIMPLE", .Line = LineOf(src, t.Pos)}
        If t.Is_("BEGIN") AndAlso Not (i + 1 < toks.Count AndAlso toks(i + 1).Is_("TRAN", "TRANSACTION", "TRY", "CATCH", "DISTRIBUTED", "DIALOG", "CONVERSATION")) Then
            s.Kind = "BLOCK" : i += 1
            While i < toks.Count AndAlso Not toks(i).Is_("END")
                Dim c = ParseStmt(toks, i, src)
                If c IsNot Nothing Then s.Body.Add(c)
            End While
            If i >= toks.Count Then Throw New SqlErr(102, "Incorrect syntax near 'BEGIN'.", 15)
            i += 1
            Return s
        End If
        If t.Is_("IF") OrElse t.Is_("WHILE") Then
            s.Kind = t.Up() : i += 1
            Collect(toks, i, s.Toks, True)
            If s.Toks.Count = 0 OrElse i >= toks.Count Then Throw New SqlErr(102, "Incorrect syntax near '" & t.Text & "'.", 15)
            Dim body As Stmt = Nothing
            While body Is Nothing AndAlso i < toks.Count : body = ParseStmt(toks, i, src) : End While
            If body Is Nothing Then Throw New SqlErr(102, "Incorrect syntax near '" & t.Text & "'.", 15)
            s.Body.Add(body)
            If s.Kind = "IF" AndAlso i < toks.Count AndAlso toks(i).Is_("ELSE") Then
                i += 1
                While s.ElseStmt Is Nothing AndAlso i < toks.Count : s.ElseStmt = ParseStmt(toks, i, src) : End While
            End If
            s.Src = src.Substring(t.Pos, toks(i - 1).EndPos - t.Pos)
            Return s
        End If
        If t.Is_("ELSE") OrElse (t.Is_("END") AndAlso Not (i + 1 < toks.Count AndAlso toks(i + 1).Is_("CONVERSATION"))) Then Throw New SqlErr(156, "Incorrect syntax near the keyword '" & t.Text & "'.", 15)
        ' CREATE/ALTER PROCEDURE, VIEW, FUNCTION, TRIGGER take the rest of the batch (up to GO)
        Dim j = i + 1
        If t.Is_("CREATE", "ALTER") Then
            If j < toks.Count AndAlso toks(j).Is_("OR") Then j += 2
            If j < toks.Count AndAlso toks(j).Is_("PROC", "PROCEDURE", "VIEW", "FUNCTION", "TRIGGER") Then
                ' as on the server, such a statement must open its batch (here: the text or a GO line)
                If i > 0 AndAlso Not toks(i - 1).Is_("GO") Then Throw New SqlErr(111, "'" & t.Up() & " " & If(toks(j).Is_("PROC"), "PROCEDURE", toks(j).Up()) & "' must be the first statement in a query batch.", 15)
                Dim k = j
                ' A GO word inside the procedure body ends the statement here too.
                While k < toks.Count AndAlso Not toks(k).Is_("GO") : k += 1 : End While
                s.Toks.AddRange(toks.GetRange(i, k - i))
                s.Src = src.Substring(t.Pos, toks(k - 1).EndPos - t.Pos)
                i = k
                Return s
            End If
        End If
        s.Toks.Add(t) : i += 1
        Collect(toks, i, s.Toks, False)
        s.Src = src.Substring(t.Pos, toks(i - 1).EndPos - t.Pos)
        Return s
    End Function

    ''' <summary>Takes tokens up to the start of the next statement (outside parentheses and CASE).</summary>
    Private Sub Collect(toks As List(Of Tok), ByRef i As Integer, into As List(Of Tok), isCondition As Boolean)
        Dim depth = 0, cases = 0
        Dim first = If(into.Count > 0, into(0).Up(), "")
        Dim sawSelect = False, sawSet = False
        While i < toks.Count
            Dim t = toks(i)
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            If t.Is_("CASE") Then cases += 1
            If depth <= 0 AndAlso cases = 0 AndAlso t.IsOp(";") Then Exit While
            If depth <= 0 AndAlso t.Kind = TK.Word AndAlso Starters.Contains(t.Text) Then
                Dim prev = If(into.Count > 0, into(into.Count - 1), Nothing)
                Dim u = t.Up(), keep = False
                If cases > 0 AndAlso (u = "END" OrElse u = "ELSE") Then
                    keep = True
                    If u = "END" Then cases -= 1
                ElseIf isCondition Then
                    keep = False
                ElseIf u = "SELECT" Then
                    keep = prev IsNot Nothing AndAlso (prev.Is_("UNION", "ALL", "EXCEPT", "INTERSECT", "AS") OrElse (first = "INSERT" AndAlso Not sawSelect))
                    sawSelect = True
                ElseIf u = "SET" Then
                    keep = first = "UPDATE" AndAlso Not sawSet : sawSet = True
                ElseIf u = "DELETE" OrElse u = "UPDATE" Then
                    keep = prev IsNot Nothing AndAlso prev.Is_("ON")
                ElseIf u = "IF" Then
                    keep = prev IsNot Nothing AndAlso prev.Is_("TABLE", "PROCEDURE", "PROC", "VIEW", "DATABASE", "INDEX", "FUNCTION", "TRIGGER")
                ElseIf u = "DROP" Then
                    keep = first = "ALTER"
                ElseIf u = "EXEC" OrElse u = "EXECUTE" Then
                    keep = first = "INSERT" AndAlso Not sawSelect
                End If
                If Not keep Then Exit While
            ElseIf t.Is_("END") AndAlso cases > 0 Then
                cases -= 1
            End If
            into.Add(t) : i += 1
        End While
    End Sub

    ''' <summary>Index of the token closing the parenthesis opened at toks(open).</summary>
    Public Function Close(toks As List(Of Tok), open As Integer) As Integer
        Dim d = 0
        For k = open To toks.Count - 1
            If toks(k).IsOp("(") Then d += 1
            If toks(k).IsOp(")") Then d -= 1 : If d = 0 Then Return k
        Next
        Throw New SqlErr(102, "Incorrect syntax near '('.", 15)
    End Function

    ''' <summary>Splits toks(from..upto-1) at commas outside parentheses.</summary>
    Public Function SplitCommas(toks As List(Of Tok), from As Integer, upto As Integer) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)), cur As New List(Of Tok), d = 0
        For k = from To upto - 1
            Dim t = toks(k)
            If t.IsOp("(") Then d += 1
            If t.IsOp(")") Then d -= 1
            If d = 0 AndAlso t.IsOp(",") Then r.Add(cur) : cur = New List(Of Tok) : Continue For
            cur.Add(t)
        Next
        If cur.Count > 0 OrElse r.Count > 0 Then r.Add(cur)
        Return r
    End Function

    ''' <summary>Reads a possibly qualified name (a.b.c, [a]..[c]) at toks(i); returns its parts.</summary>
    Public Function ReadName(toks As List(Of Tok), ByRef i As Integer) As List(Of String)
        Dim parts As New List(Of String)
        If i >= toks.Count Then Return parts
        Do
            If i < toks.Count AndAlso (toks(i).IsName OrElse toks(i).Kind = TK.Var) Then
                parts.Add(toks(i).Text) : i += 1
            Else
                parts.Add("")
            End If
            If i < toks.Count AndAlso toks(i).IsOp(".") Then i += 1 Else Exit Do
        Loop
        Return parts
    End Function

    Public Function Text(toks As List(Of Tok), Optional from As Integer = 0, Optional upto As Integer = -1) As String
        If upto < 0 Then upto = toks.Count
        Dim sb As New StringBuilder
        For k = from To upto - 1
            If sb.Length > 0 Then sb.Append(" "c)
            sb.Append(toks(k).ToString())
        Next
        Return sb.ToString()
    End Function
End Module
