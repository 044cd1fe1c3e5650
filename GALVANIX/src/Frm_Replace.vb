''' <summary>
''' Provides find, find-next, replace and replace-all over a RichTextBox given to the constructor,
''' and can return focus to a second control afterwards. The constructor records in sw whether a
''' text box was supplied, and every button handler returns at once when it was not. The three
''' search handlers share one pattern: Match Case chooses a case-sensitive or case-insensitive
''' compare, the 1-based InStr searches from a start position, and the handler either reports no
''' match or selects the hit and scrolls to it. Replace only swaps text that an earlier find left
''' selected.
''' </summary>
Public Class Frm_Replace
    Private Mrich As RichTextBox
    Private MForm As Control
    Private sw As Boolean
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
        ' InStr returns a 1-based position, or 0 when the term is absent, which is why the
        ' selection below subtracts one.
        value = InStr(1, Mrich.Text, txtSearchTerm.Text, method)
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
    Private Sub btnFindNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        If sw = False Then
            Return
        End If
        Dim value As Integer
        ' SelectionStart is 0-based, so +1 gives the InStr position of the current match and +1
        ' more starts one character past it; with a match selected at offset 4, the search begins
        ' at position 6 and skips that match. There is no wrap back to the top.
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
        ' The Integer length acts as a Boolean, so an empty selection skips the swap; the
        ' ignoreCase argument is the inverse of Match Case, matching the compare mode of the
        ' search.
        If Mrich.SelectedText.Length AndAlso String.Compare(Mrich.SelectedText, txtSearchTerm.Text, Not chkMatchCase.Checked) = 0 Then ' Only replace if something is slected.
            Mrich.SelectedText = txtReplacementText.Text
        End If
        ' +1 converts the 0-based caret, which sits after any replacement, to an InStr position.
        Dim start As Integer = Mrich.SelectionStart + 1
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
        ' Saved because each replacement moves the selection; the old offsets are put back
        ' unchanged.
        Dim start As Integer = Mrich.SelectionStart
        Dim len As Integer = Mrich.SelectionLength
        ' Works on the visible text, always case-sensitive whatever Match Case says, with both terms
        ' trimmed.
        Dim term As String = Trim(txtSearchTerm.Text)
        Dim repl As String = Trim(txtReplacementText.Text)
        If term.Length > 0 Then
            ' Find returns -1 when no further match exists, which ends the loop.
            Dim pos As Integer = Mrich.Find(term, 0, RichTextBoxFinds.MatchCase)
            While pos >= 0
                Mrich.Select(pos, term.Length)
                Mrich.SelectedText = repl
                ' Resuming after the inserted text keeps a replacement that contains the term,
                ' such as 'a' to 'aa', from being matched again and looping forever.
                pos = Mrich.Find(term, pos + repl.Length, RichTextBoxFinds.MatchCase)
            End While
        End If
        Mrich.SelectionStart = start
        Mrich.SelectionLength = len
        ' Focus goes back to the owning control only when one was supplied.
        If MForm IsNot Nothing Then
            MForm.Focus()
        End If
    End Sub
End Class
