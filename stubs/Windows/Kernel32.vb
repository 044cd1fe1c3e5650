' Stand-in for kernel32's profile functions GetPrivateProfileString and WritePrivateProfileString (Windows INI
' files), which Mono has not. Common's Read_INI_File and Write_INI_File (CLS_Main.NodesHashIni.vb) call them unqualified, and
' Common's project imports this namespace. An INI file is text: "[section]" lines, each followed by its
' "key=value" lines; section and key names match without regard to case. The file is read and written in the
' system's default encoding, as the ANSI functions do. Only the calls the code makes (a section and a key given).

Imports System.IO
Imports System.Text

Namespace Kernel32

    Public Module Profile

        ''' <summary>
        ''' Copies the value of lpKeyName in section lpApplicationName of the file (lpDefault when the file,
        ''' section or key is missing) into the caller's buffer: at most nSize - 1 characters, then Chr(0);
        ''' the rest of the buffer stays as it was. Returns the number of characters copied.
        ''' </summary>
        Public Function GetPrivateProfileString(lpApplicationName As String, lpKeyName As String, lpDefault As String, ByRef lpReturnedString As String, nSize As Integer, lpFileName As String) As Integer
            If nSize <= 0 Then Return 0
            Dim Lines = ReadLines(lpFileName), Key = -1
            Find(Lines, lpApplicationName, lpKeyName, Key, 0)
            Dim Value = If(Key >= 0, Lines(Key).Substring(Lines(Key).IndexOf("="c) + 1).Trim(), If(lpDefault, "").TrimEnd())
            If Value.Length > nSize - 1 Then Value = Value.Substring(0, nSize - 1)
            lpReturnedString = Value & Chr(0) & Mid(lpReturnedString, Value.Length + 2)
            Return Value.Length
        End Function

        ''' <summary>
        ''' Sets lpKeyName in section lpApplicationName of the file to lpString, creating the file, the section
        ''' (at the end) or the key (after the section's last line) as needed; a Nothing value removes the key.
        ''' Returns 0 when the file can't be written, else 1.
        ''' </summary>
        Public Function WritePrivateProfileString(lpApplicationName As String, lpKeyName As String, lpString As String, lpFileName As String) As Integer
            Dim Lines = ReadLines(lpFileName), Key = -1, SectionEnd = -1
            Find(Lines, lpApplicationName, lpKeyName, Key, SectionEnd)
            If lpString Is Nothing Then
                If Key >= 0 Then Lines.RemoveAt(Key)
            ElseIf Key >= 0 Then
                Lines(Key) = lpKeyName & "=" & lpString
            ElseIf SectionEnd >= 0 Then
                Lines.Insert(SectionEnd, lpKeyName & "=" & lpString)
            Else
                Lines.AddRange({"[" & lpApplicationName & "]", lpKeyName & "=" & lpString})
            End If
            Try
                File.WriteAllBytes(lpFileName, Encoding.Default.GetBytes(String.Concat(Lines.Select(Function(L) L & vbCrLf))))
                Return 1
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return 0
            End Try
        End Function

        Private Function ReadLines(FileName As String) As List(Of String)
            If Not File.Exists(FileName) Then Return New List(Of String)
            Return File.ReadAllLines(FileName, Encoding.Default).ToList()
        End Function

        ''' <summary>
        ''' Key: the line of the key in the section, or -1. SectionEnd: the line after the section's last
        ''' non-blank line, or -1 when there is no such section.
        ''' </summary>
        Private Sub Find(Lines As List(Of String), Section As String, KeyName As String, ByRef Key As Integer, ByRef SectionEnd As Integer)
            Dim Inside = False
            Key = -1 : SectionEnd = -1
            For I = 0 To Lines.Count - 1
                Dim L = Lines(I).Trim()
                If L.StartsWith("[") AndAlso L.Contains("]") Then
                    Inside = String.Equals(L.Substring(1, L.IndexOf("]"c) - 1).Trim(), Section, StringComparison.OrdinalIgnoreCase)
                    If Inside Then SectionEnd = I + 1
                ElseIf Inside AndAlso L <> "" Then
                    SectionEnd = I + 1
                    If L.Contains("=") AndAlso Key < 0 AndAlso String.Equals(L.Substring(0, L.IndexOf("="c)).Trim(), KeyName, StringComparison.OrdinalIgnoreCase) Then Key = I
                End If
            Next
        End Sub

    End Module

End Namespace
