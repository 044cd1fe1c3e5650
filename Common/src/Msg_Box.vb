''' <summary>
''' Message box of My_MsgBox: the button pressed leaves its answer in MY_MSG_BOX_YES_NO (YES, NO,
''' or EXIT for Button1); closing the window any other way leaves it as the caller set it.
''' </summary>
Public Class Msg_Box

    Private Sub c_yes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_yes.Click
        MY_MSG_BOX_YES_NO = MY_MSG_BOX_YES
        Close()
    End Sub

    Private Sub c_no_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_no.Click
        MY_MSG_BOX_YES_NO = MY_MSG_BOX_NO
        Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        MY_MSG_BOX_YES_NO = MY_MSG_BOX_EXIT
        Close()
    End Sub
End Class
