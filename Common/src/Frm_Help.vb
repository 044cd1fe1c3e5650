''' <summary>
''' Registers itself with the shared help handler, shows help, then disposes immediately.
''' </summary>
Public Class Frm_Help

    Private Sub Frm_Help_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        CLS_Main.HelpCHM.Add_Event_HelpForm(Me)
        CLS_Main.HelpCHM.ShowHelp(Me, Me)
        Me.Dispose()
    End Sub
End Class
