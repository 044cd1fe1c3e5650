''' <summary>
''' Searches the text of the RichTextBox passed to the constructor and selects, scrolls to and
''' focuses each match. Find always starts at the beginning; Find Next resumes just past the current
''' selection start. Both use InStr, case-sensitive (Binary) when Match Case is ticked, otherwise
''' Text. Without a RichTextBox, both buttons do nothing.
''' </summary>
Public Class Frm_Find

#Region "Variable" 

    Private Mrich As RichTextBox

    ''' <summary>
    ''' True only when a RichTextBox was supplied; both handlers exit at once otherwise.
    ''' </summary>
    Private sw As Boolean

#End Region

#Region "Couter"

    Public Sub New(Optional ByVal Prich As RichTextBox = Nothing)
        InitializeComponent()
        If Not Prich Is Nothing Then
            Me.Mrich = Prich
            Me.sw = True
        Else
            Me.sw = False
        End If

    End Sub

#End Region

#Region "Function"

    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
        If Me.sw = False Then Exit Sub
        Dim compmode As CompareMethod
        Dim st As Integer
        If chkMatchCase.Checked = True Then
            compmode = CompareMethod.Binary
        Else
            compmode = CompareMethod.Text
        End If
        ' Attempt to find the position of the term in the string
        st = InStr(1, Mrich.Text, txtSearchTerm.Text, compmode)
        ' InStr is 1-based and returns 0 for no match, so st - 1 converts to Select's 0-based
        ' index.
        If st = 0 Then
            ' If st = 0 then the string was not found
            MessageBox.Show("String: " & txtSearchTerm.Text.ToString & " not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Select the search term in the RichTextbox
            Mrich.Select(st - 1, txtSearchTerm.Text.Length)
            Mrich.ScrollToCaret()
            Mrich.Focus()
        End If

    End Sub

    Private Sub btnFindNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFindNext.Click

        If Me.sw = False Then Exit Sub
        Dim compmode As CompareMethod
        Dim st As Integer
        ' Converts the 0-based SelectionStart to 1-based and steps one further, e.g. a match
        ' selected at index 4 resumes at position 6.
        st = Mrich.SelectionStart + 2
        If chkMatchCase.Checked = True Then
            compmode = CompareMethod.Binary
        Else
            compmode = CompareMethod.Text
        End If
        st = InStr(st, Mrich.Text, txtSearchTerm.Text, compmode)
        ' Search does not wrap to the start, so the earlier selection stays.
        If st = 0 Then
            MessageBox.Show("String: " & txtSearchTerm.Text.ToString & " not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Mrich.Select(st - 1, txtSearchTerm.Text.Length)
            Mrich.ScrollToCaret()
            Mrich.Focus()
        End If

    End Sub

#End Region

End Class
