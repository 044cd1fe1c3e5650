''' <summary>
''' Sets the global exit flag as soon as it loads, then closes itself.
''' </summary>
Public Class Frm_End

    Private Sub Frm_End_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        REC_USER.RESTORE_Should_Exit_Program = True
        Me.Close()
    End Sub
End Class
