Public Class Frm_Replace
    Private Mrich As RichTextBox
    Private MForm As Control
    Private sw As Boolean
    ''' <summary>
    ''' Without a RichTextBox, sw stays False and every button returns at once, so Mrich is only
    ''' read when supplied.
    ''' </summary>
    Public Sub New(Optional Prich As RichTextBox = Nothing, Optional PForm As Control = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Prich IsNot Nothing Then
            Mrich = Prich
            sw = True
        Else
            sw = False
        End If
        If PForm IsNot Nothing Then
            MForm = PForm
        End If

    End Sub
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        If sw = False Then
            Return
        End If
        Dim value As Integer
        Dim method As CompareMethod = CompareMethod.Text
        If chkMatchCase.Checked Then
            method = CompareMethod.Binary
        End If
        value = InStr(1, Mrich.Text, txtSearchTerm.Text, method)
        If value = 0 Then ' Not found.
            MessageBox.Show("String: '" & txtSearchTerm.Text.ToString & "' not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Else ' found.  Value = starting position.
            ' InStr counts from 1 but Select counts from 0; a match at position 5 selects from
            ' index 4.
            Mrich.Select((value - 1), txtSearchTerm.Text.Length)
            Mrich.ScrollToCaret()
            If MForm IsNot Nothing Then
                MForm.Focus()
            End If
        End If
    End Sub
    Private Sub btnFindNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        If sw = False Then
            Return
        End If
        Dim value As Integer
        ' SelectionStart is 0-based, so +1 is the current match's InStr position and +2 starts one
        ' character past it; a selection at index 4 searches from position 6. Past the end InStr
        ' returns 0, so the search does not wrap.
        Dim start As Integer = Mrich.SelectionStart + 2
        Dim method As CompareMethod = CompareMethod.Text
        If chkMatchCase.Checked Then
            method = CompareMethod.Binary
        End If
        value = InStr(start, Mrich.Text, txtSearchTerm.Text, method)
        If value = 0 Then ' Not found.
            MessageBox.Show("String: '" & txtSearchTerm.Text.ToString & "' not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Else ' found.  Value = starting position.
            Mrich.Select((value - 1), txtSearchTerm.Text.Length)
            Mrich.ScrollToCaret()
            If MForm IsNot Nothing Then
                MForm.Focus()
            End If
        End If
    End Sub
    Private Sub btnReplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        If sw = False Then
            Return
        End If
        Dim value As Integer
        ' Any nonzero length counts as True.
        If Mrich.SelectedText.Length Then ' Only replace if something is slected.
            Mrich.SelectedText = txtReplacementText.Text
        End If
        ' Same +2 offset, taken from wherever the selection sits after the replacement.
        Dim start As Integer = Mrich.SelectionStart + 2
        Dim method As CompareMethod = CompareMethod.Text
        If chkMatchCase.Checked Then
            method = CompareMethod.Binary
        End If
        value = InStr(start, Mrich.Text, txtSearchTerm.Text, method)
        If value = 0 Then ' Not found.
            MessageBox.Show("String: '" & txtSearchTerm.Text.ToString & "' not found", "No Matches", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Else ' found.  Value = starting position.
            Mrich.Select((value - 1), txtSearchTerm.Text.Length)
            Mrich.ScrollToCaret()
            If MForm IsNot Nothing Then
                MForm.Focus()
            End If
        End If
    End Sub
    Private Sub btnReplaceAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click
        If sw = False Then
            Return
        End If
        ' Saved because assigning Rtf resets the selection; the old offsets are put back
        ' unchanged.
        Dim start As Integer = Mrich.SelectionStart
        Dim len As Integer = Mrich.SelectionLength
        ' Works on the RTF source, always case-sensitive whatever Match Case says, with both terms
        ' trimmed.
        Mrich.Rtf = Replace(Mrich.Rtf, Trim(txtSearchTerm.Text), Trim(txtReplacementText.Text), 1, , CompareMethod.Binary)
        Mrich.SelectionStart = start
        Mrich.SelectionLength = len
        If MForm IsNot Nothing Then
            MForm.Focus()
        End If
    End Sub
End Class
