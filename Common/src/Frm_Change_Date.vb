''' <summary>
''' Dialog for editing the application date held in REC_USER.Date_App. Load wires the shared textbox
''' enter and leave handlers, then copies Date_App into the masked box. Validation and normalisation
''' work only on Mid(text, 3), and the first two characters are kept and put back in front. Leaving
''' the box with an invalid date shows a warning and puts focus back on the box; a valid date is
''' rewritten through SET_OK_DATE. Run saves only when is_date accepts the date and IS_FREE_DATE
''' rejects it; otherwise the dialog stays open with no message. Escape closes without saving, and
''' Enter acts as Tab with its keypress suppressed.
''' </summary>
Public Class Frm_Change_Date

    Const CS_DROPSHADOW = &H20000

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Private Sub c_run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_run.Click
        If is_date(Mid(MaskedTextBox1.Text, 3), True) And Not IS_FREE_DATE(Mid(MaskedTextBox1.Text, 3)) Then
            ' Date_App gets the box text (yyyy/mm/dd, as the login sets it) after SET_OK_DATE has run on its yy/mm/dd part.
            MaskedTextBox1.Text = Mid(MaskedTextBox1.Text, 1, 2) & SET_OK_DATE(Mid(MaskedTextBox1.Text, 3))
            REC_USER.Date_App = MaskedTextBox1.Text
            Me.Close()
        End If
    End Sub

    Private Sub c_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_exit.Click
        Me.Close()
    End Sub


    Private Sub Frm_Change_Date_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub Frm_Change_Date_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Add_Event_TextBox_Enter_And_Leave(Me, True)
        MaskedTextBox1.Text = REC_USER.Date_App
    End Sub

    Private Sub MaskedTextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.Leave
        If Not is_date(Mid(MaskedTextBox1.Text, 3), True) Then
            MsgBox("تاريخ وارد شده معتبر نميباشد", MsgBoxStyle.Exclamation, "")
            MaskedTextBox1.Focus()
        Else
            MaskedTextBox1.Text = Mid(MaskedTextBox1.Text, 1, 2) & SET_OK_DATE(Mid(MaskedTextBox1.Text, 3))
        End If
    End Sub
End Class
