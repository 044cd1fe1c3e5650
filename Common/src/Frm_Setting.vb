Public Class Frm_Setting
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Try
            ' If this focus call throws, the timer stays enabled and the next tick retries.
            CLS_Main.M_FOCUS_CTRL.Focus()
            Timer1.Enabled = False
            ' The form disposes itself only after focus has been handed back.
            Me.Dispose()
        Catch ex As Exception
        End Try
    End Sub
End Class
