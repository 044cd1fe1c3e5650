Public Class Frm_Update
    Sub New(ByVal pAddressURL As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        If pAddressURL = Nothing Or pAddressURL = "" Then
            Exit Sub
        End If
        ' Quotes are removed so the address stays one quoted argument. Style 3 opens it maximized.
        Shell("Explorer """ & pAddressURL.Replace("""", "") & """", 3)
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Dispose()
    End Sub

End Class
